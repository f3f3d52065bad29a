' What the tests share: a fresh database from src/schema.sql on the local server (db.sh), the main form shown with its
' settings pointing at that database, and the answers to the modal dialogs and messages the program opens.
Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport
    Public ReadOnly DatabaseName As String = If(Environment.GetEnvironmentVariable("PM_TEST_DB"), "pm_test")
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private WithEvents Watcher As Timer
    Private ReadOnly Handled As New List(Of Form)
    Private ReadOnly Mains As New List(Of Form)
    Private AnswerError As Exception

    Public Function RepoFile(ByVal Name As String) As String
        Dim Folder As String = Path.GetDirectoryName(New Uri(GetType(TestSupport).Assembly.CodeBase).LocalPath) ' the runner may run a shadow copy
        While Not File.Exists(Path.Combine(Folder, "src/schema.sql"))
            Folder = Path.GetDirectoryName(Folder)
        End While
        Return Path.Combine(Folder, Name)
    End Function

    Public Function Connection(Optional ByVal Database As String = Nothing) As MySqlConnection
        Dim Conn As New MySqlConnection("server=127.0.0.1;user id=pm;password=pm;database=" & If(Database, DatabaseName))
        Conn.Open()
        Return Conn
    End Function

    ' Runs one statement on the test database and returns the first column of the first row.
    Public Function Query(ByVal Sql As String, ParamArray Values() As Object) As Object
        Using Conn As MySqlConnection = Connection()
            Dim Cmd As New MySqlCommand(Sql, Conn)
            For i As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("?p" & i, Values(i))
            Next
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ' Drops and creates the test database from the schema the program ships.
    Public Sub FreshDatabase()
        Using Conn As MySqlConnection = Connection("")
            Dim Cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & DatabaseName & "; CREATE DATABASE " & DatabaseName & " COLLATE utf8mb4_general_ci; USE " & DatabaseName, Conn)
            Cmd.ExecuteNonQuery()
            Dim Script As New MySqlScript(Conn, File.ReadAllText(RepoFile("src/schema.sql")))
            Script.Execute()
        End Using
    End Sub

    ' Shows a new main form whose connection settings point at the test database.
    Public Function MainForm() As OutlookForm
        Messages.Clear()
        Answers.Clear()
        GLB_MyBranch = ""   ' as at a program start: the form's Load sets the owner filter from it
        Dim Main As New OutlookForm
        Mains.Add(Main)
        Main.Show()
        Application.DoEvents()
        Remote_Address = "127.0.0.1"
        Remote_Login = "pm"
        Remote_Password = "pm"
        Remote_Database = DatabaseName
        Remote_Replicate = 0
        Return Main
    End Function

    ' Opens the session as the program does from Fichier > Connexion, behind the licence check: Panel4 shown (Panel1,
    ' its container, is hidden until connected).
    ' Later answers the dialogs the login opens next (the branch chooser).
    Public Sub Login(ByVal Main As OutlookForm, ByVal UserLogin As String, ByVal Password As String, ParamArray Later() As Action(Of Form))
        Main.Panel1.Visible = True
        Main.Panel4.Visible = True
        Answer(Sub(f) Fill(f, UserLogin, Password))
        Array.ForEach(Later, AddressOf Answer)
        Activate(Main.MNUConnect)
    End Sub

    ' Types the values into the dialog's text boxes in their tab order, then accepts it.
    Public Sub Fill(ByVal Dialog As Form, ParamArray Values() As String)
        Dim Boxes As New List(Of TextBox)
        For Each c As Control In AllControls(Dialog)
            If TypeOf c Is TextBox AndAlso c.Enabled Then Boxes.Add(CType(c, TextBox))
        Next
        Boxes.Sort(Function(a, b) a.TabIndex.CompareTo(b.TabIndex))
        For i As Integer = 0 To Values.Length - 1
            Boxes(i).Text = Values(i)
        Next
        Dialog.AcceptButton.PerformClick()
    End Sub

    ' Lets the form's timers run (the grid's cell change reaches the panel through Timer1).
    Public Sub Pump()
        For i As Integer = 1 To 30 : Application.DoEvents() : Threading.Thread.Sleep(10) : Next
    End Sub

    Public Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim Found As New List(Of Control)
        For Each c As Control In Parent.Controls
            Found.Add(c)
            Found.AddRange(AllControls(c))
        Next
        Return Found
    End Function

    ' Clicks a menu or toolbar item through its strip item, as a user does.
    Public Sub Activate(ByVal Item As TD.SandBar.ToolbarItemBase)
        Item.StripItem.PerformClick()
    End Sub

    ' Calls a private handler of a form.
    Public Sub CallHandler(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object)
        Dim Method As MethodInfo = Target.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Try
            Method.Invoke(Target, If(Args.Length = 0 AndAlso Method.GetParameters().Length = 2, New Object() {Target, EventArgs.Empty}, Args))
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ' The next modal dialog or message that opens is handed to Handler. Messages nobody answers are noted and closed.
    Public Sub Answer(ByVal Handler As Action(Of Form))
        Answers.Enqueue(Handler)
        If Watcher Is Nothing Then
            Watcher = New Timer With {.Interval = 50}
            Watcher.Start()
        End If
    End Sub

    ' The text of a message box (MsgBox, MessageBox.Show), or Nothing for another form.
    Public Function MessageText(ByVal Box As Form) As String
        Dim Field As FieldInfo = Box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(Field Is Nothing, Nothing, CStr(Field.GetValue(Box)))
    End Function

    ' Answers a file dialog (OpenFileDialog's form under Mono) as a user does: types the full name and clicks Ouvrir.
    Public Sub ChooseFile(ByVal Box As Form, ByVal FileName As String)
        Dim Dialog As Object = Box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box)
        CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialog), ComboBox).Text = FileName
        Box.AcceptButton.PerformClick()
    End Sub

    ' Answers a message box with one of its buttons.
    Public Sub Reply(ByVal Box As Form, ByVal Result As DialogResult)
        Box.DialogResult = Result
    End Sub

    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not Handled.Contains(f) Then
                Handled.Add(f)
                Dim Text As String = MessageText(f)
                If Text IsNot Nothing Then Messages.Add(Text)
                If Answers.Count > 0 Then
                    ' Run after this tick: under Mono a timer does not tick while its Tick runs, and the answer may open a dialog
                    Dim Handler As Action(Of Form) = Answers.Dequeue()
                    f.BeginInvoke(New MethodInvoker(Sub() Run(Handler, f)))
                ElseIf Text IsNot Nothing Then
                    Reply(f, DialogResult.OK)
                End If
                Exit For
            End If
        Next
    End Sub

    ' An answer that fails closes its dialog, and the test fails at its end.
    Private Sub Run(ByVal Handler As Action(Of Form), ByVal Dialog As Form)
        Try
            Handler(Dialog)
        Catch ex As Exception
            AnswerError = ex
            Dialog.Close()
        End Try
    End Sub

    Friend Sub DisposeForms()
        Dim Forms As New List(Of Form)(Handled)
        Forms.AddRange(Mains)
        For Each f As Form In Application.OpenForms
            Forms.Add(f)
        Next
        For Each f As Form In Forms
            If Not f.IsDisposed Then f.Dispose()
        Next
        Handled.Clear()
        Mains.Clear()
        ' The fonts of the disposed forms are freed now, while no form is being built: the native font library is not
        ' safe to use from the finalizer thread and the form's thread at once.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim Failed As Exception = AnswerError
        AnswerError = Nothing
        If Failed IsNot Nothing Then Throw New InvalidOperationException("Réponse à un dialogue en échec", Failed)
    End Sub
End Module

' The test classes that show forms inherit it: after each test the forms it opened are disposed (Mono cannot finalize a
' dialog left undisposed once its owner is gone), and an answer that failed fails the test.
Public MustInherit Class FormTest
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        DisposeForms()
    End Sub
End Class
