' Lets a user drag a category node from TreeView1 onto a row of DataGrid1 and writes that node's
' Tag into the record's whoownlevel1 column. CalledFromForm picks the permission flag, the table
' and the column prefix. The drop handler finds the target row by hit-testing, reads the record's
' key from column 0, loads the record, asks for confirmation, and updates either that one record
' or every selected row. RestoreNodePosition then reselects LastDisplayedNode and reloads the grid
' when an update was confirmed. ItemDrag, DragEnter and DragOver start and steer drags inside the
' tree, and the tree-drag handlers do nothing in mode 5.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Convert
Imports System.Math

Partial Public Class Customers
    Inherits System.Windows.Forms.Form

    'Accepter le Drag and Drop des catgories vers les clients
    Private Sub DataGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles DataGrid1.DragDrop
        ' Each mode checks its own permission flag. When the flag is off, a TreeNode drop shows a
        ' refusal message and any other drop returns silently. When it is on, execution falls
        ' through, and a mode with no Case here skips the check.
        Select Case CalledFromForm
            Case 0
                If Not GLB_CanCategorizeCustomers Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé affecter des catégories aux clients !", vbInformation, "")
                        Return
                    End If
                End If
            Case 3
                If Not GLB_CanCategorizeCompetitors Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux concurrents !", vbInformation, "")
                        Return
                    End If
                End If
            Case 2
                If Not GLB_CanCategorizeCiphers Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux responsables d'affaires !", vbInformation, "")
                        Return
                    End If
                End If
            Case 1
                If Not GLB_CanCategorizeForemen Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux intervants !", vbInformation, "")
                        Return
                    End If
                End If
            ' Modes 4 and 5 share the user permission, the databaseusers table and the us_ columns
            ' everywhere in this handler.
            Case 4, 5
                If Not GLB_CanCategorizeUsers Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux utilisateurs !", vbInformation, "")
                        Return
                    End If
                End If
            Case 6
                If Not GLB_CanCategorizeCostEng Then
                    If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                        Return
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux responsables d'études !", vbInformation, "")
                        Return
                    End If
                End If

        End Select

        ' This runs when permission was granted, so drops of anything other than a tree node still
        ' stop here before the TreeNode is read.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Return
        End If

        Dim MyTag As TreeNode
        Dim WorkingViewBis As DataView
        MyTag = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

        Dim GridFirstRow As Integer
        Dim GridFirstColumn As Integer
        Dim ThisGrid As DataGrid
        Dim FormerPosPoint As Point, FormerPosRect As Rectangle, ThePosRect As Rectangle
        Dim MyAns As Integer
        Dim Re As Boolean
        Dim TheCustomerNumber, GLB_Concerns As String
        Dim I As Integer

        GridFirstRow = 0
        GridFirstColumn = 0
        ThisGrid = CType(sender, DataGrid)
        FormerPosPoint.X = 0
        FormerPosPoint.Y = 0
        FormerPosRect.Height = DataGrid1.Height
        FormerPosRect.Width = DataGrid1.Width
        FormerPosRect.Location = FormerPosPoint
        ' DragEventArgs gives screen coordinates, so the grid's rectangle is moved to screen space
        ' to get its on-screen origin.
        ThePosRect = DataGrid1.RectangleToScreen(FormerPosRect)
        Dim MyHitTestInfo As DataGrid.HitTestInfo
        ' Subtracting that origin turns the drop point into grid client coordinates. For example,
        ' a grid at screen (200,150) and a drop at (260,190) give HitTest(60,40).
        MyHitTestInfo = ThisGrid.HitTest(e.X - ThePosRect.Left, e.Y - ThePosRect.Top)

        ' The effect set here is the final drop result reported back to the DoDragDrop caller. A
        ' drop on anything other than a cell reports None, but the row check below still decides
        ' whether work is done.
        Select Case MyHitTestInfo.Type
            Case DataGrid.HitTestType.Cell
                e.Effect = DragDropEffects.Move
            Case Else
                e.Effect = DragDropEffects.None
        End Select

        GridFirstRow = CType(MyHitTestInfo.Row, Integer)
        GridFirstColumn = CType(MyHitTestInfo.Column, Integer)
        ' A drop off the rows (empty space, a column header) has no row and is ignored.
        If GridFirstRow < 0 Then Return


        ' Column 0 of the grid row holds the record key. DirectCast needs the cell to contain a
        ' boxed UInteger, or it throws InvalidCastException.
        Dim TheRecordNumber As UInteger = DirectCast(DataGrid1.Item(GridFirstRow, 0), UInteger)

        Dim cmd As New MySqlCommand
        Dim da As New MySqlDataAdapter
        Dim dt As New DataTable

        ' Every query and update below runs only if Outl.ConnectionOpen succeeds; otherwise the
        ' Else branch at the end runs instead.
        If Outl.ConnectionOpen(False) Then
            cmd.Connection = Master()
            ' Each mode reads a different table by its index column, and the key is formatted as a
            ' plain integer with no separators.
            Select Case CalledFromForm
                Case 0
                    cmd.CommandText = "SELECT * FROM customers WHERE cli_index = " & Format(ToInt32(TheRecordNumber), "0")
                Case 1
                    cmd.CommandText = "SELECT * FROM foremen WHERE for_index = " & Format(ToInt32(TheRecordNumber), "0")
                Case 2
                    cmd.CommandText = "SELECT * FROM ciphers WHERE cip_index = " & Format(ToInt32(TheRecordNumber), "0")
                Case 3
                    cmd.CommandText = "SELECT * FROM competitors WHERE com_index = " & Format(ToInt32(TheRecordNumber), "0")
                Case 4, 5
                    cmd.CommandText = "SELECT * FROM databaseusers WHERE us_index = " & Format(ToInt32(TheRecordNumber), "0")
                Case 6
                    cmd.CommandText = "SELECT * FROM costeng WHERE cos_index = " & Format(ToInt32(TheRecordNumber), "0")
            End Select
            da.SelectCommand = cmd
            da.Fill(dt)
            WorkingViewBis = New DataView(dt)
            With WorkingViewBis
                .RowFilter = ""
                .Sort = ""
            End With
            ' Anything other than exactly one matching record beeps and skips straight to closing.
            ' Re stays False, so the grid is not redisplayed.
            If WorkingViewBis.Count <> 1 Then
                Beep()
                GoTo CloseDataBase
            End If
            ' The record's current category and its display number or username are read to build
            ' the confirmation text. If the dropped row is selected, the wording covers all
            ' selected rows instead of the single record.
            Select Case CalledFromForm
                Case 0
                    ' CStr on a DBNull value throws, so these columns must not be null for the
                    ' message to be built.
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cli_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cli_number"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les clients sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " au client " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
                Case 1
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("for_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("for_number"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les intervenants sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " a l'intervenant " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
                Case 2
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cip_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cip_number"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les responsables d'affaires sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " au responsable d'affaires " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
                Case 3
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("com_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("com_number"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les concurrents sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " au concurrent " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
                ' Operator precedence makes this (Not admin And restricted) AndAlso (target branch
                ' is the user's own branch or empty). Such users may not assign their own branch
                ' to any user, and Exit Sub leaves the handler immediately, so RestoreNodePosition
                ' is not called.
                Case 4, 5
                    ' si l'utilisateur n'est pas administrateur il ne peut pas se mettre lui mme dans la mme branche
                    If Not GLB_Administrator And _
                    GLB_CannotWorkInItsBranch AndAlso _
                    (MyTag.Tag = GLB_MyBranch Or MyTag.Tag = "") Then
                        MsgBox("Vous n'êtes pas autorisé à affecter à un utilisateur la branche dans laquelle vous êtes vous même !", 48, "Accès interdit")
                        Exit Sub
                    End If
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("us_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("us_username"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les utilisateurs sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à l'utilisateur " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
                Case 6
                    GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cos_whoownlevel1"))
                    TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cos_number"))
                    If DataGrid1.IsSelected(GridFirstRow) Then
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " à tous les responsables d'études sélectionnés." & vbCrLf & vbCrLf & _
                        "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    Else
                        MyAns = MsgBox("Cette opération va affecter la catégorie " & (CStr(MyTag.Text) & _
                        " au responsable d'études " & TheCustomerNumber & _
                        "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?"), vbQuestion + vbYesNo, "Affectation d'une catégorie ?")
                    End If
            End Select

            ' Only a Yes answer writes anything. Re becomes True, so RestoreNodePosition refreshes
            ' the grid afterwards.
            If MyAns = vbYes Then
                Re = True
                ' A drop on an unselected row updates just that record, even if other rows are
                ' selected. A drop on a selected row updates every selected row.
                If Not DataGrid1.IsSelected(GridFirstRow) Then
                    cmd.Connection = Master()
                    Select Case CalledFromForm
                        ' The new category goes in as the @Tag parameter, while the row key is
                        ' concatenated into the statement text.
                        Case 0
                            cmd.CommandText = "UPDATE customers SET cli_whoownlevel1 = " & _
                                "@Tag WHERE" & " cli_index = " & Format(ToInt32(TheRecordNumber), "0")
                        Case 1
                            cmd.CommandText = "UPDATE foremen SET for_whoownlevel1 = " & _
                                "@Tag WHERE" & " for_index = " & Format(ToInt32(TheRecordNumber), "0")
                        Case 2
                            cmd.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = " & _
                                "@Tag WHERE" & " cip_index = " & Format(ToInt32(TheRecordNumber), "0")
                        Case 3
                            cmd.CommandText = "UPDATE competitors SET com_whoownlevel1 = " & _
                                "@Tag WHERE" & " com_index = " & Format(ToInt32(TheRecordNumber), "0")
                        Case 4, 5
                            cmd.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = " & _
                                "@Tag WHERE" & " us_index = " & Format(ToInt32(TheRecordNumber), "0")
                        Case 6
                            cmd.CommandText = "UPDATE costeng SET cos_whoownlevel1 = " & _
                               "@Tag WHERE" & " cos_index = " & Format(ToInt32(TheRecordNumber), "0")
                    End Select
                    ' The same command object is reused for every statement, so old parameters are
                    ' cleared before @Tag is added again.
                    cmd.Parameters.Clear()
                    ' Appending "" turns a Nothing Tag into an empty string, so the column is set
                    ' to empty text rather than the parameter having no value.
                    cmd.Parameters.AddWithValue("@Tag", CStr(MyTag.Tag) & "")
                    cmd.ExecuteNonQuery()
                Else
                    ' The loop scans row indexes 0 through 100000 and handles each selected one.
                    ' Any exception exits the whole loop, and the empty Catch hides it.
                    Try
                        For I = 0 To 100000
                            If DataGrid1.IsSelected(I) Then
                                ' TheRecordNumber is overwritten with each selected row's key, so
                                ' the dropped row's key no longer applies after this point.
                                TheRecordNumber = DirectCast(DataGrid1.Item(I, 0), UInteger)
                                cmd.Connection = Master()
                                Select Case CalledFromForm
                                    Case 0
                                        cmd.CommandText = "SELECT * FROM customers WHERE cli_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 1
                                        cmd.CommandText = "SELECT * FROM foremen WHERE for_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 2
                                        cmd.CommandText = "SELECT * FROM ciphers WHERE cip_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 3
                                        cmd.CommandText = "SELECT * FROM competitors WHERE com_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 4, 5
                                        cmd.CommandText = "SELECT * FROM databaseusers WHERE us_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 6
                                        cmd.CommandText = "SELECT * FROM costeng WHERE cos_index = " & Format(ToInt32(TheRecordNumber), "0")
                                End Select
                                da.SelectCommand = cmd
                                ' Fill adds rows to the same dt used for the first lookup, and the
                                ' view is rebuilt over it before Count is tested.
                                da.Fill(dt)
                                WorkingViewBis = New DataView(dt)
                                With WorkingViewBis
                                    .RowFilter = ""
                                    .Sort = ""
                                End With

                                ' When no rows are present, the jump to NextDevice skips this
                                ' row's update and moves on to the next index.
                                If WorkingViewBis.Count < 1 Then
                                    GoTo NextDevice
                                End If
                                ' Each case reads the current category and number, then builds the
                                ' UPDATE for that row's key in the mode's table.
                                cmd.Connection = Master()
                                Select Case CalledFromForm
                                    Case 0
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cli_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cli_number"))
                                        cmd.CommandText = "UPDATE customers SET cli_whoownlevel1 = " & _
                                            "@Tag WHERE" & " cli_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 1
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("for_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("for_number"))
                                        cmd.CommandText = "UPDATE foremen SET for_whoownlevel1 = " & _
                                             "@Tag WHERE" & " for_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 2
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cip_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cip_number"))
                                        cmd.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = " & _
                                            "@Tag WHERE" & " cip_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 3
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("com_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("com_number"))
                                        cmd.CommandText = "UPDATE competitors SET com_whoownlevel1 = " & _
                                            "@Tag WHERE" & " com_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 4, 5
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("us_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("us_username"))
                                        cmd.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = " & _
                                            "@Tag WHERE" & " us_index = " & Format(ToInt32(TheRecordNumber), "0")
                                    Case 6
                                        GLB_Concerns = CStr(WorkingViewBis(0).Row.Item("cos_whoownlevel1"))
                                        TheCustomerNumber = CStr(WorkingViewBis(0).Row.Item("cos_number"))
                                        cmd.CommandText = "UPDATE costeng SET cos_whoownlevel1 = " & _
                                            "@Tag WHERE" & " cos_index = " & Format(ToInt32(TheRecordNumber), "0")
                                End Select
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@Tag", CStr(MyTag.Tag) & "")
                                cmd.ExecuteNonQuery()
                            End If
' NextDevice sits at the end of the loop body, so jumping here just advances I.
NextDevice:
                        Next
                    Catch exp As Exception
                    End Try
                End If
            End If
' Reached by normal flow and by the GoTo from the count check, so the connection is closed on both
' paths.
CloseDataBase:
            Outl.ConnectionClose()
        Else
            ' Runs when ConnectionOpen returned False; no query ran and Re is still False.
            Outl.CloseTheConnection()
        End If
        ' Called on every path that reaches here, but it redisplays the grid only when an update
        ' was confirmed.
        RestoreNodePosition(Re)
    End Sub

    ''' <summary>
    ''' Reselects LastDisplayedNode in the tree and, if Redisplay is True, reloads the grid for that
    ''' node's Tag. Mode 5 does nothing.
    ''' </summary>
    Public Sub RestoreNodePosition(ByVal Redisplay As Boolean)
        If CalledFromForm = 5 Then Exit Sub
        Dim NodePath As String
        If LastDisplayedNode IsNot Nothing Then
            ' A node with an empty Tag, or the root node, is only reselected and never reloaded
            ' unless UniqueMode is set. Or evaluates both sides, so Tag is always compared.
            If (LastDisplayedNode.Tag = "" Or LastDisplayedNode Is TreeView1.Nodes(0)) And Not UniqueMode Then
                Redisplay = False
            End If
            TreeView1.SelectedNode = LastDisplayedNode
            ' The trimmed Tag is the path passed to DisplayTheGrid, with False and an empty string
            ' as its other arguments.
            NodePath = Trim(CStr(LastDisplayedNode.Tag))
            If Redisplay Then Call DisplayTheGrid(NodePath, False, "")
        End If
    End Sub

    'Dplacement dans l'arbre
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) _
    Handles TreeView1.ItemDrag
        ' The TreeNode itself is the drag data. Its type name is the format that DragDrop,
        ' DragEnter and DragOver test for. Form 5 drags the TreeView from Timer1 instead.
        If CalledFromForm = 5 Then Exit Sub
        ' The form starts the drag with the TreeNode as its data. Move matches the effect
        ' DragEnter and DragOver give to node drags.
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Sets the entry effect by the data format and records in CurrentyDraggingTree whether a tree
    ''' or grid drag is in progress.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles TreeView1.DragEnter
        If CalledFromForm = 5 Then Exit Sub

        ' Grid data entering the tree gets Copy and node data gets Move, and both set
        ' CurrentyDraggingTree.
        If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
            e.Effect = DragDropEffects.Copy
            CurrentyDraggingTree = True
        ElseIf e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            e.Effect = DragDropEffects.Move
            CurrentyDraggingTree = True
        Else
            ' Any other data is refused. The shared drag-tracking fields are reset to -1 and
            ' Outl.ResetDragBoxesColors is called so no earlier drag state remains.
            e.Effect = DragDropEffects.None
            CurrentyDraggingTree = False
            TheDraggedCustomerRow = -1
            DraggingFromWhichForm = -1
            TheExchangedRecordNumber = -1
            Outl.ResetDragBoxesColors()
        End If
    End Sub

    Private Sub TreeView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles TreeView1.DragOver
        If CalledFromForm = 5 Then Exit Sub
        ' If the data is neither a tree node nor a grid, the handler leaves without changing the
        ' effect that DragEnter set.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) And Not e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
            Exit Sub
        End If
        Dim ThisTreeView As TreeView = CType(sender, TreeView)
        Dim IgnoreFromPoint As Point
        Dim IgnoreToPoint As Point
        IgnoreFromPoint.X = e.X
        IgnoreFromPoint.Y = e.Y
        ' This local shadows the form's TreeView1 field but refers to the same control as sender.
        ' It converts the screen point to tree client coordinates for GetNodeAt.
        Dim TreeView1 As TreeView = CType(sender, TreeView)
        IgnoreToPoint = TreeView1.PointToClient(IgnoreFromPoint)
        Dim targetNode As TreeNode = ThisTreeView.GetNodeAt(IgnoreToPoint)

        ' Select the node at the current location
        If ThisTreeView.SelectedNode IsNot targetNode Then
            ' The effect is recomputed only when the node under the cursor changes; while the
            ' cursor stays on one node, the previous effect stays.
            ThisTreeView.SelectedNode = targetNode

            ' Grid data may be dropped on any node, including empty space where targetNode is
            ' Nothing.
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                e.Effect = DragDropEffects.Copy
            Else
                Dim DraggedNode As TreeNode = _
                  CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' Walks from the target up through its ancestors. If the dragged node is found,
                ' the target is the node itself or one of its descendants, and the drop is
                ' refused. For example, dragging A over its grandchild C checks C, then B, then A,
                ' and gives None.
                While targetNode IsNot Nothing
                    ' If the targetNode is the DraggedNode or one of its descendants Then cancel the drop.
                    If targetNode Is DraggedNode Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    targetNode = targetNode.Parent
                End While
                ' The chain ended without meeting the dragged node, so the target is elsewhere in
                ' the tree, or empty space when targetNode was Nothing, and a move is allowed.
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub


End Class
