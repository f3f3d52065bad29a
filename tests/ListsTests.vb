' The list windows: records and their contacts, the "in use" refusals, categories, search, rights and insertion.
Imports System.Drawing
Imports System.IO

Public Class ListsTests
    Inherits FormTest

    ' A session of User on a base with the global administrator CHEF and what Sql inserts.
    Private Function Session(ByVal User As String, ParamArray Sql() As String) As OutlookForm
        ' Every session starts from an empty base, so no test sees rows left by another; CHEF
        ' exists before the extra statements run.
        FreshDatabase()
        Query("INSERT INTO databaseusers (us_login, us_password, us_username) VALUES ('CHEF', 'x', 'Chef')")
        For Each s As String In Sql
            Query(s)
        Next
        Dim Main As OutlookForm = MainForm()
        ' Every login uses the password "x", so a user added through Sql needs us_password 'x' to
        ' open a session, as BOB has in the rights test.
        Login(Main, User, "x")
        Return Main
    End Function

    ' The list of a mode opened from its toolbar button.
    Private Function Open(ByVal Main As OutlookForm, ByVal Mode As Integer) As Customers
        ' Choose counts from 1, hence Mode + 1; modes 4 and 5 have no list here and give Nothing,
        ' and this order of buttons must match the order of lists on the next line.
        Activate(Choose(Mode + 1, Main.BTNCustomers, Main.BTNInterv, Main.BTNProjectManagers, Main.BTNCompetitors, Nothing, Nothing, Main.BTNDesigners))
        Return Choose(Mode + 1, Main.MyCustomersList, Main.MyForemenList, Main.MyCiphersList, Main.MyCompetitorsList, Nothing, Nothing, Main.MyCostersList)
    End Function

    ''' <summary>
    ''' The default condition "1" is true for every row, so Count(Table) counts the whole table.
    ''' </summary>
    Private Function Count(ByVal Table As String, Optional ByVal Where As String = "1") As Long
        Return CLng(Query("SELECT COUNT(*) FROM " & Table & " WHERE " & Where))
    End Function

    Private Function LastMessage() As String
        Return Messages(Messages.Count - 1)
    End Function

    ' An intervenant's contact is read and deleted in its own table (a client contact has the same id).
    <Theory>
    <InlineData(0, "customers", "cli", "contactsincustomer", "forcus")>
    <InlineData(1, "foremen", "for", "contactsinforeman", "forfor")>
    Public Sub RecordCreatedEditedDeletedWithItsContact(ByVal Mode As Integer, ByVal Table As String, ByVal P As String, ByVal Contacts As String, ByVal C As String)
        ' Autre is a client contact stored before any record exists; the final count checks that
        ' deleting Durand, in either mode, leaves it in place.
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO contactsincustomer (forcus_number, forcus_contact_name, forcus_comment) VALUES (99, 'Autre', '')")
        Dim List As Customers = Open(Main, Mode)
        ' The reply is registered before the action that opens the dialog, so it fills the edit
        ' window as soon as that window appears.
        Answer(Sub(f) Fill(f, "N1", "Dupont", "1 rue Neuve", "75001", "Paris"))
        Activate(List.NMnuNew)
        ' Column 2 of the grid holds the company, and row 0 is the only record.
        Assert.Equal("Dupont", List.DataGrid1(0, 2))
        Answer(Sub(f)
                   Dim d As EditCustomer = f
                   d.Button1.PerformClick()
                   d.TextBox14.Text = "Durand"
                   ' Setting Text raises no key event, so the key handler is called by hand for
                   ' the edit to count as typed.
                   CallHandler(d, "TextBox14_KeyDown", d.TextBox14, New KeyEventArgs(Keys.D))
                   d.TextBox22.Text = "Dupont SA"
                   d.Button2.PerformClick()
               End Sub)
        Activate(List.NMnuEdit)
        Assert.Equal(1L, Count(Table, P & "_company = 'Dupont SA'"))
        Assert.Equal("Dupont SA", List.DataGrid1(0, 2))
        ' The contact is tied to the record by its _number column, which is 1 for the first record
        ' created.
        Assert.Equal(1L, Count(Contacts, C & "_contact_name = 'Durand' AND " & C & "_number = 1"))
        Dim Shown As String = ""
        ' The inner reply answers the confirmation box that Button4 raises, so it must be
        ' registered before that click; Shown keeps the name the dialog displays for the first
        ' contact.
        Answer(Sub(f)
                   Dim d As EditCustomer = f
                   d.ListBox5.SelectedIndex = 0
                   Shown = d.TextBox14.Text
                   Answer(Sub(b) Reply(b, DialogResult.OK))
                   d.Button4.PerformClick()
                   d.Button3.PerformClick()
               End Sub)
        Activate(List.NMnuEdit)
        Assert.Equal("Durand", Shown)
        Assert.Equal(0L, Count(Contacts, C & "_contact_name = 'Durand'"))
        Assert.Equal(1L, Count("contactsincustomer", "forcus_contact_name = 'Autre'"))
        Query("INSERT INTO " & Contacts & " (" & C & "_number, " & C & "_contact_name) VALUES (1, 'Martin')")
        ' The trigger signals SQLSTATE 45000 on every delete from the table, which forces the
        ' program's failure path; the contact Martin must still exist afterwards.
        Query("CREATE TRIGGER Refused BEFORE DELETE ON " & Table & " FOR EACH ROW SIGNAL SQLSTATE '45000'")
        Answer(Sub(b) Reply(b, DialogResult.OK))
        Activate(List.NMnuDelete)
        Assert.Contains("Impossible de supprimer l'enregistrement dans la base.", LastMessage())
        Assert.Equal(1L, Count(Contacts, C & "_number = 1"))
        Query("DROP TRIGGER Refused")
        Answer(Sub(b) Reply(b, DialogResult.OK))
        Activate(List.NMnuDelete)
        ' Once the trigger is gone the same delete goes through, and both the base and the list's
        ' view are empty.
        Assert.Equal(0L, Count(Table))
        Assert.Equal(0, List.DataV.Count)
    End Sub

    ' A project as the program stores it, with the reference given after it.
    Private Const Project As String = "INSERT INTO estimates SET quo_apparentnumber = 'P-1', quo_title = 'Ecole', quo_comment = '', " &
        "quo_creationdate = NOW(), quo_bounddate = NOW(), quo_receiptdate = NOW(), quo_lastresult = 'en cours', quo_doit = 'oui', "

    ' A competitor listed first in a project ("1;7;") is in use.
    <Theory>
    <InlineData(0, "customers", "cli", "quo_customerindex = 1")>
    <InlineData(1, "foremen", "for", "quo_be = 1")>
    <InlineData(2, "ciphers", "cip", "quo_lastciphernumber = 1")>
    <InlineData(3, "competitors", "com", "quo_competitors = '1;7;'")>
    <InlineData(6, "costeng", "cos", "quo_lastcostengnumber = 1")>
    Public Sub DeleteRefusedWhileAProjectUsesTheRecord(ByVal Mode As Integer, ByVal Table As String, ByVal P As String, ByVal Use As String)
        ' The record gets the internal number 1, and Project & Use finishes the INSERT with the
        ' column that points the project at it, or lists competitor 1 first.
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO " & Table & " (" & P & "_number) VALUES ('N1')", Project & Use)
        Dim List As Customers = Open(Main, Mode)
        ' Row 0 is selected so that ButtonItem3 acts on the only record.
        List.DataGrid1.CurrentRowIndex = 0
        Answer(Sub(b) Reply(b, DialogResult.OK))
        Activate(List.ButtonItem3)
        Assert.Contains("car il est utilisé par au moins un projet", LastMessage())
        Assert.Equal(1L, Count(Table))
        ' With no project left, the same delete is accepted.
        Query("DELETE FROM estimates")
        Answer(Sub(b) Reply(b, DialogResult.OK))
        Activate(List.ButtonItem3)
        Assert.Equal(0L, Count(Table))
        Assert.Equal(0, List.DataV.Count)
    End Sub

    ' A drag of Data over the tree's node Target, then its drop, through the tree's handlers.
    Private Sub DropOnTree(ByVal List As Customers, ByVal Data As Object, ByVal Target As TreeNode)
        ' The format tells the drop handlers what is dragged: a TreeNode for a category move, the
        ' DataGrid for a row dragged from the list.
        Dim Format As String = If(TypeOf Data Is TreeNode, "System.Windows.Forms.TreeNode", "System.Windows.Forms.DataGrid")
        ' DragEventArgs carries screen coordinates, so a point 2 pixels inside the node is
        ' converted from the tree's client area.
        Dim At As Point = List.TreeView1.PointToScreen(Target.Bounds.Location + New Size(2, 2))
        ' The handlers are called in the order WinForms raises them during a drag; key state 1
        ' stands for the left button held.
        For Each Handler As String In {"TreeView1_DragEnter", "TreeView1_DragOver", "TreeView1_DragDrop"}
            CallHandler(List, Handler, List.TreeView1, New DragEventArgs(New DataObject(Format, Data), 1, At.X, At.Y, DragDropEffects.All, DragDropEffects.None))
        Next
    End Sub

    <Fact>
    Public Sub CategoriesCreatedRenamedMovedFilledAndDeleted()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO customers (cli_number, cli_company) VALUES ('N1', 'Dupont')")
        Dim List As Customers = Open(Main, 0)
        Dim Root As TreeNode = List.TreeView1.Nodes(0)
        ' The new category is left selected, so the label edit below names it Paris; the second
        ' keeps the default name, and top-level indexes follow creation order, 0001 then 0002.
        Activate(List.NMnuNewCategory)
        Dim Paris As TreeNode = List.TreeView1.SelectedNode
        CallHandler(List, "TreeView1_AfterLabelEdit", List.TreeView1, New NodeLabelEditEventArgs(Paris, "Paris"))
        List.TreeView1.SelectedNode = Root
        Activate(List.NMnuNewCategory)
        Dim Nord As TreeNode = List.TreeView1.SelectedNode
        Assert.Equal("0001 Paris|0002 Nouvelle catégorie", Query("SELECT GROUP_CONCAT(treecli_index, ' ', treecli_label ORDER BY 1 SEPARATOR '|') FROM customerstree"))
        List.TreeView1.SelectedNode = Root
        ' Paris dropped on the grid: below the rows it is ignored, on the row it goes to the client once confirmed.
        Dim Grid As DataGrid = List.DataGrid1
        Dim DropOnGrid As Action(Of Point) = Sub(At)
                                                 At = Grid.PointToScreen(At)
                                                 CallHandler(List, "DataGrid1_DragDrop", Grid, New DragEventArgs(New DataObject("System.Windows.Forms.TreeNode", Paris), 1, At.X, At.Y, DragDropEffects.All, DragDropEffects.None))
                                             End Sub
        ' A point 8 pixels above the grid's bottom lies below its single row, so no confirmation
        ' is queued and the client's category stays empty.
        DropOnGrid(New Point(40, Grid.Height - 8))
        Assert.Equal("", Query("SELECT cli_whoownlevel1 FROM customers"))
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        ' On the row's company cell the drop asks for confirmation, and Yes gives the client
        ' Paris's index 0001.
        DropOnGrid(Grid.GetCellBounds(0, 2).Location + New Size(2, 2))
        Assert.Equal("0001", Query("SELECT cli_whoownlevel1 FROM customers"))
        ' The dragged row is set by hand, as the list's mouse-down would set it before a drag.
        TheDraggedCustomerRow = 0
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        DropOnTree(List, List.DataGrid1, Nord)
        Assert.Equal("0002", Query("SELECT cli_whoownlevel1 FROM customers"))
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        ' Nord, dropped on Paris, becomes its child: its index 0002 becomes Paris's 0001 followed
        ' by 0001, and the client in Nord follows from 0002 to 00010001.
        DropOnTree(List, Nord, Paris)
        Assert.Same(Paris, Nord.Parent)
        Assert.Equal("0001|00010001", Query("SELECT GROUP_CONCAT(treecli_index ORDER BY 1 SEPARATOR '|') FROM customerstree"))
        Assert.Equal("00010001", Query("SELECT cli_whoownlevel1 FROM customers"))
        List.TreeView1.SelectedNode = Paris
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        ' Deleting Paris also removes Nord beneath it, which empties the table and clears the
        ' client's category.
        Activate(List.NMnuDeleteCategory)
        Assert.Equal(0L, Count("customerstree"))
        Assert.Equal("", Query("SELECT cli_whoownlevel1 FROM customers"))
        Assert.Equal(0, Root.Nodes.Count)
    End Sub

    ' A drop that comes back over the dragged category's own subcategory is refused (the Yes kept for it goes to the next
    ' move); a category moved with its subcategory: the subcategory, dragged next, moves its rows.
    <Fact>
    Public Sub SubcategoryOfAMovedCategoryMovesItsRowsNext()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO customerstree (treecli_index, treecli_label) VALUES ('0001', 'Paris'), ('00010001', 'Nord'), ('0002', 'Lyon')", _
            "INSERT INTO customers (cli_number, cli_company, cli_whoownlevel1) VALUES ('N1', 'Dupont', '00010001')")
        Dim List As Customers = Open(Main, 0)
        Dim Root As TreeNode = List.TreeView1.Nodes(0)
        ' Lyon comes first among the root's children although its index is 0002, so the tree is
        ' ordered by label here.
        Dim Lyon As TreeNode = Root.Nodes(0), Paris As TreeNode = Root.Nodes(1), Nord As TreeNode = Paris.Nodes(0)
        List.TreeView1.SelectedNode = Nord
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        ' Paris dropped on its own child Nord stays under the root; the Yes queued for it is left
        ' unused and confirms the next drop, which has no reply of its own.
        DropOnTree(List, Paris, Nord)
        Assert.Same(Root, Paris.Parent)
        DropOnTree(List, Paris, Lyon)
        ' Moving Paris under Lyon replaces the prefix of each index: 0001 becomes 00020001, and
        ' Nord goes from 00010001 to 000200010001.
        Assert.Equal("0002|00020001|000200010001", Query("SELECT GROUP_CONCAT(treecli_index ORDER BY 1 SEPARATOR '|') FROM customerstree"))
        Answer(Sub(b) Reply(b, DialogResult.Yes))
        ' Back at the root, Nord takes 0001, which Paris's move freed while 0002 is still in use,
        ' and its client follows to 0001.
        DropOnTree(List, Nord, Root)
        Assert.Equal("0001|0002|00020001", Query("SELECT GROUP_CONCAT(treecli_index ORDER BY 1 SEPARATOR '|') FROM customerstree"))
        Assert.Equal("0001", Query("SELECT cli_whoownlevel1 FROM customers"))
    End Sub

    ' Outils > Utilisateurs (modal): the scope combo "Branche seule" shows the users outside any group, then one is deleted;
    ' "Fermer la fenêtre" stores the window's position and gives back a main window that answers.
    <Fact>
    Public Sub UsersListScopedThenAUserDeletedThenClosed()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Agence')",
            "INSERT INTO databaseusers (us_login, us_username, us_whoownlevel1) VALUES ('BOB', 'Bob', '0001')")
        Dim Shown As New List(Of Integer)
        Answer(Sub(f)
                   Dim List As Customers = f
                   ' "Branche seule" at the root shows CHEF alone, the only user outside a group,
                   ' so the count is 1; the full scope shows both users, 2; after Bob's deletion
                   ' it is 1 again.
                   List.ComboBoxItem1.ComboBox.SelectedIndex = 1
                   Shown.Add(List.DataV.Count)
                   List.ComboBoxItem1.ComboBox.SelectedIndex = 0
                   Shown.Add(List.DataV.Count)
                   ' DataView.Find searches the view's sort key, so this depends on the users list
                   ' being sorted on the column that holds Bob.
                   List.DataGrid1.CurrentRowIndex = List.DataV.Find("Bob")
                   Answer(Sub(b) Reply(b, DialogResult.OK))
                   Activate(List.NMnuDelete)
                   Shown.Add(List.DataV.Count)
                   ' The whole reply runs while the modal list is open; closing it hands control
                   ' back to the menu action that opened it.
                   Activate(List.NMNUCloseWindow)
               End Sub)
        Dim PosFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor/Winpos04.inf"
        ' The position file is removed first, so its presence afterwards shows that closing the
        ' window wrote it.
        File.Delete(PosFile)
        Activate(Main.MNUUsers)
        Assert.Equal({1, 2, 1}, Shown)
        Assert.Equal("CHEF", Query("SELECT GROUP_CONCAT(us_login) FROM databaseusers"))
        Assert.True(File.Exists(PosFile))
        Assert.True(Main.Enabled)
    End Sub

    ' A click on a column header sorts on that column, the search then filters it (button or Enter), with its checks.
    <Fact>
    Public Sub SearchFiltersTheGridOnTheSortedColumn()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO customers (cli_number, cli_company) VALUES ('C12', 'Martin'), ('C34', 'Dupont'), ('C56', 'Durand')")
        Dim List As Customers = Open(Main, 0)
        ' Only C34 contains a 3, so before any header click the search runs on the number column
        ' and matches inside the text.
        List.TextBox1.Text = "3"
        Activate(List.SearchButton)
        Assert.Equal(1, List.DataV.Count)
        Assert.Equal("Dupont", List.DataGrid1(0, 2))
        Dim Header As Rectangle = List.DataGrid1.GetCellBounds(0, 2)
        Dim Click As New MouseEventArgs(MouseButtons.Left, 1, Header.X + 5, Header.Y - 5, 0)
        ' The point 5 pixels above the first row's company cell lies in the column header; the
        ' grid's own mouse handlers are called so the click sorts on that column.
        CallHandler(List.DataGrid1, "OnMouseDown", Click)
        CallHandler(List.DataGrid1, "OnMouseUp", Click)
        ' "Du" now matches Dupont and Durand in the company column, and Martin drops out.
        List.TextBox1.Text = "Du"
        CallHandler(List, "TextBox1_KeyDown", List.TextBox1, New KeyEventArgs(Keys.Enter))
        Assert.Equal(2, List.DataV.Count)
        ' A wildcard is refused with a message rather than used in the search.
        List.TextBox1.Text = "D*"
        Activate(List.SearchButton)
        Assert.Contains("ne peuvent pas être utilisés", LastMessage())
        Query("INSERT INTO customers (cli_number, cli_company) VALUES ('C78', 'Dumas')")
        ' ButtonItem5 reloads from the base, so Dumas appears and the earlier search no longer
        ' limits the view: 4 rows.
        Activate(List.ButtonItem5)
        Assert.Equal(4, List.DataV.Count)
    End Sub

    ' A user of a group with the competitors' rights and the ciphers' categorize right only.
    <Fact>
    Public Sub UserWithoutARightIsRefusedInTheRightList()
        Dim Main As OutlookForm = Session("BOB", "INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Agence')",
            "INSERT INTO databaseusers (us_login, us_password, us_whoownlevel1, us_settings) VALUES ('BOB', 'x', '0001', '0000000000XXXXX000000000X')",
            "INSERT INTO foremen (for_number) VALUES ('F1')", "INSERT INTO costeng (cos_number) VALUES ('E1')")
        ' In the intervenants' list, deletion, category creation and assignment are each refused,
        ' and the foreman stays in the base.
        Dim List As Customers = Open(Main, 1)
        List.DataGrid1.CurrentRowIndex = 0
        Activate(List.NMnuDelete)
        Assert.Equal("Vous n'êtes pas autorisé à supprimer des intervants !", LastMessage())
        Activate(List.NMnuNewCategory)
        Assert.Equal("Vous n'êtes pas autorisé à créer des catégories pour les intervenants !", LastMessage())
        TheDraggedCustomerRow = 0
        DropOnTree(List, List.DataGrid1, List.TreeView1.Nodes(0))
        Assert.Equal("Vous n'êtes pas autorisé à affecter des catégories aux intervants !", LastMessage())
        Assert.Equal(1L, Count("foremen"))
        ' The competitors' list lets this user create a category, so one row reaches
        ' competitorstree.
        Activate(Open(Main, 3).NMnuNewCategory)
        Assert.Equal(1L, Count("competitorstree"))
        List = Open(Main, 6)
        TheDraggedCustomerRow = 0
        ' Assigning a category in the cost engineers' list is refused as well.
        DropOnTree(List, List.DataGrid1, List.TreeView1.Nodes(0))
        Assert.Equal("Vous n'êtes pas autorisé à affecter des catégories aux responsables d'études !", LastMessage())
    End Sub

    ' The intervenant goes into the project's three fields by the toolbar buttons, then into a filter; a group likewise.
    <Fact>
    Public Sub SelectionInsertedIntoTheProjectAndIntoTheFilter()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO foremen (for_number, for_company) VALUES ('F1', 'Bati')",
            "INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Agence')")
        ' A new project is opened first, so the list's insert buttons have fields to fill.
        Main.ButtonNew.PerformClick()
        Dim List As Customers = Open(Main, 1)
        List.DataGrid1.CurrentRowIndex = 0
        For Each Button As TD.SandBar.ButtonItem In {List.InsertB1, List.InsertB2, List.InsertB3}
            Activate(Button)
        Next
        ' Each field gets "company (number)", while NumberDesigner receives the record's internal
        ' number 1, not F1.
        Assert.Equal("Bati (F1)|Bati (F1)|Bati (F1)|1", String.Join("|", Main.ForemanQuote.Text, Main.ArchitectQuote.Text, Main.DesignerQuote.Text, Main.NumberDesigner.Text))
        Activate(Main.MNUGroups)
        Main.MyUsersList.TreeView1.SelectedNode = Main.MyUsersList.TreeView1.Nodes(0).Nodes(0)
        Activate(Main.MyUsersList.Insert1)
        Assert.Equal("Agence 0001", Main.GroupQuote.Text & " " & Main.NumberGroup.Text)
        ' Once the filters panel is shown, the list's Insert1 fills the filter's foreman combo and
        ' its hidden number instead of the project.
        Main.DisplayFilters()
        Activate(List.Insert1)
        Assert.Equal("Bati (F1) 1", Main.Combofltforeman.Text & " " & Main.Xfltforeman.Text)
    End Sub

    ' A group pressed in the Groupes tree, then dropped on Groupe: Timer1's drag hands over the TreeView (its loop needs a
    ' real pointer and swallows the release), and Timer4 reads the group selected.
    <Fact>
    Public Sub GroupPressedInTheTreeAndDroppedOnTheProject()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Agence Nord'), ('0002', 'Agence Sud')")
        Main.ButtonNew.PerformClick()
        Activate(Main.MNUGroups)
        Dim Tree As TreeView = Main.MyUsersList.TreeView1
        Tree.Nodes(0).Expand()
        Dim Sud As Rectangle = Tree.Nodes(0).Nodes(1).Bounds
        ' The press selects Agence Sud; Timer1 is stopped right after, and the drop below is
        ' handed row 1 and source form 5, as its drag would do.
        CallHandler(Tree, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Sud.X + 2, Sud.Y + 2, 0))
        Main.MyUsersList.Timer1.Enabled = False
        TheDraggedCustomerRow = 1
        DraggingFromWhichForm = 5
        CallHandler(Main, "GroupQuote_DragDrop", Main.GroupQuote, New DragEventArgs(New DataObject("System.Windows.Forms.TreeView", Tree), 1, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        ' Pumping the message queue lets the pending timer read the pressed group before the
        ' check.
        Pump()
        Assert.Equal("Agence Sud 0002", Main.GroupQuote.Text & " " & Main.NumberGroup.Text)
    End Sub

    ' "Fermer la fenêtre", then the list reopens where it was, on the category last shown.
    <Fact>
    Public Sub ClosedListReopensWhereItWasOnTheLastCategory()
        Dim Main As OutlookForm = Session("CHEF", "INSERT INTO customerstree (treecli_index, treecli_label) VALUES ('0001', 'Paris')")
        ' The folder is created and last run's INI file removed, so the category found on
        ' reopening can only come from this close.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor")
        File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor/LastCus.INI")
        Dim List As Customers = Open(Main, 0)
        List.TreeView1.SelectedNode = List.TreeView1.Nodes(0).Nodes(0)
        ' The list is moved after the category is chosen; closing it stores both, and the reopened
        ' list shows the same position and node.
        List.Location = New Point(40, 60)
        Activate(List.NMNUCloseWindow)
        List = Open(Main, 0)
        Assert.Equal(New Point(40, 60), List.Location)
        Assert.Equal("Paris", List.TreeView1.SelectedNode.Text)
    End Sub

End Class
