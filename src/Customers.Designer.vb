Imports TD.SandBar
Partial Public Class Customers
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "




    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Customers))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuBar1 = New TD.SandBar.MenuBar
        Me.NMNUFile = New TD.SandBar.MenuBarItem
        Me.NMNUEXportXL = New TD.SandBar.MenuButtonItem
        Me.NMNUCloseWindow = New TD.SandBar.MenuButtonItem
        Me.NMNUEdition = New TD.SandBar.MenuBarItem
        Me.NMnuNew = New TD.SandBar.MenuButtonItem
        Me.NMnuEdit = New TD.SandBar.MenuButtonItem
        Me.NMnuDelete = New TD.SandBar.MenuButtonItem
        Me.NMnuNewCategory = New TD.SandBar.MenuButtonItem
        Me.NMnuEditCategory = New TD.SandBar.MenuButtonItem
        Me.NMnuDeleteCategory = New TD.SandBar.MenuButtonItem
        Me.Insert1 = New TD.SandBar.MenuButtonItem
        Me.Insert2 = New TD.SandBar.MenuButtonItem
        Me.Insert3 = New TD.SandBar.MenuButtonItem
        Me.RefreshDisplay = New TD.SandBar.MenuButtonItem
        Me.ToolBar2 = New TD.SandBar.ToolBar
        Me.ButtonItem1 = New TD.SandBar.ButtonItem
        Me.ButtonItem2 = New TD.SandBar.ButtonItem
        Me.ButtonItem3 = New TD.SandBar.ButtonItem
        Me.ButtonItem4 = New TD.SandBar.ButtonItem
        Me.ButtonItem5 = New TD.SandBar.ButtonItem
        Me.ComboBoxItem1 = New TD.SandBar.ComboBoxItem
        Me.InsertB1 = New TD.SandBar.ButtonItem
        Me.InsertB2 = New TD.SandBar.ButtonItem
        Me.InsertB3 = New TD.SandBar.ButtonItem
        Me.SearchButton = New TD.SandBar.ButtonItem
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuBar1
        '
        Me.MenuBar1.Guid = New System.Guid("348a8578-d856-4a69-94a8-cc4a49cc7673")
        Me.MenuBar1.ImageList = Me.ImageList1
        Me.MenuBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.NMNUFile, Me.NMNUEdition})
        Me.MenuBar1.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar1.Movable = False
        Me.MenuBar1.Name = "MenuBar1"
        Me.MenuBar1.OwnerForm = Me
        Me.MenuBar1.Renderer = New TD.SandBar.Office2002Renderer
        Me.MenuBar1.Resizable = False
        Me.MenuBar1.Size = New System.Drawing.Size(664, 21)
        Me.MenuBar1.TabIndex = 1
        Me.MenuBar1.Text = "MenuBar1"
        '
        'NMNUFile
        '
        Me.NMNUFile.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.NMNUEXportXL, Me.NMNUCloseWindow})
        Me.NMNUFile.Text = "&Fichier"
        '
        'NMNUEXportXL
        '
        Me.NMNUEXportXL.ImageIndex = 0
        Me.NMNUEXportXL.Text = "Export Ms E&xcel"
        '
        'NMNUCloseWindow
        '
        Me.NMNUCloseWindow.Text = "&Fermer la fenêtre"
        '
        'NMNUEdition
        '
        Me.NMNUEdition.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.NMnuNew, Me.NMnuEdit, Me.NMnuDelete, Me.NMnuNewCategory, Me.NMnuEditCategory, Me.NMnuDeleteCategory, Me.Insert1, Me.Insert2, Me.Insert3, Me.RefreshDisplay})
        Me.NMNUEdition.Text = "&Edition"
        '
        'NMnuNew
        '
        Me.NMnuNew.ImageIndex = 2
        Me.NMnuNew.Text = "MnuNew"
        '
        'NMnuEdit
        '
        Me.NMnuEdit.ImageIndex = 3
        Me.NMnuEdit.Text = "MnuEdit"
        '
        'NMnuDelete
        '
        Me.NMnuDelete.ImageIndex = 4
        Me.NMnuDelete.Text = "MnuDelete"
        '
        'NMnuNewCategory
        '
        Me.NMnuNewCategory.BeginGroup = True
        Me.NMnuNewCategory.ImageIndex = 1
        Me.NMnuNewCategory.Text = "Nouvelle catégorie"
        '
        'NMnuEditCategory
        '
        Me.NMnuEditCategory.ImageIndex = 5
        Me.NMnuEditCategory.Text = "Editer la catégorie"
        '
        'NMnuDeleteCategory
        '
        Me.NMnuDeleteCategory.ImageIndex = 6
        Me.NMnuDeleteCategory.Text = "Supprimer la catégorie"
        '
        'Insert1
        '
        Me.Insert1.BeginGroup = True
        Me.Insert1.Icon = CType(resources.GetObject("Insert1.Icon"), System.Drawing.Icon)
        Me.Insert1.Text = "Insérer Maître d'oeuvre"
        '
        'Insert2
        '
        Me.Insert2.Icon = CType(resources.GetObject("Insert2.Icon"), System.Drawing.Icon)
        Me.Insert2.Text = "Insérer architecte"
        '
        'Insert3
        '
        Me.Insert3.Icon = CType(resources.GetObject("Insert3.Icon"), System.Drawing.Icon)
        Me.Insert3.Text = "Insérer bureau d'études"
        '
        'RefreshDisplay
        '
        Me.RefreshDisplay.BeginGroup = True
        Me.RefreshDisplay.ImageIndex = 7
        Me.RefreshDisplay.Text = "Rafraîchir l'affichage"
        '
        'ToolBar2
        '
        Me.ToolBar2.AddRemoveButtonsVisible = False
        Me.ToolBar2.AllowHorizontalDock = False
        Me.ToolBar2.AllowVerticalDock = False
        Me.ToolBar2.Closable = False
        Me.ToolBar2.DockLine = 1
        Me.ToolBar2.DrawActionsButton = False
        Me.ToolBar2.Guid = New System.Guid("f6d800ad-4e0e-4261-9ab8-08432732cedd")
        Me.ToolBar2.ImageList = Me.ImageList1
        Me.ToolBar2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ButtonItem1, Me.ButtonItem2, Me.ButtonItem3, Me.ButtonItem4, Me.ButtonItem5, Me.ComboBoxItem1, Me.InsertB1, Me.InsertB2, Me.InsertB3, Me.SearchButton})
        Me.ToolBar2.Location = New System.Drawing.Point(0, 21)
        Me.ToolBar2.Movable = False
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.Renderer = New TD.SandBar.Office2002Renderer
        Me.ToolBar2.Resizable = False
        Me.ToolBar2.Size = New System.Drawing.Size(664, 24)
        Me.ToolBar2.Stretch = True
        Me.ToolBar2.TabIndex = 2
        Me.ToolBar2.Text = "ToolBar2"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.BuddyMenu = Me.NMnuNew
        Me.ButtonItem1.ImageIndex = 2
        '
        'ButtonItem2
        '
        Me.ButtonItem2.BuddyMenu = Me.NMnuEdit
        Me.ButtonItem2.ImageIndex = 3
        '
        'ButtonItem3
        '
        Me.ButtonItem3.BuddyMenu = Me.NMnuDelete
        Me.ButtonItem3.ImageIndex = 4
        '
        'ButtonItem4
        '
        Me.ButtonItem4.BeginGroup = True
        Me.ButtonItem4.BuddyMenu = Me.NMNUEXportXL
        Me.ButtonItem4.ImageIndex = 0
        '
        'ButtonItem5
        '
        Me.ButtonItem5.BuddyMenu = Me.RefreshDisplay
        Me.ButtonItem5.ImageIndex = 7
        '
        'ComboBoxItem1
        '
        Me.ComboBoxItem1.ControlHeight = 21
        Me.ComboBoxItem1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxItem1.Items.AddRange(New Object() {"Tous utilisateurs", "Branche seule"})
        Me.ComboBoxItem1.MinimumControlWidth = 115
        '
        'InsertB1
        '
        Me.InsertB1.BeginGroup = True
        Me.InsertB1.BuddyMenu = Me.Insert1
        Me.InsertB1.ImageIndex = 8
        '
        'InsertB2
        '
        Me.InsertB2.BuddyMenu = Me.Insert2
        Me.InsertB2.ImageIndex = 9
        '
        'InsertB3
        '
        Me.InsertB3.BuddyMenu = Me.Insert3
        Me.InsertB3.ImageIndex = 10
        '
        'SearchButton
        '
        Me.SearchButton.BeginGroup = True
        Me.SearchButton.ImageIndex = 11
        Me.SearchButton.ToolTipText = "Filtrer la liste selon le texte ci-contre dans la colonne sélectionnée"
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(0, 45)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(152, 409)
        Me.TreeView1.TabIndex = 75
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(152, 45)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 409)
        Me.Splitter1.TabIndex = 84
        Me.Splitter1.TabStop = False
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowDrop = True
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(152, 45)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(512, 409)
        Me.DataGrid1.TabIndex = 83
        '
        'Timer1
        '
        Me.Timer1.Interval = 150
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(352, 24)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 85
        Me.TextBox1.Text = ""
        '
        'Customers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(664, 454)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.MenuBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Customers"
        Me.Text = "Form1"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
