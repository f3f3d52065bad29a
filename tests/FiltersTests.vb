' The Filtres and FilterExt panels, saved filters, the statistics (Bilans) and the grid's columns.
Imports System.Drawing

Public Class FiltersTests
    Inherits FormTest

    ' A user of the group "Agence Nord" on a base with three projects of that group; the Filtres panel shown.
    '   P-1: Dupont (C12), contact Ann, gagné, 1000 EUR, answer 2020, responsable d'études Martin, order reçue.
    '   P-2: L'Escale (C13), non spécifié (N/A), 5000 EUR, answer 2021.
    '   P-3: Dupont (C12), contact Bob O'Neil, perdu, 20000 EUR, answer 2022, Martin, order prévue, sensible, won by L'Atelier (K1).
    Private Function Session(ByVal Extended As Boolean) As OutlookForm
        FreshDatabase()
        Query("INSERT INTO userstree VALUES ('0001', 'Agence Nord', '', NULL)")
        Query("INSERT INTO databaseusers (us_login, us_password, us_username, us_whoownlevel1) VALUES ('CHEF', 'x', 'Chef', '0001')")
        Query("INSERT INTO customers (cli_number, cli_company) VALUES ('C12', 'Dupont'), ('C13', 'L''Escale')")
        Query("INSERT INTO contactsincustomer (forcus_number, forcus_contact_name) VALUES (1, 'Ann'), (1, 'Bob O''Neil')")
        Query("INSERT INTO competitors (com_number, com_company) VALUES ('K1', 'L''Atelier')")
        Query("INSERT INTO costeng (cos_number, cos_costengname) VALUES ('E1', 'Martin')")
        If Extended Then Query("INSERT INTO settings VALUES ('SHOWXTENDED', 'True')")
        Query("INSERT INTO estimates (quo_whoownlevel1, quo_apparentnumber, quo_customerindex, quo_contactincustomer, quo_lastresult, quo_doit, " &
              "quo_lastamount, quo_lastcurrency, quo_bounddate, quo_creationdate, quo_receiptdate, quo_lastcostengnumber, quo_ordered, quo_freebinary1, quo_title, quo_competitors, quo_comment) VALUES " &
              "('0001', 'P-1', 1, 1, 'gagné', 'oui', 1000, 'EUR', '2020-05-01', NOW(), NOW(), 1, 'reçue', 'non', 'A', '', ''), " &
              "('0001', 'P-2', 2, 0, 'N/A', 'oui', 5000, 'EUR', '2021-05-01', NOW(), NOW(), 0, 'non', 'non', 'B', '', ''), " &
              "('0001', 'P-3', 1, 2, 'perdu', 'oui', 20000, 'EUR', '2022-05-01', NOW(), NOW(), 1, 'prévue', 'oui', 'C', '', '')")
        Query("UPDATE estimates SET quo_orderingdate = NOW(), quo_expectedenddate = NOW(), quo_realenddate = NOW()")
        Query("UPDATE estimates SET quo_whogotit = 1 WHERE quo_apparentnumber = 'P-3'")
        Dim Main As OutlookForm = MainForm()
        Login(Main, "CHEF", "x")
        Activate(Main.MNUFilters)
        Return Main
    End Function

    ' The numbers of the projects the grid shows, after "Appliquer".
    Private Function Shown(ByVal Main As OutlookForm) As String
        Main.Button3.PerformClick()
        Dim Numbers As New List(Of String)
        For Each Row As DataRowView In Main.dvQUO
            Numbers.Add(CStr(Row("quo_apparentnumber")))
        Next
        Numbers.Sort()
        Return String.Join(" ", Numbers)
    End Function

    ' Text, a dropped customer and its contact, the result list, dates, amounts and the cost engineer typed; names with an
    ' apostrophe typed or chosen, the winner by its name alone.
    <Fact>
    Public Sub EachCriterionNarrowsTheList()
        Dim Main As OutlookForm = Session(False)
        Assert.Equal("P-1 P-2 P-3", Shown(Main))
        Main.FltNumEstimate.Text = "P-2"
        Assert.Equal("P-2", Shown(Main))
        Main.Button8.PerformClick()
        Main.Combofltcustomer.Text = "L'Escale*"
        Assert.Equal("P-2", Shown(Main))
        Main.Button8.PerformClick()
        Main.Combofltwhogotit.Text = "L'Atelier"
        Assert.Equal("P-3", Shown(Main))
        Main.Button8.PerformClick()

        ' Dupont, row 0 of the customers list, dropped as the list's DataGrid1_MouseDown hands it over.
        CallHandler(Main, "Label3_Click")
        Dim List As DataGrid = Main.MyCustomersList.DataGrid1
        TheDraggedCustomerRow = 0
        TheExchangedRecordNumber = Convert.ToInt32(List(0, 0))
        Main.CustomersExchangeString = Trim(List(0, 2)) & " (" & Trim(List(0, 1)) & ")"
        DraggingFromWhichForm = 0
        CallHandler(Main, "ComboFltCustomer_DragDrop", Main.Combofltcustomer, New DragEventArgs(New DataObject("System.Windows.Forms.DataGrid", List), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Assert.Equal("P-1 P-3", Shown(Main))
        Main.FltCus.SelectedIndex = 2
        Assert.Equal("P-3", Shown(Main))
        CallHandler(Main, "ButtonCustomer_MouseDown", Main.ButtonCustomer, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Assert.Equal("P-1 P-2 P-3", Shown(Main))

        CallHandler(Main, "combofltResult_Click")
        Main.ListFltResult.SelectedIndex = 0
        Main.ListFltResult.SetItemChecked(0, False)
        Main.ListFltResult.SelectedIndex = 1
        Main.ListFltResult.SetItemChecked(1, True)
        CallHandler(Main, "ListFltResult_LostFocus")
        Assert.Equal("{non spécifié}", Main.ComboFltResult.Text)
        Assert.Equal("P-2", Shown(Main))
        Main.Button8.PerformClick()

        Main.DateTimeLowAnswer.Value = New Date(2021, 1, 1)
        Assert.Equal("P-2 P-3", Shown(Main))
        Main.FltUpAmount.Text = "10000"
        Assert.Equal("P-2", Shown(Main))
        Main.Button8.PerformClick()
        Main.CombofltCostEng.Text = "Mar*"
        Assert.Equal("P-1 P-3", Shown(Main))
    End Sub

    ' A filter that matches nothing says so, then the grid shows every project again and stays usable; back in Devis
    ' (the filter matches nothing again) the panel shows the grid's current project.
    <Fact>
    Public Sub FilterMatchingNothingShowsAllTheProjectsAgain()
        Dim Main As OutlookForm = Session(False)
        Main.FltNumEstimate.Text = "ZZZ"
        Assert.Equal("P-1 P-2 P-3", Shown(Main))
        Assert.Contains("Aucun projet ne correspond au filtre !", Messages(Messages.Count - 1))
        Activate(Main.MNUBilans)
        Assert.Equal("3", Main.nbprojects.Text)
        Main.DataGrid1.CurrentCell = New DataGridCell(2, 1)
        Assert.Equal(2, Main.DataGrid1.CurrentRowIndex)
        Assert.True(Main.DataGrid1.GetCellBounds(2, 1).Height > 0)
        Pump()
        Activate(Main.MenuButtonItem3)
        Pump()
        Assert.Equal(Main.dvQUO(Main.DataGrid1.CurrentRowIndex)("quo_apparentnumber"), Main.NumEstimate.Text)
    End Sub

    ' The order and extended criteria, saved, reset, loaded back and deleted.
    <Fact>
    Public Sub SavedFilterLoadsBackAndResetRestoresTheDefaults()
        Dim Main As OutlookForm = Session(True)
        Main.fltsensitive.Checked = True
        Assert.Equal("P-3", Shown(Main))
        Main.fltsensitive.Checked = False
        Main.fltOrder.Text = "reçue"
        Assert.Equal("P-1", Shown(Main))
        Main.fltOrder.Text = "prévue"
        Main.CombofltCostEng.Text = "Martin (E1)"
        Assert.Equal("P-3", Shown(Main))
        IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor/Prévues.fltr")
        Main.TextBox8.Text = "Prévues"
        Main.Button1.PerformClick()

        Main.Button8.PerformClick()
        Assert.Equal("", Main.fltOrder.Text)
        Assert.Equal("Agence Nord", Main.ComboFltOwner.Text)
        Assert.Equal("0001", Main.XFltOwner.Text)
        Assert.Equal("P-1 P-2 P-3", Shown(Main))

        Main.ListBox1.SelectedItem = "Prévues"
        CallHandler(Main, "Timer2_Tick")
        Assert.Equal("prévue", Main.fltOrder.Text)
        Assert.Equal("Martin (E1)", Main.CombofltCostEng.Text)
        Assert.Equal("P-3", Shown(Main))

        Main.Button2.PerformClick()
        Assert.DoesNotContain("Prévues", Main.ListBox1.Items.Cast(Of String))
    End Sub

    ' Counts and amounts per result, for the whole list, after a refresh, and for the last row alone.
    <Fact>
    Public Sub StatisticsCountAndSumPerResult()
        Dim Main As OutlookForm = Session(False)
        Activate(Main.MNUBilans)
        Assert.Equal({"3", "1", "1", "1", "0"}, {Main.nbprojects.Text, Main.nbwon.Text, Main.nblost.Text, Main.NbNA.Text, Main.nbrunning.Text})
        Assert.Equal(Format(5000, "#,##0"), Main.amountNA.Text)

        Query("INSERT INTO estimates (quo_whoownlevel1, quo_apparentnumber, quo_lastresult, quo_doit, quo_lastamount, quo_lastcurrency) VALUES ('0001', 'P-4', 'en cours', 'oui', 700, 'EUR')")
        Activate(Main.MNURefresh)
        Assert.Equal({"4", "1"}, {Main.nbprojects.Text, Main.nbrunning.Text})
        Query("UPDATE estimates SET quo_lastcurrency = 'USD' WHERE quo_apparentnumber = 'P-4'")
        Activate(Main.MNURefresh)
        Assert.Equal("monnaies différentes", Main.AmountEstimates.Text)

        Dim Last As Integer = Main.dvQUO.Count - 1
        Main.DataGrid1.CurrentCell = New DataGridCell(Last, 1)
        Main.DataGrid1.Select(Last)
        CallHandler(Main, "Timer3_Tick")
        Assert.Equal("1", Main.nbprojects.Text)
        Assert.Equal(Format(Main.dvQUO(Last)("quo_lastamount"), "#,##0"), Main.amountprojects.Text)
    End Sub

    ' A column moved and resized keeps its place and width at the next login; "ResetDefaults" restores them.
    <Fact>
    Public Sub ColumnLayoutIsKeptAtTheNextLogin()
        Dim Main As OutlookForm = Session(False)
        Dim Grid As DataGrid = Main.DataGrid1
        Dim Styles As GridColumnStylesCollection = Grid.TableStyles(0).GridColumnStyles
        Dim Moved As String = Styles(1).HeaderText
        Dim Header As Func(Of Integer, Point) = Function(c) New Point(Grid.GetCellBounds(0, c).X + 5, Grid.GetCellBounds(0, c).Y - 5)
        CallHandler(Main, "DataGrid1_MouseDown", Grid, New MouseEventArgs(MouseButtons.Left, 1, Header(1).X, Header(1).Y, 0))
        Dim Target As Point = Grid.PointToScreen(Header(3))
        CallHandler(Main, "DataGrid1_DragDrop", Grid, New DragEventArgs(New DataObject(Grid), 0, Target.X, Target.Y, DragDropEffects.All, DragDropEffects.All))
        Styles = Grid.TableStyles(0).GridColumnStyles
        Assert.Equal(Moved, Styles(3).HeaderText)
        Dim Border As Point = New Point(Grid.GetCellBounds(0, 3).Right - 2, Header(3).Y)
        CallHandler(Main, "DataGrid1_MouseDown", Grid, New MouseEventArgs(MouseButtons.Left, 1, Border.X, Border.Y, 0))
        Styles(3).Width = 240
        CallHandler(Main, "DataGrid1_MouseUp", Grid, New MouseEventArgs(MouseButtons.Left, 1, Grid.GetCellBounds(0, 3).Right, Border.Y, 0))
        CallHandler(Main, "ResizeTimer_Tick")
        Main.Dispose()

        Main = MainForm()
        Login(Main, "CHEF", "x")
        Styles = Main.DataGrid1.TableStyles(0).GridColumnStyles
        Assert.Equal(Moved, Styles(3).HeaderText)
        Assert.Equal(240, Styles(3).Width)

        Activate(Main.ResetDefaults)
        Styles = Main.DataGrid1.TableStyles(0).GridColumnStyles
        Assert.Equal(Moved, Styles(1).HeaderText)
        Assert.Equal(100, Styles(1).Width)
    End Sub

End Class
