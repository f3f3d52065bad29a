Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookForm))
        Me.DevisExt.Controls.Add(Me.CurrentCheck)
        Me.DevisExt.Controls.Add(Me.SensitiveCheck)
        Me.DevisExt.Controls.Add(Me.Label45)
        Me.DevisExt.Controls.Add(Me.DateTimeRealEnd)
        Me.DevisExt.Controls.Add(Me.Label44)
        Me.DevisExt.Controls.Add(Me.DateTimeExpectedEnd)
        Me.DevisExt.Controls.Add(Me.Label42)
        Me.DevisExt.Controls.Add(Me.ExpectedMargin)
        Me.DevisExt.Controls.Add(Me.BusinessNumber)
        Me.DevisExt.Controls.Add(Me.Label41)
        Me.DevisExt.Controls.Add(Me.OrderNumber)
        Me.DevisExt.Controls.Add(Me.Label40)
        Me.DevisExt.Controls.Add(Me.Label39)
        Me.DevisExt.Controls.Add(Me.CodeTIC)
        Me.DevisExt.Controls.Add(Me.CurrencyOrder)
        Me.DevisExt.Controls.Add(Me.Label38)
        Me.DevisExt.Controls.Add(Me.AmountOrder)
        Me.DevisExt.Controls.Add(Me.DateTimeOrder)
        Me.DevisExt.Controls.Add(Me.Label37)
        Me.DevisExt.Controls.Add(Me.Label34)
        Me.DevisExt.Controls.Add(Me.OrderBox)
        Me.DevisExt.Dock = CType(resources.GetObject("DevisExt.Dock"), System.Windows.Forms.DockStyle)
        Me.DevisExt.Enabled = CType(resources.GetObject("DevisExt.Enabled"), Boolean)
        Me.DevisExt.Font = CType(resources.GetObject("DevisExt.Font"), System.Drawing.Font)
        Me.DevisExt.ImeMode = CType(resources.GetObject("DevisExt.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DevisExt.Location = CType(resources.GetObject("DevisExt.Location"), System.Drawing.Point)
        Me.DevisExt.Name = "DevisExt"
        Me.DevisExt.RightToLeft = CType(resources.GetObject("DevisExt.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DevisExt.Size = CType(resources.GetObject("DevisExt.Size"), System.Drawing.Size)
        Me.DevisExt.TabIndex = CType(resources.GetObject("DevisExt.TabIndex"), Integer)
        Me.DevisExt.Text = resources.GetString("DevisExt.Text")
        Me.DevisExt.Visible = CType(resources.GetObject("DevisExt.Visible"), Boolean)
        '
        'Label43
        '
        Me.Label43.AccessibleDescription = resources.GetString("Label43.AccessibleDescription")
        Me.Label43.AccessibleName = resources.GetString("Label43.AccessibleName")
        Me.Label43.Anchor = CType(resources.GetObject("Label43.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label43.AutoSize = CType(resources.GetObject("Label43.AutoSize"), Boolean)
        Me.Label43.Dock = CType(resources.GetObject("Label43.Dock"), System.Windows.Forms.DockStyle)
        Me.Label43.Enabled = CType(resources.GetObject("Label43.Enabled"), Boolean)
        Me.Label43.Font = CType(resources.GetObject("Label43.Font"), System.Drawing.Font)
        Me.Label43.Image = CType(resources.GetObject("Label43.Image"), System.Drawing.Image)
        Me.Label43.ImageAlign = CType(resources.GetObject("Label43.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label43.ImageIndex = CType(resources.GetObject("Label43.ImageIndex"), Integer)
        Me.Label43.ImeMode = CType(resources.GetObject("Label43.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label43.Location = CType(resources.GetObject("Label43.Location"), System.Drawing.Point)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = CType(resources.GetObject("Label43.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label43.Size = CType(resources.GetObject("Label43.Size"), System.Drawing.Size)
        Me.Label43.TabIndex = CType(resources.GetObject("Label43.TabIndex"), Integer)
        Me.Label43.Text = resources.GetString("Label43.Text")
        Me.Label43.TextAlign = CType(resources.GetObject("Label43.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label43.Visible = CType(resources.GetObject("Label43.Visible"), Boolean)
        '
        'RealMargin
        '
        Me.RealMargin.AccessibleDescription = resources.GetString("RealMargin.AccessibleDescription")
        Me.RealMargin.AccessibleName = resources.GetString("RealMargin.AccessibleName")
        Me.RealMargin.Anchor = CType(resources.GetObject("RealMargin.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.RealMargin.AutoSize = CType(resources.GetObject("RealMargin.AutoSize"), Boolean)
        Me.RealMargin.BackColor = System.Drawing.SystemColors.Control
        Me.RealMargin.BackgroundImage = CType(resources.GetObject("RealMargin.BackgroundImage"), System.Drawing.Image)
        Me.RealMargin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RealMargin.Dock = CType(resources.GetObject("RealMargin.Dock"), System.Windows.Forms.DockStyle)
        Me.RealMargin.Enabled = CType(resources.GetObject("RealMargin.Enabled"), Boolean)
        Me.RealMargin.Font = CType(resources.GetObject("RealMargin.Font"), System.Drawing.Font)
        Me.RealMargin.ImeMode = CType(resources.GetObject("RealMargin.ImeMode"), System.Windows.Forms.ImeMode)
        Me.RealMargin.Location = CType(resources.GetObject("RealMargin.Location"), System.Drawing.Point)
        Me.RealMargin.MaxLength = CType(resources.GetObject("RealMargin.MaxLength"), Integer)
        Me.RealMargin.Multiline = CType(resources.GetObject("RealMargin.Multiline"), Boolean)
        Me.RealMargin.Name = "RealMargin"
        Me.RealMargin.PasswordChar = CType(resources.GetObject("RealMargin.PasswordChar"), Char)
        Me.RealMargin.RightToLeft = CType(resources.GetObject("RealMargin.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.RealMargin.ScrollBars = CType(resources.GetObject("RealMargin.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.RealMargin.Size = CType(resources.GetObject("RealMargin.Size"), System.Drawing.Size)
        Me.RealMargin.TabIndex = CType(resources.GetObject("RealMargin.TabIndex"), Integer)
        Me.RealMargin.Text = resources.GetString("RealMargin.Text")
        Me.RealMargin.TextAlign = CType(resources.GetObject("RealMargin.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.RealMargin.Visible = CType(resources.GetObject("RealMargin.Visible"), Boolean)
        Me.RealMargin.WordWrap = CType(resources.GetObject("RealMargin.WordWrap"), Boolean)
        '
        'ReceiptCheck
        '
        Me.ReceiptCheck.AccessibleDescription = resources.GetString("ReceiptCheck.AccessibleDescription")
        Me.ReceiptCheck.AccessibleName = resources.GetString("ReceiptCheck.AccessibleName")
        Me.ReceiptCheck.Anchor = CType(resources.GetObject("ReceiptCheck.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ReceiptCheck.Appearance = CType(resources.GetObject("ReceiptCheck.Appearance"), System.Windows.Forms.Appearance)
        Me.ReceiptCheck.BackgroundImage = CType(resources.GetObject("ReceiptCheck.BackgroundImage"), System.Drawing.Image)
        Me.ReceiptCheck.CheckAlign = CType(resources.GetObject("ReceiptCheck.CheckAlign"), System.Drawing.ContentAlignment)
        Me.ReceiptCheck.Dock = CType(resources.GetObject("ReceiptCheck.Dock"), System.Windows.Forms.DockStyle)
        Me.ReceiptCheck.Enabled = CType(resources.GetObject("ReceiptCheck.Enabled"), Boolean)
        Me.ReceiptCheck.FlatStyle = CType(resources.GetObject("ReceiptCheck.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.ReceiptCheck.Font = CType(resources.GetObject("ReceiptCheck.Font"), System.Drawing.Font)
        Me.ReceiptCheck.Image = CType(resources.GetObject("ReceiptCheck.Image"), System.Drawing.Image)
        Me.ReceiptCheck.ImageAlign = CType(resources.GetObject("ReceiptCheck.ImageAlign"), System.Drawing.ContentAlignment)
        Me.ReceiptCheck.ImageIndex = CType(resources.GetObject("ReceiptCheck.ImageIndex"), Integer)
        Me.ReceiptCheck.ImeMode = CType(resources.GetObject("ReceiptCheck.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ReceiptCheck.Location = CType(resources.GetObject("ReceiptCheck.Location"), System.Drawing.Point)
        Me.ReceiptCheck.Name = "ReceiptCheck"
        Me.ReceiptCheck.RightToLeft = CType(resources.GetObject("ReceiptCheck.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ReceiptCheck.Size = CType(resources.GetObject("ReceiptCheck.Size"), System.Drawing.Size)
        Me.ReceiptCheck.TabIndex = CType(resources.GetObject("ReceiptCheck.TabIndex"), Integer)
        Me.ReceiptCheck.Text = resources.GetString("ReceiptCheck.Text")
        Me.ReceiptCheck.TextAlign = CType(resources.GetObject("ReceiptCheck.TextAlign"), System.Drawing.ContentAlignment)
        Me.ReceiptCheck.Visible = CType(resources.GetObject("ReceiptCheck.Visible"), Boolean)
        '
        'CurrentCheck
        '
        Me.CurrentCheck.AccessibleDescription = resources.GetString("CurrentCheck.AccessibleDescription")
        Me.CurrentCheck.AccessibleName = resources.GetString("CurrentCheck.AccessibleName")
        Me.CurrentCheck.Anchor = CType(resources.GetObject("CurrentCheck.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CurrentCheck.Appearance = CType(resources.GetObject("CurrentCheck.Appearance"), System.Windows.Forms.Appearance)
        Me.CurrentCheck.BackgroundImage = CType(resources.GetObject("CurrentCheck.BackgroundImage"), System.Drawing.Image)
        Me.CurrentCheck.CheckAlign = CType(resources.GetObject("CurrentCheck.CheckAlign"), System.Drawing.ContentAlignment)
        Me.CurrentCheck.Dock = CType(resources.GetObject("CurrentCheck.Dock"), System.Windows.Forms.DockStyle)
        Me.CurrentCheck.Enabled = CType(resources.GetObject("CurrentCheck.Enabled"), Boolean)
        Me.CurrentCheck.FlatStyle = CType(resources.GetObject("CurrentCheck.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.CurrentCheck.Font = CType(resources.GetObject("CurrentCheck.Font"), System.Drawing.Font)
        Me.CurrentCheck.Image = CType(resources.GetObject("CurrentCheck.Image"), System.Drawing.Image)
        Me.CurrentCheck.ImageAlign = CType(resources.GetObject("CurrentCheck.ImageAlign"), System.Drawing.ContentAlignment)
        Me.CurrentCheck.ImageIndex = CType(resources.GetObject("CurrentCheck.ImageIndex"), Integer)
        Me.CurrentCheck.ImeMode = CType(resources.GetObject("CurrentCheck.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CurrentCheck.Location = CType(resources.GetObject("CurrentCheck.Location"), System.Drawing.Point)
        Me.CurrentCheck.Name = "CurrentCheck"
        Me.CurrentCheck.RightToLeft = CType(resources.GetObject("CurrentCheck.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CurrentCheck.Size = CType(resources.GetObject("CurrentCheck.Size"), System.Drawing.Size)
        Me.CurrentCheck.TabIndex = CType(resources.GetObject("CurrentCheck.TabIndex"), Integer)
        Me.CurrentCheck.Text = resources.GetString("CurrentCheck.Text")
        Me.CurrentCheck.TextAlign = CType(resources.GetObject("CurrentCheck.TextAlign"), System.Drawing.ContentAlignment)
        Me.CurrentCheck.Visible = CType(resources.GetObject("CurrentCheck.Visible"), Boolean)
        '
        'SensitiveCheck
        '
        Me.SensitiveCheck.AccessibleDescription = resources.GetString("SensitiveCheck.AccessibleDescription")
        Me.SensitiveCheck.AccessibleName = resources.GetString("SensitiveCheck.AccessibleName")
        Me.SensitiveCheck.Anchor = CType(resources.GetObject("SensitiveCheck.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SensitiveCheck.Appearance = CType(resources.GetObject("SensitiveCheck.Appearance"), System.Windows.Forms.Appearance)
        Me.SensitiveCheck.BackgroundImage = CType(resources.GetObject("SensitiveCheck.BackgroundImage"), System.Drawing.Image)
        Me.SensitiveCheck.CheckAlign = CType(resources.GetObject("SensitiveCheck.CheckAlign"), System.Drawing.ContentAlignment)
        Me.SensitiveCheck.Dock = CType(resources.GetObject("SensitiveCheck.Dock"), System.Windows.Forms.DockStyle)
        Me.SensitiveCheck.Enabled = CType(resources.GetObject("SensitiveCheck.Enabled"), Boolean)
        Me.SensitiveCheck.FlatStyle = CType(resources.GetObject("SensitiveCheck.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.SensitiveCheck.Font = CType(resources.GetObject("SensitiveCheck.Font"), System.Drawing.Font)
        Me.SensitiveCheck.Image = CType(resources.GetObject("SensitiveCheck.Image"), System.Drawing.Image)
        Me.SensitiveCheck.ImageAlign = CType(resources.GetObject("SensitiveCheck.ImageAlign"), System.Drawing.ContentAlignment)
        Me.SensitiveCheck.ImageIndex = CType(resources.GetObject("SensitiveCheck.ImageIndex"), Integer)
        Me.SensitiveCheck.ImeMode = CType(resources.GetObject("SensitiveCheck.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SensitiveCheck.Location = CType(resources.GetObject("SensitiveCheck.Location"), System.Drawing.Point)
        Me.SensitiveCheck.Name = "SensitiveCheck"
        Me.SensitiveCheck.RightToLeft = CType(resources.GetObject("SensitiveCheck.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SensitiveCheck.Size = CType(resources.GetObject("SensitiveCheck.Size"), System.Drawing.Size)
        Me.SensitiveCheck.TabIndex = CType(resources.GetObject("SensitiveCheck.TabIndex"), Integer)
        Me.SensitiveCheck.Text = resources.GetString("SensitiveCheck.Text")
        Me.SensitiveCheck.TextAlign = CType(resources.GetObject("SensitiveCheck.TextAlign"), System.Drawing.ContentAlignment)
        Me.SensitiveCheck.Visible = CType(resources.GetObject("SensitiveCheck.Visible"), Boolean)
        '
        'Label45
        '
        Me.Label45.AccessibleDescription = resources.GetString("Label45.AccessibleDescription")
        Me.Label45.AccessibleName = resources.GetString("Label45.AccessibleName")
        Me.Label45.Anchor = CType(resources.GetObject("Label45.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label45.AutoSize = CType(resources.GetObject("Label45.AutoSize"), Boolean)
        Me.Label45.Dock = CType(resources.GetObject("Label45.Dock"), System.Windows.Forms.DockStyle)
        Me.Label45.Enabled = CType(resources.GetObject("Label45.Enabled"), Boolean)
        Me.Label45.Font = CType(resources.GetObject("Label45.Font"), System.Drawing.Font)
        Me.Label45.Image = CType(resources.GetObject("Label45.Image"), System.Drawing.Image)
        Me.Label45.ImageAlign = CType(resources.GetObject("Label45.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label45.ImageIndex = CType(resources.GetObject("Label45.ImageIndex"), Integer)
        Me.Label45.ImeMode = CType(resources.GetObject("Label45.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label45.Location = CType(resources.GetObject("Label45.Location"), System.Drawing.Point)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = CType(resources.GetObject("Label45.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label45.Size = CType(resources.GetObject("Label45.Size"), System.Drawing.Size)
        Me.Label45.TabIndex = CType(resources.GetObject("Label45.TabIndex"), Integer)
        Me.Label45.Text = resources.GetString("Label45.Text")
        Me.Label45.TextAlign = CType(resources.GetObject("Label45.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label45.Visible = CType(resources.GetObject("Label45.Visible"), Boolean)
        '
        'DateTimeRealEnd
        '
        Me.DateTimeRealEnd.AccessibleDescription = resources.GetString("DateTimeRealEnd.AccessibleDescription")
        Me.DateTimeRealEnd.AccessibleName = resources.GetString("DateTimeRealEnd.AccessibleName")
        Me.DateTimeRealEnd.Anchor = CType(resources.GetObject("DateTimeRealEnd.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DateTimeRealEnd.BackgroundImage = CType(resources.GetObject("DateTimeRealEnd.BackgroundImage"), System.Drawing.Image)
        Me.DateTimeRealEnd.CalendarFont = CType(resources.GetObject("DateTimeRealEnd.CalendarFont"), System.Drawing.Font)
        Me.DateTimeRealEnd.Dock = CType(resources.GetObject("DateTimeRealEnd.Dock"), System.Windows.Forms.DockStyle)
        Me.DateTimeRealEnd.DropDownAlign = CType(resources.GetObject("DateTimeRealEnd.DropDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.DateTimeRealEnd.Enabled = CType(resources.GetObject("DateTimeRealEnd.Enabled"), Boolean)
        Me.DateTimeRealEnd.Font = CType(resources.GetObject("DateTimeRealEnd.Font"), System.Drawing.Font)
        Me.DateTimeRealEnd.ImeMode = CType(resources.GetObject("DateTimeRealEnd.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DateTimeRealEnd.Location = CType(resources.GetObject("DateTimeRealEnd.Location"), System.Drawing.Point)
        Me.DateTimeRealEnd.Name = "DateTimeRealEnd"
        Me.DateTimeRealEnd.RightToLeft = CType(resources.GetObject("DateTimeRealEnd.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DateTimeRealEnd.Size = CType(resources.GetObject("DateTimeRealEnd.Size"), System.Drawing.Size)
        Me.DateTimeRealEnd.TabIndex = CType(resources.GetObject("DateTimeRealEnd.TabIndex"), Integer)
        Me.DateTimeRealEnd.Visible = CType(resources.GetObject("DateTimeRealEnd.Visible"), Boolean)
        '
        'Label44
        '
        Me.Label44.AccessibleDescription = resources.GetString("Label44.AccessibleDescription")
        Me.Label44.AccessibleName = resources.GetString("Label44.AccessibleName")
        Me.Label44.Anchor = CType(resources.GetObject("Label44.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label44.AutoSize = CType(resources.GetObject("Label44.AutoSize"), Boolean)
        Me.Label44.Dock = CType(resources.GetObject("Label44.Dock"), System.Windows.Forms.DockStyle)
        Me.Label44.Enabled = CType(resources.GetObject("Label44.Enabled"), Boolean)
        Me.Label44.Font = CType(resources.GetObject("Label44.Font"), System.Drawing.Font)
        Me.Label44.Image = CType(resources.GetObject("Label44.Image"), System.Drawing.Image)
        Me.Label44.ImageAlign = CType(resources.GetObject("Label44.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label44.ImageIndex = CType(resources.GetObject("Label44.ImageIndex"), Integer)
        Me.Label44.ImeMode = CType(resources.GetObject("Label44.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label44.Location = CType(resources.GetObject("Label44.Location"), System.Drawing.Point)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = CType(resources.GetObject("Label44.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label44.Size = CType(resources.GetObject("Label44.Size"), System.Drawing.Size)
        Me.Label44.TabIndex = CType(resources.GetObject("Label44.TabIndex"), Integer)
        Me.Label44.Text = resources.GetString("Label44.Text")
        Me.Label44.TextAlign = CType(resources.GetObject("Label44.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label44.Visible = CType(resources.GetObject("Label44.Visible"), Boolean)
        '
        'DateTimeExpectedEnd
        '
        Me.DateTimeExpectedEnd.AccessibleDescription = resources.GetString("DateTimeExpectedEnd.AccessibleDescription")
        Me.DateTimeExpectedEnd.AccessibleName = resources.GetString("DateTimeExpectedEnd.AccessibleName")
        Me.DateTimeExpectedEnd.Anchor = CType(resources.GetObject("DateTimeExpectedEnd.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DateTimeExpectedEnd.BackgroundImage = CType(resources.GetObject("DateTimeExpectedEnd.BackgroundImage"), System.Drawing.Image)
        Me.DateTimeExpectedEnd.CalendarFont = CType(resources.GetObject("DateTimeExpectedEnd.CalendarFont"), System.Drawing.Font)
        Me.DateTimeExpectedEnd.Dock = CType(resources.GetObject("DateTimeExpectedEnd.Dock"), System.Windows.Forms.DockStyle)
        Me.DateTimeExpectedEnd.DropDownAlign = CType(resources.GetObject("DateTimeExpectedEnd.DropDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.DateTimeExpectedEnd.Enabled = CType(resources.GetObject("DateTimeExpectedEnd.Enabled"), Boolean)
        Me.DateTimeExpectedEnd.Font = CType(resources.GetObject("DateTimeExpectedEnd.Font"), System.Drawing.Font)
        Me.DateTimeExpectedEnd.ImeMode = CType(resources.GetObject("DateTimeExpectedEnd.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DateTimeExpectedEnd.Location = CType(resources.GetObject("DateTimeExpectedEnd.Location"), System.Drawing.Point)
        Me.DateTimeExpectedEnd.Name = "DateTimeExpectedEnd"
        Me.DateTimeExpectedEnd.RightToLeft = CType(resources.GetObject("DateTimeExpectedEnd.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DateTimeExpectedEnd.Size = CType(resources.GetObject("DateTimeExpectedEnd.Size"), System.Drawing.Size)
        Me.DateTimeExpectedEnd.TabIndex = CType(resources.GetObject("DateTimeExpectedEnd.TabIndex"), Integer)
        Me.DateTimeExpectedEnd.Visible = CType(resources.GetObject("DateTimeExpectedEnd.Visible"), Boolean)
        '
        'Label42
        '
        Me.Label42.AccessibleDescription = resources.GetString("Label42.AccessibleDescription")
        Me.Label42.AccessibleName = resources.GetString("Label42.AccessibleName")
        Me.Label42.Anchor = CType(resources.GetObject("Label42.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = CType(resources.GetObject("Label42.AutoSize"), Boolean)
        Me.Label42.Dock = CType(resources.GetObject("Label42.Dock"), System.Windows.Forms.DockStyle)
        Me.Label42.Enabled = CType(resources.GetObject("Label42.Enabled"), Boolean)
        Me.Label42.Font = CType(resources.GetObject("Label42.Font"), System.Drawing.Font)
        Me.Label42.Image = CType(resources.GetObject("Label42.Image"), System.Drawing.Image)
        Me.Label42.ImageAlign = CType(resources.GetObject("Label42.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label42.ImageIndex = CType(resources.GetObject("Label42.ImageIndex"), Integer)
        Me.Label42.ImeMode = CType(resources.GetObject("Label42.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label42.Location = CType(resources.GetObject("Label42.Location"), System.Drawing.Point)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = CType(resources.GetObject("Label42.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label42.Size = CType(resources.GetObject("Label42.Size"), System.Drawing.Size)
        Me.Label42.TabIndex = CType(resources.GetObject("Label42.TabIndex"), Integer)
        Me.Label42.Text = resources.GetString("Label42.Text")
        Me.Label42.TextAlign = CType(resources.GetObject("Label42.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label42.Visible = CType(resources.GetObject("Label42.Visible"), Boolean)
        '
        'ExpectedMargin
        '
        Me.ExpectedMargin.AccessibleDescription = resources.GetString("ExpectedMargin.AccessibleDescription")
        Me.ExpectedMargin.AccessibleName = resources.GetString("ExpectedMargin.AccessibleName")
        Me.ExpectedMargin.Anchor = CType(resources.GetObject("ExpectedMargin.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ExpectedMargin.AutoSize = CType(resources.GetObject("ExpectedMargin.AutoSize"), Boolean)
        Me.ExpectedMargin.BackColor = System.Drawing.SystemColors.Control
        Me.ExpectedMargin.BackgroundImage = CType(resources.GetObject("ExpectedMargin.BackgroundImage"), System.Drawing.Image)
        Me.ExpectedMargin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ExpectedMargin.Dock = CType(resources.GetObject("ExpectedMargin.Dock"), System.Windows.Forms.DockStyle)
        Me.ExpectedMargin.Enabled = CType(resources.GetObject("ExpectedMargin.Enabled"), Boolean)
        Me.ExpectedMargin.Font = CType(resources.GetObject("ExpectedMargin.Font"), System.Drawing.Font)
        Me.ExpectedMargin.ImeMode = CType(resources.GetObject("ExpectedMargin.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ExpectedMargin.Location = CType(resources.GetObject("ExpectedMargin.Location"), System.Drawing.Point)
        Me.ExpectedMargin.MaxLength = CType(resources.GetObject("ExpectedMargin.MaxLength"), Integer)
        Me.ExpectedMargin.Multiline = CType(resources.GetObject("ExpectedMargin.Multiline"), Boolean)
        Me.ExpectedMargin.Name = "ExpectedMargin"
        Me.ExpectedMargin.PasswordChar = CType(resources.GetObject("ExpectedMargin.PasswordChar"), Char)
        Me.ExpectedMargin.RightToLeft = CType(resources.GetObject("ExpectedMargin.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ExpectedMargin.ScrollBars = CType(resources.GetObject("ExpectedMargin.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.ExpectedMargin.Size = CType(resources.GetObject("ExpectedMargin.Size"), System.Drawing.Size)
        Me.ExpectedMargin.TabIndex = CType(resources.GetObject("ExpectedMargin.TabIndex"), Integer)
        Me.ExpectedMargin.Text = resources.GetString("ExpectedMargin.Text")
        Me.ExpectedMargin.TextAlign = CType(resources.GetObject("ExpectedMargin.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ExpectedMargin.Visible = CType(resources.GetObject("ExpectedMargin.Visible"), Boolean)
        Me.ExpectedMargin.WordWrap = CType(resources.GetObject("ExpectedMargin.WordWrap"), Boolean)
        '
        'BusinessNumber
        '
        Me.BusinessNumber.AccessibleDescription = resources.GetString("BusinessNumber.AccessibleDescription")
        Me.BusinessNumber.AccessibleName = resources.GetString("BusinessNumber.AccessibleName")
        Me.BusinessNumber.Anchor = CType(resources.GetObject("BusinessNumber.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.BusinessNumber.AutoSize = CType(resources.GetObject("BusinessNumber.AutoSize"), Boolean)
        Me.BusinessNumber.BackColor = System.Drawing.SystemColors.Control
        Me.BusinessNumber.BackgroundImage = CType(resources.GetObject("BusinessNumber.BackgroundImage"), System.Drawing.Image)
        Me.BusinessNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BusinessNumber.Dock = CType(resources.GetObject("BusinessNumber.Dock"), System.Windows.Forms.DockStyle)
        Me.BusinessNumber.Enabled = CType(resources.GetObject("BusinessNumber.Enabled"), Boolean)
        Me.BusinessNumber.Font = CType(resources.GetObject("BusinessNumber.Font"), System.Drawing.Font)
        Me.BusinessNumber.ImeMode = CType(resources.GetObject("BusinessNumber.ImeMode"), System.Windows.Forms.ImeMode)
        Me.BusinessNumber.Location = CType(resources.GetObject("BusinessNumber.Location"), System.Drawing.Point)
        Me.BusinessNumber.MaxLength = CType(resources.GetObject("BusinessNumber.MaxLength"), Integer)
        Me.BusinessNumber.Multiline = CType(resources.GetObject("BusinessNumber.Multiline"), Boolean)
        Me.BusinessNumber.Name = "BusinessNumber"
        Me.BusinessNumber.PasswordChar = CType(resources.GetObject("BusinessNumber.PasswordChar"), Char)
        Me.BusinessNumber.RightToLeft = CType(resources.GetObject("BusinessNumber.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.BusinessNumber.ScrollBars = CType(resources.GetObject("BusinessNumber.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.BusinessNumber.Size = CType(resources.GetObject("BusinessNumber.Size"), System.Drawing.Size)
        Me.BusinessNumber.TabIndex = CType(resources.GetObject("BusinessNumber.TabIndex"), Integer)
        Me.BusinessNumber.Text = resources.GetString("BusinessNumber.Text")
        Me.BusinessNumber.TextAlign = CType(resources.GetObject("BusinessNumber.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.BusinessNumber.Visible = CType(resources.GetObject("BusinessNumber.Visible"), Boolean)
        Me.BusinessNumber.WordWrap = CType(resources.GetObject("BusinessNumber.WordWrap"), Boolean)
        '
        'Label41
        '
        Me.Label41.AccessibleDescription = resources.GetString("Label41.AccessibleDescription")
        Me.Label41.AccessibleName = resources.GetString("Label41.AccessibleName")
        Me.Label41.Anchor = CType(resources.GetObject("Label41.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = CType(resources.GetObject("Label41.AutoSize"), Boolean)
        Me.Label41.Dock = CType(resources.GetObject("Label41.Dock"), System.Windows.Forms.DockStyle)
        Me.Label41.Enabled = CType(resources.GetObject("Label41.Enabled"), Boolean)
        Me.Label41.Font = CType(resources.GetObject("Label41.Font"), System.Drawing.Font)
        Me.Label41.Image = CType(resources.GetObject("Label41.Image"), System.Drawing.Image)
        Me.Label41.ImageAlign = CType(resources.GetObject("Label41.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label41.ImageIndex = CType(resources.GetObject("Label41.ImageIndex"), Integer)
        Me.Label41.ImeMode = CType(resources.GetObject("Label41.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label41.Location = CType(resources.GetObject("Label41.Location"), System.Drawing.Point)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = CType(resources.GetObject("Label41.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label41.Size = CType(resources.GetObject("Label41.Size"), System.Drawing.Size)
        Me.Label41.TabIndex = CType(resources.GetObject("Label41.TabIndex"), Integer)
        Me.Label41.Text = resources.GetString("Label41.Text")
        Me.Label41.TextAlign = CType(resources.GetObject("Label41.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label41.Visible = CType(resources.GetObject("Label41.Visible"), Boolean)
        '
        'OrderNumber
        '
        Me.OrderNumber.AccessibleDescription = resources.GetString("OrderNumber.AccessibleDescription")
        Me.OrderNumber.AccessibleName = resources.GetString("OrderNumber.AccessibleName")
        Me.OrderNumber.Anchor = CType(resources.GetObject("OrderNumber.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.OrderNumber.AutoSize = CType(resources.GetObject("OrderNumber.AutoSize"), Boolean)
        Me.OrderNumber.BackColor = System.Drawing.SystemColors.Control
        Me.OrderNumber.BackgroundImage = CType(resources.GetObject("OrderNumber.BackgroundImage"), System.Drawing.Image)
        Me.OrderNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.OrderNumber.Dock = CType(resources.GetObject("OrderNumber.Dock"), System.Windows.Forms.DockStyle)
        Me.OrderNumber.Enabled = CType(resources.GetObject("OrderNumber.Enabled"), Boolean)
        Me.OrderNumber.Font = CType(resources.GetObject("OrderNumber.Font"), System.Drawing.Font)
        Me.OrderNumber.ImeMode = CType(resources.GetObject("OrderNumber.ImeMode"), System.Windows.Forms.ImeMode)
        Me.OrderNumber.Location = CType(resources.GetObject("OrderNumber.Location"), System.Drawing.Point)
        Me.OrderNumber.MaxLength = CType(resources.GetObject("OrderNumber.MaxLength"), Integer)
        Me.OrderNumber.Multiline = CType(resources.GetObject("OrderNumber.Multiline"), Boolean)
        Me.OrderNumber.Name = "OrderNumber"
        Me.OrderNumber.PasswordChar = CType(resources.GetObject("OrderNumber.PasswordChar"), Char)
        Me.OrderNumber.RightToLeft = CType(resources.GetObject("OrderNumber.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.OrderNumber.ScrollBars = CType(resources.GetObject("OrderNumber.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.OrderNumber.Size = CType(resources.GetObject("OrderNumber.Size"), System.Drawing.Size)
        Me.OrderNumber.TabIndex = CType(resources.GetObject("OrderNumber.TabIndex"), Integer)
        Me.OrderNumber.Text = resources.GetString("OrderNumber.Text")
        Me.OrderNumber.TextAlign = CType(resources.GetObject("OrderNumber.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.OrderNumber.Visible = CType(resources.GetObject("OrderNumber.Visible"), Boolean)
        Me.OrderNumber.WordWrap = CType(resources.GetObject("OrderNumber.WordWrap"), Boolean)
        '
        'Label40
        '
        Me.Label40.AccessibleDescription = resources.GetString("Label40.AccessibleDescription")
        Me.Label40.AccessibleName = resources.GetString("Label40.AccessibleName")
        Me.Label40.Anchor = CType(resources.GetObject("Label40.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label40.AutoSize = CType(resources.GetObject("Label40.AutoSize"), Boolean)
        Me.Label40.Dock = CType(resources.GetObject("Label40.Dock"), System.Windows.Forms.DockStyle)
        Me.Label40.Enabled = CType(resources.GetObject("Label40.Enabled"), Boolean)
        Me.Label40.Font = CType(resources.GetObject("Label40.Font"), System.Drawing.Font)
        Me.Label40.Image = CType(resources.GetObject("Label40.Image"), System.Drawing.Image)
        Me.Label40.ImageAlign = CType(resources.GetObject("Label40.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label40.ImageIndex = CType(resources.GetObject("Label40.ImageIndex"), Integer)
        Me.Label40.ImeMode = CType(resources.GetObject("Label40.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label40.Location = CType(resources.GetObject("Label40.Location"), System.Drawing.Point)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = CType(resources.GetObject("Label40.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label40.Size = CType(resources.GetObject("Label40.Size"), System.Drawing.Size)
        Me.Label40.TabIndex = CType(resources.GetObject("Label40.TabIndex"), Integer)
        Me.Label40.Text = resources.GetString("Label40.Text")
        Me.Label40.TextAlign = CType(resources.GetObject("Label40.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label40.Visible = CType(resources.GetObject("Label40.Visible"), Boolean)
        '
        'Label39
        '
        Me.Label39.AccessibleDescription = resources.GetString("Label39.AccessibleDescription")
        Me.Label39.AccessibleName = resources.GetString("Label39.AccessibleName")
        Me.Label39.Anchor = CType(resources.GetObject("Label39.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoSize = CType(resources.GetObject("Label39.AutoSize"), Boolean)
        Me.Label39.Dock = CType(resources.GetObject("Label39.Dock"), System.Windows.Forms.DockStyle)
        Me.Label39.Enabled = CType(resources.GetObject("Label39.Enabled"), Boolean)
        Me.Label39.Font = CType(resources.GetObject("Label39.Font"), System.Drawing.Font)
        Me.Label39.Image = CType(resources.GetObject("Label39.Image"), System.Drawing.Image)
        Me.Label39.ImageAlign = CType(resources.GetObject("Label39.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label39.ImageIndex = CType(resources.GetObject("Label39.ImageIndex"), Integer)
        Me.Label39.ImeMode = CType(resources.GetObject("Label39.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label39.Location = CType(resources.GetObject("Label39.Location"), System.Drawing.Point)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = CType(resources.GetObject("Label39.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label39.Size = CType(resources.GetObject("Label39.Size"), System.Drawing.Size)
        Me.Label39.TabIndex = CType(resources.GetObject("Label39.TabIndex"), Integer)
        Me.Label39.Text = resources.GetString("Label39.Text")
        Me.Label39.TextAlign = CType(resources.GetObject("Label39.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label39.Visible = CType(resources.GetObject("Label39.Visible"), Boolean)
        '
        'CodeTIC
        '
        Me.CodeTIC.AccessibleDescription = resources.GetString("CodeTIC.AccessibleDescription")
        Me.CodeTIC.AccessibleName = resources.GetString("CodeTIC.AccessibleName")
        Me.CodeTIC.Anchor = CType(resources.GetObject("CodeTIC.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CodeTIC.BackColor = System.Drawing.SystemColors.Control
        Me.CodeTIC.BackgroundImage = CType(resources.GetObject("CodeTIC.BackgroundImage"), System.Drawing.Image)
        Me.CodeTIC.Dock = CType(resources.GetObject("CodeTIC.Dock"), System.Windows.Forms.DockStyle)
        Me.CodeTIC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CodeTIC.Enabled = CType(resources.GetObject("CodeTIC.Enabled"), Boolean)
        Me.CodeTIC.Font = CType(resources.GetObject("CodeTIC.Font"), System.Drawing.Font)
        Me.CodeTIC.ImeMode = CType(resources.GetObject("CodeTIC.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CodeTIC.IntegralHeight = CType(resources.GetObject("CodeTIC.IntegralHeight"), Boolean)
        Me.CodeTIC.ItemHeight = CType(resources.GetObject("CodeTIC.ItemHeight"), Integer)
        Me.CodeTIC.Location = CType(resources.GetObject("CodeTIC.Location"), System.Drawing.Point)
        Me.CodeTIC.MaxDropDownItems = CType(resources.GetObject("CodeTIC.MaxDropDownItems"), Integer)
        Me.CodeTIC.MaxLength = CType(resources.GetObject("CodeTIC.MaxLength"), Integer)
        Me.CodeTIC.Name = "CodeTIC"
        Me.CodeTIC.RightToLeft = CType(resources.GetObject("CodeTIC.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.CodeTIC.Size = CType(resources.GetObject("CodeTIC.Size"), System.Drawing.Size)
        Me.CodeTIC.Sorted = True
        Me.CodeTIC.TabIndex = CType(resources.GetObject("CodeTIC.TabIndex"), Integer)
        Me.CodeTIC.Text = resources.GetString("CodeTIC.Text")
        Me.CodeTIC.Visible = CType(resources.GetObject("CodeTIC.Visible"), Boolean)
        '
        'CurrencyOrder
        '
        Me.CurrencyOrder.AccessibleDescription = resources.GetString("CurrencyOrder.AccessibleDescription")
        Me.CurrencyOrder.AccessibleName = resources.GetString("CurrencyOrder.AccessibleName")
        Me.CurrencyOrder.Anchor = CType(resources.GetObject("CurrencyOrder.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CurrencyOrder.AutoSize = CType(resources.GetObject("CurrencyOrder.AutoSize"), Boolean)
        Me.CurrencyOrder.BackColor = System.Drawing.SystemColors.Control
        Me.CurrencyOrder.BackgroundImage = CType(resources.GetObject("CurrencyOrder.BackgroundImage"), System.Drawing.Image)
        Me.CurrencyOrder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CurrencyOrder.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CurrencyOrder.Dock = CType(resources.GetObject("CurrencyOrder.Dock"), System.Windows.Forms.DockStyle)
        Me.CurrencyOrder.Enabled = CType(resources.GetObject("CurrencyOrder.Enabled"), Boolean)
        Me.CurrencyOrder.Font = CType(resources.GetObject("CurrencyOrder.Font"), System.Drawing.Font)
    End Sub
#End Region

End Class
