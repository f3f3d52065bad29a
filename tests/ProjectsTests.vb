' The projects panel: browse, create, modify, cancel, delete, numbering, field rules and the parties put into a project.
Public Class ProjectsTests
    Inherits FormTest

    ' A user session (rules and settings are read at login) on a base with one customer, competitor and cost engineer.
    Private Function Session(ParamArray Sql() As String) As OutlookForm
        ' The base is made fresh before the rows go in, so the customer, competitor and cost
        ' engineer are the only rows of their tables; the tests below expect each to be stored as
        ' index 1.
        FreshDatabase()
        Query("INSERT INTO databaseusers (us_login, us_password, us_username) VALUES ('CHEF', 'x', 'Chef'); " &
            "INSERT INTO customers (cli_number, cli_company) VALUES ('C12', 'Dupont'); " &
            "INSERT INTO competitors (com_number, com_company) VALUES ('K7', 'Rival'); " &
            "INSERT INTO costeng (cos_number, cos_costengname) VALUES ('E1', 'Martin'); " &
            "INSERT INTO bidkind (bid_bidname) VALUES ('public'), ('privé')")
        ' Extra statements run before MainForm and Login, so a test's projects, rules or settings
        ' are already in the base when the session reads them.
        For Each s As String In Sql
            Query(s)
        Next
        Dim Main As OutlookForm = MainForm()
        Login(Main, "CHEF", "x")
        Pump()
        Return Main
    End Function

    ' A project as the program stores it.
    Private Const Project As String = "INSERT INTO estimates (quo_apparentnumber, quo_title, quo_comment, quo_customerindex, quo_competitors, " &
        "quo_lastcostengnumber, quo_creationdate, quo_bounddate, quo_receiptdate, quo_lastresult, quo_doit, quo_lastcurrency) " &
        "VALUES ('{0}', 'Ecole', '', 1, '1;', 1, NOW(), NOW(), NOW(), 'en cours', 'oui', 'EUR')"

    ' Row 0 of a list window dropped on a field: what the list's DataGrid1_MouseDown hands over before its
    ' DoDragDrop (whose loop waits for a real pointer), then the field's own DragDrop handler.
    Private Sub Drop(ByVal Main As OutlookForm, ByVal List As Customers, ByVal Target As Control)
        ' Only row 0 of the list is ever dropped; its column 0 gives the record number handed to
        ' the field.
        TheDraggedCustomerRow = 0
        TheExchangedRecordNumber = Convert.ToInt32(List.DataGrid1(0, 0))
        ' The shown text is built as company then number in brackets, e.g. "Rival (K7)" for the
        ' competitor row, which the create test later reads back from ShownListBox.
        Main.CustomersExchangeString = Trim(List.DataGrid1(0, 2)) & " (" & Trim(List.DataGrid1(0, 1)) & ")"
        DraggingFromWhichForm = List.CalledFromForm
        ' The handler is found by name, so the target control's Name must match its "_DragDrop"
        ' handler; the data object carries the list's grid under the DataGrid type name.
        CallHandler(Main, Target.Name & "_DragDrop", Target, New DragEventArgs(New DataObject("System.Windows.Forms.DataGrid", List.DataGrid1), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ' Under Mono a field whose window is made anew while a drag is over it loses the drop: a drag entering a drop field
    ' of the project or of the filters, from the list the field takes, leaves the field's window as it was.
    <Fact>
    Public Sub DragEnteringADropFieldKeepsItsWindow()
        Dim Main As OutlookForm = Session()
        CallHandler(Main, "ButtonNew_Click")
        Main.DisplayFilters()
        Dim Fields As Control() = {Main.CustomerQuote, Main.ForemanQuote, Main.ArchitectQuote, Main.DesignerQuote, Main.CipherQuote, Main.CostQuote, Main.GroupQuote,
            Main.WhoGotItQuote, Main.ShownListBox, Main.Combofltwhogotit, Main.ComboFltOwner, Main.Combofltcustomer, Main.combofltcipher, Main.CombofltCostEng,
            Main.Combofltforeman, Main.CombofltBE, Main.Combofltinge}
        ' Each number is the source list for the field at the same index in Fields, so both arrays
        ' must keep the same order and length; source 5 is sent as a TreeView instead of a
        ' DataGrid.
        Dim Lists As Integer() = {0, 1, 1, 1, 2, 6, 5, 3, 3, 3, 5, 0, 2, 6, 1, 1, 1}
        For i As Integer = 0 To Fields.Length - 1
            TheDraggedCustomerRow = 0
            DraggingFromWhichForm = Lists(i)
            ' The handle is read before the drag enters, so the window exists and can be compared
            ' afterwards; a different handle means the window was made anew.
            Dim Window As IntPtr = Fields(i).Handle
            CallHandler(Fields(i), "OnDragEnter", New DragEventArgs(New DataObject(If(Lists(i) = 5, "System.Windows.Forms.TreeView", "System.Windows.Forms.DataGrid"), Main), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None))
            ' The field's name is the failure message, so a failing run names the field that lost
            ' its window.
            Assert.True(Window = Fields(i).Handle, Fields(i).Name)
        Next
    End Sub

    Private Function Stored(ByVal Column As String, ByVal Number As String) As String
        ' The project is looked up by its apparent number, passed as a parameter, and the single
        ' column value is returned as text.
        Return CStr(Query("SELECT " & Column & " FROM estimates WHERE quo_apparentnumber = ?p0", Number))
    End Function

    <Fact>
    Public Sub CreateWithCustomerDroppedCompetitorDroppedAndCostEngineerInserted()
        Dim Main As OutlookForm = Session()
        CallHandler(Main, "ButtonNew_Click")
        Main.NumEstimate.Text = "P-1"
        ' Each list is prepared by its label click before its grid is dropped from or its item is
        ' inserted.
        CallHandler(Main, "Label3_Click")
        Drop(Main, Main.MyCustomersList, Main.CustomerQuote)
        CallHandler(Main, "Label8_Click")
        Drop(Main, Main.MyCompetitorsList, Main.ShownListBox)
        CallHandler(Main, "Label188_Click")
        ' The cost engineer is inserted from its list's menu item rather than dropped.
        CallHandler(Main.MyCostersList, "Insert1_Activate")
        ' On a new project this click saves it; the three indexes asserted below all come from the
        ' single rows Session created.
        CallHandler(Main, "Buttonchange_Click")
        Assert.Equal("1", Stored("quo_customerindex", "P-1"))
        Assert.Equal("1;", Stored("quo_competitors", "P-1"))
        Assert.Equal("1", Stored("quo_lastcostengnumber", "P-1"))
        ' Left and Trim drop whatever follows the visible text in the list item.
        Assert.Equal("Rival (K7)", Trim(Left(Main.ShownListBox.Items(0), 100)))
    End Sub

    ' "Modifier" then "Appliquer" keeps the competitors and the responsable d'études; a right-click removes the customer.
    <Fact>
    Public Sub ModifyKeepsCompetitorsAndCostEngineer()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"))
        ' The stored competitors "1;" give one competitor in the list at login.
        Assert.Equal(1, Main.ShownListBox.Items.Count)
        CallHandler(Main, "Buttonchange_Click")
        ' The reply is queued before the right-click, because removing the customer asks a
        ' question.
        Answer(Sub(f) Reply(f, DialogResult.Yes))
        CallHandler(Main, "Label3_MouseDown", Main.Label3, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Main.LabelEstimate.Text = "Ecole neuve"
        ' The first click entered modification; this second click applies it, and the removed
        ' customer is stored as index 0.
        CallHandler(Main, "Buttonchange_Click")
        Assert.Equal("Ecole neuve", Stored("quo_title", "P-1"))
        Assert.Equal("0", Stored("quo_customerindex", "P-1"))
        Assert.Equal("1;", Stored("quo_competitors", "P-1"))
        Assert.Equal("1", Stored("quo_lastcostengnumber", "P-1"))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheBaseAsItWas()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"))
        CallHandler(Main, "Buttonchange_Click")
        Main.LabelEstimate.Text = "Ecole neuve"
        ' ButtonNew_Click during a modification cancels it: the title goes back both in the base
        ' and on screen, and the button reads "Modifier" again.
        CallHandler(Main, "ButtonNew_Click")
        Assert.Equal("Ecole", Stored("quo_title", "P-1"))
        Assert.Equal("Ecole", Main.LabelEstimate.Text)
        Assert.Equal("Modifier", Main.ButtonChange.Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheProject()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"))
        ' The deletion asks for confirmation, answered OK.
        Answer(Sub(f) Reply(f, DialogResult.OK))
        CallHandler(Main, "ButtonDelete_Click")
        Assert.Equal(0L, CLng(Query("SELECT COUNT(*) FROM estimates")))
        Assert.Equal(0, Main.dvQUO.Count)
        ' With the list empty there is nothing left to delete, so the button is disabled.
        Assert.False(Main.ButtonDelete.Enabled)
    End Sub

    ' A project chosen in the Filtres panel, then Devis: Supprimer deletes the project the panel shows.
    <Fact>
    Public Sub DeleteAfterAPanelSwitchRemovesTheProjectShown()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"), String.Format(Project, "P-2"))
        Activate(Main.MNUFilters)
        ' Row 1 is P-2, the second project loaded; picking it in the Filtres grid must carry over
        ' when Devis is activated again.
        Main.DataGrid1.CurrentCell = New DataGridCell(1, 1)
        Pump()
        Activate(Main.MenuButtonItem3)
        Answer(Sub(f) Reply(f, DialogResult.OK))
        CallHandler(Main, "ButtonDelete_Click")
        ' The confirmation names P-2 and only P-1 remains, so the panel's project, not row 0, was
        ' deleted.
        Assert.Contains("P-2", Messages(Messages.Count - 1))
        Assert.Equal("P-1", Query("SELECT GROUP_CONCAT(quo_apparentnumber) FROM estimates"))
    End Sub

    <Fact>
    Public Sub RefreshShowsANewProjectAndBrowsingShowsTheCurrentRow()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"))
        ' P-2 is inserted after login, so only the refresh brings the count to 2.
        Query(String.Format(Project, "P-2"))
        Activate(Main.MNURefresh)
        Assert.Equal(2, Main.dvQUO.Count)
        Main.DataGrid1.CurrentCell = New DataGridCell(1, 1)
        Pump()
        Assert.Equal("P-2", Main.NumEstimate.Text)
    End Sub

    ' After Créer, the project just created is the current row and the one the panel shows, also after the list was
    ' empty at login and after its last project was deleted.
    <Fact>
    Public Sub CreatedProjectIsTheCurrentOne()
        Dim Main As OutlookForm = Session()
        Dim Create As Action(Of String) = Sub(Number)
                                              ' A reply is queued only when the list holds a
                                              ' project, since only then does Nouveau ask a
                                              ' question; an empty list after login or after
                                              ' deletion asks nothing.
                                              If Main.dvQUO.Count > 0 Then Answer(Sub(f) Reply(f, DialogResult.Yes))
                                              CallHandler(Main, "ButtonNew_Click")
                                              Main.NumEstimate.Text = Number
                                              Main.LabelEstimate.Text = "Ecole " & Number
                                              CallHandler(Main, "Buttonchange_Click")
                                          End Sub
        Create("P1")
        Answer(Sub(f) Reply(f, DialogResult.OK))
        ' Deleting the only project empties the list, so the next two creations start again from
        ' an empty list.
        CallHandler(Main, "ButtonDelete_Click")
        Create("P1")
        Create("P2")
        ' Both the grid's current row and the panel's number must name the last project created.
        Assert.Equal("P2", Main.dvQUO(Main.DataGrid1.CurrentRowIndex)("quo_apparentnumber"))
        Assert.Equal("P2", Main.NumEstimate.Text)
    End Sub

    <Fact>
    Public Sub NumberingRelativeToTheCustomerPrefixGivesTheNextNumber()
        ' With project C12-0007 already stored, dropping customer C12 under this rule gives
        ' C12-0008, the next number after the customer prefix.
        Dim Main As OutlookForm = Session(String.Format(Project, "C12-0007"),
            "INSERT INTO rules VALUES (1, 'Numéro de client', 'Aucun', 'Aucun', 'Relatif au préfixe', 3, 4, 4, 4)")
        ' A project already exists at login, so Nouveau asks a question and Yes is queued first.
        Answer(Sub(f) Reply(f, DialogResult.Yes))
        CallHandler(Main, "ButtonNew_Click")
        CallHandler(Main, "Label3_Click")
        Drop(Main, Main.MyCustomersList, Main.CustomerQuote)
        Assert.Equal("C12-0008", Main.NumEstimate.Text)
        CallHandler(Main, "Buttonchange_Click")
        Assert.Equal("1", Stored("quo_customerindex", "C12-0008"))
    End Sub

    ' After a project was modified, a new project under that number is refused.
    <Fact>
    Public Sub DuplicateNumberIsRefused()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"))
        ' The modification is entered and then left by Nouveau, so the number P-1 has just been
        ' through a modification before the new project reuses it.
        CallHandler(Main, "Buttonchange_Click")
        CallHandler(Main, "ButtonNew_Click")
        Answer(Sub(f) Reply(f, DialogResult.Yes))
        CallHandler(Main, "ButtonNew_Click")
        Main.NumEstimate.Text = "P-1"
        CallHandler(Main, "Buttonchange_Click")
        ' The refusal is read from the last message, and the base keeps its one row.
        Assert.Contains("existe déjà", Messages(Messages.Count - 1))
        Assert.Equal(1L, CLng(Query("SELECT COUNT(*) FROM estimates")))
    End Sub

    ' A blank project starts "privé"; the study and result rules enable and clear the fields.
    <Fact>
    Public Sub StudyAndResultRules()
        Dim Main As OutlookForm = Session()
        CallHandler(Main, "ButtonNew_Click")
        ' Only the start of the kind's text is checked, so whatever follows "privé " does not
        ' matter.
        Assert.StartsWith("privé ", Main.ComboKindAO.Text)
        Assert.Equal("non spécifié", Main.ComboResult.Text)
        Assert.False(Main.ComboResult.Enabled)
        Assert.True(Main.WhoGotItQuote.Enabled)
        ' Study "oui" enables the result and disables who got it; "perdu" then shows the lost
        ' reason and enables who got it, while "en cours" disables both.
        Main.ComboStudy.SelectedItem = "oui"
        Assert.True(Main.ComboResult.Enabled)
        Assert.False(Main.WhoGotItQuote.Enabled)
        Main.ComboResult.SelectedItem = "perdu"
        Assert.True(Main.Comboreasonlost.Visible And Main.Comboreasonlost.Enabled And Main.WhoGotItQuote.Enabled)
        Main.ComboResult.SelectedItem = "en cours"
        Assert.False(Main.Comboreasonlost.Enabled Or Main.WhoGotItQuote.Enabled)
        ' Going back to "en cours" also resets the winner's number to "0".
        Assert.Equal("0", Main.NumberWhoGotIt.Text)
    End Sub

    <Fact>
    Public Sub ExtendedFieldsAreSavedAndShown()
        ' The SHOWXTENDED setting, read at login, shows the extended project fields.
        Dim Main As OutlookForm = Session("INSERT INTO settings VALUES ('SHOWXTENDED', '1')")
        Assert.True(Main.DevisExt.Visible)
        CallHandler(Main, "ButtonNew_Click")
        Main.NumEstimate.Text = "X-1"
        Main.ComboStudy.SelectedItem = "oui"
        ' Only a won result enables the order box checked next.
        Main.ComboResult.SelectedItem = "gagné"
        Assert.True(Main.OrderBox.Enabled)
        Main.OrderBox.SelectedItem = "reçue"
        Main.AmountOrder.Text = "1500"
        Main.OrderNumber.Text = "BC-1"
        Main.BusinessNumber.Text = "AF-9"
        Main.SensitiveCheck.Checked = True
        CallHandler(Main, "Buttonchange_Click")
        Assert.Equal("1500", Stored("quo_contractamount", "X-1"))
        Assert.Equal("reçue", Stored("quo_ordered", "X-1"))
        ' The sensitive check box is stored as "oui" in quo_freebinary1, and the last two asserts
        ' check that the saved fields are still shown after saving.
        Assert.Equal("oui", Stored("quo_freebinary1", "X-1"))
        Assert.Equal("AF-9", Main.BusinessNumber.Text)
        Assert.True(Main.SensitiveCheck.Checked)
    End Sub

End Class
