' The session: connection settings, log in and out, rights and branch, and the jobs around it (what's new, licence,
' Quick Devis, upgrade upload and download, SQL requests file).
Imports System.IO
Public Class SessionTests
    Inherits FormTest

    Private Function AppData(ByVal Name As String) As String
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Projects Monitor")
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/" & Name
    End Function

    Private Sub WaitFor(ByVal Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(30)
        While Not Done() AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Sub Settings(ByVal Box As Form, ByVal Base As String)
        CType(Box, Connect).BaseName.Text = Base
        CType(Box, Connect).okbutton.PerformClick()
    End Sub

    ' A reserved base name is refused and changes nothing; the settings are saved; Connexion is then refused by
    ' the licence check (checkdata is empty).
    <Fact>
    Public Sub SettingsAreSavedAndConnexionIsRefusedByTheLicence()
        FreshDatabase()
        Dim Main As OutlookForm = MainForm()
        Answer(Sub(f) Settings(f, "masterdatabase"))
        Activate(Main.MNUConnectSettings)
        Assert.Equal(DatabaseName, Remote_Database)
        Answer(Sub(f) Settings(f, DatabaseName))
        Activate(Main.MNUConnectSettings)
        Assert.Equal({"", "127.0.0.1", "pm", "pm", "0", DatabaseName, "", "", "", "0"}, File.ReadAllLines(AppData("Projects Monitor/LogAddress.ini")))
        Answer(Sub(f) Fill(f, "ADMIN", ""))
        Activate(Main.MNUConnect)
        Assert.StartsWith("La base de données ne peut en aucun cas s'appeler 'MasterDatabase'", Messages(0))
        Assert.StartsWith("Impossible de décoder la licence figurant dans la base !", Messages(1))
        Assert.False(Main.MNUDeconnect.Enabled)
    End Sub

    ' "Auto" in LogAddress.ini: each start reads the settings and connects by itself; what's new shows the first time only.
    <Fact>
    Public Sub AutoConnectAtStartShowsWhatsNewOnce()
        Dim Ini As String = AppData("Projects Monitor/LogAddress.ini")
        File.Delete(GetPath(Application.ExecutablePath) & "wnread.ini")
        File.WriteAllLines(Ini, {"", "localhost", "pm", "pm", "-1", DatabaseName, "", "", "", "0"})
        Dim Shown As New List(Of String)
        Try
            For Each Dialogs As Integer In {2, 1}
                Messages.Clear()
                For i As Integer = 1 To Dialogs
                    Answer(Sub(f)
                               Shown.Add(f.GetType().Name)
                               f.Close()
                           End Sub)
                Next
                Dim Main As New OutlookForm
                Main.Show()
                WaitFor(Function() Messages.Count > 0)
                Main.Close()
            Next
        Finally
            File.Delete(Ini)
            File.Delete(GetPath(Application.ExecutablePath) & "wnread.ini")
        End Try
        Assert.Equal("whatsnew Logme Logme", String.Join(" ", Shown))
        Assert.Equal("localhost", Remote_Address)
    End Sub

    ' Behind the check, an empty users table gives the administrator session and the empty projects list with no SQL
    ' error; Déconnexion resets the menus.
    <Fact>
    Public Sub FirstLaunchGivesTheAdministratorSessionUntilDisconnect()
        FreshDatabase()
        Dim Main As OutlookForm = MainForm()
        Login(Main, "ADMIN", "")
        Assert.StartsWith("Initialisation de la base.", Messages.Single())
        Assert.True(GLB_Administrator And GLB_FirstLaunchOfBase And GLB_LOGIN = "ADMIN")
        Assert.True(Main.MNUDeconnect.Enabled And Main.MNUInstall.Enabled And Main.MNUAdmin.Visible)
        Assert.Equal(0, Main.dvQUO.Count)
        Activate(Main.MNUDeconnect)
        Assert.True(Main.MNUConnect.Enabled And Main.MNUConnectSettings.Enabled)
        Assert.False(Main.MNUDeconnect.Enabled Or Main.MNURefresh.Enabled Or Main.MNUAdmin.Visible Or Main.Panel4.Visible)
    End Sub

    ' An unknown user and a wrong password are refused; "mémoriser" pre-fills the next login.
    <Fact>
    Public Sub RefusedLoginsAndRememberedLogin()
        FreshDatabase()
        Query("INSERT INTO databaseusers (us_login, us_password, us_username) VALUES ('CHEF', 'x', 'Chef')")
        Dim Main As OutlookForm = MainForm()
        Dim Prefilled As String = ""
        Login(Main, "INCONNU", "x")
        Answer(Sub(f)
                   CType(f, Logme).CheckBox1.Checked = True
                   Fill(f, "CHEF", "y")
               End Sub)
        Activate(Main.MNUConnect)
        Answer(Sub(f)
                   Prefilled = CType(f, Logme).login.Text & "/" & CType(f, Logme).password.Text
                   f.Close()
               End Sub)
        Activate(Main.MNUConnect)
        Assert.Equal({"L'utilisateur INCONNU n'est pas autorisé pour cette base !", "Le mot de passe ne correspond pas !"}, Messages)
        Assert.Equal("CHEF/y", Prefilled)
        Assert.False(Main.MNUDeconnect.Enabled)
    End Sub

    ' us_settings gives the rights, view rights "0X0" (57-59) = 2: the group and its parent (slip: the parent was read
    ' from the branch's last four characters); the parent, view only, gives OKLOCK, which locks the project buttons.
    <Fact>
    Public Sub RightsAndBranchChoiceLockTheProjects()
        FreshDatabase()
        Query("INSERT INTO userstree (treeus_index, treeus_label) VALUES ('0001', 'Autre'), ('0002', 'Siège'), ('00020001', 'Agence')")
        Query("INSERT INTO databaseusers (us_login, us_password, us_username, us_settings, us_whoownlevel1) VALUES ('VUE', 'x', 'Vue', ?p0, '00020001')",
              "X" & Space(43) & "X" & Space(10) & "X0X0")
        Dim Main As OutlookForm = MainForm()
        Dim Choices As New List(Of String)
        Login(Main, "VUE", "x", Sub(f)
                                    For Each Item As String In CType(f, Hierarchie).ListBox1.Items
                                        Choices.Add(Trim(Left(Item, 100)))
                                    Next
                                    CType(f, Hierarchie).ListBox1.SelectedIndex = 1
                                    CType(f, Hierarchie).okbutton.PerformClick()
                                End Sub)
        Assert.Equal({"Agence (Visualisation et modifications)", "Siège (Visualisation seule)"}, Choices)
        Assert.True(GLB_CanOrgCustomers And GLB_CanCategorizeUsers And GLB_CannotWorkInItsBranch)
        Assert.False(GLB_CanCreateCustomers Or GLB_CanOrgCostEng)
        Assert.Equal(2, GLB_myViewRights)
        Assert.Equal("0002", GLB_MyBranch)
        Assert.True(GLB_LOCKPROJECTS And Main.MNUDeconnect.Enabled)
        Assert.False(Main.ButtonNew.Enabled Or Main.ButtonChange.Enabled Or Main.ButtonDelete.Enabled)
        GLB_LOCKPROJECTS = False
    End Sub

    ' Licence shows what the check decoded for the session (set here: nothing passes the check).
    <Fact>
    Public Sub LicenceShowsTheSessionValues()
        Dim Main As OutlookForm = MainForm()
        GLB_ThePMCustomer = "Bâtiments Martin"
        GLB_TheLimitMonth = 6
        GLB_TheLimitYear = 30
        Dim Shown As String = ""
        Answer(Sub(f)
                   Shown = CType(f, License).Label1.Text & " / " & CType(f, License).Label2.Text
                   f.Close()
               End Sub)
        CallHandler(Main, "MyLicence_Activate")
        Assert.Equal("Licence accordée à : Bâtiments Martin / Valable jusqu'à fin 06/2030", Shown)
    End Sub

    ' With a "Quick Devis" folder, the menu writes the current project's customer and contact for Quick Devis.
    <Fact>
    Public Sub QuickDevisFileHoldsTheCustomerAndContact()
        FreshDatabase()
        Query("INSERT INTO customers (cli_number, cli_company, cli_city) VALUES ('C12', 'Dupont', 'Lyon')")
        Query("INSERT INTO contactsincustomer (forcus_number, forcus_contact_name, forcus_telephone) VALUES (1, 'Jean Roux', '0102030405')")
        Query("INSERT INTO estimates (quo_apparentnumber, quo_title, quo_customerindex, quo_contactincustomer, quo_competitors, quo_comment, " &
              "quo_creationdate, quo_bounddate, quo_receiptdate, quo_lastresult, quo_doit, quo_lastcurrency) VALUES ('P-1', 'Ecole', 1, 1, '', '', NOW(), NOW(), NOW(), 'en cours', 'oui', 'EUR')")
        Directory.CreateDirectory(AppData("Quick Devis"))
        Try
            Dim Main As OutlookForm = MainForm()
            Login(Main, "ADMIN", "")
            Activate(Main.MnuQD)
            Dim Lines() As String = File.ReadAllLines(AppData("Quick Devis/Projects Monitor.txt"))
            Assert.Equal({"[CUSTOMER'S NUMBER]", "C12", "[CUSTOMER'S COMPANY]", "Dupont"}, Lines.Skip(6).Take(4))
            Assert.Equal({"[CUSTOMER'S CONTACT NAME]", "Jean Roux", "[CUSTOMER'S CONTACT TELEPHONE]", "0102030405"}, Lines.Skip(18).Take(4))
        Finally
            Directory.Delete(AppData("Quick Devis"), True)
        End Try
    End Sub

    ' Installer une mise à jour stores INSTALLPM.EXE in 65535-byte chunks, version 1.27; the download a login offers
    ' at another version writes it back whole (starting it is the Windows host's part: Shell fails here).
    <Fact>
    Public Sub UpgradeUploadedInChunksIsWrittenBackWhole()
        FreshDatabase()
        Dim Bytes(65535 * 2 + 99) As Byte
        Call New Random(5).NextBytes(Bytes)
        Dim Source As String = AppData("Projects Monitor/INSTALLPM.EXE")
        File.WriteAllBytes(Source, Bytes)
        Dim Main As OutlookForm = MainForm()
        Login(Main, "ADMIN", "")
        Answer(Sub(f) ChooseFile(f, Source))
        Answer(Sub(f) Reply(f, DialogResult.Yes))
        Activate(Main.MNUInstall)
        Assert.Equal(3L, Query("SELECT COUNT(*) FROM upgrade"))
        Assert.Equal("1.27", Query("SELECT upg_version FROM upgrade WHERE upg_index = 1"))
        Try
            CallHandler(Main, "RetrieveInstallFromDatabase")
        Catch ex As FileNotFoundException
        End Try
        Assert.Equal(Bytes, File.ReadAllBytes(AppData("INSTALLPM.EXE")))
    End Sub

    ' Appliquer des requêtes SQL runs the file's statements, one per ";" even over several lines (slip: the lines were
    ' joined without a space), and reports a wrong one with its error.
    <Fact>
    Public Sub RequestsFileIsAppliedAndAWrongStatementReported()
        FreshDatabase()
        Dim Source As String = AppData("Projects Monitor/MAJ.SQL")
        File.WriteAllLines(Source, {"INSERT INTO bidkind (bid_bidname) VALUES ('public');", "UPDATE bidkind", "SET bid_bidname = 'privé';", "INSERT INTO nulle_part VALUES (1);"})
        Dim Main As OutlookForm = MainForm()
        Login(Main, "ADMIN", "")
        Answer(Sub(f) ChooseFile(f, Source))
        Answer(Sub(f) Reply(f, DialogResult.Yes))
        Activate(Main.MNURequests)
        Assert.Equal("privé", Query("SELECT bid_bidname FROM bidkind"))
        Assert.StartsWith("Erreur en appliquant la requête : INSERT INTO nulle_part VALUES (1);", Messages.Last())
    End Sub
End Class
