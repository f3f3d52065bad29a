' Nouveau and Editer of the list windows of the responsables d'affaires and d'études, the concurrents and the users.
Imports System.Reflection

Public Class RecordsTests
    Inherits FormTest

    ' The first session on a base without users: the administrator, every right granted.
    Private Function Session() As OutlookForm
        FreshDatabase()
        Dim Main As OutlookForm = MainForm()
        Login(Main, "ADMIN", "")
        Return Main
    End Function

    ' A menu item of a list window whose dialog is filled with the values and accepted.
    Private Sub Run(ByVal Item As TD.SandBar.ToolbarItemBase, ParamArray Values() As String)
        Answer(Sub(f) Fill(f, Values))
        Activate(Item)
    End Sub

    ' A dialog filled and accepted, then cancelled as it stays open after a refusal.
    Private Sub Refuse(ByVal Item As TD.SandBar.ToolbarItemBase, ParamArray Values() As String)
        Answer(Sub(f)
                   Fill(f, Values)
                   f.CancelButton.PerformClick()
               End Sub)
        Activate(Item)
    End Sub

    ' Outils > Utilisateurs opens its list as a modal window: Job runs in it, then it is closed.
    Private Sub InUsersList(ByVal Main As OutlookForm, ByVal Job As Action(Of Customers))
        Answer(Sub(f)
                   Job(CType(f, Customers))
                   f.Close()
               End Sub)
        Activate(Main.MNUUsers)
    End Sub

    <Fact>
    Public Sub ResponsablesAndCompetitorsAreCreatedEditedAndShown()
        Dim Main As OutlookForm = Session()
        Activate(Main.BTNProjectManagers)
        Run(Main.MyCiphersList.NMnuNew, "R1", "Nord", "Durand", "01 02", "d@x.fr", "note")
        Run(Main.MyCiphersList.NMnuEdit, "R2", "Sud", "Dupuis")
        Assert.Equal("Monsieur|Sud|Dupuis|01 02|d@x.fr|note", Query("SELECT CONCAT_WS('|', cip_gender, cip_location, cip_ciphername, cip_telephone, cip_email, cip_comment) FROM ciphers WHERE cip_number = 'R2'"))
        Assert.Equal("Dupuis", Main.MyCiphersList.DataGrid1(0, 3))
        Activate(Main.BTNDesigners)
        Run(Main.MyCostersList.NMnuNew, "E1", "Est", "Martin")
        Run(Main.MyCostersList.NMnuEdit, "E1", "Est", "Martine")
        Assert.Equal("Martine", Query("SELECT cos_costengname FROM costeng WHERE cos_number = 'E1'"))
        Assert.Equal("Martine", Main.MyCostersList.DataGrid1(0, 3))
        Activate(Main.BTNCompetitors)
        Run(Main.MyCompetitorsList.NMnuNew, "K1", "Rival", "1 rue Neuve", "75001", "Paris", "Leroy", "01", "02", "l@r.fr", "vu")
        Run(Main.MyCompetitorsList.NMnuEdit, "K1", "Rival SA")
        Assert.Equal("Rival SA|1 rue Neuve|75001|Paris|Leroy|01|02|l@r.fr|vu", Query("SELECT CONCAT_WS('|', com_company, com_address, com_zip_code, com_city, com_contact_name, com_telephone, com_telefax, com_email, com_comment) FROM competitors WHERE com_number = 'K1'"))
        Assert.Equal("Rival SA", Main.MyCompetitorsList.DataGrid1(0, 2))
    End Sub

    ' A user filed in a group, created with some rights, edited, then logs in with exactly those rights.
    <Fact>
    Public Sub UserLogsInWithTheRightsTicked()
        Dim Main As OutlookForm = Session()
        Query("INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Bureau')")
        Dim Ticked() As Integer = {1, 13, 20, 44, 54}   ' r * 10 + c of EditUser.Rights(r, c)
        InUsersList(Main, Sub(List)
                              List.TreeView1.SelectedNode = List.TreeView1.Nodes(0).Nodes(0)
                              Answer(Sub(f)
                                         For Each p As Integer In Ticked
                                             CType(f, EditUser).Rights(p \ 10, p Mod 10).Checked = True
                                         Next
                                         CType(f, EditUser).CheckBox1.Checked = True
                                         CType(f, EditUser).ComboBox1.SelectedIndex = 3
                                         Fill(f, "Paul", "PAUL", "pw")
                                     End Sub)
                              Activate(List.NMnuNew)
                              Run(List.NMnuEdit, "Paul Martin")
                          End Sub)
        Assert.Equal("Paul Martin|PAUL|pw|0001", Query("SELECT CONCAT_WS('|', us_username, us_login, us_password, us_whoownlevel1) FROM databaseusers"))
        Activate(Main.MNUDeconnect)
        Login(Main, "PAUL", "pw", Sub(f) Fill(f))   ' the view rights open the branch chooser
        Dim Entities() As String = {"Customers", "Competitors", "Ciphers", "Foremen", "Users", "CostEng"}
        Dim Actions() As String = {"Org", "Create", "Delete", "Alter", "Categorize"}
        For r As Integer = 0 To 5
            For c As Integer = 0 To 4
                Assert.Equal(Array.IndexOf(Ticked, r * 10 + c) >= 0, GetType(MainModule).GetField("GLB_Can" & Actions(c) & Entities(r), BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing))
            Next
        Next
        Assert.True(GLB_CannotWorkInItsBranch)
        Assert.Equal(3, GLB_myViewRights)
        Assert.Equal("0001", GLB_MyBranch)
    End Sub

    ' The size a list window is closed with is the one it opens with next time (the stored size was scaled again at
    ' each opening, the window widened each time until the display refused it).
    <Fact>
    Public Sub ListWindowOpensAtTheSizeItWasClosedWith()
        Dim Main As OutlookForm = Session()
        Dim Widths As New List(Of Integer)
        For i As Integer = 1 To 3
            InUsersList(Main, Sub(List) Widths.Add(List.Width))
        Next
        Assert.Equal(Widths(1), Widths(2))
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Dim Main As OutlookForm = Session()
        Query("INSERT INTO competitors (com_number, com_company) VALUES ('K1', 'Rival')")
        Activate(Main.BTNCompetitors)
        For Each Item As TD.SandBar.ToolbarItemBase In {Main.MyCompetitorsList.NMnuNew, Main.MyCompetitorsList.NMnuEdit}
            Answer(Sub(f)
                       CType(f, EditCompetitor).TextBox12.Text = "Autre"
                       f.CancelButton.PerformClick()
                   End Sub)
            Activate(Item)
        Next
        Assert.Equal("K1 Rival", Query("SELECT GROUP_CONCAT(com_number, ' ', com_company) FROM competitors"))
    End Sub

    <Fact>
    Public Sub DuplicateNumberOrLoginIsRefused()
        Dim Main As OutlookForm = Session()
        Query("INSERT INTO costeng (cos_number, cos_costengname) VALUES ('E1', 'Martin')")
        Query("INSERT INTO databaseusers (us_login, us_username) VALUES ('PAUL', 'Paul')")
        Activate(Main.BTNDesigners)
        Refuse(Main.MyCostersList.NMnuNew, "E1", "", "Autre")
        Assert.Contains("E1 existe déjà", Messages(Messages.Count - 1))
        InUsersList(Main, Sub(List) Refuse(List.NMnuNew, "Pierre", "paul"))
        Assert.Contains("paul est déjà utilisé", Messages(Messages.Count - 1))
        Assert.Equal("1 1", Query("SELECT CONCAT((SELECT COUNT(*) FROM costeng), ' ', (SELECT COUNT(*) FROM databaseusers))"))
    End Sub

End Class
