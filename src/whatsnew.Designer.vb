Partial Class whatsnew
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

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents okbutton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.okbutton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 8)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(472, 248)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.TabStop = False
        Me.TextBox1.Lines = New String() { _
            "Projects Monitor 1.27", _
            "", _
            "Cette version offre :", _
            "- la connexion à une base MySQL, sur un serveur unique ou avec réplication sur un serveur esclave, et la mémorisation de l'utilisateur ;", _
            "- le choix du groupe et du mode d'accès (visualisation et modifications, ou visualisation seule) selon les droits de l'utilisateur ;", _
            "- la liste des projets, leur création, modification et suppression, avec numérotation automatique ;", _
            "- les listes de clients, intervenants, responsables d'affaires, responsables d'études et concurrents, classés par catégories, à insérer dans un projet par glisser-déposer ;", _
            "- les filtres sur les projets, enregistrables, et les bilans ;", _
            "- l'export des projets vers Excel, les rapports Excel, les documents d'un projet et l'export vers Quick Devis ;", _
            "- l'administration : listes, règles de numérotation, utilisateurs et groupes, mise à jour du programme par la base et fichiers de requêtes SQL."}
        '
        'okbutton
        '
        Me.okbutton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okbutton.Location = New System.Drawing.Point(384, 264)
        Me.okbutton.Name = "okbutton"
        Me.okbutton.Size = New System.Drawing.Size(96, 24)
        Me.okbutton.TabIndex = 0
        Me.okbutton.Text = "&OK"
        '
        'whatsnew
        '
        Me.AcceptButton = Me.okbutton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.okbutton
        Me.ClientSize = New System.Drawing.Size(488, 296)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.okbutton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "whatsnew"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nouveautés de la version 1.27"
        Me.ResumeLayout(False)

    End Sub

End Class
