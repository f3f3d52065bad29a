Partial Class Connect
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents server As System.Windows.Forms.TextBox
    Friend WithEvents login As System.Windows.Forms.TextBox
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents okbutton As System.Windows.Forms.Button
    Friend WithEvents cabutton As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents BaseName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents PasswordSlave As System.Windows.Forms.TextBox
    Friend WithEvents ServerSlave As System.Windows.Forms.TextBox
    Friend WithEvents LoginSlave As System.Windows.Forms.TextBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Connect))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.server = New System.Windows.Forms.TextBox
        Me.login = New System.Windows.Forms.TextBox
        Me.password = New System.Windows.Forms.TextBox
        Me.okbutton = New System.Windows.Forms.Button
        Me.cabutton = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.BaseName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.PasswordSlave = New System.Windows.Forms.TextBox
        Me.LoginSlave = New System.Windows.Forms.TextBox
        Me.ServerSlave = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Serveur :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Utilisateur :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Mot de passe :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'server
        '
        Me.server.Location = New System.Drawing.Point(120, 24)
        Me.server.MaxLength = 255
        Me.server.Name = "server"
        Me.server.Size = New System.Drawing.Size(352, 20)
        Me.server.TabIndex = 3
        Me.server.Text = ""
        '
        'login
        '
        Me.login.Location = New System.Drawing.Point(120, 72)
        Me.login.MaxLength = 50
        Me.login.Name = "login"
        Me.login.Size = New System.Drawing.Size(184, 20)
        Me.login.TabIndex = 4
        Me.login.Text = ""
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(120, 96)
        Me.password.MaxLength = 40
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(184, 20)
        Me.password.TabIndex = 5
        Me.password.Text = ""
        '
        'okbutton
        '
        Me.okbutton.Location = New System.Drawing.Point(16, 304)
        Me.okbutton.Name = "okbutton"
        Me.okbutton.Size = New System.Drawing.Size(96, 24)
        Me.okbutton.TabIndex = 6
        Me.okbutton.Text = "&Enregistrer"
        '
        'cabutton
        '
        Me.cabutton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cabutton.Location = New System.Drawing.Point(376, 304)
        Me.cabutton.Name = "cabutton"
        Me.cabutton.Size = New System.Drawing.Size(96, 24)
        Me.cabutton.TabIndex = 7
        Me.cabutton.Text = "&Annuler"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(16, 280)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(344, 16)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Connecter automatiquement au lancement du programme"
        '
        'BaseName
        '
        Me.BaseName.Location = New System.Drawing.Point(120, 48)
        Me.BaseName.MaxLength = 100
        Me.BaseName.Name = "BaseName"
        Me.BaseName.Size = New System.Drawing.Size(264, 20)
        Me.BaseName.TabIndex = 10
        Me.BaseName.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Nom de la base :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BaseName)
        Me.GroupBox1.Controls.Add(Me.password)
        Me.GroupBox1.Controls.Add(Me.login)
        Me.GroupBox1.Controls.Add(Me.server)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 128)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serveur distant (maître)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.PasswordSlave)
        Me.GroupBox2.Controls.Add(Me.LoginSlave)
        Me.GroupBox2.Controls.Add(Me.ServerSlave)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(480, 104)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Serveur local (esclave)"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Serveur :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordSlave
        '
        Me.PasswordSlave.Location = New System.Drawing.Point(120, 72)
        Me.PasswordSlave.MaxLength = 40
        Me.PasswordSlave.Name = "PasswordSlave"
        Me.PasswordSlave.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordSlave.Size = New System.Drawing.Size(184, 20)
        Me.PasswordSlave.TabIndex = 5
        Me.PasswordSlave.Text = ""
        '
        'LoginSlave
        '
        Me.LoginSlave.Location = New System.Drawing.Point(120, 48)
        Me.LoginSlave.MaxLength = 50
        Me.LoginSlave.Name = "LoginSlave"
        Me.LoginSlave.Size = New System.Drawing.Size(184, 20)
        Me.LoginSlave.TabIndex = 4
        Me.LoginSlave.Text = ""
        '
        'ServerSlave
        '
        Me.ServerSlave.Location = New System.Drawing.Point(120, 24)
        Me.ServerSlave.MaxLength = 255
        Me.ServerSlave.Name = "ServerSlave"
        Me.ServerSlave.Size = New System.Drawing.Size(352, 20)
        Me.ServerSlave.TabIndex = 3
        Me.ServerSlave.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Mot de passe :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(40, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Utilisateur :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(16, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(344, 16)
        Me.CheckBox2.TabIndex = 13
        Me.CheckBox2.Text = "Mettre en oeuvre la réplication de données sur deux serveurs"
        '
        'Connect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 336)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.cabutton)
        Me.Controls.Add(Me.okbutton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Connect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Paramètres de connexion"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
