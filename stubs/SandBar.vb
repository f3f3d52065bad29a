' Stand-in for TD.SandBar, the commercial menu and toolbar library the forms were designed with, which cannot be had here.
' It holds only the members the forms call, built on the MenuStrip and ToolStrip of System.Windows.Forms: a MenuBar shows
' its MenuBarItems as drop-down menus, a click raises the item's Activate event, and a toolbar ButtonItem raises its own
' Activate and that of its BuddyMenu.
Imports System.ComponentModel

Namespace Global.TD.SandBar

    Public Class ToolbarItemBase
        Inherits Component
        Friend ReadOnly StripItem As ToolStripItem
        Friend ReadOnly Separator As New ToolStripSeparator
        Private _Visible As Boolean = True
        Private _BeginGroup As Boolean = False
        Private _Text As String = ""
        Public Event Activate As EventHandler

        Friend Sub New(ByVal Item As ToolStripItem)
            StripItem = Item
            StripItem.Tag = Me
            Separator.Available = False
            AddHandler StripItem.Click, AddressOf ItemClicked
        End Sub

        Protected Overridable Sub ItemClicked(ByVal sender As Object, ByVal e As EventArgs)
            RaiseActivate()
        End Sub

        Friend Sub RaiseActivate()
            RaiseEvent Activate(Me, EventArgs.Empty)
        End Sub

        Public Overridable Property Text() As String
            Get
                Return _Text
            End Get
            Set(ByVal Value As String)
                _Text = Value
                StripItem.Text = Value
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return StripItem.ToolTipText
            End Get
            Set(ByVal Value As String)
                StripItem.ToolTipText = Value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return StripItem.Enabled
            End Get
            Set(ByVal Value As Boolean)
                StripItem.Enabled = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal Value As Boolean)
                _Visible = Value
                StripItem.Available = Value
                If TypeOf StripItem Is ToolStripControlHost Then CType(StripItem, ToolStripControlHost).Control.Visible = Value
                Separator.Available = Value And _BeginGroup
            End Set
        End Property

        Public Property BeginGroup() As Boolean
            Get
                Return _BeginGroup
            End Get
            Set(ByVal Value As Boolean)
                _BeginGroup = Value
                Separator.Available = Value And _Visible
            End Set
        End Property

        Public Property ImageIndex() As Integer
            Get
                Return StripItem.ImageIndex
            End Get
            Set(ByVal Value As Integer)
                StripItem.ImageIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' The icon set is not kept: this getter always gives Nothing, whereas the library's Icon
        ''' property gives back the icon that was set.
        ''' </summary>
        Public Property Icon() As Icon
            Get
                Return Nothing
            End Get
            Set(ByVal Value As Icon)
                If Not Value Is Nothing Then StripItem.Image = Value.ToBitmap()
            End Set
        End Property
    End Class

    ' The items of a bar or of a menu: each one added puts its separator and its strip item in the owner's items.
    Public Class ToolbarItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolbarItemBase)
        Private ReadOnly Target As ToolStripItemCollection

        Friend Sub New(ByVal TargetItems As ToolStripItemCollection)
            Target = TargetItems
        End Sub

        Public Sub AddRange(ByVal Items() As ToolbarItemBase)
            For Each Item As ToolbarItemBase In Items
                Add(Item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal Item As ToolbarItemBase)
            MyBase.InsertItem(Index, Item)
            Target.Add(Item.Separator)
            Target.Add(Item.StripItem)
        End Sub
    End Class

    Public Class MenuButtonItem
        Inherits ToolbarItemBase
        Public Sub New()
            MyBase.New(New ToolStripMenuItem)
        End Sub
    End Class

    Public Class MenuBarItem
        Inherits ToolbarItemBase
        Public ReadOnly Items As ToolbarItemCollection
        Public Sub New()
            MyBase.New(New ToolStripMenuItem)
            Items = New ToolbarItemCollection(CType(StripItem, ToolStripMenuItem).DropDownItems)
        End Sub
    End Class

    Public Class ButtonItem
        Inherits ToolbarItemBase
        Private _BuddyMenu As MenuButtonItem
        Public Sub New()
            MyBase.New(New ToolStripButton)
            AddHandler StripItem.OwnerChanged, AddressOf ShowImageOrText
        End Sub

        ' A button with no text of its own shows only its image when its bar has an image list, else its buddy's text.
        Private Sub ShowImageOrText(ByVal sender As Object, ByVal e As EventArgs)
            Dim Owner As ToolStrip = StripItem.Owner
            Dim ImageOnly As Boolean = Text = "" AndAlso ImageIndex >= 0 AndAlso Not Owner Is Nothing AndAlso Not Owner.ImageList Is Nothing
            StripItem.DisplayStyle = If(ImageOnly, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText)
            StripItem.AutoSize = Not ImageOnly
            If ImageOnly Then StripItem.Size = New Size(23, 22)
        End Sub

        Public Shadows Property ImageIndex() As Integer
            Get
                Return MyBase.ImageIndex
            End Get
            Set(ByVal Value As Integer)
                MyBase.ImageIndex = Value
                ShowImageOrText(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BuddyMenu() As MenuButtonItem
            Get
                Return _BuddyMenu
            End Get
            Set(ByVal Value As MenuButtonItem)
                _BuddyMenu = Value
                AddHandler Value.StripItem.TextChanged, AddressOf BuddyTextChanged
                BuddyTextChanged(Value, EventArgs.Empty)
            End Set
        End Property

        Private Sub BuddyTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Text = "" Then StripItem.Text = _BuddyMenu.Text
        End Sub

        Protected Overrides Sub ItemClicked(ByVal sender As Object, ByVal e As EventArgs)
            RaiseActivate()
            If Not _BuddyMenu Is Nothing Then _BuddyMenu.RaiseActivate()
        End Sub
    End Class

    Public Class ComboBoxItem
        Inherits ToolbarItemBase
        Public Sub New()
            MyBase.New(New ToolStripControlHost(New System.Windows.Forms.ComboBox))
        End Sub

        Public ReadOnly Property ComboBox() As System.Windows.Forms.ComboBox
            Get
                Return CType(CType(StripItem, ToolStripControlHost).Control, System.Windows.Forms.ComboBox)
            End Get
        End Property

        Public ReadOnly Property Items() As System.Windows.Forms.ComboBox.ObjectCollection
            Get
                Return ComboBox.Items
            End Get
        End Property

        Public Property DropDownStyle() As ComboBoxStyle
            Get
                Return ComboBox.DropDownStyle
            End Get
            Set(ByVal Value As ComboBoxStyle)
                ComboBox.DropDownStyle = Value
            End Set
        End Property

        Public Property ControlHeight() As Integer
            Get
                Return StripItem.Height
            End Get
            Set(ByVal Value As Integer)
                StripItem.Height = Value
            End Set
        End Property

        Public Property MinimumControlWidth() As Integer
            Get
                Return StripItem.Width
            End Get
            Set(ByVal Value As Integer)
                StripItem.Width = Value
            End Set
        End Property
    End Class

    Public Class Office2002Renderer
        Inherits ToolStripProfessionalRenderer
    End Class

    ' Layout settings of the library's docking bars: kept, with no effect on a fixed strip.
    Public Class MenuBar
        Inherits MenuStrip
        Public Shadows ReadOnly Items As ToolbarItemCollection
        Public Guid As Guid
        Public Movable, Resizable As Boolean
        Public OwnerForm As Form
        Public Sub New()
            MyBase.New()
            Items = New ToolbarItemCollection(MyBase.Items)
        End Sub
    End Class

    Public Class ToolBar
        Inherits ToolStrip
        Public Shadows ReadOnly Items As ToolbarItemCollection
        Public Guid As Guid
        Public Movable, Resizable, Closable, DrawActionsButton, AddRemoveButtonsVisible As Boolean
        Public AllowVerticalDock, AllowHorizontalDock As Boolean
        Public DockLine As Integer
        Public Sub New()
            MyBase.New()
            Items = New ToolbarItemCollection(MyBase.Items)
        End Sub
    End Class

End Namespace
