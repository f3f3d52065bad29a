Imports System.IO
''' <summary>
''' Dialog that edits the connection settings for a main server and an optional slave server,
''' handing them to the rest of the program through SharedString1 to SharedString9 and saving them
''' to an ini file.
''' </summary>
Public Class Connect
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the fields from the shared strings, then clears SharedString1, 2, 3, 5 and 4, while 6
    ''' to 9 keep their values; after a cancel the main settings therefore stay empty.
    ''' </summary>
    Private Sub Connect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        server.Text = SharedString1
        login.Text = SharedString2
        password.Text = SharedString3
        BaseName.Text = SharedString5

        SharedString1 = ""
        SharedString2 = ""
        SharedString3 = ""
        SharedString5 = ""

        ServerSlave.Text = SharedString6
        LoginSlave.Text = SharedString7
        PasswordSlave.Text = SharedString8

        ' Only the exact text "REPLICATE" ticks the box, and only "AUTO" ticks CheckBox1; any
        ' other value, including an empty one, leaves the box unticked.
        If SharedString9 = "REPLICATE" Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

        If SharedString4 = "AUTO" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        ' Setting Checked raises CheckedChanged only when the value changes, so this call keeps
        ' GroupBox2 in step even when no event fired.
        LockBoxes()

        ' Cleared only here, after it was read above.
        SharedString4 = ""
    End Sub

    ''' <summary>
    ''' Checks the fields in order, stops at the first one that is empty or whitespace, and puts
    ''' focus on it; the slave fields are checked only when CheckBox2 is ticked.
    ''' </summary>
    Private Sub okbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbutton.Click
        If Trim(server.Text) = "" Then
            MsgBox("Entrez le chemin du serveur SVP !", MsgBoxStyle.Exclamation, "Pas de serveur")
            server.Focus()
            Exit Sub
        End If
        If Trim(login.Text) = "" Then
            MsgBox("Entrez votre nom d'utilisateur SVP !", MsgBoxStyle.Exclamation, "Pas de nom d'utilisateur")
            login.Focus()
            Exit Sub
        End If
        If Trim(password.Text) = "" Then
            MsgBox("Entrez votre mot de passe SVP !", MsgBoxStyle.Exclamation, "Pas de mot de passe")
            password.Focus()
            Exit Sub
        End If
        If Trim(BaseName.Text) = "" Then
            MsgBox("Entrez le nom de la base SVP !", MsgBoxStyle.Exclamation, "Pas de nom de base")
            BaseName.Focus()
            Exit Sub
        End If

        If CheckBox2.Checked = True Then
            If Trim(ServerSlave.Text) = "" Then
                MsgBox("Entrez le chemin du serveur esclave SVP !", MsgBoxStyle.Exclamation, "Pas de serveur escalave")
                ServerSlave.Focus()
                Exit Sub
            End If
            If Trim(LoginSlave.Text) = "" Then
                MsgBox("Entrez votre nom d'utilisateur pour le serveur esclave SVP !", MsgBoxStyle.Exclamation, "Pas de nom d'utilisateur")
                LoginSlave.Focus()
                Exit Sub
            End If
            If Trim(PasswordSlave.Text) = "" Then
                MsgBox("Entrez votre mot de passe pour le serveur esclave SVP !", MsgBoxStyle.Exclamation, "Pas de mot de passe")
                PasswordSlave.Focus()
                Exit Sub
            End If
        End If

        SharedString1 = Trim(server.Text)
        SharedString2 = Trim(login.Text)
        SharedString3 = Trim(password.Text)
        SharedString5 = Trim(BaseName.Text)

        ' Slave values are stored even when replication is off, so they may hold whatever was
        ' typed or nothing.
        SharedString6 = Trim(ServerSlave.Text)
        SharedString7 = Trim(LoginSlave.Text)
        SharedString8 = Trim(PasswordSlave.Text)

        If CheckBox1.Checked = True Then
            SharedString4 = "AUTO"
        Else
            SharedString4 = ""
        End If

        If CheckBox2.Checked = True Then
            SharedString9 = "REPLICATE"
        Else
            SharedString9 = ""
        End If

        Dim Fichier As String
        Try
            'Ecrire dans le fichier d'initialisation
            Fichier = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\LogAddress.ini"
            Dim F_bd_log As New System.IO.StreamWriter(Fichier)

            F_bd_log.WriteLine("") 'ne contient rien encore
            F_bd_log.WriteLine(SharedString1)
            F_bd_log.WriteLine(SharedString2)
            F_bd_log.WriteLine(SharedString3)
            If CheckBox1.Checked = True Then
                ' Flags are written as the text "-1" when ticked and "0" when not.
                F_bd_log.WriteLine(-1)
            Else
                F_bd_log.WriteLine(0)
            End If
            F_bd_log.WriteLine(SharedString5)

            F_bd_log.WriteLine(SharedString6)
            F_bd_log.WriteLine(SharedString7)
            F_bd_log.WriteLine(SharedString8)

            If CheckBox2.Checked = True Then
                F_bd_log.WriteLine(-1)
            Else
                F_bd_log.WriteLine(0)
            End If

            F_bd_log.Close()
        Catch ex As Exception
            ' When the write fails, the new settings are still in the shared strings and the form
            ' still closes.
            MsgBox("Impossible d'inscrire le fichier : " + Fichier + " !", MsgBoxStyle.Critical, "")
        End Try

        Me.Close()
    End Sub

    Private Sub cabutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cabutton.Click
        ' Closing without OK leaves the shared strings as Connect_Load left them.
        Me.Close()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        LockBoxes()
    End Sub

    ''' <summary>
    ''' Sets the title of GroupBox1 and turns GroupBox2 on or off from CheckBox2; OK still saves
    ''' what the disabled boxes contain.
    ''' </summary>
    Private Sub LockBoxes()
        If CheckBox2.Checked = True Then
            GroupBox1.Text = "Serveur distant (maître)"
            GroupBox2.Enabled = True
        Else
            GroupBox1.Text = "Serveur unique"
            GroupBox2.Enabled = False
        End If
    End Sub
End Class
