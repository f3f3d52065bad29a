Imports System.Reflection

''' <summary>
''' Checks through reflection that no private _Activate handler of OutlookForm is left unreachable
''' from the menu bar or toolbar.
''' </summary>
Public Class MainWindowTests
    Inherits FormTest

    ' The handlers an item raises when clicked: its own, and its buddy menu's for a toolbar button.
    Private Sub AddHandlers(ByVal Item As TD.SandBar.ToolbarItemBase, ByVal Main As OutlookForm, ByVal Reached As List(Of String))
        ' Reads the private delegate field behind the Activate event, which VB names after the
        ' event plus "Event"; it is Nothing when no handler is attached.
        Dim Raised As [Delegate] = GetType(TD.SandBar.ToolbarItemBase).GetField("ActivateEvent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Item)
        If Raised IsNot Nothing Then
            For Each Handler As [Delegate] In Raised.GetInvocationList()
                ' Only handlers bound to this form instance count, and each is recorded by its
                ' method name.
                If Handler.Target Is Main Then Reached.Add(Handler.Method.Name)
            Next
        End If
        ' A toolbar button's buddy menu is walked too, and a menu's items recursively, so nested
        ' submenus are reached.
        If TypeOf Item Is TD.SandBar.ButtonItem AndAlso CType(Item, TD.SandBar.ButtonItem).BuddyMenu IsNot Nothing Then AddHandlers(CType(Item, TD.SandBar.ButtonItem).BuddyMenu, Main, Reached)
        If TypeOf Item Is TD.SandBar.MenuBarItem Then
            For Each Child As TD.SandBar.ToolbarItemBase In CType(Item, TD.SandBar.MenuBarItem).Items
                AddHandlers(Child, Main, Reached)
            Next
        End If
    End Sub

    <Fact>
    Public Sub EachActivateHandlerHangsOnAnItemOfTheMenuBarOrToolbar()
        Dim Main As OutlookForm = MainForm()
        Assert.True(Main.Visible)
        Dim Reached As New List(Of String)
        For Each Item As TD.SandBar.ToolbarItemBase In Main.MenuBar1.Items
            AddHandlers(Item, Main, Reached)
        Next
        For Each Item As TD.SandBar.ToolbarItemBase In Main.ToolBar1.Items
            AddHandlers(Item, Main, Reached)
        Next
        Dim Handlers As New List(Of String)
        For Each Method As MethodInfo In GetType(OutlookForm).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If Method.Name.EndsWith("_Activate") Then Handlers.Add(Method.Name)
        Next
        ' The count is fixed: adding or removing an _Activate handler means updating 37, and each
        ' handler must still hang on some item.
        Assert.Equal(37, Handlers.Count)
        For Each Name As String In Handlers
            Assert.Contains(Name, Reached)
        Next
    End Sub
End Class
