' Declares part of a Windows Forms form whose controls include a tree view, a splitter, a data
' grid, a timer, a text box, a combo box, and menu and toolbar items from the TD.SandBar library.
' The constructor calls InitializeComponent. Dispose releases the components container and then
' passes control to the base form. The other fields hold state such as a DataView, a query string
' and several flags.
Partial Public Class Customers
    Inherits System.Windows.Forms.Form
    Private EmployeeArray As New ArrayList
    Friend DataV As DataView
    Private CurrentyDraggingTree As Boolean
    Private SQLQuery As String
    Private UniqueMode As Boolean
    Private Filled As Boolean
    
    ''' <summary>
    ''' The bound is an inclusive upper index, so this array has 15 FieldDescriptor slots, numbered
    ''' 0 through 14.
    ''' </summary>
    Friend ArrayFormatGrid(14) As MainModule.FieldDescriptor
    Private LastCustomersBound As Integer
    Private NeverAgain As Boolean
    Private LastDisplayedNode As TreeNode
    Friend CalledFromForm As Integer
    ''' <summary>
    ''' Because these fields are WithEvents, methods can attach to the controls' events with Handles
    ''' clauses, and assigning a new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuBar1 As TD.SandBar.MenuBar
    Friend WithEvents NMNUFile As TD.SandBar.MenuBarItem
    Friend WithEvents NMNUEXportXL As TD.SandBar.MenuButtonItem
    Friend WithEvents NMNUCloseWindow As TD.SandBar.MenuButtonItem
    Friend WithEvents NMNUEdition As TD.SandBar.MenuBarItem
    Friend WithEvents NMnuNew As TD.SandBar.MenuButtonItem
    Friend WithEvents NMnuEdit As TD.SandBar.MenuButtonItem
    Friend WithEvents NMnuDelete As TD.SandBar.MenuButtonItem
    Friend WithEvents NMnuNewCategory As TD.SandBar.MenuButtonItem
    Friend WithEvents NMnuEditCategory As TD.SandBar.MenuButtonItem
    Friend WithEvents NMnuDeleteCategory As TD.SandBar.MenuButtonItem
    Friend WithEvents ToolBar2 As TD.SandBar.ToolBar
    Friend WithEvents ButtonItem1 As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem2 As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem3 As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem4 As TD.SandBar.ButtonItem
    Friend WithEvents ComboBoxItem1 As TD.SandBar.ComboBoxItem
    Private WithEvents LocalCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RefreshDisplay As TD.SandBar.MenuButtonItem
    Friend WithEvents ButtonItem5 As TD.SandBar.ButtonItem
    Friend WithEvents InsertB1 As TD.SandBar.ButtonItem
    Friend WithEvents InsertB2 As TD.SandBar.ButtonItem
    Friend WithEvents InsertB3 As TD.SandBar.ButtonItem
    Friend WithEvents Insert1 As TD.SandBar.MenuButtonItem
    Friend WithEvents Insert2 As TD.SandBar.MenuButtonItem
    Friend WithEvents Insert3 As TD.SandBar.MenuButtonItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SearchButton As TD.SandBar.ButtonItem
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The control fields declared above stay Nothing until they are assigned, so
    ''' InitializeComponent runs first in the constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True), not on the
        ' finalizer path. It is skipped when no container was created.
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        ' This base call runs in every case, so the form's own resources are released even when
        ' there is no container.
        MyBase.Dispose(disposing)
    End Sub
End Class
