''' <summary>
''' The logged-in user (GLB_LOGIN) changes the password: the old one is checked against
''' GLB_Password as the login checks it, the new one is typed twice, then written to
''' databaseusers and kept in GLB_Password.
''' </summary>
Public Class PasswordForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim NewPassword As String = Trim(Chars4SQL(TextBox2.Text))
        Dim Rows As Integer

        If UCase(Trim(TextBox1.Text)) <> UCase(Trim(GLB_Password)) Then
            MsgBox("L'ancien mot de passe ne correspond pas !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Mot de passe refusé")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text <> TextBox3.Text Then
            MsgBox("La confirmation ne correspond pas au nouveau mot de passe !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Confirmation erronée")
            TextBox3.Focus()
            Exit Sub
        End If

        If Outl.ConnectionOpen(False) = True Then
            MyCommand.CommandText = "UPDATE databaseusers SET us_password=?password WHERE us_login=?login"
            MyCommand.Parameters.AddWithValue("?password", NewPassword)
            MyCommand.Parameters.AddWithValue("?login", GLB_LOGIN)
            MyCommand.Connection = Master()
            Rows = MyCommand.ExecuteNonQuery()
            Outl.ConnectionClose()
            ' No row on a new base, whose session is the built-in administrator
            If Rows = 0 Then
                MsgBox("L'utilisateur " & GLB_LOGIN & " n'existe pas dans la base !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Utilisateur inconnu")
                Exit Sub
            End If
            GLB_Password = NewPassword
            MsgBox("Le mot de passe a été modifié.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Mot de passe modifié")
            Me.Close()
        Else
            Outl.CloseTheConnection()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
