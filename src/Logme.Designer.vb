Partial Class Logme
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents login As System.Windows.Forms.TextBox
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents okbutton As System.Windows.Forms.Button
    Friend WithEvents cabutton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.login = New System.Windows.Forms.TextBox
        Me.password = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.okbutton = New System.Windows.Forms.Button
        Me.cabutton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Utilisateur :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Mot de passe :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'login
        '
        Me.login.Location = New System.Drawing.Point(120, 16)
        Me.login.MaxLength = 50
        Me.login.Name = "login"
        Me.login.Size = New System.Drawing.Size(184, 20)
        Me.login.TabIndex = 1
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(120, 40)
        Me.password.MaxLength = 40
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(184, 20)
        Me.password.TabIndex = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(120, 68)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(184, 16)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Mémoriser le mot de passe"
        '
        'okbutton
        '
        Me.okbutton.Location = New System.Drawing.Point(16, 96)
        Me.okbutton.Name = "okbutton"
        Me.okbutton.Size = New System.Drawing.Size(96, 24)
        Me.okbutton.TabIndex = 5
        Me.okbutton.Text = "&Connexion"
        '
        'cabutton
        '
        Me.cabutton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cabutton.Location = New System.Drawing.Point(208, 96)
        Me.cabutton.Name = "cabutton"
        Me.cabutton.Size = New System.Drawing.Size(96, 24)
        Me.cabutton.TabIndex = 6
        Me.cabutton.Text = "&Annuler"
        '
        'Logme
        '
        Me.AcceptButton = Me.okbutton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cabutton
        Me.ClientSize = New System.Drawing.Size(320, 132)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.login)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.okbutton)
        Me.Controls.Add(Me.cabutton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Logme"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connexion à Projects Monitor"
        Me.ResumeLayout(False)

    End Sub

End Class
