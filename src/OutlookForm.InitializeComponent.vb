Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        InitializeComponentPart1()
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
        InitializeComponentPart10()
        InitializeComponentPart11()
        InitializeComponentPart12()
        InitializeComponentPart13()
        InitializeComponentPart14()
        InitializeComponentPart15()
        InitializeComponentPart16()
        InitializeComponentPart17()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart1()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookForm))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.ButtonItem2 = New TD.SandBar.ButtonItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ListFltAOKind = New System.Windows.Forms.CheckedListBox
        Me.TimerLists = New System.Windows.Forms.Timer(Me.components)
        Me.ComboFltAOKind = New System.Windows.Forms.TextBox
        Me.ListFltProjectKind = New System.Windows.Forms.CheckedListBox
        Me.ComboFltProjectKind = New System.Windows.Forms.TextBox
        Me.ListFltResult = New System.Windows.Forms.CheckedListBox
        Me.ComboFltResult = New System.Windows.Forms.TextBox
        Me.Button14 = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.ComboFltZipCode = New System.Windows.Forms.TextBox
        Me.ComboFltCity = New System.Windows.Forms.TextBox
        Me.MNUReports = New TD.SandBar.MenuButtonItem
        Me.whatsnew = New TD.SandBar.MenuButtonItem
        Me.CustomerIdentifier = New TD.SandBar.MenuBarItem
        Me.MyLicence = New TD.SandBar.MenuButtonItem
        Me.ButtonDocs = New TD.SandBar.ButtonItem
        Me.MNUDocs = New TD.SandBar.MenuButtonItem
        Me.MnuQD = New TD.SandBar.MenuButtonItem
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.DevisExt = New System.Windows.Forms.Panel
        Me.ReceiptCheck = New System.Windows.Forms.CheckBox
        Me.CurrentCheck = New System.Windows.Forms.CheckBox
        Me.SensitiveCheck = New System.Windows.Forms.CheckBox
        Me.DateTimeRealEnd = New System.Windows.Forms.DateTimePicker
        Me.DateTimeExpectedEnd = New System.Windows.Forms.DateTimePicker
        Me.BusinessNumber = New System.Windows.Forms.TextBox
        Me.OrderNumber = New System.Windows.Forms.TextBox
        Me.CodeTIC = New System.Windows.Forms.ComboBox
        Me.CurrencyOrder = New System.Windows.Forms.TextBox
        Me.AmountOrder = New System.Windows.Forms.TextBox
        Me.DateTimeOrder = New System.Windows.Forms.DateTimePicker
        Me.OrderBox = New System.Windows.Forms.ComboBox
        Me.RealMargin = New System.Windows.Forms.TextBox
        Me.ExpectedMargin = New System.Windows.Forms.TextBox
        Me.FilterExt = New System.Windows.Forms.Panel
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.fltNumberBusiness = New System.Windows.Forms.TextBox
        Me.fltNumberOrder = New System.Windows.Forms.TextBox
        Me.fltcodeTic = New System.Windows.Forms.ComboBox
        Me.fltOrder = New System.Windows.Forms.ComboBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.fltUpAmountOrder = New System.Windows.Forms.TextBox
        Me.fltLowAmountOrder = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.fltreceipt = New System.Windows.Forms.CheckBox
        Me.fltcurrent = New System.Windows.Forms.CheckBox
        Me.fltsensitive = New System.Windows.Forms.CheckBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Label6 = New System.Windows.Forms.Button
        Me.fltupdateorder = New System.Windows.Forms.DateTimePicker
        Me.fltlowdateorder = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.BilansExt = New System.Windows.Forms.Panel
        Me.AmExpOrderVsProjects = New System.Windows.Forms.Label
        Me.AmReceivedOrderVsProjects = New System.Windows.Forms.Label
        Me.OrderExpectedVsProjects = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.OrderReceivedVsProjects = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.NbOrderExpected = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Amountorderexpected = New System.Windows.Forms.Label
        Me.NumberCustomer = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.NbOrderReceived = New System.Windows.Forms.Label
        Me.NumberForeman = New System.Windows.Forms.Label
        Me.NumberArchitect = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.NumberDesigner = New System.Windows.Forms.Label
        Me.CipherQuote = New System.Windows.Forms.TextBox
        Me.Label88 = New System.Windows.Forms.Button
        Me.NumberCipher = New System.Windows.Forms.Label
        Me.WhoGotItQuote = New System.Windows.Forms.TextBox
        Me.NumberWhoGotIt = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.GroupQuote = New System.Windows.Forms.TextBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.NumberGroup = New System.Windows.Forms.Label
        Me.ComboReasonNotStudied = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.ComboReasonNoFuture = New System.Windows.Forms.ComboBox
        Me.CostQuote = New System.Windows.Forms.TextBox
        Me.Label188 = New System.Windows.Forms.Button
        Me.NumberCost = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.DateTimeReceived = New System.Windows.Forms.DateTimePicker
        Me.Devis = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.DataTable1 = New System.Data.DataTable
        Me.DataSet1 = New System.Data.DataSet
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PlContainer = New System.Windows.Forms.Panel
        Me.Menus = New System.Windows.Forms.ImageList(Me.components)
        Me.TransparentLabel4 = New TransparentLabel.TransparentLabel
        Me.TransparentLabel2 = New TransparentLabel.TransparentLabel
        Me.RemovePanelTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TransparentLabel3 = New TransparentLabel.TransparentLabel
        Me.TransparentLabel1 = New TransparentLabel.TransparentLabel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.AutoloadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AmountOrderReceived = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.LargeList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.AmExpOrderVsDevis = New System.Windows.Forms.Label
        Me.AmReceveidOrderVsDevis = New System.Windows.Forms.Label
        Me.OrderReceivedVSDevis = New System.Windows.Forms.Label
        Me.ShownListBox = New System.Windows.Forms.ListBox
        Me.OrderExpectedVSDevis = New System.Windows.Forms.Label
        Me.MarginExpected = New System.Windows.Forms.Label
        Me.MarginReceived = New System.Windows.Forms.Label
        Me.AmountMExpected = New System.Windows.Forms.Label
        Me.AmountMReceived = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.DesignerQuote = New System.Windows.Forms.TextBox
        Me.ArchitectQuote = New System.Windows.Forms.TextBox
        Me.ForemanQuote = New System.Windows.Forms.TextBox
        Me.CustomerQuote = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Button
        Me.LabelEstimate = New System.Windows.Forms.TextBox
        Me.IngeCTN = New System.Windows.Forms.ComboBox
        Me.BeCTN = New System.Windows.Forms.ComboBox
        Me.ForemanCTN = New System.Windows.Forms.ComboBox
        Me.ClientCTN = New System.Windows.Forms.ComboBox
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonNew = New System.Windows.Forms.Button
        Me.ButtonChange = New System.Windows.Forms.Button
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.ComboResult = New System.Windows.Forms.ComboBox
        Me.Label91 = New System.Windows.Forms.Label
        Me.ComboRevision = New System.Windows.Forms.ComboBox
        Me.Label90 = New System.Windows.Forms.Label
        Me.ComboStudy = New System.Windows.Forms.ComboBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.ComboKindAO = New System.Windows.Forms.ComboBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.ComboProjectKind = New System.Windows.Forms.ComboBox
        Me.CurrencyEstimate = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.AmountEstimate = New System.Windows.Forms.TextBox
        Me.DateTimeAnswer = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.CommentEstimate = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumEstimate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Comboreasonlost = New System.Windows.Forms.ComboBox
        Me.ComboReasonWon = New System.Windows.Forms.ComboBox
        Me.Bilans = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TNAVsDevis = New System.Windows.Forms.Label
        Me.NAVsDevis = New System.Windows.Forms.Label
        Me.NAvsprojects = New System.Windows.Forms.Label
        Me.percentNA = New System.Windows.Forms.Label
        Me.NbNA = New System.Windows.Forms.Label
        Me.amountNA = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.TNoFutureVsDevis = New System.Windows.Forms.Label
        Me.percentnofuture = New System.Windows.Forms.Label
        Me.NoFutureVsDevis = New System.Windows.Forms.Label
        Me.nofuturevsprojects = New System.Windows.Forms.Label
        Me.NbNoFuture = New System.Windows.Forms.Label
        Me.amountnofuture = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TTTLVsDevis = New System.Windows.Forms.Label
        Me.TTLVsDevis = New System.Windows.Forms.Label
        Me.TRunningVsDevis = New System.Windows.Forms.Label
        Me.TLostVsDevis = New System.Windows.Forms.Label
        Me.TWonVsDevis = New System.Windows.Forms.Label
        Me.RunningVsDevis = New System.Windows.Forms.Label
        Me.LostVsDevis = New System.Windows.Forms.Label
        Me.PercentANotStudied = New System.Windows.Forms.Label
        Me.PercentAStudied = New System.Windows.Forms.Label
        Me.PercentATotal = New System.Windows.Forms.Label
        Me.WonVsDevis = New System.Windows.Forms.Label
        Me.totalvsprojects = New System.Windows.Forms.Label
        Me.estimatestotal = New System.Windows.Forms.Label
        Me.NbEstimates = New System.Windows.Forms.Label
        Me.AmountEstimates = New System.Windows.Forms.Label
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label124 = New System.Windows.Forms.Label
        Me.runningvsprojects = New System.Windows.Forms.Label
        Me.lostsvsprojects = New System.Windows.Forms.Label
        Me.wonvsprojects = New System.Windows.Forms.Label
        Me.percentrunning = New System.Windows.Forms.Label
        Me.percentlost = New System.Windows.Forms.Label
        Me.Percentnotstudied = New System.Windows.Forms.Label
        Me.PercentStudied = New System.Windows.Forms.Label
        Me.Percenttotal = New System.Windows.Forms.Label
        Me.percentwon = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.nbrunning = New System.Windows.Forms.Label
        Me.amountrunning = New System.Windows.Forms.Label
        Me.Label117 = New System.Windows.Forms.Label
        Me.nblost = New System.Windows.Forms.Label
        Me.amountlost = New System.Windows.Forms.Label
        Me.nbnotstudied = New System.Windows.Forms.Label
        Me.amountnotstudied = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.nbstudied = New System.Windows.Forms.Label
        Me.amountstudied = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.nbprojects = New System.Windows.Forms.Label
        Me.amountprojects = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.nbwon = New System.Windows.Forms.Label
        Me.amountwon = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Filtres = New System.Windows.Forms.Panel
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.DateTimeLowReceive = New System.Windows.Forms.DateTimePicker
        Me.DateTimeUpReceive = New System.Windows.Forms.DateTimePicker
        Me.XfltCostEng = New System.Windows.Forms.Label
        Me.ButtonCostEng = New System.Windows.Forms.Button
        Me.CombofltCostEng = New System.Windows.Forms.TextBox
        Me.ButtonGroup = New System.Windows.Forms.Button
        Me.XFltOwner = New System.Windows.Forms.Label
        Me.ComboFltOwner = New System.Windows.Forms.TextBox
        Me.Xfltwhogotit = New System.Windows.Forms.Label
        Me.ButtonWhoGotIt = New System.Windows.Forms.Button
        Me.Combofltwhogotit = New System.Windows.Forms.TextBox
        Me.XFltBE = New System.Windows.Forms.Label
        Me.ButtonBE = New System.Windows.Forms.Button
        Me.CombofltBE = New System.Windows.Forms.TextBox
        Me.Xfltinge = New System.Windows.Forms.Label
        Me.ButtonInge = New System.Windows.Forms.Button
        Me.Combofltinge = New System.Windows.Forms.TextBox
        Me.Xfltforeman = New System.Windows.Forms.Label
        Me.Buttonforeman = New System.Windows.Forms.Button
        Me.Combofltforeman = New System.Windows.Forms.TextBox
        Me.Xfltcustomer = New System.Windows.Forms.Label
        Me.ButtonCustomer = New System.Windows.Forms.Button
        Me.Combofltcustomer = New System.Windows.Forms.TextBox
        Me.Xfltcipher = New System.Windows.Forms.Label
        Me.ButtonCipher = New System.Windows.Forms.Button
        Me.combofltcipher = New System.Windows.Forms.TextBox
        Me.FltInge = New System.Windows.Forms.ComboBox
        Me.FltBe = New System.Windows.Forms.ComboBox
        Me.FltFor = New System.Windows.Forms.ComboBox
        Me.FltCus = New System.Windows.Forms.ComboBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label99 = New System.Windows.Forms.Label
        Me.ComboFltStudy = New System.Windows.Forms.ComboBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.DateTimeLowDeclare = New System.Windows.Forms.DateTimePicker
        Me.DateTimeUpDeclare = New System.Windows.Forms.DateTimePicker
        Me.FltUpAmount = New System.Windows.Forms.TextBox
        Me.FltLowAmount = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.FltCurrency = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.DateTimeUpAnswer = New System.Windows.Forms.DateTimePicker
        Me.DateTimeLowAnswer = New System.Windows.Forms.DateTimePicker
        Me.FltNumEstimate = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.MenuBar1 = New TD.SandBar.MenuBar
        Me.MNUFile = New TD.SandBar.MenuBarItem
        Me.MNUConnectSettings = New TD.SandBar.MenuButtonItem
        Me.MNUConnect = New TD.SandBar.MenuButtonItem
        Me.MNUDeconnect = New TD.SandBar.MenuButtonItem
        Me.MNUXport2XL = New TD.SandBar.MenuButtonItem
        Me.MNUQuit = New TD.SandBar.MenuButtonItem
        Me.MNUDisplay = New TD.SandBar.MenuBarItem
        Me.MNUBilans = New TD.SandBar.MenuButtonItem
        Me.MNUFilters = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem3 = New TD.SandBar.MenuButtonItem
        Me.MNUCustomers = New TD.SandBar.MenuButtonItem
        Me.MNUProManagers = New TD.SandBar.MenuButtonItem
        Me.MNUDesigners = New TD.SandBar.MenuButtonItem
        Me.MNUCompetitors = New TD.SandBar.MenuButtonItem
        Me.MNUInterv = New TD.SandBar.MenuButtonItem
        Me.MNURefresh = New TD.SandBar.MenuButtonItem
        Me.MNUAdmin = New TD.SandBar.MenuBarItem
        Me.MNULists = New TD.SandBar.MenuButtonItem
        Me.MNUUsers = New TD.SandBar.MenuButtonItem
        Me.MNUPasswords = New TD.SandBar.MenuButtonItem
        Me.MNUInstall = New TD.SandBar.MenuButtonItem
        Me.MNURequests = New TD.SandBar.MenuButtonItem
        Me.MNUHelpMe = New TD.SandBar.MenuBarItem
        Me.MNUHelp = New TD.SandBar.MenuButtonItem
        Me.MNUAbout = New TD.SandBar.MenuButtonItem
        Me.ToolBar1 = New TD.SandBar.ToolBar
        Me.BTNBilans = New TD.SandBar.ButtonItem
        Me.BTNFilters = New TD.SandBar.ButtonItem
        Me.ButtonItem7 = New TD.SandBar.ButtonItem
        Me.BTNCustomers = New TD.SandBar.ButtonItem
        Me.BTNProjectManagers = New TD.SandBar.ButtonItem
        Me.BTNDesigners = New TD.SandBar.ButtonItem
        Me.BTNCompetitors = New TD.SandBar.ButtonItem
        Me.BTNInterv = New TD.SandBar.ButtonItem
        Me.ButtonItem1 = New TD.SandBar.ButtonItem
        Me.BTNGroups = New TD.SandBar.ButtonItem
        Me.MNUGroups = New TD.SandBar.MenuButtonItem
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.DragColumnTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ResetDefaults = New TD.SandBar.MenuButtonItem
        Me.ResizeTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.FilterExt.SuspendLayout()
        Me.DevisExt.SuspendLayout()
        Me.BilansExt.SuspendLayout()
        Me.Filtres.SuspendLayout()
        Me.Bilans.SuspendLayout()
        Me.Devis.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menus
        '
        Me.Menus.ImageSize = New System.Drawing.Size(16, 16)
        Me.Menus.ImageStream = CType(resources.GetObject("Menus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Menus.TransparentColor = System.Drawing.Color.Transparent
        ' Blank images stand in for the pictures, which are not available
        Me.Menus.Images.AddStrip(New System.Drawing.Bitmap(192, 16))
        '
        'LargeList
        '
        Me.LargeList.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeList.ImageStream = CType(resources.GetObject("LargeList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LargeList.TransparentColor = System.Drawing.Color.Transparent
        ' Blank images stand in for the pictures, which are not available
        Me.LargeList.Images.AddStrip(New System.Drawing.Bitmap(32, 32))
        '
        'MenuBar1
        '
        Me.MenuBar1.Guid = New System.Guid("3bf85bd2-bc23-4ddd-9429-ad2dab3bde4c")
        Me.MenuBar1.ImageList = Me.Menus
        Me.MenuBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MNUFile, Me.MNUDisplay, Me.MNUAdmin, Me.MNUHelpMe, Me.CustomerIdentifier})
        Me.MenuBar1.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar1.Movable = False
        Me.MenuBar1.Name = "MenuBar1"
        Me.MenuBar1.OwnerForm = Me
        Me.MenuBar1.Renderer = New TD.SandBar.Office2002Renderer
        Me.MenuBar1.Resizable = False
        Me.MenuBar1.Size = New System.Drawing.Size(1120, 24)
        Me.MenuBar1.TabIndex = 4
        Me.MenuBar1.Text = "MenuBar1"
        '
        'MNUFile
        '
        Me.MNUFile.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MNUConnectSettings, Me.MNUConnect, Me.MNUDeconnect, Me.MNUXport2XL, Me.MNUDocs, Me.MnuQD, Me.MNUQuit})
        Me.MNUFile.Text = "&Fichier"
        '
        'MNUConnectSettings
        '
        Me.MNUConnectSettings.Text = "Paramètres de co&nnexion..."
        '
        'MNUConnect
        '
        Me.MNUConnect.Text = "Se &connecter"
        '
        'MNUDeconnect
        '
        Me.MNUDeconnect.Text = "Se &déconnecter"
        '
        'MNUXport2XL
        '
        Me.MNUXport2XL.BeginGroup = True
        Me.MNUXport2XL.ImageIndex = 10
        Me.MNUXport2XL.Text = "Export Ms E&xcel..."
        '
        'MNUDocs
        '
        Me.MNUDocs.ImageIndex = 11
        Me.MNUDocs.Text = "&Documents du projet..."
        '
        'MnuQD
        '
        Me.MnuQD.Text = "Transférer vers &Quick Devis"
        '
        'MNUQuit
        '
        Me.MNUQuit.BeginGroup = True
        Me.MNUQuit.Text = "&Quitter"
        '
        'MNUDisplay
        '
        Me.MNUDisplay.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MNUBilans, Me.MNUFilters, Me.MenuButtonItem3, Me.MNUCustomers, Me.MNUProManagers, Me.MNUDesigners, Me.MNUCompetitors, Me.MNUInterv, Me.MNUGroups, Me.MNURefresh, Me.ResetDefaults})
        Me.MNUDisplay.Text = "&Affichage"
        '
        'MNUBilans
        '
        Me.MNUBilans.ImageIndex = 1
        Me.MNUBilans.Text = "&Bilans"
        '
        'MNUFilters
        '
        Me.MNUFilters.ImageIndex = 0
        Me.MNUFilters.Text = "&Filtres"
        '
        'MenuButtonItem3
        '
        Me.MenuButtonItem3.ImageIndex = 2
        Me.MenuButtonItem3.Text = "&Devis"
        '
        'MNUCustomers
        '
        Me.MNUCustomers.BeginGroup = True
        Me.MNUCustomers.ImageIndex = 3
        Me.MNUCustomers.Text = "&Clients"
        '
        'MNUProManagers
        '
        Me.MNUProManagers.ImageIndex = 4
        Me.MNUProManagers.Text = "Responsables d'&affaires"
        '
        'MNUDesigners
        '
        Me.MNUDesigners.ImageIndex = 5
        Me.MNUDesigners.Text = "Responsables d'&études"
        '
        'MNUCompetitors
        '
        Me.MNUCompetitors.ImageIndex = 6
        Me.MNUCompetitors.Text = "C&oncurrents"
        '
        'MNUInterv
        '
        Me.MNUInterv.ImageIndex = 7
        Me.MNUInterv.Text = "&Intervenants"
        '
        'MNUGroups
        '
        Me.MNUGroups.ImageIndex = 8
        Me.MNUGroups.Text = "&Groupes d'utilisateurs"
        '
        'MNURefresh
        '
        Me.MNURefresh.BeginGroup = True
        Me.MNURefresh.ImageIndex = 9
        Me.MNURefresh.Text = "&Rafraîchir l'affichage"
        '
        'ResetDefaults
        '
        Me.ResetDefaults.Text = "Rétablir les colo&nnes par défaut"
        '
        'MNUAdmin
        '
        Me.MNUAdmin.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MNULists, Me.MNUUsers, Me.MNUPasswords, Me.MNUReports, Me.MNUInstall, Me.MNURequests})
        Me.MNUAdmin.Text = "A&dministration"
        '
        'MNULists
        '
        Me.MNULists.Text = "&Listes et numérotation..."
        '
        'MNUUsers
        '
        Me.MNUUsers.Text = "&Utilisateurs..."
        '
        'MNUPasswords
        '
        Me.MNUPasswords.Text = "Mot de &passe..."
        '
        'MNUReports
        '
        Me.MNUReports.Text = "&Modèles de rapports Excel..."
        '
        'MNUInstall
        '
        Me.MNUInstall.BeginGroup = True
        Me.MNUInstall.Text = "&Installer une mise à jour..."
        '
        'MNURequests
        '
        Me.MNURequests.Text = "Appliquer des &requêtes SQL..."
        '
        'MNUHelpMe
        '
        Me.MNUHelpMe.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MNUHelp, Me.whatsnew, Me.MNUAbout})
        Me.MNUHelpMe.Text = "&?"
        '
        'MNUHelp
        '
        Me.MNUHelp.Text = "&Aide"
        '
        'whatsnew
        '
        Me.whatsnew.Text = "&Quoi de neuf ?"
        '
        'MNUAbout
        '
        Me.MNUAbout.BeginGroup = True
        Me.MNUAbout.Text = "À &propos de Projects Monitor..."
        '
        'CustomerIdentifier
        '
        Me.CustomerIdentifier.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MyLicence})
        Me.CustomerIdentifier.Text = ""
        Me.CustomerIdentifier.Visible = False
        '
        'MyLicence
        '
        Me.MyLicence.Enabled = False
        Me.MyLicence.Text = "&Licence..."
        '
        'ToolBar1
        '
        Me.ToolBar1.AddRemoveButtonsVisible = False
        Me.ToolBar1.AllowHorizontalDock = False
        Me.ToolBar1.AllowVerticalDock = False
        Me.ToolBar1.Closable = False
        Me.ToolBar1.DockLine = 1
        Me.ToolBar1.DrawActionsButton = False
        Me.ToolBar1.Guid = New System.Guid("5906a4ea-c5c1-48c3-86cf-92d1958d7566")
        Me.ToolBar1.ImageList = Me.Menus
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.BTNFilters, Me.BTNBilans, Me.ButtonItem7, Me.BTNCustomers, Me.BTNProjectManagers, Me.BTNDesigners, Me.BTNCompetitors, Me.BTNInterv, Me.BTNGroups, Me.ButtonItem1, Me.ButtonItem2, Me.ButtonDocs})
        Me.ToolBar1.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar1.Movable = False
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Renderer = New TD.SandBar.Office2002Renderer
        Me.ToolBar1.Resizable = False
        Me.ToolBar1.Size = New System.Drawing.Size(1120, 25)
        Me.ToolBar1.Stretch = True
        Me.ToolBar1.TabIndex = 3
        Me.ToolBar1.Text = "ToolBar1"
        '
        'BTNFilters
        '
        Me.BTNFilters.Text = "Filtres"
        Me.BTNFilters.ToolTipText = "Filtres"
        '
        'BTNBilans
        '
        Me.BTNBilans.Text = "Bilans"
        Me.BTNBilans.ToolTipText = "Bilans"
        '
        'ButtonItem7
        '
        Me.ButtonItem7.Text = "Devis"
        Me.ButtonItem7.ToolTipText = "Devis (fiche du projet)"
        '
        'BTNCustomers
        '
        Me.BTNCustomers.BeginGroup = True
        Me.BTNCustomers.Text = "Clients"
        Me.BTNCustomers.ToolTipText = "Liste des clients"
        '
        'BTNProjectManagers
        '
        Me.BTNProjectManagers.Text = "Resp. d'affaires"
        Me.BTNProjectManagers.ToolTipText = "Liste des responsables d'affaires"
        '
        'BTNDesigners
        '
        Me.BTNDesigners.Text = "Resp. d'études"
        Me.BTNDesigners.ToolTipText = "Liste des responsables d'études"
        '
        'BTNCompetitors
        '
        Me.BTNCompetitors.Text = "Concurrents"
        Me.BTNCompetitors.ToolTipText = "Liste des concurrents"
        '
        'BTNInterv
        '
        Me.BTNInterv.Text = "Intervenants"
        Me.BTNInterv.ToolTipText = "Liste des intervenants"
        '
        'BTNGroups
        '
        Me.BTNGroups.BuddyMenu = Me.MNUGroups
        Me.BTNGroups.Text = "Groupes"
        Me.BTNGroups.ToolTipText = "Groupes d'utilisateurs"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.BeginGroup = True
        Me.ButtonItem1.Text = "Rafraîchir"
        Me.ButtonItem1.ToolTipText = "Rafraîchir l'affichage"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.BuddyMenu = Me.MNUXport2XL
        Me.ButtonItem2.Text = "Excel"
        Me.ButtonItem2.ToolTipText = "Export Ms Excel"
        '
        'ButtonDocs
        '
        Me.ButtonDocs.BuddyMenu = Me.MNUDocs
        Me.ButtonDocs.Text = "Documents"
        Me.ButtonDocs.ToolTipText = "Documents du projet"
        '
        'Timer1
        '
        Me.Timer1.Interval = 150
        '
        'Timer3
        '
        Me.Timer3.Interval = 150
        '
        'AutoloadTimer
        '
        Me.AutoloadTimer.Interval = 500
        '
        'RemovePanelTimer
        '
        Me.RemovePanelTimer.Enabled = True
        Me.RemovePanelTimer.Interval = 4000
        '
        'PlContainer
        '
        Me.PlContainer.AccessibleDescription = resources.GetString("PlContainer.AccessibleDescription")
        Me.PlContainer.AccessibleName = resources.GetString("PlContainer.AccessibleName")
        Me.PlContainer.Anchor = CType(resources.GetObject("PlContainer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PlContainer.AutoScroll = CType(resources.GetObject("PlContainer.AutoScroll"), Boolean)
        Me.PlContainer.AutoScrollMargin = CType(resources.GetObject("PlContainer.AutoScrollMargin"), System.Drawing.Size)
        Me.PlContainer.AutoScrollMinSize = CType(resources.GetObject("PlContainer.AutoScrollMinSize"), System.Drawing.Size)
        Me.PlContainer.BackgroundImage = CType(resources.GetObject("PlContainer.BackgroundImage"), System.Drawing.Image)
        Me.PlContainer.Controls.Add(Me.Panel1)
        Me.PlContainer.Controls.Add(Me.Panel2)
        Me.PlContainer.Dock = CType(resources.GetObject("PlContainer.Dock"), System.Windows.Forms.DockStyle)
        Me.PlContainer.Enabled = CType(resources.GetObject("PlContainer.Enabled"), Boolean)
        Me.PlContainer.Font = CType(resources.GetObject("PlContainer.Font"), System.Drawing.Font)
        Me.PlContainer.ImeMode = CType(resources.GetObject("PlContainer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PlContainer.Location = CType(resources.GetObject("PlContainer.Location"), System.Drawing.Point)
        Me.PlContainer.Name = "PlContainer"
        Me.PlContainer.RightToLeft = CType(resources.GetObject("PlContainer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PlContainer.Size = CType(resources.GetObject("PlContainer.Size"), System.Drawing.Size)
        Me.PlContainer.TabIndex = CType(resources.GetObject("PlContainer.TabIndex"), Integer)
        Me.PlContainer.Text = resources.GetString("PlContainer.Text")
        Me.PlContainer.Visible = CType(resources.GetObject("PlContainer.Visible"), Boolean)
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = resources.GetString("Panel1.AccessibleDescription")
        Me.Panel1.AccessibleName = resources.GetString("Panel1.AccessibleName")
        Me.Panel1.Anchor = CType(resources.GetObject("Panel1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = CType(resources.GetObject("Panel1.AutoScroll"), Boolean)
        Me.Panel1.AutoScrollMargin = CType(resources.GetObject("Panel1.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel1.AutoScrollMinSize = CType(resources.GetObject("Panel1.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.DataGrid1)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = CType(resources.GetObject("Panel1.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel1.Enabled = CType(resources.GetObject("Panel1.Enabled"), Boolean)
        Me.Panel1.Font = CType(resources.GetObject("Panel1.Font"), System.Drawing.Font)
        Me.Panel1.ImeMode = CType(resources.GetObject("Panel1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel1.Location = CType(resources.GetObject("Panel1.Location"), System.Drawing.Point)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = CType(resources.GetObject("Panel1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel1.Size = CType(resources.GetObject("Panel1.Size"), System.Drawing.Size)
        Me.Panel1.TabIndex = CType(resources.GetObject("Panel1.TabIndex"), Integer)
        Me.Panel1.Text = resources.GetString("Panel1.Text")
        Me.Panel1.Visible = CType(resources.GetObject("Panel1.Visible"), Boolean)
        '
        'DataGrid1
        '
        Me.DataGrid1.AccessibleDescription = resources.GetString("DataGrid1.AccessibleDescription")
        Me.DataGrid1.AccessibleName = resources.GetString("DataGrid1.AccessibleName")
        Me.DataGrid1.AllowDrop = True
        Me.DataGrid1.Anchor = CType(resources.GetObject("DataGrid1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.BackgroundImage = CType(resources.GetObject("DataGrid1.BackgroundImage"), System.Drawing.Image)
        Me.DataGrid1.CaptionFont = CType(resources.GetObject("DataGrid1.CaptionFont"), System.Drawing.Font)
        Me.DataGrid1.CaptionText = resources.GetString("DataGrid1.CaptionText")
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = CType(resources.GetObject("DataGrid1.Dock"), System.Windows.Forms.DockStyle)
        Me.DataGrid1.Enabled = CType(resources.GetObject("DataGrid1.Enabled"), Boolean)
        Me.DataGrid1.Font = CType(resources.GetObject("DataGrid1.Font"), System.Drawing.Font)
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.ImeMode = CType(resources.GetObject("DataGrid1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DataGrid1.Location = CType(resources.GetObject("DataGrid1.Location"), System.Drawing.Point)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.RightToLeft = CType(resources.GetObject("DataGrid1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DataGrid1.Size = CType(resources.GetObject("DataGrid1.Size"), System.Drawing.Size)
        Me.DataGrid1.TabIndex = CType(resources.GetObject("DataGrid1.TabIndex"), Integer)
        Me.DataGrid1.Visible = CType(resources.GetObject("DataGrid1.Visible"), Boolean)
        '
        'Splitter1
        '
        Me.Splitter1.AccessibleDescription = resources.GetString("Splitter1.AccessibleDescription")
        Me.Splitter1.AccessibleName = resources.GetString("Splitter1.AccessibleName")
        Me.Splitter1.BackgroundImage = CType(resources.GetObject("Splitter1.BackgroundImage"), System.Drawing.Image)
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Enabled = CType(resources.GetObject("Splitter1.Enabled"), Boolean)
        Me.Splitter1.Font = CType(resources.GetObject("Splitter1.Font"), System.Drawing.Font)
        Me.Splitter1.ImeMode = CType(resources.GetObject("Splitter1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Splitter1.Location = CType(resources.GetObject("Splitter1.Location"), System.Drawing.Point)
        Me.Splitter1.MinExtra = CType(resources.GetObject("Splitter1.MinExtra"), Integer)
        Me.Splitter1.MinSize = CType(resources.GetObject("Splitter1.MinSize"), Integer)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.RightToLeft = CType(resources.GetObject("Splitter1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Splitter1.Size = CType(resources.GetObject("Splitter1.Size"), System.Drawing.Size)
        Me.Splitter1.TabIndex = CType(resources.GetObject("Splitter1.TabIndex"), Integer)
        Me.Splitter1.TabStop = False
        Me.Splitter1.Visible = CType(resources.GetObject("Splitter1.Visible"), Boolean)
        '
        'Panel4
        '
        Me.Panel4.AccessibleDescription = resources.GetString("Panel4.AccessibleDescription")
        Me.Panel4.AccessibleName = resources.GetString("Panel4.AccessibleName")
        Me.Panel4.Anchor = CType(resources.GetObject("Panel4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel4.AutoScroll = CType(resources.GetObject("Panel4.AutoScroll"), Boolean)
        Me.Panel4.AutoScrollMargin = CType(resources.GetObject("Panel4.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel4.AutoScrollMinSize = CType(resources.GetObject("Panel4.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.FilterExt)
        Me.Panel4.Controls.Add(Me.DevisExt)
        Me.Panel4.Controls.Add(Me.BilansExt)
        Me.Panel4.Controls.Add(Me.Filtres)
        Me.Panel4.Controls.Add(Me.Bilans)
        Me.Panel4.Controls.Add(Me.Devis)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Panel4.Dock = CType(resources.GetObject("Panel4.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel4.Enabled = CType(resources.GetObject("Panel4.Enabled"), Boolean)
        Me.Panel4.Font = CType(resources.GetObject("Panel4.Font"), System.Drawing.Font)
        Me.Panel4.ImeMode = CType(resources.GetObject("Panel4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel4.Location = CType(resources.GetObject("Panel4.Location"), System.Drawing.Point)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.RightToLeft = CType(resources.GetObject("Panel4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel4.Size = CType(resources.GetObject("Panel4.Size"), System.Drawing.Size)
        Me.Panel4.TabIndex = CType(resources.GetObject("Panel4.TabIndex"), Integer)
        Me.Panel4.Text = resources.GetString("Panel4.Text")
        Me.Panel4.Visible = CType(resources.GetObject("Panel4.Visible"), Boolean)
        '
        'FilterExt
        '
        Me.FilterExt.AccessibleDescription = resources.GetString("FilterExt.AccessibleDescription")
        Me.FilterExt.AccessibleName = resources.GetString("FilterExt.AccessibleName")
        Me.FilterExt.Anchor = CType(resources.GetObject("FilterExt.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FilterExt.AutoScroll = CType(resources.GetObject("FilterExt.AutoScroll"), Boolean)
        Me.FilterExt.AutoScrollMargin = CType(resources.GetObject("FilterExt.AutoScrollMargin"), System.Drawing.Size)
        Me.FilterExt.AutoScrollMinSize = CType(resources.GetObject("FilterExt.AutoScrollMinSize"), System.Drawing.Size)
        Me.FilterExt.BackColor = System.Drawing.SystemColors.Control
        Me.FilterExt.BackgroundImage = CType(resources.GetObject("FilterExt.BackgroundImage"), System.Drawing.Image)
        Me.FilterExt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterExt.Controls.Add(Me.Button16)
        Me.FilterExt.Controls.Add(Me.fltUpAmountOrder)
        Me.FilterExt.Controls.Add(Me.fltLowAmountOrder)
        Me.FilterExt.Controls.Add(Me.Label46)
        Me.FilterExt.Controls.Add(Me.Button13)
        Me.FilterExt.Controls.Add(Me.Button15)
        Me.FilterExt.Controls.Add(Me.Label53)
        Me.FilterExt.Controls.Add(Me.Label54)
        Me.FilterExt.Controls.Add(Me.fltupdateorder)
        Me.FilterExt.Controls.Add(Me.fltlowdateorder)
        Me.FilterExt.Controls.Add(Me.fltreceipt)
        Me.FilterExt.Controls.Add(Me.fltcurrent)
        Me.FilterExt.Controls.Add(Me.fltsensitive)
        Me.FilterExt.Controls.Add(Me.fltNumberBusiness)
        Me.FilterExt.Controls.Add(Me.Label50)
        Me.FilterExt.Controls.Add(Me.fltNumberOrder)
        Me.FilterExt.Controls.Add(Me.Label51)
        Me.FilterExt.Controls.Add(Me.fltcodeTic)
        Me.FilterExt.Controls.Add(Me.Label55)
        Me.FilterExt.Controls.Add(Me.fltOrder)
        Me.FilterExt.Controls.Add(Me.Label52)
        Me.FilterExt.Controls.Add(Me.Label47)
        Me.FilterExt.Dock = CType(resources.GetObject("FilterExt.Dock"), System.Windows.Forms.DockStyle)
        Me.FilterExt.Enabled = CType(resources.GetObject("FilterExt.Enabled"), Boolean)
        Me.FilterExt.Font = CType(resources.GetObject("FilterExt.Font"), System.Drawing.Font)
        Me.FilterExt.ImeMode = CType(resources.GetObject("FilterExt.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FilterExt.Location = CType(resources.GetObject("FilterExt.Location"), System.Drawing.Point)
        Me.FilterExt.Name = "FilterExt"
        Me.FilterExt.RightToLeft = CType(resources.GetObject("FilterExt.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FilterExt.Size = CType(resources.GetObject("FilterExt.Size"), System.Drawing.Size)
        Me.FilterExt.TabIndex = CType(resources.GetObject("FilterExt.TabIndex"), Integer)
        Me.FilterExt.Text = resources.GetString("FilterExt.Text")
        Me.FilterExt.Visible = CType(resources.GetObject("FilterExt.Visible"), Boolean)
        '
        'Button16
        '
        Me.Button16.AccessibleDescription = resources.GetString("Button16.AccessibleDescription")
        Me.Button16.AccessibleName = resources.GetString("Button16.AccessibleName")
        Me.Button16.Anchor = CType(resources.GetObject("Button16.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Button16.BackgroundImage = CType(resources.GetObject("Button16.BackgroundImage"), System.Drawing.Image)
        Me.Button16.Dock = CType(resources.GetObject("Button16.Dock"), System.Windows.Forms.DockStyle)
        Me.Button16.Enabled = CType(resources.GetObject("Button16.Enabled"), Boolean)
        Me.Button16.FlatStyle = CType(resources.GetObject("Button16.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Button16.Font = CType(resources.GetObject("Button16.Font"), System.Drawing.Font)
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.ImageAlign = CType(resources.GetObject("Button16.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Button16.ImageIndex = CType(resources.GetObject("Button16.ImageIndex"), Integer)
        Me.Button16.ImeMode = CType(resources.GetObject("Button16.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Button16.Location = CType(resources.GetObject("Button16.Location"), System.Drawing.Point)
        Me.Button16.Name = "Button16"
        Me.Button16.RightToLeft = CType(resources.GetObject("Button16.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Button16.Size = CType(resources.GetObject("Button16.Size"), System.Drawing.Size)
        Me.Button16.TabIndex = CType(resources.GetObject("Button16.TabIndex"), Integer)
        Me.Button16.TabStop = False
        Me.Button16.Text = resources.GetString("Button16.Text")
        Me.Button16.TextAlign = CType(resources.GetObject("Button16.TextAlign"), System.Drawing.ContentAlignment)
        Me.Button16.Visible = CType(resources.GetObject("Button16.Visible"), Boolean)
        '
        'fltUpAmountOrder
        '
        Me.fltUpAmountOrder.AccessibleDescription = resources.GetString("fltUpAmountOrder.AccessibleDescription")
        Me.fltUpAmountOrder.AccessibleName = resources.GetString("fltUpAmountOrder.AccessibleName")
        Me.fltUpAmountOrder.Anchor = CType(resources.GetObject("fltUpAmountOrder.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fltUpAmountOrder.AutoSize = CType(resources.GetObject("fltUpAmountOrder.AutoSize"), Boolean)
        Me.fltUpAmountOrder.BackgroundImage = CType(resources.GetObject("fltUpAmountOrder.BackgroundImage"), System.Drawing.Image)
        Me.fltUpAmountOrder.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.fltUpAmountOrder.Dock = CType(resources.GetObject("fltUpAmountOrder.Dock"), System.Windows.Forms.DockStyle)
        Me.fltUpAmountOrder.Enabled = CType(resources.GetObject("fltUpAmountOrder.Enabled"), Boolean)
        Me.fltUpAmountOrder.Font = CType(resources.GetObject("fltUpAmountOrder.Font"), System.Drawing.Font)
        Me.fltUpAmountOrder.ImeMode = CType(resources.GetObject("fltUpAmountOrder.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fltUpAmountOrder.Location = CType(resources.GetObject("fltUpAmountOrder.Location"), System.Drawing.Point)
        Me.fltUpAmountOrder.MaxLength = CType(resources.GetObject("fltUpAmountOrder.MaxLength"), Integer)
        Me.fltUpAmountOrder.Multiline = CType(resources.GetObject("fltUpAmountOrder.Multiline"), Boolean)
        Me.fltUpAmountOrder.Name = "fltUpAmountOrder"
        Me.fltUpAmountOrder.PasswordChar = CType(resources.GetObject("fltUpAmountOrder.PasswordChar"), Char)
        Me.fltUpAmountOrder.RightToLeft = CType(resources.GetObject("fltUpAmountOrder.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.fltUpAmountOrder.ScrollBars = CType(resources.GetObject("fltUpAmountOrder.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.fltUpAmountOrder.Size = CType(resources.GetObject("fltUpAmountOrder.Size"), System.Drawing.Size)
        Me.fltUpAmountOrder.TabIndex = CType(resources.GetObject("fltUpAmountOrder.TabIndex"), Integer)
        Me.fltUpAmountOrder.Text = resources.GetString("fltUpAmountOrder.Text")
        Me.fltUpAmountOrder.TextAlign = CType(resources.GetObject("fltUpAmountOrder.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.fltUpAmountOrder.Visible = CType(resources.GetObject("fltUpAmountOrder.Visible"), Boolean)
        Me.fltUpAmountOrder.WordWrap = CType(resources.GetObject("fltUpAmountOrder.WordWrap"), Boolean)
        '
        'fltLowAmountOrder
        '
        Me.fltLowAmountOrder.AccessibleDescription = resources.GetString("fltLowAmountOrder.AccessibleDescription")
        Me.fltLowAmountOrder.AccessibleName = resources.GetString("fltLowAmountOrder.AccessibleName")
        Me.fltLowAmountOrder.Anchor = CType(resources.GetObject("fltLowAmountOrder.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fltLowAmountOrder.AutoSize = CType(resources.GetObject("fltLowAmountOrder.AutoSize"), Boolean)
        Me.fltLowAmountOrder.BackgroundImage = CType(resources.GetObject("fltLowAmountOrder.BackgroundImage"), System.Drawing.Image)
        Me.fltLowAmountOrder.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.fltLowAmountOrder.Dock = CType(resources.GetObject("fltLowAmountOrder.Dock"), System.Windows.Forms.DockStyle)
        Me.fltLowAmountOrder.Enabled = CType(resources.GetObject("fltLowAmountOrder.Enabled"), Boolean)
        Me.fltLowAmountOrder.Font = CType(resources.GetObject("fltLowAmountOrder.Font"), System.Drawing.Font)
        Me.fltLowAmountOrder.ImeMode = CType(resources.GetObject("fltLowAmountOrder.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fltLowAmountOrder.Location = CType(resources.GetObject("fltLowAmountOrder.Location"), System.Drawing.Point)
        Me.fltLowAmountOrder.MaxLength = CType(resources.GetObject("fltLowAmountOrder.MaxLength"), Integer)
        Me.fltLowAmountOrder.Multiline = CType(resources.GetObject("fltLowAmountOrder.Multiline"), Boolean)
        Me.fltLowAmountOrder.Name = "fltLowAmountOrder"
        Me.fltLowAmountOrder.PasswordChar = CType(resources.GetObject("fltLowAmountOrder.PasswordChar"), Char)
        Me.fltLowAmountOrder.RightToLeft = CType(resources.GetObject("fltLowAmountOrder.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.fltLowAmountOrder.ScrollBars = CType(resources.GetObject("fltLowAmountOrder.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.fltLowAmountOrder.Size = CType(resources.GetObject("fltLowAmountOrder.Size"), System.Drawing.Size)
        Me.fltLowAmountOrder.TabIndex = CType(resources.GetObject("fltLowAmountOrder.TabIndex"), Integer)
        Me.fltLowAmountOrder.Text = resources.GetString("fltLowAmountOrder.Text")
        Me.fltLowAmountOrder.TextAlign = CType(resources.GetObject("fltLowAmountOrder.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.fltLowAmountOrder.Visible = CType(resources.GetObject("fltLowAmountOrder.Visible"), Boolean)
        Me.fltLowAmountOrder.WordWrap = CType(resources.GetObject("fltLowAmountOrder.WordWrap"), Boolean)
        '
        'Label46
        '
        Me.Label46.AccessibleDescription = resources.GetString("Label46.AccessibleDescription")
        Me.Label46.AccessibleName = resources.GetString("Label46.AccessibleName")
        Me.Label46.Anchor = CType(resources.GetObject("Label46.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoSize = CType(resources.GetObject("Label46.AutoSize"), Boolean)
        Me.Label46.Dock = CType(resources.GetObject("Label46.Dock"), System.Windows.Forms.DockStyle)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart17()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookForm))
        Me.TransparentLabel3.RightToLeft = CType(resources.GetObject("TransparentLabel3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TransparentLabel3.Size = CType(resources.GetObject("TransparentLabel3.Size"), System.Drawing.Size)
        Me.TransparentLabel3.TabIndex = CType(resources.GetObject("TransparentLabel3.TabIndex"), Integer)
        Me.TransparentLabel3.Text = resources.GetString("TransparentLabel3.Text")
        Me.TransparentLabel3.Visible = CType(resources.GetObject("TransparentLabel3.Visible"), Boolean)
        '
        'TransparentLabel1
        '
        Me.TransparentLabel1.AccessibleDescription = resources.GetString("TransparentLabel1.AccessibleDescription")
        Me.TransparentLabel1.AccessibleName = resources.GetString("TransparentLabel1.AccessibleName")
        Me.TransparentLabel1.Anchor = CType(resources.GetObject("TransparentLabel1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TransparentLabel1.AutoScroll = CType(resources.GetObject("TransparentLabel1.AutoScroll"), Boolean)
        Me.TransparentLabel1.AutoScrollMargin = CType(resources.GetObject("TransparentLabel1.AutoScrollMargin"), System.Drawing.Size)
        Me.TransparentLabel1.AutoScrollMinSize = CType(resources.GetObject("TransparentLabel1.AutoScrollMinSize"), System.Drawing.Size)
        Me.TransparentLabel1.AutoSize = False
        Me.TransparentLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.TransparentLabel1.BackgroundImage = CType(resources.GetObject("TransparentLabel1.BackgroundImage"), System.Drawing.Image)
        Me.TransparentLabel1.Dock = CType(resources.GetObject("TransparentLabel1.Dock"), System.Windows.Forms.DockStyle)
        Me.TransparentLabel1.Enabled = CType(resources.GetObject("TransparentLabel1.Enabled"), Boolean)
        Me.TransparentLabel1.Font = CType(resources.GetObject("TransparentLabel1.Font"), System.Drawing.Font)
        Me.TransparentLabel1.ForeColor = System.Drawing.Color.DarkBlue
        Me.TransparentLabel1.ImeMode = CType(resources.GetObject("TransparentLabel1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TransparentLabel1.Location = CType(resources.GetObject("TransparentLabel1.Location"), System.Drawing.Point)
        Me.TransparentLabel1.Name = "TransparentLabel1"
        Me.TransparentLabel1.RightToLeft = CType(resources.GetObject("TransparentLabel1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TransparentLabel1.Size = CType(resources.GetObject("TransparentLabel1.Size"), System.Drawing.Size)
        Me.TransparentLabel1.TabIndex = CType(resources.GetObject("TransparentLabel1.TabIndex"), Integer)
        Me.TransparentLabel1.Text = resources.GetString("TransparentLabel1.Text")
        Me.TransparentLabel1.Visible = CType(resources.GetObject("TransparentLabel1.Visible"), Boolean)
        '
        'TransparentLabel2
        '
        Me.TransparentLabel2.AccessibleDescription = resources.GetString("TransparentLabel2.AccessibleDescription")
        Me.TransparentLabel2.AccessibleName = resources.GetString("TransparentLabel2.AccessibleName")
        Me.TransparentLabel2.Anchor = CType(resources.GetObject("TransparentLabel2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TransparentLabel2.AutoScroll = CType(resources.GetObject("TransparentLabel2.AutoScroll"), Boolean)
        Me.TransparentLabel2.AutoScrollMargin = CType(resources.GetObject("TransparentLabel2.AutoScrollMargin"), System.Drawing.Size)
        Me.TransparentLabel2.AutoScrollMinSize = CType(resources.GetObject("TransparentLabel2.AutoScrollMinSize"), System.Drawing.Size)
        Me.TransparentLabel2.AutoSize = False
        Me.TransparentLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.TransparentLabel2.BackgroundImage = CType(resources.GetObject("TransparentLabel2.BackgroundImage"), System.Drawing.Image)
        Me.TransparentLabel2.Dock = CType(resources.GetObject("TransparentLabel2.Dock"), System.Windows.Forms.DockStyle)
        Me.TransparentLabel2.Enabled = CType(resources.GetObject("TransparentLabel2.Enabled"), Boolean)
        Me.TransparentLabel2.Font = CType(resources.GetObject("TransparentLabel2.Font"), System.Drawing.Font)
        Me.TransparentLabel2.ForeColor = System.Drawing.Color.DarkBlue
        Me.TransparentLabel2.ImeMode = CType(resources.GetObject("TransparentLabel2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TransparentLabel2.Location = CType(resources.GetObject("TransparentLabel2.Location"), System.Drawing.Point)
        Me.TransparentLabel2.Name = "TransparentLabel2"
        Me.TransparentLabel2.RightToLeft = CType(resources.GetObject("TransparentLabel2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TransparentLabel2.Size = CType(resources.GetObject("TransparentLabel2.Size"), System.Drawing.Size)
        Me.TransparentLabel2.TabIndex = CType(resources.GetObject("TransparentLabel2.TabIndex"), Integer)
        Me.TransparentLabel2.Text = resources.GetString("TransparentLabel2.Text")
        Me.TransparentLabel2.Visible = CType(resources.GetObject("TransparentLabel2.Visible"), Boolean)
        '
        'PictureBox2
        '
        Me.PictureBox2.AccessibleDescription = resources.GetString("PictureBox2.AccessibleDescription")
        Me.PictureBox2.AccessibleName = resources.GetString("PictureBox2.AccessibleName")
        Me.PictureBox2.Anchor = CType(resources.GetObject("PictureBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.Dock = CType(resources.GetObject("PictureBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.PictureBox2.Enabled = CType(resources.GetObject("PictureBox2.Enabled"), Boolean)
        Me.PictureBox2.Font = CType(resources.GetObject("PictureBox2.Font"), System.Drawing.Font)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.ImeMode = CType(resources.GetObject("PictureBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PictureBox2.Location = CType(resources.GetObject("PictureBox2.Location"), System.Drawing.Point)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.RightToLeft = CType(resources.GetObject("PictureBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PictureBox2.Size = CType(resources.GetObject("PictureBox2.Size"), System.Drawing.Size)
        Me.PictureBox2.SizeMode = CType(resources.GetObject("PictureBox2.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.PictureBox2.TabIndex = CType(resources.GetObject("PictureBox2.TabIndex"), Integer)
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Text = resources.GetString("PictureBox2.Text")
        Me.PictureBox2.Visible = CType(resources.GetObject("PictureBox2.Visible"), Boolean)
        '
        'Panel3
        '
        Me.Panel3.AccessibleDescription = resources.GetString("Panel3.AccessibleDescription")
        Me.Panel3.AccessibleName = resources.GetString("Panel3.AccessibleName")
        Me.Panel3.Anchor = CType(resources.GetObject("Panel3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoScroll = CType(resources.GetObject("Panel3.AutoScroll"), Boolean)
        Me.Panel3.AutoScrollMargin = CType(resources.GetObject("Panel3.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel3.AutoScrollMinSize = CType(resources.GetObject("Panel3.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = CType(resources.GetObject("Panel3.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel3.Enabled = CType(resources.GetObject("Panel3.Enabled"), Boolean)
        Me.Panel3.Font = CType(resources.GetObject("Panel3.Font"), System.Drawing.Font)
        Me.Panel3.ImeMode = CType(resources.GetObject("Panel3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel3.Location = CType(resources.GetObject("Panel3.Location"), System.Drawing.Point)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.RightToLeft = CType(resources.GetObject("Panel3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel3.Size = CType(resources.GetObject("Panel3.Size"), System.Drawing.Size)
        Me.Panel3.TabIndex = CType(resources.GetObject("Panel3.TabIndex"), Integer)
        Me.Panel3.Text = resources.GetString("Panel3.Text")
        Me.Panel3.Visible = CType(resources.GetObject("Panel3.Visible"), Boolean)
        '
        'Splitter2
        '
        Me.Splitter2.AccessibleDescription = resources.GetString("Splitter2.AccessibleDescription")
        Me.Splitter2.AccessibleName = resources.GetString("Splitter2.AccessibleName")
        Me.Splitter2.BackgroundImage = CType(resources.GetObject("Splitter2.BackgroundImage"), System.Drawing.Image)
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Splitter2.Enabled = CType(resources.GetObject("Splitter2.Enabled"), Boolean)
        Me.Splitter2.Font = CType(resources.GetObject("Splitter2.Font"), System.Drawing.Font)
        Me.Splitter2.ImeMode = CType(resources.GetObject("Splitter2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Splitter2.Location = CType(resources.GetObject("Splitter2.Location"), System.Drawing.Point)
        Me.Splitter2.MinExtra = CType(resources.GetObject("Splitter2.MinExtra"), Integer)
        Me.Splitter2.MinSize = CType(resources.GetObject("Splitter2.MinSize"), Integer)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.RightToLeft = CType(resources.GetObject("Splitter2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Splitter2.Size = CType(resources.GetObject("Splitter2.Size"), System.Drawing.Size)
        Me.Splitter2.TabIndex = CType(resources.GetObject("Splitter2.TabIndex"), Integer)
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = CType(resources.GetObject("Splitter2.Visible"), Boolean)
        '
        'OutlookForm
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1120, 720)
        Me.Controls.Add(Me.PlContainer)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.MenuBar1)
        Me.Enabled = True
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "OutlookForm"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.FilterExt.ResumeLayout(False)
        Me.DevisExt.ResumeLayout(False)
        Me.BilansExt.ResumeLayout(False)
        Me.Filtres.ResumeLayout(False)
        Me.Bilans.ResumeLayout(False)
        Me.Devis.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
