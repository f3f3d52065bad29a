' Handles the category tree's menu actions on this form: renaming a category in place, deleting a
' category branch and moving its members to the parent category, switching the user-tree view
' mode, and refreshing the display. CalledFromForm picks the entity set the tree shows and so
' decides which permission flag, table and owner column each action uses. The values run from 0
' for customers to 6 for cost engineers, and 4 and 5 both mean users. A category's key is its node
' Tag, and a LIKE prefix match on a Tag reaches that node and all of its descendants. Deleting
' reads the Tag before removing the node, then runs the category delete and the owner reassignment
' on one command that shares both parameters.
Option Strict Off
Option Explicit On
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class Customers
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Starts in-place renaming of the selected category after the permission check for the current
    ''' entity set; the root node and nodes with an empty Tag are refused with a beep.
    ''' </summary>
    Private Sub NMnuEditCategory_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuEditCategory.Activate
        Dim tnode As TreeNode
		
		' on verifie les droits d'accés
		Select Case CalledFromForm
			' Each case stops the action with a message when the matching global right is false; a
			' CalledFromForm value outside 0 to 6 matches no case and passes unchecked.
			Case 0 ' Customers
				If Not GLB_CanOrgCustomers Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des clients !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
			Case 1 ' Foremen
				If Not GLB_CanOrgForemen Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des intervenants !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
			Case 2 : ' Ciphers
				If Not GLB_CanOrgCiphers Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des responsables d'affaires !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
			Case 3 : ' Competitors
				If Not GLB_CanOrgCompetitors Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des concurrents !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
			' Modes 4 and 5 share the users right.
			Case 4, 5 : ' Users
				If Not GLB_CanOrgUsers Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des utilisateurs !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
			Case 6 : ' costeng
				If Not GLB_CanOrgCostEng Then
					MsgBox("Vous n'êtes pas autorisé à éditer les catégories des responsables d'études !", MsgBoxStyle.Information, "")
					Exit Sub
				End If
		End Select
		
		' In mode 5 renaming is never started, even when the users right is granted.
		If CalledFromForm = 5 Then
			Exit Sub
		End If
		
		' Récupère le noeud sélectionné
		tnode = TreeView1.SelectedNode
		' Focus goes back to the tree so the label editor opens in it rather than leaving focus on
		' the menu.
		TreeView1.Focus()
		
		If tnode Is Nothing Then
			Beep()
		ElseIf tnode.Tag = "" Or tnode Is TreeView1.Nodes.Item(0) Then 
			Beep()
		Else
			' LabelEdit must be True before BeginEdit, which otherwise throws; the new name is not
			' saved in this method.
			TreeView1.LabelEdit = True
			' If the user is not editing (renaming) node then
			' initiate renaming process
			If Not tnode.IsEditing Then
				tnode.BeginEdit()
			End If
		End If
	End Sub
	
    ''' <summary>
    ''' Deletes the selected category and every category whose key starts with its Tag, then gives
    ''' members of those categories the parent category's key.
    ''' </summary>
    Private Sub NMnuDeleteCategory_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMnuDeleteCategory.Activate
        Dim response As Integer
        Dim tmpCategName As String
        Dim tmpNewCateg As System.Windows.Forms.TreeNode

        Select Case CalledFromForm
            Case 0 ' Customers
                If Not GLB_CanOrgCustomers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des clients !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Case 1 ' Foremen
                If Not GLB_CanOrgForemen Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des intervenants !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Case 2 : ' Ciphers
                If Not GLB_CanOrgCiphers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des responsables d'affaires !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Case 3 : ' Competitors
                If Not GLB_CanOrgCompetitors Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des concurrents !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Case 4, 5 : ' Users
                If Not GLB_CanOrgUsers Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des utilisateurs !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Case 6 : ' costeng
                If Not GLB_CanOrgCostEng Then
                    MsgBox("Vous n'êtes pas autorisé à supprimer les catégories des responsables d'études !", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
        End Select

        If Not TreeView1.SelectedNode Is Nothing Then
            ' The root node and untagged nodes cannot be deleted; with no selection at all the
            ' outer Else beeps.
            If TreeView1.SelectedNode.Tag = "" Or (TreeView1.SelectedNode Is TreeView1.Nodes.Item(0)) Then
                Beep()
            Else
                Select Case CalledFromForm
                    ' Style 36 is Yes/No buttons with a question icon; any answer but Yes leaves
                    ' both the tree and the database unchanged.
                    Case 0 : response = MsgBox("Cette opération va supprimer la catégorie " & TreeView1.SelectedNode.Text & " et affecter aux clients qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'une catégorie ?")
                    Case 1 : response = MsgBox("Cette opération va supprimer la catégorie " & TreeView1.SelectedNode.Text & " et affecter aux intervenants qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'une catégorie ?")
                    Case 2 : response = MsgBox("Cette opération va supprimer la catégorie " & TreeView1.SelectedNode.Text & " et affecter aux responsables d'affaires qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'une catégorie ?")
                    Case 3 : response = MsgBox("Cette opération va supprimer la catégorie " & TreeView1.SelectedNode.Text & " et affecter aux concurrents qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'une catégorie ?")
                    ' User groups get a longer warning because their estimates are moved along
                    ' with the users below.
                    Case 4, 5 : response = MsgBox("Cette opération va supprimer le groupe d'utilisateurs " & TreeView1.SelectedNode.Text & " et affecter aux utilisateurs qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Les projets qui appartenaient à cette catégorie ne seront plus accessibles que par les utilisateurs de la branche parente !" & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'un groupe d'utilisateurs ?")
                    Case 6 : response = MsgBox("Cette opération va supprimer la catégorie " & TreeView1.SelectedNode.Text & " et affecter aux responsables d'étude qui lui appartenaient la catégorie parente." & vbCrLf & vbCrLf & "Confirmez vous l'opération ?", 36, "Suppression d'une catégorie ?")
                End Select
                If response = MsgBoxResult.Yes Then
                    ' The selection moves to the parent and the Tag is read before Remove, since
                    ' the node is detached from the tree afterwards.
                    tmpNewCateg = TreeView1.SelectedNode
                    TreeView1.SelectedNode = tmpNewCateg.Parent
                    tmpCategName = Trim(tmpNewCateg.Tag)
                    tmpNewCateg.Remove()
                    ' suprresion dans la table des catégories
                    If Outl.ConnectionOpen(False) Then
                        Dim cmd As New MySqlCommand
                        Dim tmpPere As String = ""

                        ' Enlève les 0000
                        If Len(tmpCategName) > 4 Then
                            ' Example: Tag 00010002 gives parent key 0001 and pattern 00010002%,
                            ' which also matches a child key such as 000100020005; a Tag of four
                            ' characters or fewer leaves the parent key empty.
                            tmpPere = Microsoft.VisualBasic.Left(tmpCategName, Len(tmpCategName) - 4)
                        End If

                        ' The trailing % makes both the delete and the update cover the whole
                        ' branch, and every statement below reuses these two parameters.
                        cmd.Parameters.AddWithValue("@categ", tmpCategName & "%")
                        cmd.Parameters.AddWithValue("@pere", tmpPere)

                        Select Case CalledFromForm
                            ' Only the tree table for the current mode is touched; the category
                            ' rows of the other entity sets stay as they are.
                            Case 0 : cmd.CommandText = "DELETE FROM customerstree WHERE treecli_index LIKE @categ"
                            Case 1 : cmd.CommandText = "DELETE FROM forementree WHERE treefor_index LIKE @categ"
                            Case 2 : cmd.CommandText = "DELETE FROM cipherstree WHERE treecip_index LIKE @categ"
                            Case 3 : cmd.CommandText = "DELETE FROM competitorstree WHERE treecom_index LIKE @categ"
                            Case 4, 5 : cmd.CommandText = "DELETE FROM userstree WHERE treeus_index LIKE @categ"
                            Case 6 : cmd.CommandText = "DELETE FROM costengtree WHERE treecos_index LIKE @categ"
                        End Select
                        cmd.Connection = Master()
                        cmd.ExecuteNonQuery()

                        Select Case CalledFromForm
                            ' Members whose owner key lies anywhere in the deleted branch get the
                            ' deleted node's parent key, not the key of an intermediate child
                            ' category.
                            Case 0 : cmd.CommandText = "UPDATE customers SET cli_whoownlevel1 = @pere WHERE cli_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                            Case 1 : cmd.CommandText = "UPDATE foremen SET for_whoownlevel1 = @pere WHERE for_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                            Case 2 : cmd.CommandText = "UPDATE ciphers SET cip_whoownlevel1 = @pere WHERE cip_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                            Case 3 : cmd.CommandText = "UPDATE competitors SET com_whoownlevel1 = @pere WHERE com_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                            ' For user groups, the users are reassigned first and estimates owned
                            ' by the branch then move to the parent as well, which is what the
                            ' confirmation warns about for project access.
                            Case 4, 5 : cmd.CommandText = "UPDATE databaseusers SET us_whoownlevel1 = @pere WHERE us_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                                ' update estimates
                                cmd.CommandText = "UPDATE estimates SET quo_whoownlevel1 = @pere WHERE quo_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                            Case 6 : cmd.CommandText = "UPDATE costeng SET cos_whoownlevel1 = @pere WHERE cos_whoownlevel1 LIKE @categ"
                                cmd.ExecuteNonQuery()
                        End Select
                        cmd.Connection = Master()
                        cmd.ExecuteNonQuery()

                        ' The connection is closed only on the path where ConnectionOpen
                        ' succeeded.
                        Call Outl.ConnectionClose()

                        ' Removing a user group changes the owner keys Outl filters on, so its
                        ' filter is reset to defaults and applied again.
                        If CalledFromForm = 4 Or CalledFromForm = 5 Then
                            Call Outl.SetDefaultValuesInFilter()
                            Call Outl.ApplyFilter()
                        End If
                    End If
                End If
            End If
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Acts only in mode 4: combo index 0 turns UniqueMode off and any other index turns it on,
    ''' then the tree is rebuilt and the grid shows the root node's contents with the root selected.
    ''' </summary>
    Public Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Changes raised before Filled is set are ignored, so filling the combo does not rebuild
        ' the tree.
        If Not Filled Then : Exit Sub : End If

        If CalledFromForm = 4 Then
            If Me.ComboBoxItem1.ComboBox.SelectedIndex = 0 Then
                UniqueMode = False
            Else
                UniqueMode = True
            End If
            Call PopulateTreeView(False)

            ' charge GDS
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            Call DisplayTheGrid(TreeView1.Nodes.Item(0).Tag, False, "")

            TreeView1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mode 5 rebuilds the tree and ignores any error from it; the other modes redraw the grid for
    ''' the selected node's Tag.
    ''' </summary>
    Private Sub RefreshDisplay_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshDisplay.Activate
        Dim exp As Exception

        If CalledFromForm = 5 Then
            Try
                Call PopulateTreeView(False)
            Catch exp

            End Try
        Else
            Try
                Call DisplayTheGrid(TreeView1.SelectedNode.Tag, False, "")
            Catch exp
                ' With no selected node, reading its Tag throws, and the grid is redrawn for an
                ' empty category instead.
                Call DisplayTheGrid("", False, "")
            End Try
        End If
    End Sub
End Class
