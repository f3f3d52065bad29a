' Declares the controls, database connections and working state of a Windows Forms form. The
' controls are held in WithEvents fields so event handlers can bind to them by name with Handles
' clauses. Two MySQL connections and a set of plain fields carry data between the form's handlers.
' No field has an initializer, so each one starts at its type default: Nothing for objects and
' strings, False for Booleans and 0 for numbers.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Data.odbc
Imports System.Net.Mail

Imports System.Drawing.Printing

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Enum et declarations "

    ''' <summary>
    ''' A handler declared with Handles on a WithEvents field follows the field, not the object.
    ''' Assigning a new control moves the handler to that control, and assigning Nothing detaches
    ''' it. Friend access lets other classes in the same assembly reach these controls.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid, and it shows whatever its DataSource and
    ''' DataMember point at.
    ''' </summary>
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents ButtonItem2 As TD.SandBar.ButtonItem
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its
    ''' handler can touch controls directly. Ticks wait while another handler is blocking that
    ''' thread. The same holds for TimerLists, Timer2 to Timer5, RemovePanelTimer and AutoloadTimer.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A CheckedListBox tracks its checked items in CheckedItems and CheckedIndices, separately
    ''' from its selected item.
    ''' </summary>
    Friend WithEvents ListFltAOKind As System.Windows.Forms.CheckedListBox
    Friend WithEvents TimerLists As System.Windows.Forms.Timer
    ''' <summary>
    ''' ComboFltAOKind, ComboFltProjectKind and ComboFltResult are TextBoxes despite their prefix,
    ''' so code must use TextBox members such as Text rather than ComboBox ones such as
    ''' SelectedIndex.
    ''' </summary>
    Friend WithEvents ComboFltAOKind As System.Windows.Forms.TextBox
    Friend WithEvents ListFltProjectKind As System.Windows.Forms.CheckedListBox
    Friend WithEvents ComboFltProjectKind As System.Windows.Forms.TextBox
    Friend WithEvents ListFltResult As System.Windows.Forms.CheckedListBox
    Friend WithEvents ComboFltResult As System.Windows.Forms.TextBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboFltZipCode As System.Windows.Forms.TextBox
    Friend WithEvents ComboFltCity As System.Windows.Forms.TextBox
    Friend WithEvents MNUReports As TD.SandBar.MenuButtonItem
    Friend WithEvents whatsnew As TD.SandBar.MenuButtonItem
    Friend WithEvents CustomerIdentifier As TD.SandBar.MenuBarItem
    Friend WithEvents MyLicence As TD.SandBar.MenuButtonItem
    Friend WithEvents ButtonDocs As TD.SandBar.ButtonItem
    Friend WithEvents MNUDocs As TD.SandBar.MenuButtonItem
    Friend WithEvents MnuQD As TD.SandBar.MenuButtonItem
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents DevisExt As System.Windows.Forms.Panel
    Friend WithEvents ReceiptCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CurrentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SensitiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimeRealEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimeExpectedEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents BusinessNumber As System.Windows.Forms.TextBox
    Friend WithEvents OrderNumber As System.Windows.Forms.TextBox
    Friend WithEvents CodeTIC As System.Windows.Forms.ComboBox
    Friend WithEvents CurrencyOrder As System.Windows.Forms.TextBox
    Friend WithEvents AmountOrder As System.Windows.Forms.TextBox
    Friend WithEvents DateTimeOrder As System.Windows.Forms.DateTimePicker
    Friend WithEvents OrderBox As System.Windows.Forms.ComboBox
    Friend WithEvents RealMargin As System.Windows.Forms.TextBox
    Friend WithEvents ExpectedMargin As System.Windows.Forms.TextBox
    Friend WithEvents FilterExt As System.Windows.Forms.Panel
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents fltNumberBusiness As System.Windows.Forms.TextBox
    Friend WithEvents fltNumberOrder As System.Windows.Forms.TextBox
    Friend WithEvents fltcodeTic As System.Windows.Forms.ComboBox
    Friend WithEvents fltOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents fltUpAmountOrder As System.Windows.Forms.TextBox
    Friend WithEvents fltLowAmountOrder As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents fltreceipt As System.Windows.Forms.CheckBox
    Friend WithEvents fltcurrent As System.Windows.Forms.CheckBox
    Friend WithEvents fltsensitive As System.Windows.Forms.CheckBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' Label6 is a Button, not a Label, and the same is true of Label8, Label88 and Label188. Their
    ''' events are Button events.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Button
    Friend WithEvents fltupdateorder As System.Windows.Forms.DateTimePicker
    Friend WithEvents fltlowdateorder As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents BilansExt As System.Windows.Forms.Panel
    Friend WithEvents AmExpOrderVsProjects As System.Windows.Forms.Label
    Friend WithEvents AmReceivedOrderVsProjects As System.Windows.Forms.Label
    Friend WithEvents OrderExpectedVsProjects As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents OrderReceivedVsProjects As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents NbOrderExpected As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Amountorderexpected As System.Windows.Forms.Label
    Friend WithEvents NumberCustomer As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents NbOrderReceived As System.Windows.Forms.Label
    Friend WithEvents NumberForeman As System.Windows.Forms.Label
    Friend WithEvents NumberArchitect As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents NumberDesigner As System.Windows.Forms.Label
    Friend WithEvents CipherQuote As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Button
    Friend WithEvents NumberCipher As System.Windows.Forms.Label
    Friend WithEvents WhoGotItQuote As System.Windows.Forms.TextBox
    Friend WithEvents NumberWhoGotIt As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupQuote As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents NumberGroup As System.Windows.Forms.Label
    Friend WithEvents ComboReasonNotStudied As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboReasonNoFuture As System.Windows.Forms.ComboBox
    Friend WithEvents CostQuote As System.Windows.Forms.TextBox
    Friend WithEvents Label188 As System.Windows.Forms.Button
    Friend WithEvents NumberCost As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents DateTimeReceived As System.Windows.Forms.DateTimePicker
    Friend WithEvents Devis As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DataTable1 and DataSet1 are WithEvents, so handlers can bind to their events, such as
    ''' RowChanged on the table, with Handles clauses.
    ''' </summary>
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PlContainer As System.Windows.Forms.Panel
    Friend WithEvents Menus As System.Windows.Forms.ImageList
    Friend WithEvents TransparentLabel4 As TransparentLabel.TransparentLabel
    Friend WithEvents TransparentLabel2 As TransparentLabel.TransparentLabel
    Friend WithEvents RemovePanelTimer As System.Windows.Forms.Timer
    Friend WithEvents TransparentLabel3 As TransparentLabel.TransparentLabel
    Friend WithEvents TransparentLabel1 As TransparentLabel.TransparentLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents AutoloadTimer As System.Windows.Forms.Timer
    Friend WithEvents AmountOrderReceived As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and FileName holds a user choice only when that result is
    ''' OK.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents LargeList As System.Windows.Forms.ImageList
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents AmExpOrderVsDevis As System.Windows.Forms.Label
    Friend WithEvents AmReceveidOrderVsDevis As System.Windows.Forms.Label
    Friend WithEvents OrderReceivedVSDevis As System.Windows.Forms.Label
    Friend WithEvents ShownListBox As System.Windows.Forms.ListBox
    Friend WithEvents OrderExpectedVSDevis As System.Windows.Forms.Label
    Friend WithEvents MarginExpected As System.Windows.Forms.Label
    Friend WithEvents MarginReceived As System.Windows.Forms.Label
    Friend WithEvents AmountMExpected As System.Windows.Forms.Label
    Friend WithEvents AmountMReceived As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Both connections are Friend and stay Nothing until created. A MySqlConnection allows one
    ''' open data reader at a time, so a command issued while a reader is open on conn needs a
    ''' separate connection such as connslave.
    ''' </summary>
    Friend conn As MySqlConnection
    Friend connslave As MySqlConnection

    ''' <summary>
    ''' This starts at 0, which is also a valid list index, so a value of 0 alone cannot show that
    ''' nothing has been selected yet.
    ''' </summary>
    Private LastItemSelectedInOV As Integer

    Private OrderAmount As Double

    ''' <summary>
    ''' Both flags start False and change only when code sets them.
    ''' </summary>
    Private AlreadyPassedHere As Boolean
    Private ClickedDownInHeader As Boolean

    ''' <summary>
    ''' This field, like the other Customers fields, is Nothing until assigned, so reading a member
    ''' through it before then throws a NullReferenceException.
    ''' </summary>
    Friend MyUsersList As Customers


    ''' <summary>
    ''' This is Friend, so code outside the form in the same assembly can read or reset it.
    ''' </summary>
    Friend FullWasCalculated As Boolean

    ''' <summary>
    ''' Setting RowFilter or Sort on a DataView changes which rows it exposes without copying the
    ''' underlying table, and any control bound to the view updates with it. SQLQueryQUO is Nothing
    ''' until assigned.
    ''' </summary>
    Friend dvQUO As DataView
    Friend SQLQueryQUO As String

    ''' <summary>
    ''' Despite their prefix, these are ordinary instance fields, not VB Shared members, so each
    ''' form instance keeps its own values. SharedNumIndexEditingEstim is a String, while the other
    ''' two are Integers.
    ''' </summary>
    Private SharedNumIndexEditingEstim As String
    Private SharedTargetedColumn As Integer
    Private SharedEditedIndex As Integer

    Private CurrentEstimNum As Integer

    ''' <summary>
    ''' These are Strings even where their names suggest numbers, so comparisons between them are
    ''' textual. For example, "10" &lt; "9" is True because "1" sorts before "9".
    ''' </summary>
    Private LastCustomerNumber As String
    Private LastCustomerContactNumber As String
    Private LastForemanContactNumber As String
    Private LastCompetitorNumber As String
    Private LastCipherNumber As String

    ''' <summary>
    ''' LastColumnMoved starts at 0 and CreatingAnEstimate starts False.
    ''' </summary>
    Private LastColumnMoved As Integer
    Private CreatingAnEstimate As Boolean

    ''' <summary>
    ''' Like the other Last fields above, these Strings are Nothing until a handler stores a value
    ''' in them.
    ''' </summary>
    Private LastProjectNumber As String
    Private LastForemanNumber As String
    Private LastSettingNumber1 As String
    Private LastSettingNumber2 As String
    Private LastSettingNumber3 As String
    Private LastSettingNumber4 As String
    Private LastQUONumber As String

    Private LastLogin As String
    Private LastReason As String


    ''' <summary>
    ''' These Integer markers all start at 0 and change only when code assigns them.
    ''' </summary>
    Private LastProjectKindsBound As Integer
    Private LastCipherBound As Integer
    Private LastForemenBound As Integer
    Private LastReasonsBound As Integer
    Private LastCompetitorBound As Integer
    Private LastCustomersBound As Integer

    ''' <summary>
    ''' Both fields are Friend, so other classes in the assembly can set them.
    ''' MustRefreshEstimatesWhenBack starts False.
    ''' </summary>
    Friend CustomersExchangeString As String
    Friend MustRefreshEstimatesWhenBack As Boolean

    ''' <summary>
    ''' The five Customers references are declared independently, and each stays Nothing until code
    ''' assigns it.
    ''' </summary>
    Friend MyCustomersList As Customers
    Friend MyForemenList As Customers
    Friend MyCiphersList As Customers
    Friend MyCostersList As Customers
    Friend MyCompetitorsList As Customers

    ''' <summary>
    ''' This stays Nothing until code assigns a container to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
