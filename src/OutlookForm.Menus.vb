Option Strict Off
Option Explicit On
Imports System.data
Imports VB = Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Partial Public Class OutlookForm
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the installer from the rows of the upgrade table, read through the Slave()
    ''' connection. The upge_application blobs are joined in the order the adapter returns the rows.
    ''' The result is written to INSTALLPM.EXE under roaming AppData, launched, and then the
    ''' application ends. It mirrors MNUInstall_Activate, which splits the file into those rows.
    ''' </summary>
    Private Sub RetrieveInstallFromDatabase()
        Dim Cmd As New MySqlCommand
        Dim Result As Long
        Dim RecordSet As New DataSet
        Dim FileStr As IO.FileStream
        Dim j As Long
        Dim Tot As Long
        Dim BufferByte() As Byte
        Dim Buffer As DataRow
        Dim Appl() As Byte
        Dim DAdp As New MySqlDataAdapter
        Dim InstallTable As New DataTable
        Dim Msg1 As Exception

        Tot = 0


        ' Argument 1 is paired with Slave() below. When the open fails, the sub leaves before any
        ' file is touched.
        If Not ConnectionOpen(1) Then
            Exit Sub
        End If

        Cmd.Connection = Slave()

        Cmd.CommandText = "SELECT * FROM upgrade"

        DAdp.SelectCommand = Cmd

        InstallTable.Rows.Clear()
        DAdp.Fill(InstallTable)

        ' An empty table means nothing was ever uploaded. The connection is closed because the sub
        ' stops here.
        If InstallTable.Rows.Count = 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Aucune installation n'est disponible dans la base de données.", 16, "Pas d'installation")
            ConnectionClose()
            Exit Sub
        End If

        ' The first pass only sums the blob sizes. UBound + 1 is each blob's length, so blobs of
        ' 65535 and 1000 bytes give Tot = 66535.
        For Result = 0 To InstallTable.Rows.Count - 1
            Buffer = InstallTable.Rows(Result)
            Appl = Buffer("upge_application")
            Tot = Tot + UBound(Appl) + 1
        Next


        ' VB bounds are inclusive, so this gives Tot + 1 slots. Only the first Tot are written at
        ' the FileStream.Write call below.
        ReDim BufferByte(Tot)


        ' Tot is reused as the write cursor. After the copy it equals the total length again,
        ' which is the count passed to Write.
        Tot = 0

        For Result = 0 To InstallTable.Rows.Count - 1
            Buffer = InstallTable.Rows(Result)
            Appl = Buffer("upge_application")
            For j = 0 To UBound(Appl)
                BufferByte(Tot) = Appl(j)
                Tot = Tot + 1
            Next
        Next

        ' The old file is deleted first because OpenOrCreate does not truncate. A longer leftover
        ' file would otherwise keep its trailing bytes after the new content.
        If Dir(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE") <> "" Then
            Try
                IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE")
            Catch Msg1
                Me.Cursor = Cursors.Default
                MsgBox("Impossible de supprimer le fichier " & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE" & vbCrLf & vbCrLf & Msg1.Message, 16, "")
                ConnectionClose()
                Exit Sub
            End Try
        End If

        FileStr = New IO.FileStream(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE", IO.FileMode.OpenOrCreate, IO.FileAccess.Write)

        FileStr.Write(BufferByte, 0, Tot)

        FileStr.Close()
        FileStr = Nothing

        DAdp = Nothing
        Cmd = Nothing
        RecordSet = Nothing

        ' Shell starts the installer without waiting. End then stops this application at once, so
        ' nothing after it runs on this path.
        If Dir(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE") <> "" Then
            Shell(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE", AppWinStyle.NormalFocus)
            End
        Else
            Me.Cursor = Cursors.Default
            MsgBox("Impossible de lancer le fichier " & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\INSTALLPM.EXE", 16, "")
            ConnectionClose()
            Exit Sub
        End If

        ConnectionClose()
    End Sub

    ''' <summary>
    ''' The `/` operator gives a Double, and Option Strict Off rounds it into Left and Top. The
    ''' panel is centred horizontally and raised 100 pixels above centre. For example, an 800x600
    ''' container and a 200x100 panel give Left 300 and Top 150.
    ''' </summary>
    Private Sub plContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlContainer.Resize
        Panel2.Left = PlContainer.Width / 2 - Panel2.Width / 2
        Panel2.Top = PlContainer.Height / 2 - Panel2.Height / 2 - 100
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so the panel is hidden once per enabling instead of on
    ''' every tick.
    ''' </summary>
    Private Sub RemovePanelTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemovePanelTimer.Tick
        RemovePanelTimer.Enabled = False
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' The Connect dialog exchanges values only through the SharedString globals. 1 to 3 and 5 to 8
    ''' hold address, login, password, database and the replica address, login and password. 4 and 9
    ''' carry the autoload and replicate flags as the words AUTO and REPLICATE. These map to and
    ''' from -1 in the Remote_ settings.
    ''' </summary>
    Private Sub MNUConnectSettings_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUConnectSettings.Activate
        Dim Connect As New Connect

        SharedString1 = Remote_Address
        SharedString2 = Remote_Login
        SharedString3 = Remote_Password
        SharedString5 = Remote_Database
        SharedString6 = Remote_SlaveAddress
        SharedString7 = Remote_LoginSlave
        SharedString8 = Remote_PasswordSlave

        If Remote_Replicate = -1 Then
            SharedString9 = "REPLICATE"
        Else
            SharedString9 = ""
        End If

        If Remote_AutoLoad = -1 Then
            SharedString4 = "AUTO"
        Else
            SharedString4 = ""
        End If

        Connect.ShowDialog()

        ' The dialog's values are accepted only when both address and login come back non-empty.
        ' Otherwise every shared string is blanked and the current settings stay as they were.
        If SharedString1 <> "" And SharedString2 <> "" Then
            ' The check trims and uppercases both sides, so " MasterDatabase " is refused too.
            ' This early exit leaves the shared strings filled and the Remote_ settings unchanged.
            If Trim(UCase(SharedString5)) = Trim(UCase("masterdatabase")) Then
                MsgBox("La base de données ne peut en aucun cas s'appeler 'MasterDatabase' car il s'agit d'un mot réservé de Projects Monitor !", 16, "")
                Exit Sub
            End If

            Remote_Address = SharedString1
            Remote_Login = SharedString2
            Remote_Password = SharedString3
            Remote_Database = SharedString5

            Remote_SlaveAddress = SharedString6
            Remote_LoginSlave = SharedString7
            Remote_PasswordSlave = SharedString8

            If SharedString4 = "AUTO" Then
                Remote_AutoLoad = -1
            Else
                Remote_AutoLoad = 0
            End If

            If SharedString9 = "REPLICATE" Then
                Remote_Replicate = -1
            Else
                Remote_Replicate = 0
            End If

            ' The shared strings are blanked after use, so the next dialog or form that reads them
            ' does not see stale connection values.
            SharedString1 = ""
            SharedString2 = ""
            SharedString3 = ""
            SharedString4 = ""
            SharedString5 = ""
            SharedString6 = ""
            SharedString7 = ""
            SharedString8 = ""
            SharedString9 = ""

            ' With autoload on, accepting the settings connects at once, as the load-time autoload
            ' timer would.
            If Remote_AutoLoad = -1 Then
                ConnectAndDisplay()
            End If
        Else
            SharedString1 = ""
            SharedString2 = ""
            SharedString3 = ""
            SharedString4 = ""
            SharedString5 = ""
            SharedString6 = ""
            SharedString7 = ""
            SharedString8 = ""
            SharedString9 = ""
            Exit Sub
        End If
    End Sub

    Private Sub MNUConnect_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUConnect.Activate
        ConnectAndDisplay()
    End Sub

    Private Sub MNUDeconnect_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUDeconnect.Activate
        CloseTheConnection()
    End Sub

    Private Sub MNURefresh_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNURefresh.Activate
        RefreshTheEstimatesView()
    End Sub
    ''' <summary>
    ''' The grid is rebuilt around the current estimate number. That number is passed through
    ''' Chars4SQL, trimmed and uppercased, the same form the view lookup uses. Only MySqlException
    ''' is swallowed; other exceptions propagate. Either way the grid gets focus afterwards.
    ''' </summary>
    Private Sub RefreshTheEstimatesView()
        Dim EstimNum As String
        Try
            RefreshAllEstimatesBoxes()
            EstimNum = Trim(UCase(Module1.Chars4SQL(Outl.NumEstimate.Text)))
            Module1.Outl.RefreshEstimatesView(0, EstimNum)
        Catch my As MySql.Data.MySqlClient.MySqlException
        End Try

        Outl.DataGrid1.Focus()

    End Sub
    ''' <summary>
    ''' The report dialog reads SharedString3 as the value in the current grid row's column
    ''' ArrayQUO(3).Position. Any failure, such as an empty grid, leaves it blank. Both shared
    ''' strings are cleared before and after, so no value outlives the dialog.
    ''' </summary>
    Private Sub MNUXport2XL_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUXport2XL.Activate

        SharedString2 = ""

        Try
            SharedString3 = CStr(Outl.DataGrid1.Item(Outl.DataGrid1.CurrentRowIndex, ArrayQUO(3).Position))
        Catch Msg As Exception
            SharedString3 = ""
        End Try

        Dim XLForm As New XlReportsList()

        XLForm.ShowDialog()

        SharedString2 = ""
        SharedString3 = ""

    End Sub

    ''' <summary>
    ''' Close and Dispose errors are ignored, for instance when conn was never opened. This way
    ''' quitting always reaches Application.Exit.
    ''' </summary>
    Private Sub MNUQuit_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUQuit.Activate
        Try
            conn.Close()
            conn.Dispose()
        Catch Msg As Exception
        End Try
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' A non-empty GLB_MyBranch marks a user limited to one branch. Only users with an empty branch
    ''' may open the list and numbering settings.
    ''' </summary>
    Private Sub MNULists_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNULists.Activate
        If GLB_MyBranch <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Il est nécessaire d'être administrateur global pour accèder à la définition des listes ou à la numérotation des projets !", 48, "Droits insuffisants")
            Exit Sub
        End If
        Dim Admin As New Admin
        Admin.ShowDialog()
        ' Column-count or decimal changes end the session instead of redrawing the grid. The flag
        ' is reset afterwards so the next Admin visit starts clean. Other changes only reload the
        ' entry combos.
        If GLB_MustRepaintList = True Then
            MsgBox("Vous avez changé le nombre de colonnes affichées ou le nombre de décimales." & vbCrLf & vbCrLf _
                   & "La session va être fermée pour prendre en compte les modifications !", 64, "Fermeture de session")
            CloseTheConnection()
            GLB_MustRepaintList = False
        Else
            RefreshAllEstimatesBoxes()
        End If

    End Sub

    ''' <summary>
    ''' A previous users window is disposed first, and an error there is ignored, such as when none
    ''' exists yet. CalledFromForm must be set before InitGrid, which builds the grid for that
    ''' caller.
    ''' </summary>
    Private Sub MNUUsers_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUUsers.Activate
        Try
            MyUsersList.Dispose()
        Catch Msg As Exception
        End Try

        MyUsersList = New Customers
        Me.Cursor = System.Windows.Forms.Cursors.Default
        MyUsersList.CalledFromForm = 4
        MyUsersList.InitGrid()
        MyUsersList.Text = "Liste des utilisateurs"
        MyUsersList.ShowDialog()
        MyUsersList.Dispose()
    End Sub

    Private Sub MNUPasswords_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUPasswords.Activate
        Dim PwdForm As New PasswordForm
        PwdForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The installer is stored as rows of the upgrade table over the Master() connection. The
    ''' sequence is: delete the old rows, widen the blob column, then insert one row per 65535-byte
    ''' chunk. RetrieveInstallFromDatabase joins these rows back together.
    ''' </summary>
    Private Sub MNUInstall_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUInstall.Activate
        If GLB_MyBranch <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Il est nécessaire d'être administrateur global pour accèder à cette fonction !", 48, "Droits insuffisants")
            Exit Sub
        End If

        Dim DlgBox As New OpenFileDialog
        Dim FileName As String
        Dim DAdp As MySqlDataAdapter
        Dim Reply As Long
        Dim Cmd As MySqlCommand
        Dim OneRecord As DataTable
        Dim InstallRS As DataSet
        Dim R As MySqlCommandBuilder
        Dim FileStr As IO.FileStream
        Dim Buffer() As Byte
        Dim Start As Long
        Dim Pos As Long
        Dim Buffer1() As Byte
        Dim BufferSize As Long
        Dim Offset As Long
        Dim Index As Long
        Dim NewRow As DataRow
        Dim k As Long

        DlgBox.FileName = ""
        DlgBox.ShowHelp = False
        DlgBox.DefaultExt = "EXE"
        DlgBox.Filter = "INSTALLPM.EXE|INSTALLPM.EXE"

        If DlgBox.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        FileName = DlgBox.FileName

        ' The name check compares GetFile's result after trim and uppercase, so installpm.exe in
        ' any folder passes.
        If Trim(UCase(GetFile(FileName))) <> "INSTALLPM.EXE" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Le fichier doit impérativement être nommé INSTALLPM.EXE", 48, "Erreur sur le nom du fichier")
            Exit Sub
        End If

        If Dir(FileName) = "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Le fichier de mise à jour du progamme nommé INSTALLPM.EXE est introuvable dans C:\", 48, "")
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Style 36 is Yes/No plus the question icon. A reply of 6 is Yes; anything else cancels
        ' before any database change.
        Reply = MsgBox("Etes vous sûr de vouloir installer le fichier " & FileName & " en tant que mise à jour de l'application pour tous les postes clients ?", 36, "Installer la mise à jour ?")
        If Reply <> 6 Then
            Exit Sub
        End If

        Cmd = New MySqlCommand
        DAdp = New MySqlDataAdapter
        OneRecord = New DataTable
        InstallRS = New DataSet

        If Not ConnectionOpen(0) Then
            Exit Sub
        End If

        Cmd.Connection = Master()
        Cmd.CommandText = "SELECT * FROM upgrade"
        DAdp.SelectCommand = Cmd

        OneRecord.Rows.Clear()
        DAdp.Fill(OneRecord)


        ' Every existing chunk row is removed, so the table only ever holds one installer.
        If OneRecord.Rows.Count > 0 Then
            Cmd.CommandText = "DELETE FROM upgrade"
            Try
                Cmd.Connection = Master()
                Cmd.ExecuteNonQuery()
            Catch Msg2 As Exception
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Impossible de détruire l'enregistrement dans la table !", 16, "")
                ConnectionClose()
                Exit Sub
            End Try
        End If

        ' The column is switched to LONGBLOB before inserting, so it is large enough to hold each
        ' chunk.
        Cmd.CommandText = "ALTER TABLE upgrade MODIFY COLUMN upge_application LONGBLOB"
        Cmd.ExecuteNonQuery()

        'Building the mysqlcommandbuilder in order to make the automatic inserts
        Cmd.Connection = Master()
        Cmd.CommandText = "SELECT * FROM upgrade"
        DAdp.SelectCommand = Cmd
        ' The command builder derives the INSERT command from this SELECT. Without it, DAdp.Update
        ' at the end of each chunk pass would have no command to send new rows with.
        R = New MySqlCommandBuilder(DAdp)
        OneRecord.Rows.Clear()
        DAdp.Fill(OneRecord)

        DAdp.MissingSchemaAction = MissingSchemaAction.AddWithKey

        Try
            FileStr = New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            ' Buffer gets Length + 1 slots, and Read fills the first Length of them.
            ReDim Buffer(FileStr.Length)

            FileStr.Read(Buffer, 0, FileStr.Length)

            BufferSize = 65535
            Index = 1

            ' Index numbers the chunks from 1, and Start is the chunk's size. For a 150000-byte
            ' file the passes give 65535, 65535 and 18930 bytes. When the length is an exact
            ' multiple of 65535, the final pass has Start 0 and adds a row with an empty chunk.
            For Offset = 0 To FileStr.Length Step BufferSize

                If FileStr.Length > Index * BufferSize Then
                    Start = BufferSize
                Else
                    Start = FileStr.Length - (Index - 1) * BufferSize
                End If

                ReDim Buffer1(Start - 1)

                k = 0

                For Pos = (Index - 1) * BufferSize To (Index - 1) * BufferSize + Start - 1
                    Buffer1(k) = Buffer(Pos)
                    k = k + 1
                Next

                ' Filling on each pass creates the upgrade table in the dataset on the first pass,
                ' so NewRow has that table's columns.
                DAdp.Fill(InstallRS, "upgrade")

                NewRow = InstallRS.Tables("upgrade").NewRow
                If Index = 1 Then
                    ' The first chunk carries the version text. Later chunks get Str(Index), which
                    ' begins with a space for positive numbers, so chunk 2 is " 2".
                    NewRow.Item("upg_version") = "1.27"
                Else
                    NewRow.Item("upg_version") = Str(Index)
                End If

                NewRow.Item("upg_remotelink") = "http://www.vendor.example/projects_manager/pm.htm"

                NewRow.Item("upge_application") = Buffer1
                NewRow.Item("upg_index") = Index
                InstallRS.Tables("upgrade").Rows.Add(NewRow)
                ' Update runs after every row, so each chunk is sent as its own INSERT instead of
                ' one large batch.
                DAdp.Update(InstallRS, "upgrade")

                Index = Index + 1
            Next


            FileStr.Close()
            FileStr = Nothing
            DAdp = Nothing
            Cmd = Nothing
            InstallRS = Nothing
        Catch Msg2 As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Impossible d'inscrire le fichier dans la base. Assurez vous qu'il soit bien accessible en lecture." & vbCrLf & vbCrLf & Msg2.Message, 16, "Inscription impossible")
            Outl.ConnectionClose()
            Exit Sub
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default
        MsgBox("Le fichier " & FileName & " a été sauvegardé dans la base de données.", 64, "Fichier sauvegardé")
        ConnectionClose()
    End Sub

    ''' <summary>
    ''' The chosen .sql file is split into statements, and each is run against the open database
    ''' after confirmation. Each statement is shown in a message box before it runs.
    ''' </summary>
    Private Sub MNURequests_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNURequests.Activate
        Dim FileDlgBox As OpenFileDialog
        Dim FileName As String
        Dim NumRequest() As String
        Dim Cmd As New MySqlCommand
        Dim Reply As Long
        Dim x As Long
        Dim i As Long
        Dim Cible As Long
        Dim BufStr As String
        Dim Str1 As IO.StreamReader


        ' Slots 0 to 1000 give at most 1001 statements. A write past the last one raises an error
        ' that the reading loop swallows.
        Redim NumRequest(0 To 1000)

        If GLB_MyBranch <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Il est nécessaire d'être administrateur global pour accèder à cette fonction !", 48, "Droits insuffisants")
            Exit Sub
        End If


        FileDlgBox = New OpenFileDialog
        FileDlgBox.FileName = ""
        FileDlgBox.ShowHelp = False
        FileDlgBox.DefaultExt = "SQL"
        FileDlgBox.Filter = "Requêtes SQL|*.SQL"

        If FileDlgBox.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        FileName = FileDlgBox.FileName

        Str1 = New IO.StreamReader(FileName)
        x = 0

        Try
            BufStr = ""
            i = 0

            ' The loop makes 1001 ReadLine calls. After end of file ReadLine gives Nothing, and
            ' Trim turns it into "", which is skipped.
            Do
                BufStr = Trim(Str1.ReadLine())

                ' Non-empty lines are appended with a space, and a trailing ";" moves to the next
                ' slot. For example, "SELECT 1", "FROM t;" and "UPDATE x;" give two statements,
                ' and x ends at 1.
                If BufStr <> "" Then
                    NumRequest(Cible) = NumRequest(Cible) & BufStr & " "
                    x = Cible
                    If VB.Right(BufStr, 1) = ";" Then
                        Cible = Cible + 1
                    End If
                End If

                i = i + 1
            Loop Until i > 1000
        Catch Msg As Exception
        End Try

        Str1.Close()


        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Style 292 is Yes/No with the question icon and No as the default button.
        Reply = MsgBox("Etes vous sûr de vouloir appliquer le requêtes du fichier " & FileName & " à la base actuellement ouverte ?", 292, "Appliquer les requêtes ?")

        If Reply <> 6 Then
            Exit Sub
        End If

        Try

            If ConnectionOpen(0) Then
                ' Cible is reused as the loop index, so the error message shows the statement that
                ' failed. Statements run before it stay applied. When the connection fails to
                ' open, nothing runs and no message appears.
                For Cible = 0 To x
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox("Passage de la requête : " & NumRequest(Cible), 64)
                    Cmd.Connection = Master()
                    Cmd.CommandText = NumRequest(Cible)
                    Cmd.ExecuteNonQuery()
                Next
                ConnectionClose()
            End If
        Catch Msg As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Erreur en appliquant la requête : " & NumRequest(Cible) & vbCrLf & vbCrLf & Msg.Message, 16, "Erreur")
            Exit Sub
        End Try
    End Sub

    Private Sub MNUAbout_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUAbout.Activate
        Dim About As New About
        About.ShowDialog()
    End Sub

    Private Sub MNUHelp_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUHelp.Activate
        ' The manual is opened by its file association. Its name is appended straight onto
        ' GetPath's result for the executable.
        Process.Start(GetPath(System.Windows.Forms.Application.ExecutablePath) & "Projects Monitor.pdf")
    End Sub

    ''' <summary>
    ''' Each toolbar button switches the visible panel first and then calls ApplyFilter, so the
    ''' newly shown view reflects the current filters.
    ''' </summary>
    Private Sub BTNBilans_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBilans.Activate
        DisplayCharts()
        ApplyFilter()
    End Sub

    Private Sub BTNFilters_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNFilters.Activate
        DisplayFilters()
        ApplyFilter()
    End Sub

    Private Sub ButtonItem7_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem7.Activate
        DisplayEstimates()
        ApplyFilter()
    End Sub

    Private Sub BTNCustomers_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNCustomers.Activate
        DisplayCustomersWindow()
    End Sub

    Private Sub BTNProjectManagers_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNProjectManagers.Activate
        DisplayCiphersWindow()
    End Sub

    Private Sub BTNDesigners_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNDesigners.Activate
        DisplayCostersWindow()
    End Sub

    ''' <summary>
    ''' The toolbar button and the MNUCompetitors menu entry open the same window.
    ''' </summary>
    Private Sub BTNCompetitors_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNCompetitors.Activate
        DisplayCompetitorsWindow()
    End Sub

    Private Sub BTNInterv_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterv.Activate
        DisplayForemenWindow()
    End Sub

    Private Sub MNUCompetitors_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUCompetitors.Activate
        DisplayCompetitorsWindow()
    End Sub



End Class
