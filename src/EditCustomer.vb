''' <summary>
''' Dialog that edits the number and four header fields of either a customer or an intervenant,
''' chosen by SharedString8, and manages that record's contact rows in contactsincustomer or
''' contactsinforeman. The constructor loads the header from SharedString1 to SharedString5 and
''' fills ListBox5 through FillCustomersContactsList. Picking an entry loads that contact into the
''' detail boxes, Button1 starts a blank one, and Button4 deletes the selected one once estimates
''' has been checked. Button2 saves the loaded or new contact if a key was pressed in a contact box,
''' checks that the number is not already used, copies the header values back to the shared strings
''' and closes, while Button3 just closes. RecordClicked, RecordNew and ATextWasTyped carry the
''' contact-editing state between these handlers.
''' </summary>
Public Class EditCustomer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Select Case SharedString8
            Case "CUSTOMERS"
                GroupBox3.Text = "Client"
                GroupBox4.Text = "Contact chez le client"
            Case "FOREMEN"
                GroupBox3.Text = "Intervenant"
                GroupBox4.Text = "Contact chez l'intervenant"
        End Select

        ' The header boxes start from the shared strings. Button2 copies them back trimmed on OK,
        ' while Button3 leaves the shared strings as they were.
        TextBox23.Text = SharedString1
        TextBox22.Text = SharedString2
        TextBox15.Text = SharedString3
        TextBox16.Text = SharedString4
        TextBox17.Text = SharedString5
        ' Kept untrimmed so Button2 can tell whether the number changed. An unchanged number skips
        ' the uniqueness lookup, so the record is not reported as a duplicate of itself.
        OldNumberCus = SharedString1

        ' Title choices. The selected text is saved as the contact's gender column by Button2, and
        ' Monsieur is the default whenever the detail area is reset or a new contact starts.
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add("Monsieur")
        ComboBox4.Items.Add("Messieurs")
        ComboBox4.Items.Add("Madame")
        ComboBox4.Items.Add("Mesdames")
        ComboBox4.Items.Add("Mademoiselle")
        ComboBox4.Items.Add("Mesdemoiselles")
        ComboBox4.Text = "Monsieur"

        TextBox14.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox25.Text = ""

        ' In FORNEW mode the contact group is hidden, the buttons move up and the form shrinks to
        ' fit. Button2 then skips every contact write and always runs the uniqueness lookup.
        If SharedString7 = "FORNEW" Then
            Me.GroupBox4.Visible = False
            Me.Button2.Top = 100
            Me.Button3.Top = 100
            Me.Height = 152
        Else
            Me.Button2.Top = 244
            Me.Button3.Top = 244
            Me.Height = 296
        End If

        ' The list is loaded in both modes, keyed by PassedItemPointed, and the detail boxes stay
        ' disabled until a contact is picked or Button1 is clicked.
        FillCustomersContactsList()

    End Sub

#Region "Declarations"
    Dim OldNumberCus As String
    ''' <summary>
    ''' Index of the contact loaded from ListBox5 as a digit string, or empty. Until assigned it is
    ''' Nothing, which VB compares equal to an empty string, so Button2 treats it as no selection.
    ''' </summary>
    Dim RecordClicked As String
    ''' <summary>
    ''' Set by Button1 and cleared by a list pick. Since these two handlers also set RecordClicked
    ''' the other way, at most one of RecordClicked and RecordNew marks a target at a time.
    ''' </summary>
    Dim RecordNew As Boolean
    ''' <summary>
    ''' Set only by the KeyDown handlers of the contact boxes and cleared whenever a contact is
    ''' loaded or started, so Button2 writes a contact only after a key was pressed in one of them.
    ''' </summary>
    Dim ATextWasTyped As Boolean
#End Region

    ''' <summary>
    ''' Closes without writing the shared strings back. Contacts deleted with Button4 stay deleted.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs in order: required-number check, contact-name check, optional contact write, number
    ''' uniqueness lookup, then hand-back of the header values. Each Exit Sub leaves the dialog open
    ''' with focus on the box at fault.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable
        Dim ClickedText As String
        Dim SQL4Query As String

        ' The number is required in both modes. A SharedString8 other than CUSTOMERS or FOREMEN
        ' matches no Case, so the empty number is then let through without a message.
        If Trim(TextBox23.Text) = "" Then
            Select Case SharedString8
                Case "CUSTOMERS"
                    MsgBox("Le numéro de client n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro de client manquant")
                    TextBox23.Focus()
                    Exit Sub
                Case "FOREMEN"
                    MsgBox("Le numéro d'intervenant n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro d'intervenant manquant")
                    TextBox23.Focus()
                    Exit Sub
            End Select
        End If

        ' The name is demanded only when a contact will actually be written: a key was pressed,
        ' the mode is not FORNEW, and either a listed contact is loaded or Button1 started a new
        ' one. RecordNew = Not False is just RecordNew = True.
        If (ATextWasTyped = True) And (Not SharedString7 = "FORNEW") Then
            If (Not RecordClicked = "") Or (RecordNew = Not False) Then
                If Trim(TextBox14.Text) = "" Then
                    MsgBox("Le nom du contact n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Nom de contact manquant")
                    TextBox14.Focus()
                    Exit Sub
                End If
            End If
        End If

        If (ATextWasTyped = True) And (Not SharedString7 = "FORNEW") Then

            ' A loaded contact is updated, and a Button1 contact is inserted. With neither set,
            ' nothing is written even if keys were pressed.
            If Not RecordClicked = "" Then
                If Outl.ConnectionOpen(False) = True Then
                    Select Case SharedString8
                        Case "CUSTOMERS"
                            ' RecordClicked is concatenated into the WHERE clause. It only ever
                            ' holds the digits produced by Format in the list handler. The owning
                            ' record number is rewritten as well, from PassedItemPointed.
                            MyCommand.CommandText = "UPDATE contactsincustomer SET forcus_contact_name=?contactname,forcus_telephone=?telephone,forcus_telefax=?telefax,forcus_email=?email,forcus_gender=?gender,forcus_number=?number,forcus_lastchguser=?lastchguser,forcus_lastchgdate=NOW(),forcus_comment=?comment,forcus_free1=?free1,forcus_free2=?free2,forcus_free3=?free3,forcus_free4=?free4 WHERE forcus_index = " & RecordClicked
                        Case "FOREMEN"
                            MyCommand.CommandText = "UPDATE contactsinforeman SET forfor_contact_name=?contactname,forfor_telephone=?telephone,forfor_telefax=?telefax,forfor_email=?email,forfor_gender=?gender,forfor_number=?number,forfor_lastchguser=?lastchguser,forfor_lastchgdate=NOW(),forfor_comment=?comment,forfor_free1=?free1,forfor_free2=?free2,forfor_free3=?free3,forfor_free4=?free4 WHERE forfor_index = " & RecordClicked
                    End Select
                    ' PassedItemPointed is converted to Integer and formatted with no decimals, so
                    ' "42" stays "42". This is the same key FillCustomersContactsList filters on,
                    ' which ties the contact to its customer or intervenant.
                    MyCommand.Parameters.AddWithValue("?number", Format(CType(PassedItemPointed, Integer), "0"))
                    MyCommand.Parameters.AddWithValue("?contactname", (Trim(Chars4SQL(TextBox14.Text))))
                    MyCommand.Parameters.AddWithValue("?telephone", (Trim(Chars4SQL(TextBox18.Text))))
                    MyCommand.Parameters.AddWithValue("?telefax", (Trim(Chars4SQL(TextBox19.Text))))
                    MyCommand.Parameters.AddWithValue("?email", (Trim(Chars4SQL(TextBox20.Text))))
                    MyCommand.Parameters.AddWithValue("?gender", (Trim(Chars4SQL(ComboBox4.Text))))
                    ' The last-change user comes from GLB_Name, and the date comes from NOW() on
                    ' the server.
                    MyCommand.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                    MyCommand.Parameters.AddWithValue("?comment", (Trim(Chars4SQL(TextBox25.Text))))
                    ' The spare columns get two empty strings and two Decimal parameters that are
                    ' never given a value.
                    MyCommand.Parameters.AddWithValue("?free1", "")
                    MyCommand.Parameters.AddWithValue("?free2", "")
                    MyCommand.Parameters.Add("?free3", MySql.Data.MySqlClient.MySqlDbType.Decimal)
                    MyCommand.Parameters.Add("?free4", MySql.Data.MySqlClient.MySqlDbType.Decimal)

                    ' Writes and the uniqueness lookup go through Master(), while the list and
                    ' detail queries use Slave().
                    MyCommand.Connection = Master()
                    MyCommand.ExecuteNonQuery()

                    Outl.ConnectionClose()
                Else
                    ' When the connection cannot be opened the contact is not saved, yet the
                    ' handler goes on to the number lookup and can still close the dialog.
                    Outl.CloseTheConnection()
                End If

            ElseIf RecordNew Then

                If Outl.ConnectionOpen(False) = True Then
                    Select Case SharedString8
                        Case "CUSTOMERS"
                            ' The insert binds the same parameter set as the update, so both
                            ' branches and both tables must be kept in step when a column changes.
                            MyCommand.CommandText = "INSERT INTO contactsincustomer(forcus_contact_name,forcus_number,forcus_telephone,forcus_telefax,forcus_email,forcus_gender,forcus_lastchguser,forcus_lastchgdate,forcus_comment,forcus_free1,forcus_free2,forcus_free3,forcus_free4) VALUES(?contactname,?number,?telephone,?telefax,?email,?gender,?lastchguser,NOW(),?comment,?free1,?free2,?free3,?free4)"
                        Case "FOREMEN"
                            MyCommand.CommandText = "INSERT INTO contactsinforeman(forfor_contact_name,forfor_number,forfor_telephone,forfor_telefax,forfor_email,forfor_gender,forfor_lastchguser,forfor_lastchgdate,forfor_comment,forfor_free1,forfor_free2,forfor_free3,forfor_free4) VALUES(?contactname,?number,?telephone,?telefax,?email,?gender,?lastchguser,NOW(),?comment,?free1,?free2,?free3,?free4)"
                    End Select
                    MyCommand.Parameters.AddWithValue("?number", Format(CType(PassedItemPointed, Integer), "0"))
                    MyCommand.Parameters.AddWithValue("?contactname", (Trim(Chars4SQL(TextBox14.Text))))
                    MyCommand.Parameters.AddWithValue("?telephone", (Trim(Chars4SQL(TextBox18.Text))))
                    MyCommand.Parameters.AddWithValue("?telefax", (Trim(Chars4SQL(TextBox19.Text))))
                    MyCommand.Parameters.AddWithValue("?email", (Trim(Chars4SQL(TextBox20.Text))))
                    MyCommand.Parameters.AddWithValue("?gender", (Trim(Chars4SQL(ComboBox4.Text))))
                    MyCommand.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                    MyCommand.Parameters.AddWithValue("?comment", (Trim(Chars4SQL(TextBox25.Text))))
                    MyCommand.Parameters.AddWithValue("?free1", "")
                    MyCommand.Parameters.AddWithValue("?free2", "")
                    MyCommand.Parameters.Add("?free3", MySql.Data.MySqlClient.MySqlDbType.Decimal)
                    MyCommand.Parameters.Add("?free4", MySql.Data.MySqlClient.MySqlDbType.Decimal)

                    MyCommand.Connection = Master()
                    MyCommand.ExecuteNonQuery()

                    Outl.ConnectionClose()
                Else
                    Outl.CloseTheConnection()
                End If

            End If

        End If

        ' Equivalent to FORNEW Or trimmed number <> OldNumberCus. For example, opened with C12 and
        ' still C12 on OK outside FORNEW, there is no lookup. Changed to C13, customers is
        ' searched for C13 and any hit stops the dialog.
        If (SharedString7 = "FORNEW") Or ((Not (SharedString7 = "FORNEW")) And (Not (Trim(TextBox23.Text) = OldNumberCus))) Then

            If Outl.ConnectionOpen(True) Then

                MyCommand.Connection = Master()

                Select Case SharedString8
                    Case "CUSTOMERS"
                        SQL4Query = "SELECT cli_index FROM customers WHERE cli_number = ?checknumber"
                    Case "FOREMEN"
                        SQL4Query = "SELECT for_index FROM foremen WHERE for_number = ?checknumber"
                End Select

                MyCommand.CommandText = SQL4Query
                ' The number is trimmed exactly as it is when written back to SharedString1, so
                ' the lookup tests the value that will be handed back.
                MyCommand.Parameters.AddWithValue("?checknumber", Trim(TextBox23.Text))
                MyDataAdapter.SelectCommand = MyCommand

                MyDataAdapter.Fill(MyDataTable)

                ' Any row means a record already has this number. Focus returns to the number box,
                ' and the shared strings keep their old values.
                If MyDataTable.Rows.Count > 0 Then

                    Select Case SharedString8
                        Case "CUSTOMERS"
                            ClickedText = "Le numéro de client : " & Trim(TextBox23.Text) & " existe déjà dans la liste des clients !"
                            MsgBox(ClickedText, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro de client existant")
                        Case "FOREMEN"
                            ClickedText = "Le numéro d'intervenant : " & Trim(TextBox23.Text) & " existe déjà dans la liste des intervenants !"
                            MsgBox(ClickedText, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro d'intervenant existant")
                    End Select

                    TextBox23.Focus()
                    Outl.ConnectionClose()
                    Exit Sub

                End If

                Outl.ConnectionClose()

            Else
                ' If the connection cannot be opened, the uniqueness lookup is skipped and the
                ' values are still handed back.
                Outl.CloseTheConnection()
            End If

        End If

        ' The header values are written back trimmed, SharedString14 is emptied, and the dialog
        ' closes.
        SharedString1 = Trim(TextBox23.Text)
        SharedString2 = Trim(TextBox22.Text)
        SharedString3 = Trim(TextBox15.Text)
        SharedString4 = Trim(TextBox16.Text)
        SharedString5 = Trim(TextBox17.Text)

        SharedString14 = ""

        Me.Close()

    End Sub

    ''' <summary>
    ''' Every edit of a header box, the contact name or the e-mail box passes the box to
    ''' AllowEverythingButSQL, while the phone and fax boxes go to AllowEverythingButPhone.
    ''' </summary>
    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged
        AllowEverythingButSQL(TextBox23)
    End Sub
    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged
        AllowEverythingButSQL(TextBox22)
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        AllowEverythingButSQL(TextBox14)
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
        AllowEverythingButSQL(TextBox15)
    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        AllowEverythingButSQL(TextBox16)
    End Sub
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        AllowEverythingButSQL(TextBox17)
    End Sub
    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged
        AllowEverythingButPhone(TextBox18)
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        AllowEverythingButPhone(TextBox19)
    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        AllowEverythingButSQL(TextBox20)
    End Sub

    ''' <summary>
    ''' Starts a blank contact by clearing and enabling the detail boxes and setting RecordNew with
    ''' an empty RecordClicked, so Button2 inserts. ATextWasTyped is reset, so the insert happens
    ''' only after a key is typed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'Nouveau avec Button1

        TextBox14.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox25.Text = ""

        ComboBox4.Enabled = True
        TextBox14.Enabled = True
        TextBox18.Enabled = True
        TextBox19.Enabled = True
        TextBox20.Enabled = True
        TextBox25.Enabled = True

        ComboBox4.Text = "Monsieur"

        ComboBox4.Focus()

        RecordClicked = ""
        RecordNew = True
        ATextWasTyped = False

    End Sub

    ''' <summary>
    ''' Reloads ListBox5 with the contacts whose number equals PassedItemPointed, sorted by name,
    ''' then resets the detail area to its empty, disabled state with Button4 off. Button4 calls it
    ''' again after a delete.
    ''' </summary>
    Private Sub FillCustomersContactsList()

        Dim ClickedText As String
        Dim Dvw As DataView
        Dim i As Integer
        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable

        If Outl.ConnectionOpen(True) Then

            MyCommand.Connection = Slave()

            ' PassedItemPointed is converted to a plain integer before it is concatenated into the
            ' filter.
            Select Case SharedString8
                Case "CUSTOMERS"
                    MyCommand.CommandText = "SELECT * FROM contactsincustomer WHERE forcus_number = " & Format(CType(PassedItemPointed, Integer), 0)
                Case "FOREMEN"
                    MyCommand.CommandText = "SELECT * FROM contactsinforeman WHERE forfor_number = " & Format(CType(PassedItemPointed, Integer), 0)
            End Select

            MyDataAdapter.SelectCommand = MyCommand

            MyDataAdapter.Fill(MyDataTable)
            Dvw = New DataView(MyDataTable)

            Select Case SharedString8
                Case "CUSTOMERS"
                    ' Sorting the DataView, not the query, orders the list by contact name.
                    Dvw.Sort = "[forcus_contact_name]"

                    ListBox5.Items.Clear()
                    For i = 0 To Dvw.Count - 1
                        ' Each entry is the name, 100 spaces, then the row index. The other
                        ' handlers take the last 15 characters and trim them: a name, 100 spaces
                        ' and "27" give 13 spaces plus "27", which reads back as index 27. The
                        ' name itself is never parsed back.
                        ClickedText = Dvw(i).Row.Item("forcus_contact_name") & Space(100) & Format((Dvw(i).Row.Item("forcus_index")), "0")
                        ListBox5.Items.Add(ClickedText)
                    Next i

                Case "FOREMEN"
                    Dvw.Sort = "[forfor_contact_name]"

                    ListBox5.Items.Clear()
                    For i = 0 To Dvw.Count - 1
                        ClickedText = Dvw(i).Row.Item("forfor_contact_name") & Space(100) & Format((Dvw(i).Row.Item("forfor_index")), "0")
                        ListBox5.Items.Add(ClickedText)
                    Next i
            End Select

            Outl.ConnectionClose()

        Else
            ' On connection failure the list keeps its previous items, but the detail area below
            ' is still reset.
            Outl.CloseTheConnection()
        End If


        ComboBox4.Enabled = False
        TextBox14.Enabled = False
        TextBox18.Enabled = False
        TextBox19.Enabled = False
        TextBox20.Enabled = False
        TextBox25.Enabled = False
        Button4.Enabled = False

        TextBox14.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox25.Text = ""

        ComboBox4.Text = "Monsieur"

    End Sub

    ''' <summary>
    ''' Loads the picked contact into the detail boxes, records its index in RecordClicked and
    ''' enables editing and Button4.
    ''' </summary>
    Private Sub ListBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox5.SelectedIndexChanged

        Dim Dvw As DataView
        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable
        ' Field prefix of the contact table of the record's kind
        Dim P As String = IIf(SharedString8 = "FOREMEN", "forfor", "forcus")

        If Outl.ConnectionOpen(True) Then

            MyCommand.Connection = Slave()
            ' The index is cut from the entry's last 15 characters, converted to Integer and
            ' formatted back, so only digits reach the SQL text.
            MyCommand.CommandText = "SELECT * FROM " & IIf(P = "forfor", "contactsinforeman", "contactsincustomer") & " WHERE " & P & "_index = " & Format(CType(Trim(Microsoft.VisualBasic.Right(CType(ListBox5.SelectedItem, String), 15)), Integer), "0")

            MyDataAdapter.SelectCommand = MyCommand

            MyDataAdapter.Fill(MyDataTable)
            Dvw = New DataView(MyDataTable)

            If Dvw.Count > 0 Then

                ' Filling the boxes from code raises TextChanged but not KeyDown, so the load
                ' itself does not mark the contact as edited.
                TextBox14.Text = CType((Dvw(0).Row.Item(P & "_contact_name")), String)
                TextBox18.Text = CType((Dvw(0).Row.Item(P & "_telephone")), String)
                TextBox19.Text = CType((Dvw(0).Row.Item(P & "_telefax")), String)
                TextBox20.Text = CType((Dvw(0).Row.Item(P & "_email")), String)
                TextBox25.Text = CType((Dvw(0).Row.Item(P & "_comment")), String)

                ComboBox4.Text = "Monsieur"

                RecordClicked = Format(CType(Trim(Microsoft.VisualBasic.Right(CType(ListBox5.SelectedItem, String), 15)), Integer), "0")
                RecordNew = False
                ATextWasTyped = False

                ' A gender that cannot be cast to String, such as a database null, throws and
                ' falls back to Monsieur.
                Try
                    ComboBox4.Text = CType((Dvw(0).Row.Item(P & "_gender")), String)
                Catch
                    ComboBox4.Text = "Monsieur"
                End Try

                ComboBox4.Enabled = True
                TextBox14.Enabled = True
                TextBox18.Enabled = True
                TextBox19.Enabled = True
                TextBox20.Enabled = True
                TextBox25.Enabled = True
                Button4.Enabled = True

            Else
                ' Reached when no row has that index. The detail boxes and the editing state keep
                ' whatever they held before.
                MsgBox("Impossible de retrouver l'enregistrement dans la base.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Affichage impossible")
            End If

            Outl.ConnectionClose()

        Else
            Outl.CloseTheConnection()
        End If

    End Sub

    ''' <summary>
    ''' A key in any contact detail box marks the contact as edited. These five handlers are the
    ''' only places ATextWasTyped becomes True, so choosing a title in ComboBox4 alone does not
    ''' count as an edit.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        ATextWasTyped = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        ATextWasTyped = True
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        ATextWasTyped = True
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        ATextWasTyped = True
    End Sub

    Private Sub TextBox25_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        ATextWasTyped = True
    End Sub

    ''' <summary>
    ''' Deletes the selected contact after an OK/Cancel confirmation, with Cancel as the default
    ''' button, and after checking that no estimates row refers to it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim contactname As String
        Dim GoAheadDeleting As Boolean
        Dim ButtonClicked As Integer
        Dim ClickedText As String

        contactname = Trim(TextBox14.Text)

        ClickedText = "Etes vous certain de vouloir supprimer le contact : " & contactname & " ?"
        ButtonClicked = MsgBox(ClickedText, MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Supprimer le contact ?")

        ' MsgBox returns 1 for OK. Any other answer, Cancel included, only returns focus to the
        ' number box.
        If ButtonClicked = 1 Then

            If Outl.ConnectionOpen(False) Then

                ' The selected entry's index, cut from its last 15 characters as in the other
                ' handlers.
                Dim CLA As Integer = CType(Trim(Microsoft.VisualBasic.Right(CType(ListBox5.SelectedItem, String), 15)), Integer)

                Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
                Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
                Dim MyDataTable As New DataTable

                GoAheadDeleting = False

                Try
                    MyDataTable.Rows.Clear()
                    MyCommand.Connection = Master()
                    ' Any estimates row that refers to this contact through quo_contactincustomer
                    ' (an intervenant's: as maître d'oeuvre, architecte or bureau d'études) blocks
                    ' the deletion.
                    MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_contactincustomer = " & Format(CLA, "0")
                    ' ?cla is bound for both kinds, but only the intervenant query uses it. The
                    ' customer query has the index concatenated instead.
                    MyCommand.Parameters.AddWithValue("?cla", CLA)
                    If SharedString8 = "FOREMEN" Then MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE ?cla IN (quo_contactinforeman,quo_contactinbe,quo_contactininge)"

                    MyDataAdapter.SelectCommand = MyCommand

                    MyDataAdapter.Fill(MyDataTable)

                    If MyDataTable.Rows.Count > 0 Then
                        MsgBox("Impossible de supprimer le contact : " & contactname & " car il est utilisé par au moins un projet !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Contact utilisé")
                        TextBox23.Focus()
                        ' Jumps past the rest of the Try to the label with GoAheadDeleting still
                        ' False, so no delete runs.
                        GoTo HelpMeGod
                    End If

                    GoAheadDeleting = True

                Catch myerror As MySql.Data.MySqlClient.MySqlException
                    ' A database error during the check also leaves GoAheadDeleting False, so
                    ' nothing is deleted.
                    MsgBox("Impossible de supprimer l'enregistrement dans la base." & ControlChars.CrLf & ControlChars.CrLf & myerror.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Suppression impossible")
                End Try

HelpMeGod:

                If GoAheadDeleting Then

                    ' The customer delete concatenates the index, while the intervenant delete
                    ' reuses the ?cla parameter still bound from the check.
                    MyCommand.CommandText = "DELETE FROM contactsincustomer WHERE forcus_index = " & Format(CLA, "0")
                    If SharedString8 = "FOREMEN" Then MyCommand.CommandText = "DELETE FROM contactsinforeman WHERE forfor_index = ?cla"

                    Try
                        MyCommand.Connection = Master()
                        MyCommand.ExecuteNonQuery()
                    Catch myerror As MySql.Data.MySqlClient.MySqlException
                        MsgBox("Impossible de supprimer l'enregistrement dans la base." & ControlChars.CrLf & ControlChars.CrLf & myerror.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Suppression impossible")
                    End Try

                    ' Reloading the list clears the selection and disables the detail boxes and
                    ' Button4, so no deleted contact stays loaded.
                    FillCustomersContactsList()
                    TextBox23.Focus()

                    Outl.ConnectionClose()

                End If
            End If

        Else

            TextBox23.Focus()

        End If

    End Sub

End Class
