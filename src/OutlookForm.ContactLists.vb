' Fills a combo box with contact names from one of two tables, picked by the combo's Name:
' "ClientCTN" and "FltCus" read contactsincustomer, and any other name reads contactsinforeman.
' Rows are sorted by contact name and added after a blank first entry. CheckEnableContactLists
' then turns each of the four contact combos on or off by how many items it holds. Filling never
' re-enables a combo, so the check should run after the lists are filled.
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    Friend Sub FillContactsList(ByVal NumberPassed As Integer, ByVal ComboPassed As ComboBox)
        ' A zero or negative number skips the query and leaves the combo empty and disabled.
        If NumberPassed <= 0 Then
            ComboPassed.Items.Clear()
            ComboPassed.Enabled = False
            Exit Sub ' sale del procedimiento
        End If
        Dim ContactStr As String
        Dim My_DataView As DataView
        Dim Seeker As Integer
        Dim My_MySqlDataAdapter As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim My_MySqlCommand As New MySql.Data.MySqlClient.MySqlCommand()
        My_MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter()
        Dim MyNewDatatable As New DataTable
        My_MySqlCommand.Connection = Slave()
        If ComboPassed.Name = "ClientCTN" Or ComboPassed.Name = "FltCus" Then
            My_MySqlCommand.CommandText = "SELECT * FROM contactsincustomer " & "WHERE " & "forcus_number" & " = " & "@NumberPassed"
        Else
            My_MySqlCommand.CommandText = "SELECT * FROM contactsinforeman " & "WHERE " & "forfor_number" & " = " & "@NumberPassed"
        End If
        My_MySqlCommand.Parameters.AddWithValue("@NumberPassed", NumberPassed)
        My_MySqlDataAdapter.SelectCommand = My_MySqlCommand
        My_MySqlDataAdapter.Fill(MyNewDatatable)
        ' The DataView sorts rows by name, so "Ana" is added before "Luis".
        My_DataView = New DataView(MyNewDatatable)
        If ComboPassed.Name = "ClientCTN" Or ComboPassed.Name = "FltCus" Then
            My_DataView.Sort = "[forcus_contact_name]"
        Else
            My_DataView.Sort = "[forfor_contact_name]"
        End If

        ComboPassed.Items.Clear()
        ' This blank entry lets the user pick no contact.
        ComboPassed.Items.Add("")

        For Seeker = 0 To My_DataView.Count - 1
            If ComboPassed.Name = "ClientCTN" Or ComboPassed.Name = "FltCus" Then
                ContactStr = CType(My_DataView.Item(Seeker).Row("forcus_contact_name"), String)
                ' The item text is the name, 150 spaces, then the index as a whole number, e.g.
                ' "Ana", the spaces, then "7".
                ComboPassed.Items.Add(ContactStr & Space(150) & Format((Convert.ToInt32(My_DataView.Item(Seeker).Row("forcus_index"))), "0"))
            Else
                ContactStr = CType(My_DataView.Item(Seeker).Row("forfor_contact_name"), String)
                ComboPassed.Items.Add(ContactStr & Space(150) & Format((Convert.ToInt32(My_DataView.Item(Seeker).Row("forfor_index"))), "0"))
            End If
        Next
    End Sub
    Private Sub CheckEnableContactLists()
        ' A count above 1 means at least one contact besides the blank entry.
        If ClientCTN.Items.Count > 1 Then
            ClientCTN.Enabled = True
        Else
            ClientCTN.Enabled = False
        End If
        If ForemanCTN.Items.Count > 1 Then
            ForemanCTN.Enabled = True
        Else
            ForemanCTN.Enabled = False
        End If
        If BeCTN.Items.Count > 1 Then
            BeCTN.Enabled = True
        Else
            BeCTN.Enabled = False
        End If
        If IngeCTN.Items.Count > 1 Then
            IngeCTN.Enabled = True
        Else
            IngeCTN.Enabled = False
        End If
    End Sub

End Class
