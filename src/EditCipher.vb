''' <summary>
''' Dialog that edits one responsable d'affaires or responsable d'études, chosen by SharedString9
''' ("CIPHERS" or "COSTENG"), SharedString8 being "FORNEW" or "FOREDIT". Number, gender, name,
''' group, telephone, email and comment pass in and out through SharedString1 to 7; the caller
''' writes the row.
''' </summary>
Public Class EditCipher

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If SharedString9 = "COSTENG" Then Me.Text = "Responsable d'études"
        GroupBox1.Text = Me.Text

        TextBox1.Text = SharedString1
        TextBox3.Text = SharedString3
        TextBox4.Text = SharedString4
        TextBox5.Text = SharedString5
        TextBox6.Text = SharedString6
        TextBox7.Text = SharedString7
        OldNumber = SharedString1

        ComboBox1.Items.AddRange(New String() {"Monsieur", "Messieurs", "Madame", "Mesdames", "Mademoiselle", "Mesdemoiselles"})
        ' A gender not in the list (an empty column) falls back to "Monsieur".
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.FindStringExact(SharedString2))

    End Sub

#Region "Declarations"
    Dim OldNumber As String
#End Region

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Le numéro de " & LCase(Me.Text) & " n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro manquant")
            TextBox1.Focus()
            Exit Sub
        End If

        ' As in EditCustomer: a new record, or a number changed from the one received, must not be
        ' in the table yet.
        If (SharedString8 = "FORNEW") Or (Not (Trim(TextBox1.Text) = OldNumber)) Then

            If Outl.ConnectionOpen(True) Then

                MyCommand.Connection = Slave()
                If SharedString9 = "COSTENG" Then
                    MyCommand.CommandText = "SELECT cos_index FROM costeng WHERE cos_number = ?checknumber"
                Else
                    MyCommand.CommandText = "SELECT cip_index FROM ciphers WHERE cip_number = ?checknumber"
                End If
                MyCommand.Parameters.AddWithValue("?checknumber", Trim(TextBox1.Text))
                MyDataAdapter.SelectCommand = MyCommand
                MyDataAdapter.Fill(MyDataTable)

                Outl.ConnectionClose()

                If MyDataTable.Rows.Count > 0 Then
                    MsgBox("Le numéro de " & LCase(Me.Text) & " : " & Trim(TextBox1.Text) & " existe déjà !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro existant")
                    TextBox1.Focus()
                    Exit Sub
                End If

            Else
                Outl.CloseTheConnection()
            End If

        End If

        SharedString1 = Trim(TextBox1.Text)
        SharedString2 = ComboBox1.Text
        SharedString3 = Trim(TextBox3.Text)
        SharedString4 = Trim(TextBox4.Text)
        SharedString5 = Trim(TextBox5.Text)
        SharedString6 = Trim(TextBox6.Text)
        SharedString7 = Trim(TextBox7.Text)

        SharedString14 = ""

        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        AllowEverythingButSQL(TextBox1)
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        AllowEverythingButSQL(TextBox3)
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        AllowEverythingButSQL(TextBox4)
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        AllowEverythingButPhone(TextBox5)
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        AllowEverythingButSQL(TextBox6)
    End Sub

End Class
