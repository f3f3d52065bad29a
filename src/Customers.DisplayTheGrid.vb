Option Strict Off
Option Explicit On 
Imports System.Data.Common
Imports MySql.Data.MySqlClient


Partial Public Class Customers
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid query from the base text in SQLQuery, binds its parameters, and shows the
    ''' result in DataGrid1 through a new DataView; it can also rebuild the tree. PassedFilter is
    ''' matched against the caller's whoownlevel1 column, usually as a prefix. filterToUse is a
    ''' contains-search on the current sort column. FillTree switches to rows owned by 'NOTHING' and
    ''' then calls PopulateTreeView.
    ''' </summary>
    Private Sub DisplayTheGrid(ByVal PassedFilter As String, ByVal FillTree As Boolean, ByVal filterToUse As String)

        Dim MyFilter As String = ""
        Dim TheAndOnlyPart As String = ""

        ' Applies only to CalledFromForm 4. A non-administrator flagged as unable to work in their
        ' own branch loses the new, edit and delete buttons and menu items while viewing their own
        ' branch or no branch. Any other branch, or UniqueMode, turns them back on. For every
        ' other case the enabled state is left as it was.
        If CalledFromForm = 4 Then
            If GLB_CannotWorkInItsBranch = True And GLB_Administrator = False Then
                If UniqueMode = False Then
                    If PassedFilter = GLB_MyBranch Or PassedFilter = "" Then
                        ButtonItem1.Enabled = False
                        ButtonItem2.Enabled = False
                        ButtonItem3.Enabled = False
                        NMnuNew.Enabled = False
                        NMnuEdit.Enabled = False
                        NMnuDelete.Enabled = False
                    Else
                        ButtonItem1.Enabled = True
                        ButtonItem2.Enabled = True
                        ButtonItem3.Enabled = True
                        NMnuNew.Enabled = True
                        NMnuEdit.Enabled = True
                        NMnuDelete.Enabled = True
                    End If
                Else
                    ButtonItem1.Enabled = True
                    ButtonItem2.Enabled = True
                    ButtonItem3.Enabled = True
                    NMnuNew.Enabled = True
                    NMnuEdit.Enabled = True
                    NMnuDelete.Enabled = True
                End If
            End If
        End If

        ' Mode 5 never searches. It only rebuilds the tree further down and returns before any
        ' grid query.
        If CalledFromForm = 5 Then
            filterToUse = ""
        End If

        Try
            ' A default sort column is chosen per caller only when none is set, because the search
            ' below takes its column name from DataV.Sort. Mode 5 gets no default. Any exception
            ' raised here is swallowed and the sort stays as it was.
            If Trim(DataV.Sort) = "" Then
                Select Case CalledFromForm
                    Case 0
                        DataV.Sort = "[cli_number]"
                    Case 1
                        DataV.Sort = "[for_number]"
                    Case 2
                        DataV.Sort = "[cip_number]"
                    Case 3
                        DataV.Sort = "[com_number]"
                    Case 4
                        DataV.Sort = "[us_username]"
                    Case 6
                        DataV.Sort = "[cos_number]"
                End Select
            End If
        Catch ex As Exception

        End Try

        ' An empty search clears the search box. A search with no sort column is dropped, since
        ' there is no column to search in.
        If filterToUse = "" Then
            TextBox1.Text = ""
        Else
            If Trim(DataV.Sort) = "" Then
                filterToUse = ""
            Else
                Dim ColumnToSearch As String = Trim(DataV.Sort)
                ' Extracts the bare column name from the sort expression. "[cli_number] DESC"
                ' becomes "cli_number] DESC" after Mid, then "cli_number" after cutting just
                ' before "]". This expects the sort to begin with a bracketed name.
                ColumnToSearch = Trim(Mid(ColumnToSearch, 2, 100))
                ColumnToSearch = Strings.Left(ColumnToSearch, InStr(ColumnToSearch, "]") - 1)
                MyFilter = ColumnToSearch & " LIKE ?SearchText"
                ' TheAndOnlyPart keeps the search clause behind a leading AND so the mode 4 branch
                ' queries can append it. MyFilter may still get the owner condition put in front
                ' of it below.
                TheAndOnlyPart = " AND " & MyFilter
            End If
        End If

        ' MyFilter is written to follow a whoownlevel1 column name. UniqueMode in mode 4 matches
        ' the branch exactly; every other case matches it as a prefix. Example: PassedFilter "A1"
        ' with a search on cli_number gives " LIKE ?FilterPrefix AND cli_number LIKE ?SearchText",
        ' bound as "A1%" and "%text%".
        If PassedFilter <> "" Then
            If MyFilter <> "" Then
                If UniqueMode = False Or CalledFromForm <> 4 Then
                    MyFilter = " LIKE ?FilterPrefix AND " & MyFilter
                Else
                    MyFilter = " LIKE ?FilterExact AND " & MyFilter
                End If
            Else
                If UniqueMode = False Or CalledFromForm <> 4 Then
                    MyFilter = " LIKE ?FilterPrefix"
                Else
                    MyFilter = " LIKE ?FilterExact"
                End If
            End If
        End If

        Dim TheSQLQuery As String

        ' Any pending drag is forgotten because the grid rows are about to be replaced.
        TheDraggedCustomerRow = -1 : DraggingFromWhichForm = -1
        Outl.ResetDragBoxesColors()

        If Outl.ConnectionOpen(True) = True Then

            ' Mode 5 has no grid. The connection is closed and the cursor restored here because
            ' Exit Sub skips the close at the end.
            If CalledFromForm = 5 Then
                If FillTree = True Then PopulateTreeView(True)
                Outl.ConnectionClose() : Me.Cursor = Cursors.Default : Exit Sub
            End If

            ' In mode 4 an empty branch filter means the user's own branch. This sends such calls
            ' into the branch-specific queries of Case 4 below.
            If CalledFromForm = 4 And PassedFilter = "" Then PassedFilter = GLB_MyBranch

            ' For a tree refresh, the grid is loaded only with rows whose owner is the literal
            ' 'NOTHING'. The search and branch filters are ignored.
            If FillTree = True Then
                Select Case CalledFromForm
                    Case 0
                        TheSQLQuery = SQLQuery & " WHERE cli_whoownlevel1 = 'NOTHING'"
                    Case 1
                        TheSQLQuery = SQLQuery & " WHERE for_whoownlevel1 = 'NOTHING'"
                    Case 2
                        TheSQLQuery = SQLQuery & " WHERE cip_whoownlevel1 = 'NOTHING'"
                    Case 3
                        TheSQLQuery = SQLQuery & " WHERE com_whoownlevel1 = 'NOTHING'"
                    Case 4
                        TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 = 'NOTHING'"
                    Case 6
                        TheSQLQuery = SQLQuery & " WHERE cos_whoownlevel1 = 'NOTHING'"
                End Select
            Else
                If PassedFilter <> "" Or MyFilter <> "" Then
                    Select Case CalledFromForm
                        Case 0
                            ' With a branch filter the clause becomes "WHERE cli_whoownlevel1 LIKE
                            ' ?FilterPrefix ...". With only a search it becomes "WHERE cli_number
                            ' LIKE ?SearchText". Cases 1, 2, 3 and 6 follow the same pattern on
                            ' their own column prefix.
                            If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE cli_whoownlevel1 " & MyFilter _
                               Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                        Case 1
                            If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE for_whoownlevel1 " & MyFilter _
                               Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                        Case 2
                            If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE cip_whoownlevel1 " & MyFilter _
                               Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                        Case 3
                            If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE com_whoownlevel1 " & MyFilter _
                               Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                        Case 4
                            ' Own-branch user lists build their clause from TheAndOnlyPart instead
                            ' of MyFilter. The non-administrator variants that list users also
                            ' drop the logged-in user's row through us_login <> ?LoginName.
                            If PassedFilter = GLB_MyBranch Then
                                If UniqueMode = True Then
                                    If GLB_Administrator = False Then
                                        If GLB_CannotWorkInItsBranch = True Then
                                            ' In unique mode, a non-administrator barred from
                                            ' their own branch gets only rows owned by 'NOTHING'.
                                            TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 = 'NOTHING'"
                                        Else
                                            If PassedFilter <> "" Then
                                                ' PassedFilter equals GLB_MyBranch here, so the
                                                ' prefix test and the exact test both match the
                                                ' branch itself. The result is the branch's own
                                                ' users minus the logged-in one.
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE ?FilterPrefix AND us_whoownlevel1 = " & _
                                                      "?MyBranchExact AND us_login <> ?LoginName " & TheAndOnlyPart
                                            Else
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 = " & _
                                                "?MyBranchExact AND us_login <> ?LoginName " & TheAndOnlyPart
                                            End If
                                        End If
                                    Else
                                        If PassedFilter <> "" Then
                                            TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE " & _
                                            "?FilterPrefix AND us_whoownlevel1 = ?MyBranchExact" & TheAndOnlyPart
                                        Else
                                            TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 = " & _
                                            "?MyBranchExact" & TheAndOnlyPart
                                        End If
                                    End If
                                Else
                                    If GLB_Administrator = False Then
                                        If GLB_CannotWorkInItsBranch = True Then
                                            If PassedFilter <> "" Then
                                                ' Barred users see their branch's sub-branches but
                                                ' not the branch itself. For branch "B1", owner
                                                ' "B1x" passes LIKE "B1%", while owner "B1" fails
                                                ' the <> test.
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE " & _
                                                "?FilterPrefix AND us_whoownlevel1 LIKE " & _
                                                "?MyBranchPrefix AND us_whoownlevel1 <> ?MyBranchExact" & _
                                                "  AND us_login <> ?LoginName " & TheAndOnlyPart
                                            Else
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE " & _
                                                "?MyBranchPrefix AND us_whoownlevel1 <> ?MyBranchExact" & _
                                                "  AND us_login <> ?LoginName " & TheAndOnlyPart
                                            End If
                                        Else
                                            If PassedFilter <> "" Then
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE ?FilterPrefix" & _
                                                " AND us_whoownlevel1 LIKE ?MyBranchPrefix" & _
                                                " AND us_login <> ?LoginName " & TheAndOnlyPart ' This is a combination of a child in My branch

                                            Else
                                                TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE " & _
                                                "?MyBranchPrefix AND us_login <> ?LoginName " & TheAndOnlyPart ' Any child in My branch
                                            End If
                                        End If
                                    Else
                                        ' Administrators outside unique mode get the whole branch
                                        ' subtree, their own row included.
                                        If PassedFilter <> "" Then
                                            TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE ?FilterPrefix" & TheAndOnlyPart
                                        Else
                                            TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 LIKE ?MyBranchPrefix" & TheAndOnlyPart
                                        End If
                                    End If
                                End If
                            Else
                                ' Any other branch in mode 4 uses the generic MyFilter clause,
                                ' where UniqueMode has already chosen the exact match.
                                If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 " & MyFilter _
                                    Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                            End If
                        Case 6
                            If PassedFilter <> "" Then TheSQLQuery = SQLQuery & " WHERE cos_whoownlevel1 " & MyFilter _
                               Else TheSQLQuery = SQLQuery & " WHERE " & MyFilter
                    End Select

                Else
                    ' With no filter of any kind, unique-mode user lists ask for rows with an
                    ' empty owner. Every other case gets the unfiltered base query.
                    If CalledFromForm = 4 And UniqueMode = True Then
                        TheSQLQuery = SQLQuery & " WHERE us_whoownlevel1 = ''"
                    Else
                        TheSQLQuery = SQLQuery
                    End If
                End If
            End If

            Dim mySQLCmd As New MySqlCommand
            Dim MyMDA As New MySqlDataAdapter
            Dim myDataSet As New DataTable
            Dim retstr As String
            mySQLCmd.Connection = Slave()
            mySQLCmd.CommandText = TheSQLQuery
            ' ?SearchText appears in the SQL only when TheAndOnlyPart is set, so it is bound only
            ' then, wrapped in % for a contains-match. The other placeholders are bound every
            ' time, so whichever query variant was built finds its values.
            If TheAndOnlyPart <> "" Then
                mySQLCmd.Parameters.Add(New MySqlParameter("?SearchText", "%" & filterToUse & "%"))
            End If
            mySQLCmd.Parameters.Add(New MySqlParameter("?FilterExact", PassedFilter))
            mySQLCmd.Parameters.Add(New MySqlParameter("?FilterPrefix", PassedFilter & "%"))
            mySQLCmd.Parameters.Add(New MySqlParameter("?MyBranchExact", GLB_MyBranch))
            mySQLCmd.Parameters.Add(New MySqlParameter("?MyBranchPrefix", GLB_MyBranch & "%"))
            mySQLCmd.Parameters.Add(New MySqlParameter("?LoginName", GLB_LOGIN))
            MyMDA.SelectCommand = mySQLCmd
            Try

                MyMDA.Fill(myDataSet)

                ' On a normal reload the old sort is carried over to the new view. With FillTree,
                ' retstr is never assigned, so the new view is left unsorted.
                If FillTree = False Then
                    retstr = DataV.Sort
                End If

                DataV = New DataView(myDataSet)
                DataV.RowFilter = ""
                DataV.Sort = retstr
                ' Replacing DataV rebinds the grid to the new table. The row filter is cleared
                ' because the filtering was already done in SQL.
                DataGrid1.DataSource = DataV
                DataGrid1.ColumnHeadersVisible = True
                DataGrid1.ReadOnly = True
                Me.Cursor = Cursors.Default
                DataGrid1.Visible = True
                If FillTree = True Then PopulateTreeView(True)
            Catch ex2 As Exception
                ' A failed fill only shows the error. The grid keeps its previous source, and the
                ' connection is still closed below.
                MsgBox("Impossible d'afficher correctement la liste !" & vbCrLf & vbCrLf & ex2.Message, MsgBoxStyle.Critical)
            End Try

            Outl.ConnectionClose()
        Else
            Outl.CloseTheConnection()
        End If

    End Sub

   
    ''' <summary>
    ''' Saves a renamed tree node to the tree table of the current caller, keyed by the selected
    ''' node's Tag. A cancelled edit (Label is Nothing) just switches label editing off. An empty
    ''' label, or one containing @ . , !, is rejected and editing restarts on the same node.
    ''' </summary>
    Private Sub TreeView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeView1.AfterLabelEdit
        If e.Label Is Nothing = False Then
            If e.Label.Length > 0 Then
                If e.Label.IndexOfAny(New Char() {"@"c, "."c, ","c, "!"c}) = -1 Then
                    ' The edit is committed on the node before the database write, so the node
                    ' shows the new text even if the connection cannot be opened.
                    e.Node.EndEdit(False)
                    Dim Cmd As New MySqlCommand
                    If Outl.ConnectionOpen(False) = True Then
                        Select Case CalledFromForm
                            Case 0
                                Cmd.CommandText = "UPDATE customerstree SET treecli_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treecli_index = '" & TreeView1.SelectedNode.Tag & "'"
                            Case 1
                                Cmd.CommandText = "UPDATE forementree SET treefor_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treefor_index = '" & TreeView1.SelectedNode.Tag & "'"
                            Case 2
                                Cmd.CommandText = "UPDATE cipherstree SET treecip_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treecip_index = '" & TreeView1.SelectedNode.Tag & "'"
                            Case 3
                                Cmd.CommandText = "UPDATE competitorstree SET treecom_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treecom_index = '" & TreeView1.SelectedNode.Tag & "'"
                            ' Modes 4 and 5 share the users tree table.
                            Case 4, 5
                                Cmd.CommandText = "UPDATE userstree SET treeus_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treeus_index = '" & TreeView1.SelectedNode.Tag & "'"
                            Case 6
                                Cmd.CommandText = "UPDATE costengtree SET treecos_label = '" & Trim(Chars4SQL(e.Label)) & "' WHERE treecos_index = '" & TreeView1.SelectedNode.Tag & "'"
                        End Select
                        ' The update runs on the connection from Master(), while the grid reads
                        ' through Slave().
                        Cmd.Connection = Master()
                        Cmd.ExecuteNonQuery()
                        Outl.ConnectionClose()
                    Else
                        Outl.CloseTheConnection()
                    End If
                    ' Label editing stays off until something turns it on again, so each rename
                    ' needs a fresh request.
                    TreeView1.LabelEdit = False
                Else
                    e.CancelEdit = True
                    MessageBox.Show("Un catégorie ne peut pas comporter les caractères ( @  .  ,  ! )", "Caratères interdits", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Node.BeginEdit()
                End If
            Else
                e.CancelEdit = True
                MessageBox.Show("Un catégorie doit impérativement comporter un texte !", "Texte manquant", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Node.BeginEdit()
            End If
        Else
            TreeView1.LabelEdit = False
        End If
    End Sub
End Class
