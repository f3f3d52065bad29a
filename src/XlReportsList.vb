Imports MySql.Data.MySqlClient
''' <summary>
''' Excel exports (SharedString2 = ""), reports of the administrator ("ADMIN") or documents of the project whose number
''' is in SharedString3 ("DOCUMENTS"). A project keeps its documents in the table documents: a link keeps the path of
''' the file (doc_link "oui"), a document keeps its content in chunks of 65535 bytes (doc_chunk 1, 2...), as the upgrade
''' table keeps INSTALLPM.EXE. GLB_LinksOrDocuments chooses what Ajouter keeps: 0 links, 1 documents, 2 either.
''' </summary>
Public Class XlReportsList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Documents and ProjectNumber are copied from the shared strings only here, when the form
        ' is built. The Load handler and every button read these copies, so a later change to
        ' SharedString2 or SharedString3 has no effect on an open dialog.
        Documents = (SharedString2 = "DOCUMENTS")
        ProjectNumber = SharedString3
        Select Case SharedString2
            Case "DOCUMENTS"
                Me.Text = "Documents du projet " & SharedString3
                Button1.Text = "&Ouvrir"
                ' A locked session is read-only
                Button2.Enabled = Not GLB_LOCKPROJECTS
                Button3.Enabled = Not GLB_LOCKPROJECTS
            Case "ADMIN"
                Me.Text = "Rapports"
            Case Else
                Me.Text = "Exports Excel"
        End Select
        ' Exports and reports: the one export the projects list has
        If Not Documents Then
            ' In export and report modes only Button1 is left. Its list holds one fixed line,
            ' selected at once, so Button1_Click passes its SelectedIndex < 0 check without any
            ' click in the list.
            Button2.Visible = False
            Button3.Visible = False
            ListBox1.Items.Add("Liste des projets affichée")
            ListBox1.SelectedIndex = 0
        End If
    End Sub

#Region "Declarations"
    Dim Documents As Boolean
    Dim ProjectNumber As String
    Dim ProjectIndex As Integer
    ' doc_name and kind (link or document) of each line of the list
    Dim Names As New List(Of String)
    Dim Links As New List(Of Boolean)
#End Region

    Private Sub XlReportsList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cmd As New MySqlCommand

        ' Exports and reports never touch the base. Only the documents mode looks up the project.
        If Not Documents Then Exit Sub

        ' The shown project number is turned into quo_index of estimates. If the connection cannot
        ' open, ProjectIndex keeps its default 0 and the form cancels below.
        If Outl.ConnectionOpen(True) Then
            Cmd.Connection = Slave()
            Cmd.CommandText = "SELECT quo_index FROM estimates WHERE quo_apparentnumber = ?num"
            Cmd.Parameters.AddWithValue("?num", ProjectNumber)
            ' ExecuteScalar gives Nothing when no estimate has this number, and CInt(Nothing) is
            ' 0. An unknown or empty number therefore also ends in the message below.
            ProjectIndex = CInt(Cmd.ExecuteScalar())
            Outl.ConnectionClose()
        Else
            Outl.CloseTheConnection()
        End If

        If ProjectIndex = 0 Then
            MsgBox("Aucun projet n'est sélectionné dans la liste des projets !", 48, "Documents du projet")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        FillDocumentsList()
    End Sub

    Private Sub FillDocumentsList()
        Dim Cmd As New MySqlCommand
        Dim Table As New DataTable

        ' Names, Links and the ListBox lines are rebuilt together, so index i of each describes
        ' line i. Button1 and Button3 rely on this through SelectedIndex.
        ListBox1.Items.Clear()
        Names.Clear()
        Links.Clear()

        If Not Outl.ConnectionOpen(True) Then
            Outl.CloseTheConnection()
            Exit Sub
        End If
        Cmd.Connection = Slave()
        ' Only chunk 1 is read, so a document stored in several chunks gives one line; a link is a
        ' single chunk-1 row. DESC on doc_link puts "oui" (links) before "non" (documents), and
        ' each group is sorted by name.
        Cmd.CommandText = "SELECT doc_name, doc_link FROM documents WHERE doc_quoindex = ?quoindex AND doc_chunk = 1 ORDER BY doc_link DESC, doc_name"
        Cmd.Parameters.AddWithValue("?quoindex", ProjectIndex)
        Dim Adapter As New MySqlDataAdapter(Cmd)
        Adapter.Fill(Table)
        Outl.ConnectionClose()

        For Each Row As DataRow In Table.Rows
            Names.Add(Row("doc_name"))
            Links.Add(Row("doc_link") = "oui")
            ' A link shows its full path. A document shows only its file name, although Names
            ' keeps the full path it was added under. For example, C:\Plans\Devis.pdf shows as
            ' "Document : Devis.pdf".
            ListBox1.Items.Add(IIf(Row("doc_link") = "oui", "Lien : " & Row("doc_name"), "Document : " & IO.Path.GetFileName(Row("doc_name"))))
        Next
    End Sub

    ' The rows of one link or one document of the project
    Private Function Rows(ByVal Cmd As MySqlCommand, ByVal Name As String, ByVal Link As Boolean) As String
        ' Adds the three parameters to Cmd and returns the WHERE clause that uses them. The caller
        ' appends that clause to its own statement. Each caller calls it once per command, before
        ' choosing its statement.
        Cmd.Parameters.AddWithValue("?quoindex", ProjectIndex)
        Cmd.Parameters.AddWithValue("?name", Name)
        Cmd.Parameters.AddWithValue("?link", IIf(Link, "oui", "non"))
        Return " WHERE doc_quoindex = ?quoindex AND doc_name = ?name AND doc_link = ?link"
    End Function

    ' Exporter (the displayed projects list, as the list windows export theirs) or Ouvrir
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        Dim Cmd As New MySqlCommand
        Dim Table As New DataTable
        Dim Content As New IO.MemoryStream
        Dim FileName As String

        If ListBox1.SelectedIndex < 0 Then Exit Sub

        If Not Documents Then
            ' SharedString1 holds CALLEDFROMESTIMATES only for the length of the CSVExport call
            ' and is emptied right after it.
            SharedString1 = "CALLEDFROMESTIMATES"
            Outl.CSVExport()
            SharedString1 = ""
            Me.Close()
            Exit Sub
        End If

        FileName = Names(ListBox1.SelectedIndex)
        If Not Links(ListBox1.SelectedIndex) Then
            If Not Outl.ConnectionOpen(True) Then
                Outl.CloseTheConnection()
                Exit Sub
            End If
            Cmd.Connection = Slave()
            ' The chunks come back in doc_chunk order, so writing them one after another into
            ' Content rebuilds the file. For example, a 70000-byte file stored as 65535 + 4465
            ' bytes gives back its 70000 bytes.
            Cmd.CommandText = "SELECT doc_data FROM documents" & Rows(Cmd, FileName, False) & " ORDER BY doc_chunk"
            Dim Adapter As New MySqlDataAdapter(Cmd)
            Adapter.Fill(Table)
            Outl.ConnectionClose()
            For Each Row As DataRow In Table.Rows
                ' UBound + 1 is the byte count of this chunk's array.
                Content.Write(Row("doc_data"), 0, UBound(Row("doc_data")) + 1)
            Next
            ' The document is written to the temporary folder under its bare file name. It
            ' replaces any earlier copy with that name.
            FileName = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileName(FileName))
        End If

        Try
            If Not Links(ListBox1.SelectedIndex) Then IO.File.WriteAllBytes(FileName, Content.ToArray())
            ' A link is opened at its stored path as it is. A path that no longer exists, or a
            ' failed temporary write, ends in the message below.
            Process.Start(FileName)
        Catch ex As Exception
            MsgBox("Impossible d'ouvrir le document " & FileName & vbCrLf & vbCrLf & ex.Message, 16, "Ouverture impossible")
        End Try
    End Sub

    ' Ajouter: a link or the document itself, as GLB_LinksOrDocuments says. The same file added again replaces its entry.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim DlgBox As New OpenFileDialog
        Dim Cmd As New MySqlCommand
        Dim Content() As Byte
        Dim Part As Integer
        ' Value 0 keeps a link and value 1 keeps the document. Value 2 starts as a document, and
        ' the question below may turn it into a link.
        Dim Link As Boolean = (GLB_LinksOrDocuments = 0)

        If DlgBox.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        If GLB_LinksOrDocuments = 2 Then
            ' 3 + 32 gives Yes/No/Cancel with a question icon. Yes keeps the document, No keeps
            ' the link, and Cancel stops before the base is touched.
            Select Case MsgBox("Enregistrer le document lui-même dans la base ?" & vbCrLf & "(Non : seul le lien vers le fichier est conservé)", 3 + 32, "Document ou lien")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
                    Link = True
            End Select
        End If

        If Not Outl.ConnectionOpen(False) Then
            Outl.CloseTheConnection()
            Exit Sub
        End If
        Try
            Cmd.Connection = Master()
            ' Deleting every row with the same name and kind first makes a re-added file replace
            ' its old rows, including every chunk of a longer earlier version. A link and a
            ' document with the same path stay separate entries.
            Cmd.CommandText = "DELETE FROM documents" & Rows(Cmd, DlgBox.FileName, Link)
            Cmd.ExecuteNonQuery()
            ' The parameters added by Rows stay on the command and are reused by this INSERT.
            Cmd.CommandText = "INSERT INTO documents (doc_quoindex, doc_name, doc_link, doc_chunk, doc_data) VALUES (?quoindex, ?name, ?link, ?chunk, ?data)"
            Cmd.Parameters.AddWithValue("?chunk", 1)
            Cmd.Parameters.AddWithValue("?data", DBNull.Value)
            If Link Then
                ' A link is one row: chunk 1, with doc_data NULL.
                Cmd.ExecuteNonQuery()
            Else
                Content = IO.File.ReadAllBytes(DlgBox.FileName)
                ' (Length - 1) \ 65535 is the last chunk index: 65535 bytes give one chunk and
                ' 65536 give two. An empty file gives -1 \ 65535 = 0, since VB integer division
                ' truncates, so it stores one empty chunk.
                For Part = 0 To (Content.Length - 1) \ 65535
                    Cmd.Parameters("?chunk").Value = Part + 1
                    Cmd.Parameters("?data").Value = Content.Skip(Part * 65535).Take(65535).ToArray()
                    Cmd.ExecuteNonQuery()
                Next
            End If
        Catch ex As Exception
            MsgBox("Impossible d'inscrire le document dans la base." & vbCrLf & vbCrLf & ex.Message, 16, "Inscription impossible")
        End Try
        Outl.ConnectionClose()

        FillDocumentsList()
    End Sub

    ' Supprimer
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Cmd As New MySqlCommand

        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ' 36 is Yes/No with a question icon. Any answer but Yes leaves the entry in place.
        If MsgBox("Etes vous sûr de vouloir retirer " & ListBox1.Text & " du projet ?", 36, "Retirer le document ?") <> MsgBoxResult.Yes Then Exit Sub

        If Not Outl.ConnectionOpen(False) Then
            Outl.CloseTheConnection()
            Exit Sub
        End If
        Cmd.Connection = Master()
        ' Name and kind at the selected index match every chunk row of that entry, so all of them
        ' are deleted.
        Cmd.CommandText = "DELETE FROM documents" & Rows(Cmd, Names(ListBox1.SelectedIndex), Links(ListBox1.SelectedIndex))
        Cmd.ExecuteNonQuery()
        Outl.ConnectionClose()

        FillDocumentsList()
    End Sub

End Class
