Partial Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Every field here is declared WithEvents, so a method elsewhere in the class with a Handles
    ''' clause naming one of them is attached to that object's events. Assigning a different
    ''' instance to the field moves those handlers to the new object, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these controls directly,
    ''' not just code in this form.
    ''' </summary>
    Friend WithEvents DateTimeUpAnswer As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeLowAnswer As System.Windows.Forms.DateTimePicker
    Friend WithEvents FltNumEstimate As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' The menu and toolbar fields from here on use types from the TD.SandBar namespace rather than
    ''' System.Windows.Forms. Their events and properties follow that library, not the standard menu
    ''' classes.
    ''' </summary>
    Friend WithEvents MenuBar1 As TD.SandBar.MenuBar
    Friend WithEvents MNUFile As TD.SandBar.MenuBarItem
    Friend WithEvents MNUConnectSettings As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUConnect As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUDeconnect As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUXport2XL As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUQuit As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUDisplay As TD.SandBar.MenuBarItem
    Friend WithEvents MNUBilans As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUFilters As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem3 As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUCustomers As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUProManagers As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUDesigners As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUCompetitors As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUInterv As TD.SandBar.MenuButtonItem
    Friend WithEvents MNURefresh As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUAdmin As TD.SandBar.MenuBarItem
    Friend WithEvents MNULists As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUUsers As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUPasswords As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUInstall As TD.SandBar.MenuButtonItem
    Friend WithEvents MNURequests As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUHelpMe As TD.SandBar.MenuBarItem
    Friend WithEvents MNUHelp As TD.SandBar.MenuButtonItem
    Friend WithEvents MNUAbout As TD.SandBar.MenuButtonItem
    ''' <summary>
    ''' The ButtonItem fields are separate objects from the MenuButtonItem fields above. A handler
    ''' for one does not run for the other unless its Handles clause names both.
    ''' </summary>
    Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
    Friend WithEvents BTNBilans As TD.SandBar.ButtonItem
    Friend WithEvents BTNFilters As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem7 As TD.SandBar.ButtonItem
    Friend WithEvents BTNCustomers As TD.SandBar.ButtonItem
    Friend WithEvents BTNProjectManagers As TD.SandBar.ButtonItem
    Friend WithEvents BTNDesigners As TD.SandBar.ButtonItem
    Friend WithEvents BTNCompetitors As TD.SandBar.ButtonItem
    Friend WithEvents BTNInterv As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem1 As TD.SandBar.ButtonItem
    Friend WithEvents BTNGroups As TD.SandBar.ButtonItem
    Friend WithEvents MNUGroups As TD.SandBar.MenuButtonItem
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread through the message loop. Tick
    ''' handlers can therefore touch these controls without marshalling, but a slow handler freezes
    ''' the form until it returns.
    ''' </summary>
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents DragColumnTimer As System.Windows.Forms.Timer
    Friend WithEvents ResetDefaults As TD.SandBar.MenuButtonItem
    Friend WithEvents ResizeTimer As System.Windows.Forms.Timer

#End Region

End Class
