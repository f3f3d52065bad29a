' Excel exports of the projects list and of the list windows, read back from the sheet Excel shows, and the documents
' of a project.
Imports System.IO

Public Class ExportTests
    Inherits FormTest

    ' A session (a user without branch: every right) on a base with a customer and the given rows.
    Private Function Session(ParamArray Sql() As String) As OutlookForm
        ' The customer C12 gives the projects a quo_customerindex of 1 to point at.
        FreshDatabase()
        Query("INSERT INTO databaseusers (us_login, us_password, us_username) VALUES ('CHEF', 'x', 'Chef')")
        Query("INSERT INTO customers (cli_number, cli_company) VALUES ('C12', 'Dupont')")
        For Each s As String In Sql
            Query(s)
        Next
        Dim Main As OutlookForm = MainForm()
        Login(Main, "CHEF", "x")
        Return Main
    End Function

    Private Const Project As String = "INSERT INTO estimates (quo_apparentnumber, quo_title, quo_customerindex, quo_creationdate, " &
        "quo_bounddate, quo_receiptdate, quo_lastresult, quo_lastamount, quo_comment, quo_competitors) VALUES ('{0}', 'Ecole {0}', 1, NOW(), NOW(), NOW(), 'en cours', 1500, '', '')"

    ' The lines of the one sheet Excel shows after the job.
    Private Function Sheet(ByVal Job As Action) As String()
        Dim Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor/Excel"
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Job()
        Return File.ReadAllLines(Directory.GetFiles(Folder).Single())
    End Function

    ' The dialog a menu opens, with the job run in it; it is closed after.
    Private Sub InDialog(ByVal Item As TD.SandBar.ToolbarItemBase, ByVal Job As Action(Of XlReportsList))
        Answer(Sub(f)
                   Job(CType(f, XlReportsList))
                   f.Close()
               End Sub)
        Activate(Item)
    End Sub

    <Fact>
    Public Sub ProjectsListExportGivesTheVisibleColumnsOfTheGrid()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"), String.Format(Project, "P-2"), String.Format(Project, "P-3"))
        ' The expected lines are built from the grid itself: the header row at i = -1, then one
        ' row per view row, keeping only columns of nonzero width.
        Dim Lines() As String = Sheet(Sub() InDialog(Main.MNUXport2XL, Sub(d) d.Button1.PerformClick()))
        Dim Columns As GridColumnStylesCollection = Main.DataGrid1.TableStyles(0).GridColumnStyles
        For i As Integer = -1 To Main.dvQUO.Count - 1
            Dim Cells As New List(Of String)
            For j As Integer = 0 To Columns.Count - 1
                If Columns(j).Width > 0 Then Cells.Add("""" & If(i < 0, RemoveCR(Columns(j).HeaderText), CStr(IIf(IsDBNull(Main.DataGrid1(i, j)), "", Main.DataGrid1(i, j)))) & """")
            Next
            ' Every sheet line is expected to end with one more, empty, quoted cell after the
            ' visible columns.
            Assert.Equal(Join(Cells.ToArray(), ";") & ";""""", Lines(i + 1))
        Next
        ' One header line plus the three projects.
        Assert.Equal(4, Lines.Length)
        ' The reports menu is expected to give the very same sheet as the export menu.
        Assert.Equal(Lines, Sheet(Sub() InDialog(Main.MNUReports, Sub(d) d.Button1.PerformClick())))
    End Sub

    ' Clients, intervenants, responsables d'affaires and d'études, users.
    <Fact>
    Public Sub ListWindowsExportTheirRows()
        Dim Main As OutlookForm = Session("INSERT INTO foremen (for_number, for_company) VALUES ('I3', 'Bati')",
            "INSERT INTO ciphers (cip_number, cip_ciphername) VALUES ('R1', 'Durand')",
            "INSERT INTO costeng (cos_number, cos_costengname) VALUES ('E1', 'Martin')")
        ' Each list window is opened through its toolbar button before its export menu is used
        ' below.
        For Each Item As TD.SandBar.ToolbarItemBase In {Main.BTNCustomers, Main.BTNInterv, Main.BTNProjectManagers, Main.BTNDesigners}
            Activate(Item)
        Next
        Dim Names() As String = {"Dupont", "Bati", "Durand", "Martin"}
        Dim Lists() As Customers = {Main.MyCustomersList, Main.MyForemenList, Main.MyCiphersList, Main.MyCostersList}
        For i As Integer = 0 To 3
            Dim Lines() As String = Sheet(Sub() Activate(Lists(i).NMNUEXportXL))
            ' Each sheet holds a header and the one row inserted, with the name quoted as cells
            ' are written.
            Assert.Equal(2, Lines.Length)
            Assert.Contains("""" & Names(i) & """", Lines(1))
        Next
        Dim Users() As String = Sheet(Sub()
                                          ' The users list opens as a dialog, so its export runs
                                          ' inside Answer and the form is closed afterwards for
                                          ' Activate to return.
                                          Answer(Sub(f)
                                                     Activate(CType(f, Customers).NMNUEXportXL)
                                                     f.Close()
                                                 End Sub)
                                          Activate(Main.MNUUsers)
                                      End Sub)
        Assert.Contains("""Chef""", Users(1))
    End Sub

    ' The competitors list gave "Erreur d'export !" and no sheet.
    <Fact>
    Public Sub CompetitorsListExportGivesItsRows()
        Dim Main As OutlookForm = Session("INSERT INTO competitors (com_number, com_company) VALUES ('K7', 'Rival')")
        Activate(Main.BTNCompetitors)
        Dim Lines() As String = Sheet(Sub() Activate(Main.MyCompetitorsList.NMNUEXportXL))
        Assert.Equal(2, Lines.Length)
        Assert.Contains("""Rival""", Lines(1))
    End Sub

    ' A document of two chunks is added to the current project, listed, opened (written to the temporary folder for
    ' the host to open) and removed.
    <Fact>
    Public Sub DocumentIsAddedListedOpenedAndRemoved()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"), "INSERT INTO settings VALUES ('DOCSORLINKS', '1')")
        ' 70000 bytes make two chunks, of 65535 and 4465 bytes.
        Dim Content(69999) As Byte
        Call New Random(1).NextBytes(Content)
        Dim Name As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Devis P-1.pdf")
        File.WriteAllBytes(Name, Content)
        ' Removing any earlier temporary copy lets the final comparison prove that the Open click
        ' wrote this one.
        File.Delete(Path.Combine(Path.GetTempPath(), "Devis P-1.pdf"))
        Dim Shown As New List(Of Object)
        InDialog(Main.MNUDocs, Sub(d)
                                   Shown.Add(d.Text)
                                   Answer(Sub(f) ChooseFile(f, Name))
                                   d.Button2.PerformClick()
                                   Shown.AddRange(d.ListBox1.Items.Cast(Of Object))
                                   d.ListBox1.SelectedIndex = 0
                                   d.Button1.PerformClick()
                                   Answer(Sub(f) Reply(f, DialogResult.Yes))
                                   d.Button3.PerformClick()
                                   Shown.Add(d.ListBox1.Items.Count)
                               End Sub)
        ' Expected in order: the title, the single line of the added document showing only its
        ' file name, then zero lines after removal.
        Assert.Equal(New Object() {"Documents du projet P-1", "Document : Devis P-1.pdf", 0}, Shown.ToArray())
        Assert.Equal(Content, File.ReadAllBytes(Path.Combine(Path.GetTempPath(), "Devis P-1.pdf")))
        ' Removal must delete both chunk rows.
        Assert.Equal(0L, CLng(Query("SELECT COUNT(*) FROM documents")))
    End Sub

    ' DOCSORLINKS 2 asks; "Non" keeps the link: the path alone.
    <Fact>
    Public Sub LinkKeepsThePath()
        Dim Main As OutlookForm = Session(String.Format(Project, "P-1"), "INSERT INTO settings VALUES ('DOCSORLINKS', '2')")
        Dim Name As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Plan.dwg")
        File.WriteAllText(Name, "plan")
        Dim Shown As New List(Of Object)
        InDialog(Main.MNUDocs, Sub(d)
                                   Answer(Sub(f) ChooseFile(f, Name))
                                   ' Two answers are queued in order: first the file dialog, then
                                   ' No to the document-or-link question.
                                   Answer(Sub(f) Reply(f, DialogResult.No))
                                   d.Button2.PerformClick()
                                   Shown.AddRange(d.ListBox1.Items.Cast(Of Object))
                               End Sub)
        Assert.Equal(New Object() {"Lien : " & Name}, Shown.ToArray())
        ' A link row keeps the full path, "oui", the project's quo_index 1 and a NULL doc_data.
        Assert.Equal(Name & "|oui|1", Query("SELECT CONCAT_WS('|', doc_name, doc_link, doc_quoindex) FROM documents WHERE doc_data IS NULL"))
    End Sub

    <Fact>
    Public Sub DocumentsNeedACurrentProject()
        ' Session() inserts no project, so the look-up gives 0 and only the no-project message is
        ' shown.
        Activate(Session().MNUDocs)
        Assert.Equal({"Aucun projet n'est sélectionné dans la liste des projets !"}, Messages.ToArray())
    End Sub

    ' A user choosing a branch for viewing only can neither add nor remove documents.
    <Fact>
    Public Sub ReadOnlySessionCannotAddOrRemoveDocuments()
        FreshDatabase()
        Query(String.Format(Project, "P-1"))
        Query("INSERT INTO userstree (treeus_index, treeus_label) VALUES ('001', 'Bureau')")
        Query("INSERT INTO databaseusers (us_login, us_password, us_settings, us_whoownlevel1) VALUES ('VUE', 'x', CONCAT(REPEAT('0', 58), 'X'), '001')")
        Dim Main As OutlookForm = MainForm()
        Login(Main, "VUE", "x", Sub(f)
                                    CType(f, Hierarchie).ListBox1.SelectedIndex = 1
                                    CType(f, Hierarchie).okbutton.PerformClick()
                                End Sub)
        Dim Enabled As New List(Of Boolean)
        InDialog(Main.MNUDocs, Sub(d) Enabled.AddRange({d.Button1.Enabled, d.Button2.Enabled, d.Button3.Enabled}))
        Assert.Equal({True, False, False}, Enabled.ToArray())
    End Sub

End Class
