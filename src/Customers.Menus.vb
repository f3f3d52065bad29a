' Menu and tree actions for the Customers form, where each one branches on CalledFromForm: 0 uses
' the customers tables, 1 foremen, 2 ciphers, 3 competitors, 4 and 5 databaseusers and userstree,
' and 6 costeng. DeleteRecord reads the id from the current DataGrid1 row and checks the
' permission flag for the form. It then asks for confirmation, refuses when an estimates row
' refers to the id, deletes the row and redraws the grid from LastDisplayedNode.
' NMnuNewCategory_Activate adds a child under the selected tree node, with a four-digit tag
' segment one above the largest already stored under that prefix, and writes it to the matching
' tree table. In form 5 a press on the tree starts a drag of the TreeView through Timer1, and node
' labels cannot be edited.
Option Strict Off
Option Explicit On

Partial Public Class Customers
    Inherits System.Windows.Forms.Form
#Region "Déclaration des Variables" 'Variables utilisés pour une fiche
#End Region
#Region "Supprimer un enregistrement TREEVIEW"
    ''' <summary>
    ''' Runs in stages, and each stage can end the method: the permission check, reading the id and
    ''' labels from the current grid row, the OK/Cancel prompt, then the usage check and the delete
    ''' on an open connection. Nothing is deleted unless the user presses OK and the usage check
    ''' finds no estimates row.
    ''' </summary>
    Private Sub DeleteRecord()
        Dim Retour As Integer, CanDelete As Boolean, IsUsed As Boolean, ToDeleteRow As String
        Dim ToDeleteString As String, ToDeleteString1 As String, UseString As String, ToDeleteString2 As String
        Dim MyDataAdapt As MySql.Data.MySqlClient.MySqlDataAdapter, MyCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataTable As DataTable, ThePosition As Integer
        ' Each CalledFromForm value checks its own GLB_ permission flag before anything is read; a
        ' value that matches no case goes on without any check.
        Select Case CalledFromForm
            Case 0
                If Not GLB_CanDeleteCustomers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des clients !", 64, "")
                    Exit Sub
                End If
            Case 3
                If Not GLB_CanDeleteCompetitors Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des concurrents !", 64, "")
                    Exit Sub
                End If
            Case 2
                If Not GLB_CanDeleteCiphers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des responsables d'affaires !", 64, "")
                    Exit Sub
                End If
            Case 1
                If Not GLB_CanDeleteForemen Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des intervants !", 64, "")
                    Exit Sub
                End If
            Case 4, 5
                ' Not binds before And, so this rule applies only to non-administrators who have
                ' GLB_CannotWorkInItsBranch set. For them, a selected node whose Tag is their own
                ' branch or empty blocks the delete before the general users permission is
                ' checked.
                If Not GLB_Administrator And GLB_CannotWorkInItsBranch Then
                    If TreeView1.SelectedNode.Tag = GLB_MyBranch Or TreeView1.SelectedNode.Tag = "" Then
                        MsgBox("Vous n'êtes pas autorisé à supprimer des utilisateurs dans votre propre branche !", 48, "Accès interdit")
                        Exit Sub
                    End If
                End If
                If Not GLB_CanDeleteUsers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des utilisateurs !", 64, "")
                    Exit Sub
                End If
            Case 6
                If Not GLB_CanDeleteCostEng Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer des responsables d'études !", 64, "")
                    Exit Sub
                End If
        End Select
        Try
            ' Column 0 holds the record id. Converting it to Int32 and formatting it with "0"
            ' gives plain digits, for example 42 gives "42", and that text is concatenated into
            ' every SQL statement below. A missing row or a non-numeric cell throws, and the
            ' method only beeps and stops.
            ToDeleteRow = Format(Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex, 0)), "0")
        Catch ex As Exception
            Beep()
            Exit Sub
        End Try
        ' Columns 1 and 2 supply the labels shown in the prompts. Column 3 is read only for forms
        ' 2 and 6, whose messages show a third part.
        ToDeleteString1 = DataGrid1.Item(DataGrid1.CurrentRowIndex, 1)
        ToDeleteString = DataGrid1.Item(DataGrid1.CurrentRowIndex, 2)
        If CalledFromForm = 2 Or CalledFromForm = 6 Then
            ToDeleteString2 = DataGrid1.Item(DataGrid1.CurrentRowIndex, 3)
        End If
        ' 33 is OK/Cancel plus the question icon, and 256 makes the second button (Cancel) the
        ' default, so pressing Enter cancels. MsgBox returns 1 only for OK.
        Select Case CalledFromForm
            Case 0
                Retour = MsgBox("Etes vous certain de vouloir supprimer le client : " & ToDeleteString1 & " - " & ToDeleteString & " et tous les contacts associés ?", 33 + 256, "Supprimer le client ?")
            Case 1
                Retour = MsgBox("Etes vous certain de vouloir supprimer l'intervenant : " & ToDeleteString1 & " - " & ToDeleteString & " et tous les contacts associés ?", 33 + 256, "Supprimer l'intervenant ?")
            Case 2
                Retour = MsgBox("Etes vous certain de vouloir supprimer le responsable d'affaires : " & ToDeleteString1 & " - " & ToDeleteString & " " & ToDeleteString2 & " ?", 33 + 256, "Supprimer le responsable d'affaires ?")
            Case 3
                Retour = MsgBox("Etes vous certain de vouloir supprimer le concurrent : " & ToDeleteString1 & " - " & ToDeleteString & " ?", 33 + 256, "Supprimer le concurrent ?")
            Case 4, 5
                Retour = MsgBox("Etes vous certain de vouloir supprimer l'utilisateur : " & ToDeleteString1 & " - " & ToDeleteString & " ?", 33 + 256, "Supprimer l'utilisateur ?")
            Case 6
                Retour = MsgBox("Etes vous certain de vouloir supprimer le responsable d'études : " & ToDeleteString1 & " - " & ToDeleteString & " " & ToDeleteString2 & " ?", 33 + 256, "Supprimer le responsable d'études ?")
        End Select
        ' Only OK continues. Cancel, or closing the box, just returns focus to the grid.
        If Retour = 1 Then
            If Outl.ConnectionOpen(False) Then
                MyCommand = New MySql.Data.MySqlClient.MySqlCommand
                MyDataAdapt = New MySql.Data.MySqlClient.MySqlDataAdapter
                MyDataTable = New DataTable
                ' The current row index is kept so the cursor can be put back near the same place
                ' after the grid is redrawn; 0 or no current row is stored as 0.
                If DataGrid1.CurrentRowIndex > 0 Then
                    ThePosition = DataGrid1.CurrentRowIndex
                Else
                    ThePosition = 0
                End If
                ' Users in form 4 skip the usage check. Form 5 enters it but matches no case in
                ' the Select below, so IsUsed stays False and the delete is allowed.
                If CalledFromForm <> 4 Then
                    ' The usage queries and the DELETE run on the connection returned by Master().
                    IsUsed = False
                    Try
                        MyDataTable.Rows.Clear()
                        MyCommand.Connection = Master()
                        Select Case CalledFromForm
                            Case 0
                                MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_customerindex = " & ToDeleteRow
                                MyDataAdapt.SelectCommand = MyCommand
                                MyDataAdapt.Fill(MyDataTable)
                                If MyDataTable.Rows.Count > 0 Then IsUsed = True
                            ' Foremen are checked against three estimates columns in turn
                            ' (quo_foreman, quo_be, quo_inge), and the checks stop at the first
                            ' hit. The same DataTable is refilled each time, which works because a
                            ' later query runs only when the earlier count was 0.
                            Case 1
                                MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_foreman = " & ToDeleteRow
                                MyDataAdapt.SelectCommand = MyCommand
                                MyDataAdapt.Fill(MyDataTable)
                                If MyDataTable.Rows.Count > 0 Then IsUsed = True
                                If Not IsUsed Then
                                    MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_be = " & ToDeleteRow
                                    MyDataAdapt.SelectCommand = MyCommand
                                    MyDataAdapt.Fill(MyDataTable)
                                    If MyDataTable.Rows.Count > 0 Then IsUsed = True
                                    If Not IsUsed Then
                                        MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_inge = " & ToDeleteRow
                                        MyDataAdapt.SelectCommand = MyCommand
                                        MyDataAdapt.Fill(MyDataTable)
                                        If MyDataTable.Rows.Count > 0 Then IsUsed = True
                                    End If
                                End If
                            Case 2
                                MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_lastciphernumber = " & ToDeleteRow
                                MyDataAdapt.SelectCommand = MyCommand
                                MyDataAdapt.Fill(MyDataTable)
                                If MyDataTable.Rows.Count > 0 Then IsUsed = True
                            Case 3
                                ' Competitors are stored as a list "12;7;", so with a semicolon put
                                ' in front the id only matches between two semicolons. "%;12;%"
                                ' matches 12 but not 112 or 120.
                                MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE CONCAT(';', quo_competitors) LIKE '%;" & ToDeleteRow & ";%'"
                                MyDataAdapt.SelectCommand = MyCommand
                                MyDataAdapt.Fill(MyDataTable)
                                If MyDataTable.Rows.Count > 0 Then IsUsed = True
                            Case 6
                                MyCommand.CommandText = "SELECT quo_index FROM estimates WHERE quo_lastcostengnumber = " & ToDeleteRow
                                MyDataAdapt.SelectCommand = MyCommand
                                MyDataAdapt.Fill(MyDataTable)
                                If MyDataTable.Rows.Count > 0 Then IsUsed = True
                        End Select
                        ' Any reference blocks the delete and only a message is shown. A
                        ' MySqlException during the check also leaves CanDelete False, so nothing
                        ' is deleted in that case either.
                        If IsUsed Then
                            Select Case CalledFromForm
                                Case 0
                                    MsgBox("Impossible de supprimer le client : " & ToDeleteString1 & " - " & ToDeleteString & " car il est utilisé par au moins un projet !", 48, "Client utilisé")
                                Case 1
                                    MsgBox("Impossible de supprimer l'intervenant : " & ToDeleteString1 & " - " & ToDeleteString & " car il est utilisé par au moins un projet !", 48, "Intervenant utilisé")
                                Case 2
                                    MsgBox("Impossible de supprimer le responsable d'affaires : " & ToDeleteString1 & " - " & ToDeleteString & " " & ToDeleteString2 & " car il est utilisé par au moins un projet !", 48, "Responsable d'affaires utilisé")
                                Case 3
                                    MsgBox("Impossible de supprimer le concurrent : " & ToDeleteString1 & " - " & ToDeleteString & " car il est utilisé par au moins un projet !", 48, "Concurrent utilisé")
                                Case 6
                                    MsgBox("Impossible de supprimer le responsable d'études : " & ToDeleteString1 & " - " & ToDeleteString & " " & ToDeleteString2 & " car il est utilisé par au moins un projet !", 48, "Responsable d'études utilisé")
                            End Select
                            DataGrid1.Focus()
                        Else
                            CanDelete = True
                        End If
                    Catch myerror As MySql.Data.MySqlClient.MySqlException
                        MsgBox("Impossible de supprimer l'enregistrement dans la base." & vbCrLf & vbCrLf & myerror.Message, MsgBoxStyle.Critical, "Suppression impossible")
                    End Try
                Else
                    CanDelete = True
                End If
                ' The same MyCommand is reused, and only its text changes to the DELETE for the
                ' table that matches the form.
                If CanDelete Then
                    Select Case CalledFromForm
                        Case 0
                            MyCommand.CommandText = "DELETE FROM customers WHERE cli_index = " & ToDeleteRow
                        Case 1
                            MyCommand.CommandText = "DELETE FROM foremen WHERE for_index = " & ToDeleteRow
                        Case 2
                            MyCommand.CommandText = "DELETE FROM ciphers WHERE cip_index = " & ToDeleteRow
                        Case 3
                            MyCommand.CommandText = "DELETE FROM competitors WHERE com_index = " & ToDeleteRow
                        Case 4, 5
                            MyCommand.CommandText = "DELETE FROM databaseusers WHERE us_index = " & ToDeleteRow
                        Case 6
                            MyCommand.CommandText = "DELETE FROM costeng WHERE cos_index = " & ToDeleteRow
                    End Select
                    Try
                        MyCommand.Connection = Master()
                        MyCommand.ExecuteNonQuery()
                        ' After a successful delete the grid is rebuilt from the category last
                        ' displayed, and the saved row index is restored. If that index is now
                        ' past the end, for example after deleting row 4 of 5 when rows 0 to 3
                        ' remain, the setter throws and the error is ignored.
                        UseString = Trim(LastDisplayedNode.Tag)
                        DisplayTheGrid(UseString, False, "")
                        Try
                            DataGrid1.CurrentRowIndex = ThePosition
                        Catch ex As Exception
                        End Try
                    Catch myerror As MySql.Data.MySqlClient.MySqlException
                        MsgBox("Impossible de supprimer l'enregistrement dans la base." & vbCrLf & vbCrLf & myerror.Message, MsgBoxStyle.Critical, "Suppression impossible")
                        ' Clearing CanDelete stops the contact cleanup below when the main row was
                        ' not deleted.
                        CanDelete = False
                    End Try
                    'ON SUPPRIME LES CONTACTS ASSOCIES
                    If CalledFromForm < 2 And CanDelete Then
                        ' Only customers (0) and foremen (1) whose row was deleted get here. Their
                        ' contact rows are keyed by the deleted id.
                        If Outl.ConnectionOpen(False) Then
                            Select Case CalledFromForm
                                Case 0
                                    MyCommand.CommandText = "DELETE FROM contactsincustomer WHERE forcus_number = " & ToDeleteRow
                                Case 1
                                    MyCommand.CommandText = "DELETE FROM contactsinforeman WHERE forfor_number = " & ToDeleteRow
                                Case 2
                                Case 3
                                Case 4
                                Case 5
                                Case 6
                            End Select
                            Try
                                MyCommand.Connection = Master()
                                MyCommand.ExecuteNonQuery()
                            Catch myerror As MySql.Data.MySqlClient.MySqlException
                                MsgBox("Impossible de supprimer les contacts dans la base." & vbCrLf & vbCrLf & myerror.Message, MsgBoxStyle.Critical, "Suppression impossible")
                            End Try
                        End If
                    End If
                Else
                    DataGrid1.Focus()
                End If
                ' The connection opened at the start of the confirmed branch is closed on every
                ' path through it, including refused and failed deletes.
                Outl.ConnectionClose()
            End If
        Else
            DataGrid1.Focus()
        End If
    End Sub
#End Region
#Region "Exporter sous Excel"
    ''' <summary>
    ''' Tells Outl.CSVExport which form called it through the shared SharedString1 marker, and
    ''' clears the marker once the export returns. Form 5, and any value other than 0, 1, 2, 3, 4
    ''' and 6, beeps and exports nothing.
    ''' </summary>
    Private Sub XLXport()
        SharedString1 = "CALLEDFROMCUSTOMERS"
        Select Case CalledFromForm
            Case 0
                SharedString1 = "CALLEDFROMCUSTOMERS"
            Case 1
                SharedString1 = "CALLEDFROMINTERV"
            Case 2
                SharedString1 = "CALLEDFROMRA"
            Case 3
                SharedString1 = "CALLEDFROMCOMPETITORS"
            Case 4
                SharedString1 = "CALLEDFROMUSERS"
            Case 6
                SharedString1 = "CALLEDFROMCOSTENG"
            Case Else
                Beep()
                Exit Sub
        End Select
        Outl.CSVExport()
        SharedString1 = ""
    End Sub
#End Region
#Region "Créer une nouvelle catégorie TREEVIEW"
    Private Sub TreeView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        ' Only form 5 drags tree nodes. The drag starts from Timer1's next tick rather than inside
        ' MouseDown. The pressed node is selected now: under Mono the tree selects it only on its
        ' own mouse-up, which the drag swallows, and the drop target reads the selected node.
        If CalledFromForm <> 5 Then Exit Sub
        ' GetNodeAt returns Nothing over empty space. In that case the previous selection stays,
        ' and the timer still starts.
        If TreeView1.GetNodeAt(e.X, e.Y) IsNot Nothing Then TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Turning the timer off first means each MouseDown starts at most one drag attempt. Nothing is
    ''' dragged when no node is selected.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If CalledFromForm <> 5 Then Exit Sub
        If Not (TreeView1.SelectedNode Is Nothing) Then
            ' These shared values are set before DoDragDrop because the call blocks until the drop
            ' ends, so they are already in place while any drop handling runs.
            LastDisplayedNode = TreeView1.SelectedNode
            TheDraggedCustomerRow = 1
            TheExchangedRecordNumber = 1
            Outl.CustomersExchangeString = "SOMETHING"
            CurrentyDraggingTree = True
            DraggingFromWhichForm = 5
            ' DoDragDrop blocks until the drop ends. The dragged data is the TreeView control
            ' itself. The drag starts from the tree: the grid is hidden in form 5, and under Mono
            ' a hidden control's drag ends at once.
            TreeView1.DoDragDrop(TreeView1, DragDropEffects.Copy)
        End If
    End Sub
    ''' <summary>
    ''' In form 5 node labels can never be renamed. In other forms the edit goes ahead, which the
    ''' category handler uses to open its new node for renaming.
    ''' </summary>
    Private Sub TreeView1_BeforeLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeView1.BeforeLabelEdit
        If CalledFromForm = 5 Then
            e.CancelEdit = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The menu Activate handlers below only pass control on to the matching action. XLXport,
    ''' DeleteRecord and the category handler each check the form and permissions themselves.
    ''' </summary>
    Private Sub NMNUEXportXL_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMNUEXportXL.Activate
        XLXport()
    End Sub
    Private Sub NMNUCloseWindow_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMNUCloseWindow.Activate
        Me.Close()
    End Sub
    Private Sub NMnuNew_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuNew.Activate
        NewRow()
    End Sub
    Private Sub NMnuDelete_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuDelete.Activate
        DeleteRecord()
    End Sub
    Private Sub NMnuEdit_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuEdit.Activate
        EditTheRow()
    End Sub
    ''' <summary>
    ''' Builds the new child's tag from the parent's tag plus the next free four-digit segment. It
    ''' reads the existing tags from the tree table for the form, adds and selects the node in the
    ''' TreeView, inserts the row, then opens the label for editing.
    ''' </summary>
    Private Sub NMnuNewCategory_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuNewCategory.Activate
        Dim UseString As String, Retour, NewValue1 As Integer, NewValue2 As String
        Dim MyDataAdapt As MySql.Data.MySqlClient.MySqlDataAdapter, MyCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataTable As DataTable, myDataView As DataView
        ' Form 5 cannot create categories at all.
        If CalledFromForm = 5 Then Exit Sub
        Select Case CalledFromForm
            Case 0
                If Not GLB_CanOrgCustomers Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les clients !", 64, "")
                    Exit Sub
                End If
            Case 3
                If Not GLB_CanOrgCompetitors Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les concurrents !", 64, "")
                    Exit Sub
                End If
            Case 2
                If Not GLB_CanOrgCiphers Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les responsables d'affaires !", 64, "")
                    Exit Sub
                End If
            Case 1
                If Not GLB_CanOrgForemen Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les intervenants !", 64, "")
                    Exit Sub
                End If
            Case 4, 5
                If Not GLB_CanOrgUsers Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les utilisateurs !", 64, "")
                    Exit Sub
                End If
            Case 6
                If Not GLB_CanOrgCostEng Then
                    MsgBox("Vous n'êtes pas autorisé à créer des catégories pour les responsables d'études !", 64, "")
                    Exit Sub
                End If
        End Select
        If Not (TreeView1.SelectedNode Is Nothing) Then
            ' A node's Tag is its path of four-digit segments, for example "00030012" for child
            ' 0012 of root category 0003; the root gives "". A tag longer than 36 characters
            ' already has ten segments, so its child would be an eleventh. A 36-character tag,
            ' which has nine segments, may still get a tenth.
            UseString = Trim(TreeView1.SelectedNode.Tag)
            If Len(UseString) > 36 Then
                MsgBox("Impossible de créer une arborescence des catégories d'une profondeur globale supérieure à 10.", 16, "Profondeur trop importante")
                Exit Sub
            End If
            MyCommand = New MySql.Data.MySqlClient.MySqlCommand
            MyDataAdapt = New MySql.Data.MySqlClient.MySqlDataAdapter
            MyDataTable = New DataTable
            myDataView = New DataView
            If Outl.ConnectionOpen(True) Then
                ' With no prefix, every row of the table is read. Otherwise the parameter prefix%
                ' makes LIKE return the node itself and all its descendants, sorted by index.
                If Trim(UseString) = "" Then
                    Select Case CalledFromForm
                        Case 0
                            MyCommand.CommandText = "SELECT * FROM customerstree"
                        Case 1
                            MyCommand.CommandText = "SELECT * FROM forementree"
                        Case 2
                            MyCommand.CommandText = "SELECT * FROM cipherstree"
                        Case 3
                            MyCommand.CommandText = "SELECT * FROM competitorstree"
                        Case 4, 5
                            MyCommand.CommandText = "SELECT * FROM userstree"
                        Case 6
                            MyCommand.CommandText = "SELECT * FROM costengtree"
                    End Select
                Else
                    Select Case CalledFromForm
                        Case 0
                            MyCommand.CommandText = "SELECT * FROM customerstree WHERE treecli_index LIKE ?treeprefix ORDER BY treecli_index"
                        Case 1
                            MyCommand.CommandText = "SELECT * FROM forementree WHERE treefor_index LIKE ?treeprefix ORDER BY treefor_index"
                        Case 2
                            MyCommand.CommandText = "SELECT * FROM cipherstree WHERE treecip_index LIKE ?treeprefix ORDER BY treecip_index"
                        Case 3
                            MyCommand.CommandText = "SELECT * FROM competitorstree WHERE treecom_index LIKE ?treeprefix ORDER BY treecom_index"
                        Case 4, 5
                            MyCommand.CommandText = "SELECT * FROM userstree WHERE treeus_index LIKE ?treeprefix ORDER BY treeus_index"
                        Case 6
                            MyCommand.CommandText = "SELECT * FROM costengtree WHERE treecos_index LIKE ?treeprefix ORDER BY treecos_index"
                    End Select
                    MyCommand.Parameters.AddWithValue("?treeprefix", Trim(UseString) & "%")
                End If
                ' The read goes through Slave(), while the insert below goes through Master().
                MyCommand.Connection = Slave()
                MyDataAdapt.SelectCommand = MyCommand
                MyDataAdapt.Fill(MyDataTable)
                ' Clearing the parameters lets the same command be reused for the INSERT without
                ' the leftover ?treeprefix parameter.
                MyCommand.Parameters.Clear()
                myDataView = New DataView(MyDataTable)
                myDataView.RowFilter = ""
                myDataView.Sort = ""
                ' NewValue1 ends as the largest segment found right after the prefix. Appending
                ' "0000" keeps each slice four characters long, so the row equal to the prefix
                ' reads as 0 instead of failing to convert an empty string. Example with prefix
                ' "0003": rows "0003", "00030002", "000300020001" and "00030005" give 0, 2, 2 and
                ' 5, so NewValue1 is 5.
                NewValue1 = 0
                Dim i As Integer = 0
                Do While i <= myDataView.Table.Rows.Count - 1
                    Select Case CalledFromForm
                        Case 0
                            NewValue2 = Trim(myDataView.Item(i).Row("treecli_index"))
                        Case 1
                            NewValue2 = Trim(myDataView.Item(i).Row("treefor_index"))
                        Case 2
                            NewValue2 = Trim(myDataView.Item(i).Row("treecip_index"))
                        Case 3
                            NewValue2 = Trim(myDataView.Item(i).Row("treecom_index"))
                        Case 4, 5
                            NewValue2 = Trim(myDataView.Item(i).Row("treeus_index"))
                        Case 6
                            NewValue2 = Trim(myDataView.Item(i).Row("treecos_index"))
                    End Select
                    If Trim(UseString) = "" Then
                        ' At the root, the first segment of every tag in the table is compared, so
                        ' deeper rows also count toward their top-level ancestor.
                        If CType(Microsoft.VisualBasic.Left(NewValue2 & "0000", 4), Integer) > NewValue1 Then
                            NewValue1 = CType(Microsoft.VisualBasic.Left(NewValue2 & "0000", 4), Integer)
                        End If
                    Else
                        If CType(Mid(NewValue2 & "0000", Len(UseString) + 1, 4), Integer) > NewValue1 Then
                            NewValue1 = CType(Mid(NewValue2 & "0000", Len(UseString) + 1, 4), Integer)
                        End If
                    End If
                    i = i + 1
                Loop
                ' The read connection is closed before the tree changes, and a second connection
                ' is opened for the insert.
                Outl.ConnectionClose()
                ' The node is added and selected before the insert runs, and the insert runs only
                ' if ConnectionOpen(False) succeeds.
                Dim NewTreeNode As New TreeNode
                NewTreeNode.Text = Chars4SQL("Nouvelle catégorie")
                Retour = TreeView1.SelectedNode.Nodes.Add(NewTreeNode)
                TreeView1.SelectedNode.Expand()
                ' The new tag is the prefix plus the next segment: with NewValue1 at 5 under
                ' "0003" it is "00030006". An empty table, or a node with no children, gives
                ' segment "0001". Gaps left by deleted siblings are not reused.
                NewTreeNode.Tag = UseString & Format(NewValue1 + 1, "0000")
                TreeView1.SelectedNode = NewTreeNode
                If Outl.ConnectionOpen(False) Then
                    Select Case CalledFromForm
                        Case 0
                            MyCommand.CommandText = "INSERT INTO customerstree(treecli_index,treecli_label,treecli_free1,treecli_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                        Case 1
                            MyCommand.CommandText = "INSERT INTO forementree(treefor_index,treefor_label,treefor_free1,treefor_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                        Case 2
                            MyCommand.CommandText = "INSERT INTO cipherstree(treecip_index,treecip_label,treecip_free1,treecip_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                        Case 3
                            MyCommand.CommandText = "INSERT INTO competitorstree(treecom_index,treecom_label,treecom_free1,treecom_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                        Case 4, 5
                            MyCommand.CommandText = "INSERT INTO userstree(treeus_index,treeus_label,treeus_free1,treeus_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                        Case 6
                            MyCommand.CommandText = "INSERT INTO costengtree(treecos_index,treecos_label,treecos_free1,treecos_free2) VALUES(?cliindex,?clilabel,?clifree1,?clifree2)"
                    End Select
                    ' The stored index is the same string as the node's Tag, so later prefix
                    ' queries on this node find it.
                    MyCommand.Parameters.AddWithValue("?cliindex", UseString & Format(NewValue1 + 1, "0000"))
                    MyCommand.Parameters.AddWithValue("?clilabel", Chars4SQL("Nouvelle catégorie"))
                    MyCommand.Parameters.AddWithValue("?clifree1", "")
                    MyCommand.Parameters.Add("?clifree2", MySql.Data.MySqlClient.MySqlDbType.Decimal)
                    MyCommand.Connection = Master()
                    MyCommand.ExecuteNonQuery()
                    Outl.ConnectionClose()
                End If
                ' Turning LabelEdit on and starting an edit puts the user straight into renaming
                ' the "Nouvelle catégorie" node. BeginEdit is skipped if the node is already being
                ' edited.
                TreeView1.LabelEdit = True
                If Not TreeView1.SelectedNode.IsEditing Then TreeView1.SelectedNode.BeginEdit()
            End If
        Else
            ' With no node selected, no category is created.
            Beep()
        End If
    End Sub
#End Region
End Class
