Partial Class Hierarchie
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
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents okbutton As System.Windows.Forms.Button
    Friend WithEvents cabutton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.okbutton = New System.Windows.Forms.Button
        Me.cabutton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Choisissez le groupe et le mode d'accès aux projets :"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 28)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(376, 121)
        Me.ListBox1.TabIndex = 1
        '
        'okbutton
        '
        Me.okbutton.Location = New System.Drawing.Point(8, 160)
        Me.okbutton.Name = "okbutton"
        Me.okbutton.Size = New System.Drawing.Size(96, 24)
        Me.okbutton.TabIndex = 2
        Me.okbutton.Text = "&OK"
        '
        'cabutton
        '
        Me.cabutton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cabutton.Location = New System.Drawing.Point(288, 160)
        Me.cabutton.Name = "cabutton"
        Me.cabutton.Size = New System.Drawing.Size(96, 24)
        Me.cabutton.TabIndex = 3
        Me.cabutton.Text = "&Annuler"
        '
        'Hierarchie
        '
        Me.AcceptButton = Me.okbutton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cabutton
        Me.ClientSize = New System.Drawing.Size(392, 192)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.okbutton)
        Me.Controls.Add(Me.cabutton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Hierarchie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Groupe de travail"
        Me.ResumeLayout(False)

    End Sub

End Class
