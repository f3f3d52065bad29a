' Handles drops onto the form's tree, which holds a hierarchy of categories whose keys are strings
' built from four-digit segments, one segment per level. A dropped grid row assigns the target
' node's key to one record, or to every selected record, in the table chosen by CalledFromForm. A
' dropped tree node is moved under the target. It is then re-keyed in the database together with
' its descendants and with every record filed under those keys. Both paths first check a global
' permission flag for the current list and ask the user to confirm. RetagChildNodes then keeps the
' on-screen tags in step with the new stored keys.
Partial Public Class Customers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CalledFromForm picks the tables: 0 customers, 1 foremen, 2 ciphers, 3 competitors, 4 and 5
    ''' users, 6 cost engineers, each with a matching tree table. The drag payload picks the path: a
    ''' DataGrid payload categorizes records, and a TreeNode payload moves a category. DA, DT and DV
    ''' serve every query below, and MyCommand is reused for every statement, so its parameters are
    ''' cleared before each new set is added.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        'Customer can be : a CUSTOMER - a FOREMAN - a CIPHER - a COMPETITOR - a USER - a USERS GROUP

        Dim DV As DataView
        ' i drives every row loop below; j receives the free child number chosen for a moved
        ' category and stays 0 while no gap is found.
        Dim j, i As Integer
        Dim DA As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        DA = New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim DT As New DataTable
        ' Bracketed because Continue is a keyword; it records whether the user confirmed a
        ' categorization and is handed to RestoreNodePosition at the end of the grid path.
        Dim [Continue] As Boolean
        ' ParentKey holds the moved node's own key before the move, ParentIndexRaw the key of its
        ' new parent (empty at root level), and NewIndex the four-digit segment the node receives
        ' under that parent.
        Dim NewIndex, ParentKey, ParentIndexRaw As String
        Dim NewBranch As String
        ' CurrentValue first holds MsgBox answers, then is reset and reused for the numeric last
        ' segment of child keys; LastValue tracks the previous segment during the gap search.
        Dim LastValue, CurrentValue As Integer

        ' Turned on only in the users branch when the user chooses to move projects; it makes the
        ' re-key loop also update the estimates table.
        Dim ExtendCustomers As Boolean

        'Check if the user has the rights to organize !
        If CalledFromForm = 5 Then Exit Sub
        ' Rights are checked per payload type: moving a tree node needs the organize flag for the
        ' current list, dropping a grid row needs the categorize flag. A missing right shows a
        ' message and ends the drop before any database access.
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Select Case CalledFromForm
                Case 0 '----------------------------------------------------------- Customers
                    If GLB_CanOrgCustomers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des clients !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 3 '----------------------------------------------------------- Competitors
                    If GLB_CanOrgCompetitors Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des concurrents !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 2 '----------------------------------------------------------- Ciphers
                    If GLB_CanOrgCiphers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des responsables d'affaires !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 1 '----------------------------------------------------------- Foremen
                    If GLB_CanOrgForemen Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des intervenants !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 4, 5 '----------------------------------------------------------- Users
                    If GLB_CanOrgUsers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des utilisateurs !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 6 '----------------------------------------------------------- Cost Engineer
                    If GLB_CanOrgCostEng Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à réorganiser l'arborescence des responsables d'études !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
            End Select
        ElseIf e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
            'Check if the user has the rights to categorize !
            Select Case CalledFromForm
                Case 0 '----------------------------------------------------------- Customers
                    If GLB_CanCategorizeCustomers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé affecter des catégories aux clients !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 3 '----------------------------------------------------------- Competitors
                    If GLB_CanCategorizeCompetitors Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux concurrents !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 2 '----------------------------------------------------------- Ciphers
                    If GLB_CanCategorizeCiphers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux responsables d'affaires !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 1 '----------------------------------------------------------- Foremen
                    If GLB_CanCategorizeForemen Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux intervants !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 4, 5 '----------------------------------------------------------- Users
                    If GLB_CanCategorizeUsers Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux utilisateurs !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
                Case 6 '----------------------------------------------------------- Cost Engineer
                    If GLB_CanCategorizeCostEng Then
                    Else
                        MsgBox("Vous n'êtes pas autorisé à affecter des catégories aux responsables d'études !", MsgBoxStyle.Information, "")
                        Exit Sub
                    End If
            End Select
        End If

        'TreeView and foremen
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = False And e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) = False Then
            ' A drop carrying neither a tree node nor a grid payload does nothing; the permission
            ' checks above only ran when one of the two formats was present.
            Exit Sub
        End If

        '----------------------------------------------------------- If the dragged element is a row in the datagrid
        If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) = True And TheDraggedCustomerRow > -1 Then
            ' The record key is read from column 0 of the dragged grid row. It goes through
            ' Convert.ToInt32 before being formatted into SQL, so a value above Int32.MaxValue
            ' raises an OverflowException there.
            Dim CustomerNumber As UInt32 = DataGrid1.Item(TheDraggedCustomerRow, 0)
            ' The category target is the tree's selected node at drop time, and its Tag is the key
            ' written into the record's category column.
            Dim NodeDestination As TreeNode = TreeView1.SelectedNode
            Dim LevelText, ItemText As String

            ' All database work sits inside this test; when ConnectionOpen reports failure, the
            ' Else branch calls CloseTheConnection and no record changes.
            If Outl.ConnectionOpen(False) Then
                MyCommand.Connection = Master()
                ' This first read loads the dragged record alone so its current category and
                ' display text can go into the confirmation message.
                Select Case CalledFromForm
                    Case 0
                        ' Format with pattern 0 gives the plain whole number, for example 42
                        ' becomes the text 42 in the WHERE clause.
                        MyCommand.CommandText = "SELECT * FROM customers WHERE cli_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                    Case 1
                        MyCommand.CommandText = "SELECT * FROM foremen WHERE for_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                    Case 2
                        MyCommand.CommandText = "SELECT * FROM ciphers WHERE cip_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                    Case 3
                        MyCommand.CommandText = "SELECT * FROM competitors WHERE com_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                    Case 4, 5 '----------------------------------------------------------- Users
                        MyCommand.CommandText = "SELECT * FROM databaseusers WHERE us_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                    Case 6 '----------------------------------------------------------- Cost Engineer
                        MyCommand.CommandText = "SELECT * FROM costeng WHERE cos_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                End Select
                DA.SelectCommand = MyCommand
                ' Fill adds the result to DT, the same table the multi-record loop further down
                ' keeps filling.
                DA.Fill(DT)
                DV = New DataView(DT)
                DV.RowFilter = ""
                DV.Sort = ""

                ' Exactly one matching record is required; zero or several rows only beep, leave
                ' [Continue] False and skip every update.
                If DV.Count = 1 Then
                    ' Category and display text come from the prefixed columns of the current
                    ' list; for users the username is shown instead of a number.
                    Select Case CalledFromForm
                        Case 0
                            LevelText = DV.Item(0).Row.Item("cli_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("cli_number")
                            ' If the dragged row is part of the grid selection, the message and
                            ' the later update cover every selected row; otherwise they cover the
                            ' dragged row alone, even when other rows are selected.
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les clients sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " au client " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                        Case 1
                            LevelText = DV.Item(0).Row.Item("for_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("for_number")
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les intervenants sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à l'intervenant " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                        Case 2
                            LevelText = DV.Item(0).Row.Item("cip_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("cip_number")
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les responsables d'affaires sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " au responable d'affaires " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                        Case 3
                            LevelText = DV.Item(0).Row.Item("com_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("com_number")
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les concurrents sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " au concurrent " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                        Case 4, 5 '----------------------------------------------------------- Users
                            LevelText = DV.Item(0).Row.Item("us_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("us_username")
                            ' For users only: a non-administrator whose GLB_CannotWorkInItsBranch
                            ' flag is set may not give a user the branch held in GLB_MyBranch or
                            ' an empty branch, and the drop ends before any confirmation.
                            If (GLB_Administrator = False And GLB_CannotWorkInItsBranch) AndAlso (NodeDestination.Tag = GLB_MyBranch Or NodeDestination.Tag = "") Then
                                MsgBox("Vous n'êtes pas autorisé à affecter à un utilisateur la branche dans laquelle vous êtes vous même !", MsgBoxStyle.Exclamation, "Accès interdit")
                                Exit Sub
                            End If
                            ' The users prompt is reached only after the branch check above has
                            ' passed.
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les utilisateurs sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à l'utilisateur " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                        Case 6 '----------------------------------------------------------- Cost Engineer
                            LevelText = DV.Item(0).Row.Item("cos_whoownlevel1")
                            ItemText = DV.Item(0).Row.Item("cos_number")
                            If DataGrid1.IsSelected(TheDraggedCustomerRow) Then
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " à tous les responsables d'études sélectionnés." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            Else
                                CurrentValue = MsgBox("Cette opération va affecter la catégorie " & NodeDestination.Text & " au responable d'études " & ItemText & "." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Affectation d'une catégorie ?")
                            End If
                    End Select
                    ' Only Yes leads to updates; No leaves [Continue] False, which
                    ' RestoreNodePosition then receives.
                    Select Case CurrentValue
                        Case MsgBoxResult.Yes
                            ' [Continue] becomes True as soon as the user confirms, before any
                            ' UPDATE runs, so it stays True even if a write later fails.
                            [Continue] = True
                            ' The same IsSelected test as in the prompt decides between one record
                            ' and the whole selection, so what gets written matches what the user
                            ' confirmed.
                            If (DataGrid1.IsSelected(TheDraggedCustomerRow) = False) Then
                                MyCommand.Connection = Master()
                                MyCommand.Parameters.Clear()
                                ' Appending an empty string turns a node with no Tag into an empty
                                ' key rather than a null parameter value, so such a drop writes an
                                ' empty category key.
                                MyCommand.Parameters.AddWithValue("@tag", NodeDestination.Tag & "")
                                Select Case CalledFromForm
                                    Case 0
                                        ' The tag travels as a parameter while the record key is
                                        ' formatted into the statement as a whole number.
                                        MyCommand.CommandText = "UPDATE customers SET cli_whoownlevel1 = @tag WHERE cli_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                    Case 1
                                        MyCommand.CommandText = "UPDATE foremen SET for_whoownlevel1 = @tag WHERE for_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                    Case 2
                                        MyCommand.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = @tag WHERE cip_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                    Case 3
                                        MyCommand.CommandText = "UPDATE competitors SET com_whoownlevel1 = @tag WHERE com_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                    Case 4, 5 '----------------------------------------------------------- Users
                                        MyCommand.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = @tag WHERE us_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                    Case 6 '----------------------------------------------------------- Cost Engineer
                                        MyCommand.CommandText = "UPDATE costeng SET cos_whoownlevel1 = @tag WHERE cos_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                End Select
                                ' MyCommand.Connection was set again from Master() just above, as
                                ' it is before every command in this handler.
                                MyCommand.ExecuteNonQuery()

                            Else
                                ' For the whole selection, @tag is set once and reused for every
                                ' UPDATE in the loop; the SELECT statements run through the same
                                ' command but have no placeholder.
                                MyCommand.Parameters.Clear()
                                MyCommand.Parameters.AddWithValue("@tag", NodeDestination.Tag & "")
                                Try
                                    ' Rows are scanned by index up to 100000. Any exception raised
                                    ' at any row ends the whole loop, so later selected rows keep
                                    ' their old category. A database error is reported to the user;
                                    ' any other exception is discarded by the empty Catch.
                                    For i = 0 To 100000
                                        ' Only selected grid rows are processed; each one's key is
                                        ' read from column 0, the same way as the dragged row.
                                        If DataGrid1.IsSelected(i) Then
                                            '----------------------------------------------------------- Read the database
                                            CustomerNumber = DataGrid1.Item(i, 0)
                                            MyCommand.Connection = Master()
                                            Select Case CalledFromForm
                                                Case 0
                                                    MyCommand.CommandText = "SELECT * FROM customers WHERE cli_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                Case 1
                                                    MyCommand.CommandText = "SELECT * FROM foremen WHERE for_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                Case 2
                                                    MyCommand.CommandText = "SELECT * FROM ciphers WHERE cip_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                Case 3
                                                    MyCommand.CommandText = "SELECT * FROM competitors WHERE com_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                Case 4, 5 '----------------------------------------------------------- Users
                                                    MyCommand.CommandText = "SELECT * FROM databaseusers WHERE us_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                Case 6 '----------------------------------------------------------- Cost Engineer
                                                    MyCommand.CommandText = "SELECT * FROM costeng WHERE cos_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                            End Select
                                            DA.SelectCommand = MyCommand
                                            ' Fill adds the rows for CustomerNumber to DT, while
                                            ' the UPDATE below is keyed by CustomerNumber itself,
                                            ' not by the row read from the view.
                                            DA.Fill(DT)
                                            DV = New DataView(DT)
                                            DV.RowFilter = ""
                                            DV.Sort = ""

                                            ' The UPDATE runs only when DT holds at least one row
                                            ' after this read.
                                            If DV.Count >= 1 Then
                                                '----------------------------------------------------------- Assign the new category if some thing has to be written
                                                MyCommand.Connection = Master()
                                                Select Case CalledFromForm
                                                    Case 0
                                                        LevelText = DV.Item(0).Row.Item("cli_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("cli_number")
                                                        ' The category column is set to the target node's
                                                        ' key through the @tag parameter added before the
                                                        ' loop.
                                                        MyCommand.CommandText = "UPDATE customers SET cli_whoownlevel1 = @tag WHERE cli_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                    Case 1
                                                        LevelText = DV.Item(0).Row.Item("for_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("for_number")
                                                        MyCommand.CommandText = "UPDATE foremen SET for_whoownlevel1 = @tag WHERE for_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                    Case 2
                                                        LevelText = DV.Item(0).Row.Item("cip_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("cip_number")
                                                        MyCommand.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = @tag WHERE cip_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                    Case 3
                                                        LevelText = DV.Item(0).Row.Item("com_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("com_number")
                                                        MyCommand.CommandText = "UPDATE competitors SET com_whoownlevel1 = @tag WHERE com_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                    Case 4, 5 '----------------------------------------------------------- Users
                                                        LevelText = DV.Item(0).Row.Item("us_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("us_username")
                                                        MyCommand.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = @tag WHERE us_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                    Case 6 '----------------------------------------------------------- Cost Engineer
                                                        LevelText = DV.Item(0).Row.Item("cos_whoownlevel1")
                                                        ItemText = DV.Item(0).Row.Item("cos_number")
                                                        MyCommand.CommandText = "UPDATE costeng SET cos_whoownlevel1 = @tag WHERE cos_index = " & Format(Convert.ToInt32(CustomerNumber), "0")
                                                End Select
                                                ' Each selected record is written by its own
                                                ' statement with no transaction around the loop, so
                                                ' rows already updated stay updated if a later row
                                                ' fails.
                                                MyCommand.ExecuteNonQuery()
                                            End If
                                        End If
                                    Next

                                Catch ex As MySql.Data.MySqlClient.MySqlException
                                    ' The MySQL error text is shown as it is, after the loop has
                                    ' already stopped.
                                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "")
                                Catch ex As Exception
                                End Try
                            End If
                    End Select
                Else
                    ' Beep is the only feedback when the record read does not return exactly one
                    ' row.
                    Beep()
                End If

                'Close the connection
                Outl.ConnectionClose()

            Else
                ' Without an open connection RestoreNodePosition is still called below, with
                ' [Continue] left False.
                Outl.CloseTheConnection()
            End If
            '----------------------------------------------------------- After the new insertion, restore the node where the user was.
            RestoreNodePosition([Continue])
            ' The grid path returns here so the tree-move code below never runs for a row drop.
            Exit Sub
        End If

        Dim TargetNode As TreeNode
        Dim TheTree As TreeView
        Dim Node As TreeNode
        ' sender is the TreeView that raised the drop; its SelectedNode is the target and its
        ' Nodes collection receives root-level drops.
        TheTree = sender

        'Detect the dragged node is a node Code (Ciphers...)
        Node = e.Data.GetData("System.Windows.Forms.TreeNode")
        ' A blank or whitespace-only Tag gives no key to re-index, so such a node is refused with
        ' a beep.
        If Trim(Node.Tag) = "" Then Beep() : Exit Sub

        'You cant drag a cipher to a customer !
        TargetNode = TheTree.SelectedNode
        ' A target whose Tag equals the dragged node's key is refused; when no node is selected
        ' the drop goes to the root and this test is skipped.
        If TargetNode IsNot Nothing AndAlso TargetNode.Tag = Node.Tag Then Beep() : Exit Sub
        ' A node cannot be moved under one of its own descendants.
        Dim Ancestor As TreeNode = TargetNode
        ' The walk starts at the target itself, so dropping a node onto itself is refused as well;
        ' a root drop has no target and skips the loop entirely.
        Do While Ancestor IsNot Nothing
            If Ancestor Is Node Then Beep() : Exit Sub
            Ancestor = Ancestor.Parent
        Loop
        Dim TargetText As String = ""
        ' For a root-level drop TargetText stays empty, so the confirmation names no destination.
        If TargetNode IsNot Nothing Then TargetText = TargetNode.Text

        ' Reset here so that only the users branch below can turn it on.
        ExtendCustomers = False
        '----------------------------------------------------------- Branch rights management
        If CalledFromForm = 4 Or CalledFromForm = 5 Then

            '----------------------------------------------------------- Display a confirmation message before to move then dragged node
            CurrentValue = MsgBox("Cette opération va déplacer le groupe d'utilisateurs " & Node.Text & " vers " & TargetText & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Déplacement d'un groupe d'utilisateurs ?")

            ' Any answer other than Yes cancels before the tree or the database is touched.
            Select Case CurrentValue
                Case MsgBoxResult.Yes
                Case Else
                    Exit Sub
            End Select

            '----------------------------------------------------------- Ask if the projects assigned to the group have to be moved with it
            CurrentValue = MsgBox("Souhaitez vous que le déplacement de la catégorie entraîne le déplacement des projets qui lui appartiennent ?" & vbCrLf & vbCrLf & _
            "Dans l'affirmative, le projets resteront accessibles au groupe d'utilisateur malgré sa nouvelle position. " & _
            "Si vous répondez non, les projets resteront accessibles par l'ancienne hiérarchie du groupe d'utilisateurs déplacé." & vbCrLf & vbCrLf & _
            "Voulez vous déplacer les projets avec le groupe d'utilisateurs ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Que faire des projets liés au groupe déplacé ?")
            ' The second question has three outcomes: Yes moves the group's estimates too, No
            ' leaves them under the old key, and Cancel, the default button, abandons the whole
            ' move.
            Select Case CurrentValue
                Case MsgBoxResult.Yes
                    ExtendCustomers = True

                Case MsgBoxResult.No
                    ExtendCustomers = False

                Case Else
                    Exit Sub
            End Select

        Else
            '----------------------------------------------------------- Display a confirmation message before to move then dragged node
            CurrentValue = MsgBox("Cette opération va déplacer la catégorie " & Node.Text & " vers " & TargetText & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Déplacement d'une catégorie ?")
            ' Other lists get a single confirmation and never touch estimates.
            Select Case CurrentValue
                Case MsgBoxResult.Yes
                Case Else
                    Exit Sub
            End Select
        End If

        '----------------------------------------------------------- Remove the dragged node from it's original position
        Node.Remove()

        '----------------------------------------------------------- When he is added to the tree
        If TargetNode Is Nothing Then
            ' Node.Remove just above detached the node with its subtree; it is re-attached at the
            ' root when no target was selected.
            TheTree.Nodes.Add(Node)
        Else
            ' Otherwise the node and its whole subtree become a child of the target.
            TargetNode.Nodes.Add(Node)
        End If

        ' The tree is changed before the database is opened, so when ConnectionOpen fails below
        ' the node shows in its new place while the stored keys stay as they were.
        Node.EnsureVisible()
        TheTree.SelectedNode = Node
        '----------------------------------------------------------- Move the dragged node in the database
        'Identify the new parent
        Dim ParentNode As TreeNode
        ParentNode = Node.Parent
        ' ParentKey takes the moved node's key before the move; every stored key starting with it
        ' is rewritten further down.
        ParentKey = Node.Tag
        ' A new parent whose Tag is shorter than four characters, such as an empty one, is treated
        ' like the root, so the node receives a top-level key.
        If ParentNode IsNot Nothing AndAlso Len(ParentNode.Tag) >= 4 Then
            ParentIndexRaw = ParentNode.Tag
        Else
            ParentIndexRaw = ""
        End If

        ' Gap search start: LastValue 0 means the first expected segment is 0001, and j 0 means no
        ' gap has been found yet.
        LastValue = 0
        j = 0
        CurrentValue = 0
        If Outl.ConnectionOpen(False) Then
            MyCommand.Connection = Master()
            MyCommand.Parameters.Clear()
            ' The prefix selects the new parent and all its descendants; at root level the
            ' statement without a WHERE clause reads the whole tree table instead.
            MyCommand.Parameters.AddWithValue("@prefix", Trim(ParentIndexRaw) & "%")
            Select Case CalledFromForm
                Case 0
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM customerstree WHERE treecli_index LIKE @prefix ORDER BY treecli_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM customerstree ORDER BY treecli_index"
                    End If
                Case 1
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM forementree WHERE treefor_index LIKE @prefix ORDER BY treefor_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM forementree ORDER BY treefor_index"
                    End If
                Case 2
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM cipherstree WHERE treecip_index LIKE @prefix ORDER BY treecip_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM cipherstree ORDER BY treecip_index"
                    End If
                Case 3
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM competitorstree WHERE treecom_index LIKE @prefix ORDER BY treecom_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM competitorstree ORDER BY treecom_index"
                    End If
                Case 4, 5 '----------------------------------------------------------- Users
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM userstree WHERE treeus_index LIKE @prefix ORDER BY treeus_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM userstree ORDER BY treeus_index"
                    End If
                Case 6 '----------------------------------------------------------- Cost Engineer
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM costengtree WHERE treecos_index LIKE @prefix ORDER BY treecos_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM costengtree ORDER BY treecos_index"
                    End If
            End Select
            DA.SelectCommand = MyCommand
            ' DT is still empty here because the grid path returned earlier, so the view holds
            ' exactly this query's rows, ordered by key.
            DA.Fill(DT)
            DV = New DataView(DT)
            DV.RowFilter = ""
            DV.Sort = ""
            Dim OldKey, NodeKey, SubKey As String

            ' Find the next index to provide
            Select Case CalledFromForm
                Case 0
                    ' Only direct children count: a key exactly one segment longer than the parent
                    ' is a child, and its last four characters are its number.
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treecli_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            ' CInt expects those four characters to be digits; a non-numeric
                            ' segment raises an exception out of this handler.
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treecli_index"), 4))
                            ' A number that skips past LastValue + 1 marks a gap and sets j to the
                            ' first missing value. With children ending 0001, 0002, 0004: at 0004
                            ' LastValue is 2 and 4 > 3, so j = 3. Every gap overwrites j, so with
                            ' 0002 and 0005 j becomes 1 and then 3, ending at 3.
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next
                Case 1
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treefor_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treefor_index"), 4))
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next
                Case 2
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treecip_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treecip_index"), 4))
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next
                Case 3
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treecom_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treecom_index"), 4))
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next
                Case 4, 5 '----------------------------------------------------------- Users
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treeus_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treeus_index"), 4))
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next
                Case 6 '----------------------------------------------------------- Cost Engineer
                    For i = 0 To DV.Count - 1
                        If Len(DV.Item(i).Row.Item("treecos_index")) = Len(Trim(ParentIndexRaw)) + 4 Then
                            CurrentValue = CInt(Microsoft.VisualBasic.Right(DV.Item(i).Row.Item("treecos_index"), 4))
                            If CurrentValue > (LastValue + 1) Then
                                j = LastValue + 1
                            End If
                            LastValue = CurrentValue
                        End If
                    Next

            End Select

            ' With no gap, take one past the last child number seen, the highest since keys are
            ' ordered. Children 0001 and 0002 give j = 3; with no children CurrentValue is still
            ' 0, so j = 1.
            If j = 0 Then j = CurrentValue + 1
            ' Format pads to four digits, so 3 becomes 0003; a j of 10000 would give five
            ' characters, longer than the segment the length test above expects.
            NewIndex = Format(j, "0000")

            '----------------------------------------------------------- Read every row of the TreeView table connected to the parent index
            'Cut the link between the old parent and the dragged node
            MyCommand.Connection = Master()
            MyCommand.Parameters.Clear()
            ' This second read uses the moved node's old key as prefix, so the filtered query
            ' returns that node and its whole subtree. The choice of statement still depends on
            ' ParentIndexRaw, so a move to the root reads the entire tree table and relies on the
            ' prefix test in the loop.
            MyCommand.Parameters.AddWithValue("@prefix", ParentKey & "%")
            Select Case CalledFromForm
                Case 0
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM customerstree WHERE treecli_index LIKE @prefix ORDER BY treecli_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM customerstree ORDER BY treecli_index"
                    End If
                Case 1
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM forementree WHERE treefor_index LIKE @prefix ORDER BY treefor_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM forementree ORDER BY treefor_index"
                    End If
                Case 2
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM cipherstree WHERE treecip_index LIKE @prefix ORDER BY treecip_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM cipherstree ORDER BY treecip_index"
                    End If
                Case 3
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM competitorstree WHERE treecom_index LIKE @prefix ORDER BY treecom_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM competitorstree ORDER BY treecom_index"
                    End If
                Case 4, 5 '----------------------------------------------------------- Users
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM userstree WHERE treeus_index LIKE @prefix ORDER BY treeus_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM userstree ORDER BY treeus_index"
                    End If
                Case 6 '----------------------------------------------------------- Cost Engineer
                    If Trim(ParentIndexRaw) <> "" Then
                        MyCommand.CommandText = "SELECT * FROM costengtree WHERE treecos_index LIKE @prefix ORDER BY treecos_index"
                    Else
                        MyCommand.CommandText = "SELECT * FROM costengtree ORDER BY treecos_index"
                    End If

            End Select
            DA.SelectCommand = MyCommand
            ' Fill adds these rows to the ones loaded by the gap search, and the loop below walks
            ' every row of DT.
            DA.Fill(DT)
            DV = New DataView(DT)
            DV.RowFilter = ""
            DV.Sort = ""

            'Secondly add the connection to the new parent
            MyCommand.Connection = Master()
            Select Case CalledFromForm
                Case 0
                    ' The prefix test keeps only the old key and keys below it, which also sets
                    ' aside rows of the new parent's subtree loaded by the earlier read.
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treecli_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treecli_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                ' SubKey is everything after the old key, the path from the moved
                                ' node down to this descendant.
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                ' Example: old key 00010002 moved under 0003 with NewIndex 0005;
                                ' descendant 000100020007 gives SubKey 0007 and becomes
                                ' 000300050007.
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                ' The moved node's own row has no SubKey, so with the example
                                ' above 00010002 becomes 00030005.
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            ' Only the in-memory row changes here; the stored row is changed by
                            ' the UPDATE that follows, matched on the old key.
                            DV.Item(i).Row.Item("treecli_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            ' The tree row and then every record filed under the old key switch to
                            ' the new key, one descendant at a time, with no transaction around
                            ' the loop.
                            MyCommand.CommandText = "UPDATE customerstree SET treecli_index = @newkey WHERE treecli_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE customers SET cli_whoownlevel1 = @newkey WHERE cli_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                        End If
                    Next
                ' Same re-key steps as the customers case, applied to the foremen tree table and
                ' the foremen records.
                Case 1
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treefor_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treefor_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            DV.Item(i).Row.Item("treefor_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            MyCommand.CommandText = "UPDATE forementree SET treefor_index = @newkey WHERE treefor_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE foremen SET for_whoownlevel1 = @newkey WHERE for_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                        End If
                    Next
                ' Same re-key steps, applied to the ciphers tree table and the ciphers records.
                Case 2
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treecip_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treecip_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            DV.Item(i).Row.Item("treecip_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            MyCommand.CommandText = "UPDATE cipherstree SET treecip_index = @newkey WHERE treecip_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = @newkey WHERE cip_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                        End If
                    Next
                ' Same re-key steps, applied to the competitors tree table and the competitors
                ' records.
                Case 3
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treecom_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treecom_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            DV.Item(i).Row.Item("treecom_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            MyCommand.CommandText = "UPDATE competitorstree SET treecom_index = @newkey WHERE treecom_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE competitors SET com_whoownlevel1 = @newkey WHERE com_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                        End If
                    Next
                ' Users get the same re-key steps, plus the estimates update when chosen and a
                ' filter reload after the loop.
                Case 4, 5 '----------------------------------------------------------- Users
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treeus_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treeus_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            DV.Item(i).Row.Item("treeus_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            MyCommand.CommandText = "UPDATE userstree SET treeus_index = @newkey WHERE treeus_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = @newkey WHERE us_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            '----------------------------------------------------------- Move the estimate
                            If ExtendCustomers Then
                                ' Runs only when the second question was answered Yes; on No the
                                ' estimates keep the old key.
                                MyCommand.CommandText = "UPDATE estimates SET quo_whoownlevel1 = @newkey WHERE quo_whoownlevel1 = @oldkey"
                                MyCommand.ExecuteNonQuery()
                            End If
                        End If
                    Next
                    '----------------------------------------------------------- Reload the outlook current filter
                    Outl.SetDefaultValuesInFilter()
                    ' After all user rows are re-keyed, the filter is reset to its default values
                    ' and applied again; only the users case does this.
                    Outl.ApplyFilter()

                ' Same re-key steps, applied to the cost engineer tree table and records.
                Case 6 '----------------------------------------------------------- Cost Engineer
                    For i = 0 To DV.Count - 1
                        NewBranch = DV.Item(i).Row.Item("treecos_index")
                        If Microsoft.VisualBasic.Left(NewBranch, Len(ParentKey)) = ParentKey Then
                            OldKey = DV.Item(i).Row.Item("treecos_index")
                            If Len(OldKey) > Len(ParentKey) Then
                                SubKey = Trim(Mid(OldKey, Len(ParentKey) + 1, 255))
                                NodeKey = Trim(ParentIndexRaw) & NewIndex & SubKey
                            Else
                                NodeKey = Trim(ParentIndexRaw) & NewIndex
                            End If
                            DV.Item(i).Row.Item("treecos_index") = NodeKey
                            MyCommand.Parameters.Clear()
                            MyCommand.Parameters.AddWithValue("@newkey", NodeKey)
                            MyCommand.Parameters.AddWithValue("@oldkey", OldKey)
                            MyCommand.CommandText = "UPDATE costengtree SET treecos_index = @newkey WHERE treecos_index = @oldkey"
                            MyCommand.ExecuteNonQuery()
                            MyCommand.CommandText = "UPDATE costeng SET cos_whoownlevel1 = @newkey WHERE cos_whoownlevel1 = @oldkey"
                            MyCommand.ExecuteNonQuery()
                        End If
                    Next

            End Select

            ' The moved node and its descendants take their new keys, so a later drag of any of
            ' them starts from the key now stored in the database.
            Node.Tag = Trim(ParentIndexRaw) & NewIndex
            ' Descendant nodes get the same prefix swap that was applied to the stored keys, so
            ' the tree tags and the database keys agree.
            RetagChildNodes(Node, ParentKey, Trim(ParentIndexRaw) & NewIndex)

            Outl.ConnectionClose()
        Else
            ' Without a connection Node.Tag and the child tags are left unchanged, still holding
            ' the old keys.
            Outl.CloseTheConnection()
        End If

    End Sub

    ''' <summary>
    ''' Recursive walk over every descendant of Parent: a tag that starts with OldPrefix has that
    ''' prefix replaced by NewPrefix, and the rest of the tag is kept.
    ''' </summary>
    Private Sub RetagChildNodes(ByVal Parent As TreeNode, ByVal OldPrefix As String, ByVal NewPrefix As String)
        Dim Child As TreeNode
        For Each Child In Parent.Nodes
            ' Appending an empty string lets a child with no Tag pass through the comparison; such
            ' a child keeps its tag.
            If Microsoft.VisualBasic.Left(Child.Tag & "", Len(OldPrefix)) = OldPrefix Then
                ' Example: OldPrefix 00010002, NewPrefix 00030005, tag 000100020007 becomes
                ' 000300050007.
                Child.Tag = NewPrefix & Mid(Child.Tag, Len(OldPrefix) + 1)
            End If
            ' The recursion continues below a child even when its own tag did not match, so deeper
            ' nodes are still checked.
            RetagChildNodes(Child, OldPrefix, NewPrefix)
        Next
    End Sub

End Class
