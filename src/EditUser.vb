''' <summary>
''' Dialog that edits one user, SharedString7 being "FORNEW" or "FOREDIT". In and out:
''' SharedString1 name, 2 login, 3 password, 4 rights string us_settings; the caller writes the row.
''' </summary>
Public Class EditUser

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Dim Entities() As String = {"Clients", "Concurrents", "Responsables d'affaires", "Intervenants", "Utilisateurs", "Responsables d'études"}
        Dim Actions() As String = {"Catégories", "Créer", "Supprimer", "Modifier", "Affecter"}
        Dim r, c As Integer
        Dim Setting As String = Trim(SharedString4) & Space(100)

        ' One row per entity and one column per right: Rights(r, c) stands for position
        ' r * 10 + c + 1 of us_settings, read as ConnectAndDisplay reads it ("X" grants).
        For c = 0 To 4
            Dim Header As New Label
            Header.Font = Label4.Font
            Header.Text = Actions(c)
            Header.TextAlign = ContentAlignment.MiddleCenter
            Header.SetBounds(144 + c * 72, 16, 72, 16)
            GroupBox2.Controls.Add(Header)
        Next
        For r = 0 To 5
            Dim Entity As New Label
            Entity.Font = Label4.Font
            Entity.Text = Entities(r)
            Entity.TextAlign = ContentAlignment.MiddleRight
            Entity.SetBounds(8, 34 + r * 18, 136, 16)
            GroupBox2.Controls.Add(Entity)
            For c = 0 To 4
                Rights(r, c) = New CheckBox
                Rights(r, c).Checked = (Mid(Setting, r * 10 + c + 1, 1) = "X")
                Rights(r, c).TabIndex = r * 5 + c
                Rights(r, c).SetBounds(174 + c * 72, 34 + r * 18, 16, 16)
                GroupBox2.Controls.Add(Rights(r, c))
            Next
        Next

        CheckBox1.Checked = (Mid(Setting, 56, 1) = "X")
        ' Positions 57 to 59 are the view rights in binary, "X" for 1 and "0" for 0, 57 first. Any
        ' other character makes them 0.
        ComboBox1.SelectedIndex = 0
        If Replace(Replace(Mid(Setting, 57, 3), "X", ""), "0", "") = "" Then
            ComboBox1.SelectedIndex = Convert.ToInt32(Replace(Mid(Setting, 57, 3), "X", "1"), 2)
        End If

        TextBox1.Text = SharedString1
        TextBox2.Text = SharedString2
        TextBox3.Text = SharedString3
        OldLogin = Trim(SharedString2)

    End Sub

#Region "Declarations"
    Friend Rights(5, 4) As CheckBox
    Dim OldLogin As String
#End Region

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable
        Dim r, c As Integer

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Le nom de l'utilisateur n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Nom d'utilisateur manquant")
            TextBox1.Focus()
            Exit Sub
        End If
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Le login de l'utilisateur n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Login manquant")
            TextBox2.Focus()
            Exit Sub
        End If

        ' The login reads the first user found for a login, so a login may belong to one user only.
        ' As in EditCustomer the check runs for a new user or a changed login.
        If (SharedString7 = "FORNEW") Or (Not (UCase(Trim(TextBox2.Text)) = UCase(OldLogin))) Then

            If Outl.ConnectionOpen(True) Then

                MyCommand.Connection = Slave()
                MyCommand.CommandText = "SELECT us_index FROM databaseusers WHERE us_login = ?checklogin"
                MyCommand.Parameters.AddWithValue("?checklogin", Trim(TextBox2.Text))
                MyDataAdapter.SelectCommand = MyCommand
                MyDataAdapter.Fill(MyDataTable)

                Outl.ConnectionClose()

                If MyDataTable.Rows.Count > 0 Then
                    MsgBox("Le login : " & Trim(TextBox2.Text) & " est déjà utilisé par un autre utilisateur !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Login existant")
                    TextBox2.Focus()
                    Exit Sub
                End If

            Else
                Outl.CloseTheConnection()
            End If

        End If

        ' "X" or "0" at each of the 100 positions: the string is trimmed on its way to the base and
        ' back, so a space would shift the flags behind it.
        Dim Setting As String = StrDup(100, "0")
        For r = 0 To 5
            For c = 0 To 4
                If Rights(r, c).Checked Then Mid(Setting, r * 10 + c + 1, 1) = "X"
            Next
        Next
        If CheckBox1.Checked Then Mid(Setting, 56, 1) = "X"
        Mid(Setting, 57, 3) = Replace(Convert.ToString(ComboBox1.SelectedIndex, 2).PadLeft(3, "0"c), "1", "X")

        SharedString1 = Trim(TextBox1.Text)
        SharedString2 = Trim(TextBox2.Text)
        SharedString3 = Trim(TextBox3.Text)
        SharedString4 = Setting

        SharedString14 = ""

        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        AllowEverythingButSQL(TextBox1)
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        AllowEverythingButSQL(TextBox2)
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        AllowEverythingButSQL(TextBox3)
    End Sub

End Class
