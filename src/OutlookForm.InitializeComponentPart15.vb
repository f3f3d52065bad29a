Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart15()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookForm))
        '
        'Label24
        '
        Me.Label24.Dock = CType(resources.GetObject("Label24.Dock"), System.Windows.Forms.DockStyle)
        Me.Label24.Enabled = CType(resources.GetObject("Label24.Enabled"), Boolean)
        Me.Label24.FlatStyle = CType(resources.GetObject("Label24.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Label24.Font = CType(resources.GetObject("Label24.Font"), System.Drawing.Font)
        Me.Label24.Image = CType(resources.GetObject("Label24.Image"), System.Drawing.Image)
        Me.Label24.ImageAlign = CType(resources.GetObject("Label24.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label24.ImageIndex = CType(resources.GetObject("Label24.ImageIndex"), Integer)
        Me.Label24.ImeMode = CType(resources.GetObject("Label24.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label24.Location = CType(resources.GetObject("Label24.Location"), System.Drawing.Point)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = CType(resources.GetObject("Label24.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label24.Size = CType(resources.GetObject("Label24.Size"), System.Drawing.Size)
        Me.Label24.TabIndex = CType(resources.GetObject("Label24.TabIndex"), Integer)
        Me.Label24.Text = resources.GetString("Label24.Text")
        Me.Label24.TextAlign = CType(resources.GetObject("Label24.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label24.Visible = CType(resources.GetObject("Label24.Visible"), Boolean)
        '
        'Label9
        '
        Me.Label9.AccessibleDescription = resources.GetString("Label9.AccessibleDescription")
        Me.Label9.AccessibleName = resources.GetString("Label9.AccessibleName")
        Me.Label9.Anchor = CType(resources.GetObject("Label9.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackgroundImage = CType(resources.GetObject("Label9.BackgroundImage"), System.Drawing.Image)
        Me.Label9.Dock = CType(resources.GetObject("Label9.Dock"), System.Windows.Forms.DockStyle)
        Me.Label9.Enabled = CType(resources.GetObject("Label9.Enabled"), Boolean)
        Me.Label9.FlatStyle = CType(resources.GetObject("Label9.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Label9.Font = CType(resources.GetObject("Label9.Font"), System.Drawing.Font)
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = CType(resources.GetObject("Label9.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label9.ImageIndex = CType(resources.GetObject("Label9.ImageIndex"), Integer)
        Me.Label9.ImeMode = CType(resources.GetObject("Label9.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label9.Location = CType(resources.GetObject("Label9.Location"), System.Drawing.Point)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = CType(resources.GetObject("Label9.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label9.Size = CType(resources.GetObject("Label9.Size"), System.Drawing.Size)
        Me.Label9.TabIndex = CType(resources.GetObject("Label9.TabIndex"), Integer)
        Me.Label9.Text = resources.GetString("Label9.Text")
        Me.Label9.TextAlign = CType(resources.GetObject("Label9.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label9.Visible = CType(resources.GetObject("Label9.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackgroundImage = CType(resources.GetObject("Label3.BackgroundImage"), System.Drawing.Image)
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.FlatStyle = CType(resources.GetObject("Label3.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'LabelEstimate
        '
        Me.LabelEstimate.AccessibleDescription = resources.GetString("LabelEstimate.AccessibleDescription")
        Me.LabelEstimate.AccessibleName = resources.GetString("LabelEstimate.AccessibleName")
        Me.LabelEstimate.Anchor = CType(resources.GetObject("LabelEstimate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LabelEstimate.AutoSize = CType(resources.GetObject("LabelEstimate.AutoSize"), Boolean)
        Me.LabelEstimate.BackgroundImage = CType(resources.GetObject("LabelEstimate.BackgroundImage"), System.Drawing.Image)
        Me.LabelEstimate.Dock = CType(resources.GetObject("LabelEstimate.Dock"), System.Windows.Forms.DockStyle)
        Me.LabelEstimate.Enabled = CType(resources.GetObject("LabelEstimate.Enabled"), Boolean)
        Me.LabelEstimate.Font = CType(resources.GetObject("LabelEstimate.Font"), System.Drawing.Font)
        Me.LabelEstimate.ImeMode = CType(resources.GetObject("LabelEstimate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LabelEstimate.Location = CType(resources.GetObject("LabelEstimate.Location"), System.Drawing.Point)
        Me.LabelEstimate.MaxLength = CType(resources.GetObject("LabelEstimate.MaxLength"), Integer)
        Me.LabelEstimate.Multiline = CType(resources.GetObject("LabelEstimate.Multiline"), Boolean)
        Me.LabelEstimate.Name = "LabelEstimate"
        Me.LabelEstimate.PasswordChar = CType(resources.GetObject("LabelEstimate.PasswordChar"), Char)
        Me.LabelEstimate.RightToLeft = CType(resources.GetObject("LabelEstimate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LabelEstimate.ScrollBars = CType(resources.GetObject("LabelEstimate.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.LabelEstimate.Size = CType(resources.GetObject("LabelEstimate.Size"), System.Drawing.Size)
        Me.LabelEstimate.TabIndex = CType(resources.GetObject("LabelEstimate.TabIndex"), Integer)
        Me.LabelEstimate.Text = resources.GetString("LabelEstimate.Text")
        Me.LabelEstimate.TextAlign = CType(resources.GetObject("LabelEstimate.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.LabelEstimate.Visible = CType(resources.GetObject("LabelEstimate.Visible"), Boolean)
        Me.LabelEstimate.WordWrap = CType(resources.GetObject("LabelEstimate.WordWrap"), Boolean)
        '
        'IngeCTN
        '
        Me.IngeCTN.AccessibleDescription = resources.GetString("IngeCTN.AccessibleDescription")
        Me.IngeCTN.AccessibleName = resources.GetString("IngeCTN.AccessibleName")
        Me.IngeCTN.Anchor = CType(resources.GetObject("IngeCTN.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.IngeCTN.BackgroundImage = CType(resources.GetObject("IngeCTN.BackgroundImage"), System.Drawing.Image)
        Me.IngeCTN.Dock = CType(resources.GetObject("IngeCTN.Dock"), System.Windows.Forms.DockStyle)
        Me.IngeCTN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IngeCTN.Enabled = CType(resources.GetObject("IngeCTN.Enabled"), Boolean)
        Me.IngeCTN.Font = CType(resources.GetObject("IngeCTN.Font"), System.Drawing.Font)
        Me.IngeCTN.ImeMode = CType(resources.GetObject("IngeCTN.ImeMode"), System.Windows.Forms.ImeMode)
        Me.IngeCTN.IntegralHeight = CType(resources.GetObject("IngeCTN.IntegralHeight"), Boolean)
        Me.IngeCTN.ItemHeight = CType(resources.GetObject("IngeCTN.ItemHeight"), Integer)
        Me.IngeCTN.Location = CType(resources.GetObject("IngeCTN.Location"), System.Drawing.Point)
        Me.IngeCTN.MaxDropDownItems = CType(resources.GetObject("IngeCTN.MaxDropDownItems"), Integer)
        Me.IngeCTN.MaxLength = CType(resources.GetObject("IngeCTN.MaxLength"), Integer)
        Me.IngeCTN.Name = "IngeCTN"
        Me.IngeCTN.RightToLeft = CType(resources.GetObject("IngeCTN.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.IngeCTN.Size = CType(resources.GetObject("IngeCTN.Size"), System.Drawing.Size)
        Me.IngeCTN.Sorted = True
        Me.IngeCTN.TabIndex = CType(resources.GetObject("IngeCTN.TabIndex"), Integer)
        Me.IngeCTN.Text = resources.GetString("IngeCTN.Text")
        Me.IngeCTN.Visible = CType(resources.GetObject("IngeCTN.Visible"), Boolean)
        '
        'BeCTN
        '
        Me.BeCTN.AccessibleDescription = resources.GetString("BeCTN.AccessibleDescription")
        Me.BeCTN.AccessibleName = resources.GetString("BeCTN.AccessibleName")
        Me.BeCTN.Anchor = CType(resources.GetObject("BeCTN.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.BeCTN.BackgroundImage = CType(resources.GetObject("BeCTN.BackgroundImage"), System.Drawing.Image)
        Me.BeCTN.Dock = CType(resources.GetObject("BeCTN.Dock"), System.Windows.Forms.DockStyle)
        Me.BeCTN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BeCTN.Enabled = CType(resources.GetObject("BeCTN.Enabled"), Boolean)
        Me.BeCTN.Font = CType(resources.GetObject("BeCTN.Font"), System.Drawing.Font)
        Me.BeCTN.ImeMode = CType(resources.GetObject("BeCTN.ImeMode"), System.Windows.Forms.ImeMode)
        Me.BeCTN.IntegralHeight = CType(resources.GetObject("BeCTN.IntegralHeight"), Boolean)
        Me.BeCTN.ItemHeight = CType(resources.GetObject("BeCTN.ItemHeight"), Integer)
        Me.BeCTN.Location = CType(resources.GetObject("BeCTN.Location"), System.Drawing.Point)
        Me.BeCTN.MaxDropDownItems = CType(resources.GetObject("BeCTN.MaxDropDownItems"), Integer)
        Me.BeCTN.MaxLength = CType(resources.GetObject("BeCTN.MaxLength"), Integer)
        Me.BeCTN.Name = "BeCTN"
        Me.BeCTN.RightToLeft = CType(resources.GetObject("BeCTN.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.BeCTN.Size = CType(resources.GetObject("BeCTN.Size"), System.Drawing.Size)
        Me.BeCTN.Sorted = True
        Me.BeCTN.TabIndex = CType(resources.GetObject("BeCTN.TabIndex"), Integer)
        Me.BeCTN.Text = resources.GetString("BeCTN.Text")
        Me.BeCTN.Visible = CType(resources.GetObject("BeCTN.Visible"), Boolean)
        '
        'ForemanCTN
        '
        Me.ForemanCTN.AccessibleDescription = resources.GetString("ForemanCTN.AccessibleDescription")
        Me.ForemanCTN.AccessibleName = resources.GetString("ForemanCTN.AccessibleName")
        Me.ForemanCTN.Anchor = CType(resources.GetObject("ForemanCTN.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ForemanCTN.BackgroundImage = CType(resources.GetObject("ForemanCTN.BackgroundImage"), System.Drawing.Image)
        Me.ForemanCTN.Dock = CType(resources.GetObject("ForemanCTN.Dock"), System.Windows.Forms.DockStyle)
        Me.ForemanCTN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForemanCTN.Enabled = CType(resources.GetObject("ForemanCTN.Enabled"), Boolean)
        Me.ForemanCTN.Font = CType(resources.GetObject("ForemanCTN.Font"), System.Drawing.Font)
        Me.ForemanCTN.ImeMode = CType(resources.GetObject("ForemanCTN.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ForemanCTN.IntegralHeight = CType(resources.GetObject("ForemanCTN.IntegralHeight"), Boolean)
        Me.ForemanCTN.ItemHeight = CType(resources.GetObject("ForemanCTN.ItemHeight"), Integer)
        Me.ForemanCTN.Location = CType(resources.GetObject("ForemanCTN.Location"), System.Drawing.Point)
        Me.ForemanCTN.MaxDropDownItems = CType(resources.GetObject("ForemanCTN.MaxDropDownItems"), Integer)
        Me.ForemanCTN.MaxLength = CType(resources.GetObject("ForemanCTN.MaxLength"), Integer)
        Me.ForemanCTN.Name = "ForemanCTN"
        Me.ForemanCTN.RightToLeft = CType(resources.GetObject("ForemanCTN.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ForemanCTN.Size = CType(resources.GetObject("ForemanCTN.Size"), System.Drawing.Size)
        Me.ForemanCTN.Sorted = True
        Me.ForemanCTN.TabIndex = CType(resources.GetObject("ForemanCTN.TabIndex"), Integer)
        Me.ForemanCTN.Text = resources.GetString("ForemanCTN.Text")
        Me.ForemanCTN.Visible = CType(resources.GetObject("ForemanCTN.Visible"), Boolean)
        '
        'ClientCTN
        '
        Me.ClientCTN.AccessibleDescription = resources.GetString("ClientCTN.AccessibleDescription")
        Me.ClientCTN.AccessibleName = resources.GetString("ClientCTN.AccessibleName")
        Me.ClientCTN.Anchor = CType(resources.GetObject("ClientCTN.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ClientCTN.BackgroundImage = CType(resources.GetObject("ClientCTN.BackgroundImage"), System.Drawing.Image)
        Me.ClientCTN.Dock = CType(resources.GetObject("ClientCTN.Dock"), System.Windows.Forms.DockStyle)
        Me.ClientCTN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ClientCTN.Enabled = CType(resources.GetObject("ClientCTN.Enabled"), Boolean)
        Me.ClientCTN.Font = CType(resources.GetObject("ClientCTN.Font"), System.Drawing.Font)
        Me.ClientCTN.ImeMode = CType(resources.GetObject("ClientCTN.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ClientCTN.IntegralHeight = CType(resources.GetObject("ClientCTN.IntegralHeight"), Boolean)
        Me.ClientCTN.ItemHeight = CType(resources.GetObject("ClientCTN.ItemHeight"), Integer)
        Me.ClientCTN.Location = CType(resources.GetObject("ClientCTN.Location"), System.Drawing.Point)
        Me.ClientCTN.MaxDropDownItems = CType(resources.GetObject("ClientCTN.MaxDropDownItems"), Integer)
        Me.ClientCTN.MaxLength = CType(resources.GetObject("ClientCTN.MaxLength"), Integer)
        Me.ClientCTN.Name = "ClientCTN"
        Me.ClientCTN.RightToLeft = CType(resources.GetObject("ClientCTN.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ClientCTN.Size = CType(resources.GetObject("ClientCTN.Size"), System.Drawing.Size)
        Me.ClientCTN.Sorted = True
        Me.ClientCTN.TabIndex = CType(resources.GetObject("ClientCTN.TabIndex"), Integer)
        Me.ClientCTN.Text = resources.GetString("ClientCTN.Text")
        Me.ClientCTN.Visible = CType(resources.GetObject("ClientCTN.Visible"), Boolean)
        '
        'ButtonDelete
        '
        Me.ButtonDelete.AccessibleDescription = resources.GetString("ButtonDelete.AccessibleDescription")
        Me.ButtonDelete.AccessibleName = resources.GetString("ButtonDelete.AccessibleName")
        Me.ButtonDelete.Anchor = CType(resources.GetObject("ButtonDelete.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ButtonDelete.BackgroundImage = CType(resources.GetObject("ButtonDelete.BackgroundImage"), System.Drawing.Image)
        Me.ButtonDelete.Dock = CType(resources.GetObject("ButtonDelete.Dock"), System.Windows.Forms.DockStyle)
        Me.ButtonDelete.Enabled = CType(resources.GetObject("ButtonDelete.Enabled"), Boolean)
        Me.ButtonDelete.FlatStyle = CType(resources.GetObject("ButtonDelete.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.ButtonDelete.Font = CType(resources.GetObject("ButtonDelete.Font"), System.Drawing.Font)
        Me.ButtonDelete.Image = CType(resources.GetObject("ButtonDelete.Image"), System.Drawing.Image)
        Me.ButtonDelete.ImageAlign = CType(resources.GetObject("ButtonDelete.ImageAlign"), System.Drawing.ContentAlignment)
        Me.ButtonDelete.ImageIndex = CType(resources.GetObject("ButtonDelete.ImageIndex"), Integer)
        Me.ButtonDelete.ImeMode = CType(resources.GetObject("ButtonDelete.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ButtonDelete.Location = CType(resources.GetObject("ButtonDelete.Location"), System.Drawing.Point)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.RightToLeft = CType(resources.GetObject("ButtonDelete.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ButtonDelete.Size = CType(resources.GetObject("ButtonDelete.Size"), System.Drawing.Size)
        Me.ButtonDelete.TabIndex = CType(resources.GetObject("ButtonDelete.TabIndex"), Integer)
        Me.ButtonDelete.Text = resources.GetString("ButtonDelete.Text")
        Me.ButtonDelete.TextAlign = CType(resources.GetObject("ButtonDelete.TextAlign"), System.Drawing.ContentAlignment)
        Me.ButtonDelete.Visible = CType(resources.GetObject("ButtonDelete.Visible"), Boolean)
        '
        'ButtonNew
        '
        Me.ButtonNew.AccessibleDescription = resources.GetString("ButtonNew.AccessibleDescription")
        Me.ButtonNew.AccessibleName = resources.GetString("ButtonNew.AccessibleName")
        Me.ButtonNew.Anchor = CType(resources.GetObject("ButtonNew.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ButtonNew.BackgroundImage = CType(resources.GetObject("ButtonNew.BackgroundImage"), System.Drawing.Image)
        Me.ButtonNew.Dock = CType(resources.GetObject("ButtonNew.Dock"), System.Windows.Forms.DockStyle)
        Me.ButtonNew.Enabled = CType(resources.GetObject("ButtonNew.Enabled"), Boolean)
        Me.ButtonNew.FlatStyle = CType(resources.GetObject("ButtonNew.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.ButtonNew.Font = CType(resources.GetObject("ButtonNew.Font"), System.Drawing.Font)
        Me.ButtonNew.Image = CType(resources.GetObject("ButtonNew.Image"), System.Drawing.Image)
        Me.ButtonNew.ImageAlign = CType(resources.GetObject("ButtonNew.ImageAlign"), System.Drawing.ContentAlignment)
        Me.ButtonNew.ImageIndex = CType(resources.GetObject("ButtonNew.ImageIndex"), Integer)
        Me.ButtonNew.ImeMode = CType(resources.GetObject("ButtonNew.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ButtonNew.Location = CType(resources.GetObject("ButtonNew.Location"), System.Drawing.Point)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.RightToLeft = CType(resources.GetObject("ButtonNew.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ButtonNew.Size = CType(resources.GetObject("ButtonNew.Size"), System.Drawing.Size)
        Me.ButtonNew.TabIndex = CType(resources.GetObject("ButtonNew.TabIndex"), Integer)
        Me.ButtonNew.Text = resources.GetString("ButtonNew.Text")
        Me.ButtonNew.TextAlign = CType(resources.GetObject("ButtonNew.TextAlign"), System.Drawing.ContentAlignment)
        Me.ButtonNew.Visible = CType(resources.GetObject("ButtonNew.Visible"), Boolean)
        '
        'ButtonChange
        '
        Me.ButtonChange.AccessibleDescription = resources.GetString("ButtonChange.AccessibleDescription")
        Me.ButtonChange.AccessibleName = resources.GetString("ButtonChange.AccessibleName")
        Me.ButtonChange.Anchor = CType(resources.GetObject("ButtonChange.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ButtonChange.BackgroundImage = CType(resources.GetObject("ButtonChange.BackgroundImage"), System.Drawing.Image)
        Me.ButtonChange.Dock = CType(resources.GetObject("ButtonChange.Dock"), System.Windows.Forms.DockStyle)
        Me.ButtonChange.Enabled = CType(resources.GetObject("ButtonChange.Enabled"), Boolean)
        Me.ButtonChange.FlatStyle = CType(resources.GetObject("ButtonChange.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.ButtonChange.Font = CType(resources.GetObject("ButtonChange.Font"), System.Drawing.Font)
        Me.ButtonChange.Image = CType(resources.GetObject("ButtonChange.Image"), System.Drawing.Image)
        Me.ButtonChange.ImageAlign = CType(resources.GetObject("ButtonChange.ImageAlign"), System.Drawing.ContentAlignment)
        Me.ButtonChange.ImageIndex = CType(resources.GetObject("ButtonChange.ImageIndex"), Integer)
        Me.ButtonChange.ImeMode = CType(resources.GetObject("ButtonChange.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ButtonChange.Location = CType(resources.GetObject("ButtonChange.Location"), System.Drawing.Point)
        Me.ButtonChange.Name = "ButtonChange"
        Me.ButtonChange.RightToLeft = CType(resources.GetObject("ButtonChange.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ButtonChange.Size = CType(resources.GetObject("ButtonChange.Size"), System.Drawing.Size)
        Me.ButtonChange.TabIndex = CType(resources.GetObject("ButtonChange.TabIndex"), Integer)
        Me.ButtonChange.Text = resources.GetString("ButtonChange.Text")
        Me.ButtonChange.TextAlign = CType(resources.GetObject("ButtonChange.TextAlign"), System.Drawing.ContentAlignment)
        Me.ButtonChange.Visible = CType(resources.GetObject("ButtonChange.Visible"), Boolean)
        '
        'Label93
        '
        Me.Label93.AccessibleDescription = resources.GetString("Label93.AccessibleDescription")
        Me.Label93.AccessibleName = resources.GetString("Label93.AccessibleName")
        Me.Label93.Anchor = CType(resources.GetObject("Label93.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label93.AutoSize = CType(resources.GetObject("Label93.AutoSize"), Boolean)
        Me.Label93.Dock = CType(resources.GetObject("Label93.Dock"), System.Windows.Forms.DockStyle)
        Me.Label93.Enabled = CType(resources.GetObject("Label93.Enabled"), Boolean)
        Me.Label93.Font = CType(resources.GetObject("Label93.Font"), System.Drawing.Font)
        Me.Label93.Image = CType(resources.GetObject("Label93.Image"), System.Drawing.Image)
        Me.Label93.ImageAlign = CType(resources.GetObject("Label93.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label93.ImageIndex = CType(resources.GetObject("Label93.ImageIndex"), Integer)
        Me.Label93.ImeMode = CType(resources.GetObject("Label93.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label93.Location = CType(resources.GetObject("Label93.Location"), System.Drawing.Point)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = CType(resources.GetObject("Label93.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label93.Size = CType(resources.GetObject("Label93.Size"), System.Drawing.Size)
        Me.Label93.TabIndex = CType(resources.GetObject("Label93.TabIndex"), Integer)
        Me.Label93.Text = resources.GetString("Label93.Text")
        Me.Label93.TextAlign = CType(resources.GetObject("Label93.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label93.Visible = CType(resources.GetObject("Label93.Visible"), Boolean)
        '
        'Label92
        '
        Me.Label92.AccessibleDescription = resources.GetString("Label92.AccessibleDescription")
        Me.Label92.AccessibleName = resources.GetString("Label92.AccessibleName")
        Me.Label92.Anchor = CType(resources.GetObject("Label92.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label92.AutoSize = CType(resources.GetObject("Label92.AutoSize"), Boolean)
        Me.Label92.Dock = CType(resources.GetObject("Label92.Dock"), System.Windows.Forms.DockStyle)
        Me.Label92.Enabled = CType(resources.GetObject("Label92.Enabled"), Boolean)
        Me.Label92.Font = CType(resources.GetObject("Label92.Font"), System.Drawing.Font)
        Me.Label92.Image = CType(resources.GetObject("Label92.Image"), System.Drawing.Image)
        Me.Label92.ImageAlign = CType(resources.GetObject("Label92.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label92.ImageIndex = CType(resources.GetObject("Label92.ImageIndex"), Integer)
        Me.Label92.ImeMode = CType(resources.GetObject("Label92.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label92.Location = CType(resources.GetObject("Label92.Location"), System.Drawing.Point)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = CType(resources.GetObject("Label92.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label92.Size = CType(resources.GetObject("Label92.Size"), System.Drawing.Size)
        Me.Label92.TabIndex = CType(resources.GetObject("Label92.TabIndex"), Integer)
        Me.Label92.Text = resources.GetString("Label92.Text")
        Me.Label92.TextAlign = CType(resources.GetObject("Label92.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label92.Visible = CType(resources.GetObject("Label92.Visible"), Boolean)
        '
        'ComboResult
        '
        Me.ComboResult.AccessibleDescription = resources.GetString("ComboResult.AccessibleDescription")
        Me.ComboResult.AccessibleName = resources.GetString("ComboResult.AccessibleName")
        Me.ComboResult.Anchor = CType(resources.GetObject("ComboResult.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ComboResult.BackgroundImage = CType(resources.GetObject("ComboResult.BackgroundImage"), System.Drawing.Image)
        Me.ComboResult.Dock = CType(resources.GetObject("ComboResult.Dock"), System.Windows.Forms.DockStyle)
        Me.ComboResult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboResult.Enabled = CType(resources.GetObject("ComboResult.Enabled"), Boolean)
        Me.ComboResult.Font = CType(resources.GetObject("ComboResult.Font"), System.Drawing.Font)
        Me.ComboResult.ImeMode = CType(resources.GetObject("ComboResult.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ComboResult.IntegralHeight = CType(resources.GetObject("ComboResult.IntegralHeight"), Boolean)
        Me.ComboResult.ItemHeight = CType(resources.GetObject("ComboResult.ItemHeight"), Integer)
        Me.ComboResult.Location = CType(resources.GetObject("ComboResult.Location"), System.Drawing.Point)
        Me.ComboResult.MaxDropDownItems = CType(resources.GetObject("ComboResult.MaxDropDownItems"), Integer)
        Me.ComboResult.MaxLength = CType(resources.GetObject("ComboResult.MaxLength"), Integer)
        Me.ComboResult.Name = "ComboResult"
        Me.ComboResult.RightToLeft = CType(resources.GetObject("ComboResult.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ComboResult.Size = CType(resources.GetObject("ComboResult.Size"), System.Drawing.Size)
        Me.ComboResult.Sorted = True
        Me.ComboResult.TabIndex = CType(resources.GetObject("ComboResult.TabIndex"), Integer)
        Me.ComboResult.Text = resources.GetString("ComboResult.Text")
        Me.ComboResult.Visible = CType(resources.GetObject("ComboResult.Visible"), Boolean)
        '
        'Label91
        '
        Me.Label91.AccessibleDescription = resources.GetString("Label91.AccessibleDescription")
        Me.Label91.AccessibleName = resources.GetString("Label91.AccessibleName")
        Me.Label91.Anchor = CType(resources.GetObject("Label91.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label91.AutoSize = CType(resources.GetObject("Label91.AutoSize"), Boolean)
        Me.Label91.Dock = CType(resources.GetObject("Label91.Dock"), System.Windows.Forms.DockStyle)
        Me.Label91.Enabled = CType(resources.GetObject("Label91.Enabled"), Boolean)
        Me.Label91.Font = CType(resources.GetObject("Label91.Font"), System.Drawing.Font)
        Me.Label91.Image = CType(resources.GetObject("Label91.Image"), System.Drawing.Image)
        Me.Label91.ImageAlign = CType(resources.GetObject("Label91.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label91.ImageIndex = CType(resources.GetObject("Label91.ImageIndex"), Integer)
        Me.Label91.ImeMode = CType(resources.GetObject("Label91.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label91.Location = CType(resources.GetObject("Label91.Location"), System.Drawing.Point)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = CType(resources.GetObject("Label91.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label91.Size = CType(resources.GetObject("Label91.Size"), System.Drawing.Size)
        Me.Label91.TabIndex = CType(resources.GetObject("Label91.TabIndex"), Integer)
        Me.Label91.Text = resources.GetString("Label91.Text")
        Me.Label91.TextAlign = CType(resources.GetObject("Label91.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label91.Visible = CType(resources.GetObject("Label91.Visible"), Boolean)
        '
        'ComboRevision
        '
        Me.ComboRevision.AccessibleDescription = resources.GetString("ComboRevision.AccessibleDescription")
        Me.ComboRevision.AccessibleName = resources.GetString("ComboRevision.AccessibleName")
        Me.ComboRevision.Anchor = CType(resources.GetObject("ComboRevision.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ComboRevision.BackgroundImage = CType(resources.GetObject("ComboRevision.BackgroundImage"), System.Drawing.Image)
        Me.ComboRevision.Dock = CType(resources.GetObject("ComboRevision.Dock"), System.Windows.Forms.DockStyle)
        Me.ComboRevision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRevision.Enabled = CType(resources.GetObject("ComboRevision.Enabled"), Boolean)
        Me.ComboRevision.Font = CType(resources.GetObject("ComboRevision.Font"), System.Drawing.Font)
        Me.ComboRevision.ImeMode = CType(resources.GetObject("ComboRevision.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ComboRevision.IntegralHeight = CType(resources.GetObject("ComboRevision.IntegralHeight"), Boolean)
        Me.ComboRevision.ItemHeight = CType(resources.GetObject("ComboRevision.ItemHeight"), Integer)
        Me.ComboRevision.Location = CType(resources.GetObject("ComboRevision.Location"), System.Drawing.Point)
        Me.ComboRevision.MaxDropDownItems = CType(resources.GetObject("ComboRevision.MaxDropDownItems"), Integer)
        Me.ComboRevision.MaxLength = CType(resources.GetObject("ComboRevision.MaxLength"), Integer)
        Me.ComboRevision.Name = "ComboRevision"
        Me.ComboRevision.RightToLeft = CType(resources.GetObject("ComboRevision.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ComboRevision.Size = CType(resources.GetObject("ComboRevision.Size"), System.Drawing.Size)
        Me.ComboRevision.TabIndex = CType(resources.GetObject("ComboRevision.TabIndex"), Integer)
        Me.ComboRevision.Text = resources.GetString("ComboRevision.Text")
        Me.ComboRevision.Visible = CType(resources.GetObject("ComboRevision.Visible"), Boolean)
        '
        'Label90
        '
        Me.Label90.AccessibleDescription = resources.GetString("Label90.AccessibleDescription")
        Me.Label90.AccessibleName = resources.GetString("Label90.AccessibleName")
        Me.Label90.Anchor = CType(resources.GetObject("Label90.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label90.AutoSize = CType(resources.GetObject("Label90.AutoSize"), Boolean)
        Me.Label90.Dock = CType(resources.GetObject("Label90.Dock"), System.Windows.Forms.DockStyle)
        Me.Label90.Enabled = CType(resources.GetObject("Label90.Enabled"), Boolean)
        Me.Label90.Font = CType(resources.GetObject("Label90.Font"), System.Drawing.Font)
        Me.Label90.Image = CType(resources.GetObject("Label90.Image"), System.Drawing.Image)
        Me.Label90.ImageAlign = CType(resources.GetObject("Label90.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label90.ImageIndex = CType(resources.GetObject("Label90.ImageIndex"), Integer)
        Me.Label90.ImeMode = CType(resources.GetObject("Label90.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label90.Location = CType(resources.GetObject("Label90.Location"), System.Drawing.Point)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = CType(resources.GetObject("Label90.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label90.Size = CType(resources.GetObject("Label90.Size"), System.Drawing.Size)
        Me.Label90.TabIndex = CType(resources.GetObject("Label90.TabIndex"), Integer)
        Me.Label90.Text = resources.GetString("Label90.Text")
        Me.Label90.TextAlign = CType(resources.GetObject("Label90.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label90.Visible = CType(resources.GetObject("Label90.Visible"), Boolean)
        '
        'ComboStudy
        '
        Me.ComboStudy.AccessibleDescription = resources.GetString("ComboStudy.AccessibleDescription")
        Me.ComboStudy.AccessibleName = resources.GetString("ComboStudy.AccessibleName")
        Me.ComboStudy.Anchor = CType(resources.GetObject("ComboStudy.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ComboStudy.BackgroundImage = CType(resources.GetObject("ComboStudy.BackgroundImage"), System.Drawing.Image)
        Me.ComboStudy.Dock = CType(resources.GetObject("ComboStudy.Dock"), System.Windows.Forms.DockStyle)
        Me.ComboStudy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStudy.Enabled = CType(resources.GetObject("ComboStudy.Enabled"), Boolean)
        Me.ComboStudy.Font = CType(resources.GetObject("ComboStudy.Font"), System.Drawing.Font)
        Me.ComboStudy.ImeMode = CType(resources.GetObject("ComboStudy.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ComboStudy.IntegralHeight = CType(resources.GetObject("ComboStudy.IntegralHeight"), Boolean)
        Me.ComboStudy.ItemHeight = CType(resources.GetObject("ComboStudy.ItemHeight"), Integer)
        Me.ComboStudy.Location = CType(resources.GetObject("ComboStudy.Location"), System.Drawing.Point)
        Me.ComboStudy.MaxDropDownItems = CType(resources.GetObject("ComboStudy.MaxDropDownItems"), Integer)
        Me.ComboStudy.MaxLength = CType(resources.GetObject("ComboStudy.MaxLength"), Integer)
        Me.ComboStudy.Name = "ComboStudy"
        Me.ComboStudy.RightToLeft = CType(resources.GetObject("ComboStudy.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ComboStudy.Size = CType(resources.GetObject("ComboStudy.Size"), System.Drawing.Size)
        Me.ComboStudy.Sorted = True
        Me.ComboStudy.TabIndex = CType(resources.GetObject("ComboStudy.TabIndex"), Integer)
        Me.ComboStudy.Text = resources.GetString("ComboStudy.Text")
        Me.ComboStudy.Visible = CType(resources.GetObject("ComboStudy.Visible"), Boolean)
        '
        'Label89
        '
        Me.Label89.AccessibleDescription = resources.GetString("Label89.AccessibleDescription")
        Me.Label89.AccessibleName = resources.GetString("Label89.AccessibleName")
        Me.Label89.Anchor = CType(resources.GetObject("Label89.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label89.AutoSize = CType(resources.GetObject("Label89.AutoSize"), Boolean)
        Me.Label89.Dock = CType(resources.GetObject("Label89.Dock"), System.Windows.Forms.DockStyle)
        Me.Label89.Enabled = CType(resources.GetObject("Label89.Enabled"), Boolean)
        Me.Label89.Font = CType(resources.GetObject("Label89.Font"), System.Drawing.Font)
        Me.Label89.Image = CType(resources.GetObject("Label89.Image"), System.Drawing.Image)
        Me.Label89.ImageAlign = CType(resources.GetObject("Label89.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label89.ImageIndex = CType(resources.GetObject("Label89.ImageIndex"), Integer)
        Me.Label89.ImeMode = CType(resources.GetObject("Label89.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label89.Location = CType(resources.GetObject("Label89.Location"), System.Drawing.Point)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = CType(resources.GetObject("Label89.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label89.Size = CType(resources.GetObject("Label89.Size"), System.Drawing.Size)
        Me.Label89.TabIndex = CType(resources.GetObject("Label89.TabIndex"), Integer)
        Me.Label89.Text = resources.GetString("Label89.Text")
        Me.Label89.TextAlign = CType(resources.GetObject("Label89.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label89.Visible = CType(resources.GetObject("Label89.Visible"), Boolean)
        '
        'ComboKindAO
        '
        Me.ComboKindAO.AccessibleDescription = resources.GetString("ComboKindAO.AccessibleDescription")
        Me.ComboKindAO.AccessibleName = resources.GetString("ComboKindAO.AccessibleName")
        Me.ComboKindAO.Anchor = CType(resources.GetObject("ComboKindAO.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ComboKindAO.BackgroundImage = CType(resources.GetObject("ComboKindAO.BackgroundImage"), System.Drawing.Image)
        Me.ComboKindAO.Dock = CType(resources.GetObject("ComboKindAO.Dock"), System.Windows.Forms.DockStyle)
        Me.ComboKindAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKindAO.Enabled = CType(resources.GetObject("ComboKindAO.Enabled"), Boolean)
        Me.ComboKindAO.Font = CType(resources.GetObject("ComboKindAO.Font"), System.Drawing.Font)
        Me.ComboKindAO.ImeMode = CType(resources.GetObject("ComboKindAO.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ComboKindAO.IntegralHeight = CType(resources.GetObject("ComboKindAO.IntegralHeight"), Boolean)
        Me.ComboKindAO.ItemHeight = CType(resources.GetObject("ComboKindAO.ItemHeight"), Integer)
        Me.ComboKindAO.Location = CType(resources.GetObject("ComboKindAO.Location"), System.Drawing.Point)
        Me.ComboKindAO.MaxDropDownItems = CType(resources.GetObject("ComboKindAO.MaxDropDownItems"), Integer)
        Me.ComboKindAO.MaxLength = CType(resources.GetObject("ComboKindAO.MaxLength"), Integer)
        Me.ComboKindAO.Name = "ComboKindAO"
        Me.ComboKindAO.RightToLeft = CType(resources.GetObject("ComboKindAO.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ComboKindAO.Size = CType(resources.GetObject("ComboKindAO.Size"), System.Drawing.Size)
        Me.ComboKindAO.Sorted = True
        Me.ComboKindAO.TabIndex = CType(resources.GetObject("ComboKindAO.TabIndex"), Integer)
        Me.ComboKindAO.Text = resources.GetString("ComboKindAO.Text")
    End Sub

#End Region

End Class
