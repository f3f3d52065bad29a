' Administration: the lists, the project numbering and the settings of Admin, and the password change.
Public Class AdminTests
    Inherits FormTest

    ' A session of CHEF, a user in no group: the global administrator.
    Private Function Session(ParamArray Sql() As String) As OutlookForm
        ' Each test starts from its own fresh base. The extra rows are inserted before MainForm
        ' and Login, so the session starts with them in place.
        FreshDatabase()
        Query("INSERT INTO databaseusers (us_login, us_password, us_username) VALUES ('CHEF', 'x', 'Chef')")
        For Each s As String In Sql
            Query(s)
        Next
        Dim Main As OutlookForm = MainForm()
        Login(Main, "CHEF", "x")
        Return Main
    End Function

    ' A project as the program stores it, of the bid kind 1.
    Private Const Project As String = "INSERT INTO estimates (quo_apparentnumber, quo_title, quo_comment, quo_competitors, " &
        "quo_creationdate, quo_bounddate, quo_receiptdate, quo_consultkind) VALUES ('P-1', 'Ecole', '', '', NOW(), NOW(), NOW(), 1)"

    ' Outils > Listes: the Admin dialog is handed to Job.
    Private Sub Administer(ByVal Main As OutlookForm, ByVal Job As Action(Of Admin))
        ' Answer is registered before Activate, so the dialog the menu opens is handed to Job.
        Answer(Sub(f) Job(CType(f, Admin)))
        Activate(Main.MNULists)
    End Sub

    <Fact>
    Public Sub ListEntryAddedIsOfferedInTheProjectAndCanBeChosen()
        Dim Main As OutlookForm = Session()
        Administer(Main, Sub(a)
                             a.TextBox1.Text = "Ecole"
                             a.Button3.PerformClick()
                             a.Button2.PerformClick()
                         End Sub)
        Main.ButtonNew.PerformClick()
        Main.NumEstimate.Text = "P-1"
        Main.ComboProjectKind.SelectedIndex = 1
        Main.ButtonChange.PerformClick()
        ' The join to projectkinds makes the assert pass only if the saved project points at the
        ' entry created in the dialog.
        Assert.Equal("Ecole", Query("SELECT pro_projectkindname FROM estimates JOIN projectkinds ON quo_projectkindnumber = pro_index"))
    End Sub

    <Fact>
    Public Sub UsedEntryIsNotDeleted()
        Dim Main As OutlookForm = Session("INSERT INTO bidkind (bid_bidname) VALUES ('public'), ('privé')", Project)
        Administer(Main, Sub(a)
                             a.ComboBox1.SelectedIndex = 1
                             ' Index 1 is deleted before index 0, so index 0 still points at the
                             ' same entry. The used entry must survive and the unused one go,
                             ' leaving "public" alone in GROUP_CONCAT.
                             For i As Integer = 1 To 0 Step -1   ' public (used), then privé
                                 a.ListBox1.SelectedIndex = i
                                 a.Button5.PerformClick()
                             Next
                             a.Button2.PerformClick()
                         End Sub)
        Assert.Contains("Impossible de supprimer : public car il est utilisé par au moins un projet !", Messages)
        Assert.Equal("public", Query("SELECT GROUP_CONCAT(bid_bidname) FROM bidkind"))
    End Sub

    ' Applied to the session at once, and read back from the base at the next login.
    <Fact>
    Public Sub NumberingSavedGivesTheNextProjectNumber()
        Dim Main As OutlookForm = Session(Project)
        Administer(Main, Sub(a)
                             a.ComboBox3.SelectedItem = "Login de l'utilisateur"
                             a.NumericUpDown1.Value = 3
                             a.ComboBox6.SelectedItem = "Automatique"
                             a.NumericUpDown4.Value = 3
                             a.Button1.PerformClick()
                         End Sub)
        Main.ButtonNew.PerformClick()
        ' Expected from the numbering just saved: three letters of the login CHEF, then three
        ' digits.
        Assert.Equal("CHE-002", Main.NumEstimate.Text)
        Main.ButtonNew.PerformClick()
        Activate(Main.MNUDeconnect)
        Login(Main, "CHEF", "x")
        Main.ButtonNew.PerformClick()
        ' The same number is expected after a second New and a fresh login, so the settings read
        ' back at login must give the same result as those applied to the session.
        Assert.Equal("CHE-002", Main.NumEstimate.Text)
    End Sub

    <Fact>
    Public Sub ShowExtendedClosesTheSessionAndTheNextLoginShowsTheExtendedFields()
        Dim Main As OutlookForm = Session()
        Assert.False(Main.DevisExt.Visible)
        Administer(Main, Sub(a)
                             a.CheckBox1.Checked = True
                             a.Button1.PerformClick()
                         End Sub)
        Assert.Contains("La session va être fermée", Messages(Messages.Count - 1))
        ' The session is closed, so a new Login is needed before the extended fields can show.
        Assert.False(Main.MNUDeconnect.Enabled)
        Login(Main, "CHEF", "x")
        Assert.True(Main.DevisExt.Visible)
    End Sub

    <Fact>
    Public Sub PasswordChangedIsTheOneTheNextLoginAccepts()
        Dim Main As OutlookForm = Session()
        Answer(Sub(f)
                   ' Both fills run in the one password dialog. The two messages checked below
                   ' are, in order, the refusal of "faux" and the success with "x".
                   Fill(f, "faux", "neuf", "neuf")
                   Fill(f, "x", "neuf", "neuf")
               End Sub)
        Activate(Main.MNUPasswords)
        Assert.Equal({"L'ancien mot de passe ne correspond pas !", "Le mot de passe a été modifié."}, Messages.GetRange(Messages.Count - 2, 2))
        Activate(Main.MNUDeconnect)
        Login(Main, "CHEF", "x")
        ' After the change, the old password x must be refused.
        Assert.Contains("Le mot de passe ne correspond pas !", Messages(Messages.Count - 1))
        Login(Main, "CHEF", "neuf")
        Assert.True(Main.MNUDeconnect.Enabled)
    End Sub

End Class
