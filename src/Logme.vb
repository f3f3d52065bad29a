''' <summary>
''' Login dialog shown by ConnectAndDisplay. In: SharedString1 login, SharedString2 password,
''' SharedString3 "REMEMBER". Out: SharedString1 and 2 as typed on OK, "" on Cancel.
''' </summary>
Public Class Logme

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Logme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        login.Text = SharedString1
        password.Text = SharedString2
        CheckBox1.Checked = (SharedString3 = "REMEMBER")

        ' Cleared so that Cancel hands back an empty login and the caller stops there
        SharedString1 = ""
        SharedString2 = ""
        SharedString3 = ""
    End Sub

    Private Sub okbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbutton.Click
        If Trim(login.Text) = "" Then
            MsgBox("Entrez votre nom d'utilisateur SVP !", MsgBoxStyle.Exclamation, "Pas de nom d'utilisateur")
            login.Focus()
            Exit Sub
        End If

        SharedString1 = Trim(login.Text)
        SharedString2 = password.Text

        Dim Fichier As String
        Try
            'Ecrire UserID.ini : le mot de passe n'y reste que s'il faut le mémoriser
            Fichier = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\UserID.ini"
            Dim F_user As New System.IO.StreamWriter(Fichier)

            F_user.WriteLine("") 'ne contient rien encore
            F_user.WriteLine(SharedString1)
            If CheckBox1.Checked = True Then
                F_user.WriteLine(SharedString2)
                F_user.WriteLine(-1)
            Else
                F_user.WriteLine("")
                F_user.WriteLine(0)
            End If

            F_user.Close()
        Catch ex As Exception
            MsgBox("Impossible d'inscrire le fichier : " + Fichier + " !", MsgBoxStyle.Critical, "")
        End Try

        Me.Close()
    End Sub

    Private Sub cabutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cabutton.Click
        Me.Close()
    End Sub
End Class
