' Builds a hierarchical TreeView of categories for one of several record kinds, chosen by
' CalledFromForm, from a MySQL tree table whose index column encodes depth in 4-character steps.
' When asked, it first reads the last selected key from a per-kind INI file under the user's
' application data folder, so that node can be selected again after the rebuild. Rows are placed
' by key length under the most recently added node one level up, so correct nesting depends on the
' query's ORDER BY. A second routine imports semicolon-separated lines from a CSV file into the
' customers table, one INSERT per line.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient


Partial Public Class Customers
    Inherits System.Windows.Forms.Form

    ' 0=Masters
    ' 1=foremans
    ' 2=cipher
    ' 3=Competitors
    ' 4=Users

    Private Sub PopulateTreeView(ByVal SetDefault As Boolean)

        Dim k, kk, kkk, kkkk, kkkkk, Lineje, Lineje2 As String
        ' Each of ji through jiiiiiiiii holds the index of the node most recently added at one
        ' depth, from level 1 to level 9; a deeper row is attached by walking these indexes from
        ' the root, so they must persist across loop iterations.
        Dim i, j, ji, jii, jiii, jiiii, jiiiii, jiiiiii, jiiiiiii, jiiiiiiii, jiiiiiiiii As Integer
        Dim dv As DataView
        Dim selectedNode As System.Windows.Forms.TreeNode
        Dim Nodes As System.Windows.Forms.TreeNodeCollection
        Dim MyCMD As New MySqlCommand
        Dim MyAdapter As New MySqlDataAdapter
        Dim myDT As New DataTable

        Dim PathAppData As String
        Dim ligne As String

        ' Key of the node to reselect; it stays "" when SetDefault is False or the INI file can't
        ' be read, so no row key matches it and the root stays selected.
        ligne = ""

        ' recupere le dernier index selectionné
        If SetDefault = True Then
            ' Only the first line of the file is read. A missing file or folder throws and is
            ' silently ignored. Kinds 4 and 5 share one file, and any CalledFromForm outside 0 to
            ' 6 leaves ligne empty.
            Try
                Select Case CalledFromForm
                    Case 0          'clients
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastCus.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                    Case 1          'fournisseur
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastFor.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                    Case 2          'réserves
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastCip.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                    Case 3  'concurrents
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastCom.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                    Case 4, 5         'user
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastUse.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                    Case 6         'coûts
                        PathAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LastCos.INI"
                        Dim sr As New System.IO.StreamReader(PathAppData)
                        ligne = sr.ReadLine
                        sr.Close()

                End Select


            Catch ex As Exception
            End Try
        End If


        ' The tree is read through the connection returned by Slave(), while the import below
        ' writes through Master().
        MyCMD.Connection = Slave()

        TreeView1.LabelEdit = False

        Select Case CalledFromForm
            Case 0         'clients
                MyCMD.CommandText = "SELECT * FROM customerstree ORDER BY treecli_index"
            Case 1          'fournisseur
                MyCMD.CommandText = "SELECT * FROM forementree ORDER BY treefor_index"
            Case 2          'réserves
                MyCMD.CommandText = "SELECT * FROM cipherstree ORDER BY treecip_index"
            Case 3  'concurrents
                MyCMD.CommandText = "SELECT * FROM competitorstree ORDER BY treecom_index"
            Case 4, 5         'users
                ' With a branch set, the LIKE pattern keeps only keys that start with the branch
                ' code; for example, branch "AB01" matches "AB01" and "AB010002" but not
                ' "AC010002".
                If Trim(GLB_MyBranch) = "" Then
                    MyCMD.CommandText = "SELECT * FROM userstree ORDER BY treeus_index"
                Else
                    MyCMD.CommandText = "SELECT * FROM userstree WHERE treeus_index LIKE ?branch ORDER BY treeus_index"
                    MyCMD.Parameters.AddWithValue("?branch", GLB_MyBranch & "%")

                End If
            Case 6         'coûts
                MyCMD.CommandText = "SELECT * FROM costengtree ORDER BY treecos_index"
        End Select

        MyAdapter.SelectCommand = MyCMD
        ' Placement relies on row order: a row at depth d goes under the last node added at depth
        ' d-1, so the ORDER BY on the index column must bring each parent before its children; the
        ' key's own prefix is never compared.
        MyAdapter.Fill(myDT)

        ' With an empty filter and sort the view keeps the table's order, so dv(i) is row i of
        ' myDT, and bounding the loop by dv.Table.Rows.Count stays consistent.
        dv = New DataView(myDT)
        dv.RowFilter = "" ' RowFilter corresponds to the WHERE clause
        dv.Sort = "" ' Sort corresponds to the ORDER BY clause

        ' Redrawing is suspended until EndUpdate, after the whole tree has been rebuilt.
        TreeView1.BeginUpdate()
        TreeView1.Nodes.Clear()
        Nodes = TreeView1.Nodes
        ' Sorted orders siblings by their label text, so the order shown on screen need not follow
        ' the index order used to build the tree.
        TreeView1.Sorted = True


        ' Each kind gets a single root whose Tag is ""; for users restricted to a branch, the root
        ' shows the branch name and carries the branch code as its Tag.
        selectedNode = New System.Windows.Forms.TreeNode("")
        Select Case CalledFromForm
            Case 0         'clients
                selectedNode.Text = Chars4SQL("Tous")
                selectedNode.Tag = ""

            Case 1          'fournisseur
                selectedNode.Text = Chars4SQL("Tous")
                selectedNode.Tag = ""

            Case 2          'réserves
                selectedNode.Text = Chars4SQL("Tous")
                selectedNode.Tag = ""

            Case 3  'concurrents
                selectedNode.Text = Chars4SQL("Concurrents")
                selectedNode.Tag = ""
            Case 4, 5         'users
                If Trim(GLB_MyBranch) = "" Then
                    ' UniqueMode only changes the root's label; the rows loaded are the same.
                    If UniqueMode = False Then
                        selectedNode.Text = Chars4SQL("Tous")
                    Else
                        selectedNode.Text = Chars4SQL("Administrateurs")
                    End If
                    selectedNode.Tag = ""
                Else
                    selectedNode.Text = Chars4SQL(GLB_MyBranchName)
                    selectedNode.Tag = GLB_MyBranch
                End If

            Case 6         'coûts
                selectedNode.Text = Chars4SQL("Tous")
                selectedNode.Tag = ""

        End Select

        TreeView1.Nodes.Add(selectedNode)

        ' The root is selected by default when no row key equals ligne.
        Dim toSelect As TreeNode = selectedNode

        For i = 0 To dv.Table.Rows.Count - 1

            ' Lineje is the prefix whose length is subtracted before measuring depth. For users it
            ' is GLB_MyBranch, so levels are counted below the branch; for every other kind it is
            ' "".
            Select Case CalledFromForm
                Case 0         'clients
                    k = Trim(dv(i).Row("treecli_index"))
                    kk = Trim(dv(i).Row("treecli_label"))
                    Lineje = ""
                Case 1          'fournisseur
                    k = Trim(dv(i).Row("treefor_index"))
                    kk = Trim(dv(i).Row("treefor_label"))
                    Lineje = ""
                Case 2          'réserves
                    k = Trim(dv(i).Row("treecip_index"))
                    kk = Trim(dv(i).Row("treecip_label"))
                    Lineje = ""
                Case 3  'concurrents
                    k = Trim(dv(i).Row("treecom_index"))
                    kk = Trim(dv(i).Row("treecom_label"))
                    Lineje = ""
                Case 4, 5       'users
                    k = Trim(dv(i).Row("treeus_index"))
                    kk = Trim(dv(i).Row("treeus_label"))
                    Lineje = GLB_MyBranch
                Case 6         'coûts
                    k = Trim(dv(i).Row("treecos_index"))
                    kk = Trim(dv(i).Row("treecos_label"))
                    Lineje = ""
            End Select


            ' Depth is (key length minus prefix length) / 4. For example, key "00010002" with no
            ' prefix gives 8, which is level 2, under node ji; with branch "AB01", key "AB010002"
            ' gives 4, which is level 1. A length difference of 0, one that is not a multiple of
            ' 4, or one above 40 matches no branch, and the row is skipped.
            If Len(k) - Len(Lineje) = 4 Then
                Try
                    ' Nodes.Add returns the new node's index, which is kept in ji so that later
                    ' level-2 rows attach under this node; the node's Tag stores its full key.
                    ji = selectedNode.Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Tag = k
                    ' The node whose key equals the saved key becomes the one to select; if
                    ' several match, the last one wins.
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 8 Then
                Try
                    ' If no level-1 node exists yet, Item(ji) throws; the Catch then drops only
                    ' this row and the loop continues.
                    jii = selectedNode.Nodes.Item(ji).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 12 Then
                Try
                    jiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii)
                    End If
                Catch ex As Exception
                End Try
            ElseIf Len(k) - Len(Lineje) = 16 Then
                Try
                    jiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii)
                    End If
                Catch ex As Exception
                End Try
            ElseIf Len(k) - Len(Lineje) = 20 Then
                Try
                    jiiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 24 Then
                Try
                    jiiiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 28 Then
                Try
                    jiiiiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 32 Then
                Try
                    jiiiiiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 36 Then
                Try
                    jiiiiiiiii = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Item(jiiiiiiiii).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Item(jiiiiiiiii)
                    End If
                Catch ex As Exception
                End Try

            ElseIf Len(k) - Len(Lineje) = 40 Then
                Try
                    ' 40 characters is the deepest level handled, the tenth below the root; its
                    ' index is kept in a local because no row can be attached beneath it.
                    Dim nan As Integer
                    nan = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Item(jiiiiiiiii).Nodes.Add(New System.Windows.Forms.TreeNode(kk))
                    selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Item(jiiiiiiiii).Nodes.Item(nan).Tag = k
                    If k = ligne Then
                        toSelect = selectedNode.Nodes.Item(ji).Nodes.Item(jii).Nodes.Item(jiii).Nodes.Item(jiiii).Nodes.Item(jiiiii).Nodes.Item(jiiiiii).Nodes.Item(jiiiiiii).Nodes.Item(jiiiiiiii).Nodes.Item(jiiiiiiiii).Nodes.Item(nan)
                    End If


                Catch ex As Exception
                End Try
            End If
        Next i
        TreeView1.EndUpdate()

        ' Selecting after EndUpdate applies the saved choice once the tree is complete; the root
        ' is selected when no key matched.
        TreeView1.SelectedNode = toSelect

    End Sub

    ''' <summary>
    ''' Reads each line of a fixed CSV path as company;address;zip code;city and inserts it as a new
    ''' customer with an empty owner level, the current user as last changer and the server time as
    ''' change date.
    ''' </summary>
    Private Sub SampleCode()
        Dim k, kk, kkk, Lineje, kkkkk As String
        Dim i, j, ji, jii, jiii, jiiii, jiiiii As Integer
        Dim MyCMD As New MySqlCommand
        Dim MyAdapter As New MySqlDataAdapter
        Dim myDT As New DataTable

        ' Inserts run on the connection from Master(), reused for every row.
        MyCMD.Connection = Master()

        Dim ligne As Integer
        ligne = 0

        ' Nothing is imported unless Outl.ConnectionOpen(True) returns True.
        If Outl.ConnectionOpen(True) Then  ' ouverture de outlook   ==========================================================================================================

            Dim sr As IO.StreamReader = Nothing
            Try
                Dim ff As String
                ff = "c:\classeur4.csv"
                ' Dir returns "" when the file does not exist, in which case the import is skipped
                ' without error.
                If Dir(ff) <> "" Then
                    sr = New IO.StreamReader(ff)


                    Do
                        k = sr.ReadLine
                        ' ReadLine returns Nothing at end of file; this is where the loop actually
                        ' ends.
                        If k Is Nothing Then Exit Do
                        ' Each field is cut at the next ";" and the rest is kept, at most 255
                        ' characters. A line with fewer than three separators makes InStr return 0
                        ' and Mid get a length of -1. That raises an exception, so the outer Catch
                        ' ends the whole import, not just that line.
                        i = InStr(k, ";")
                        kkk = Mid(k, 1, i - 1)
                        k = Trim(Mid(k, i + 1, 255))

                        i = InStr(k, ";")
                        Lineje = Mid(k, 1, i - 1)   ' adresse
                        k = Trim(Mid(k, i + 1, 255))
                        i = InStr(k, ";")
                        kkkkk = Mid(k, 1, i - 1) ' code postal
                        kk = Trim(Mid(k, i + 1, 255)) ' ville

                        MyCMD.CommandText = "INSERT INTO customers(cli_whoownlevel1,cli_number,cli_company,cli_address,cli_zip_code,cli_city,cli_lastchguser,cli_lastchgdate,cli_free1,cli_free2,cli_free3,cli_free4) VALUES(?whoownlevel1,?number,?company,?address,?zipcode,?city,?lastchguser,NOW(),?free1,?free2,?free3,?free4)"

                        ' The same command object is reused for every line, so the previous line's
                        ' parameters must be removed before adding new ones.
                        MyCMD.Parameters.Clear()
                        MyCMD.Parameters.AddWithValue("?whoownlevel1", "")
                        ' The customer number is the uppercased company name cut to 12 characters
                        ' and trimmed. For example, "Dupont et Fils SA" becomes "DUPONT ET FI", so
                        ' two companies that share their first 12 characters get the same number.
                        MyCMD.Parameters.AddWithValue("?number", Trim(Mid(UCase(Trim(kkk)) & Space(25), 1, 12)))
                        MyCMD.Parameters.AddWithValue("?company", Trim(kkk))
                        MyCMD.Parameters.AddWithValue("?address", Trim(Lineje))
                        MyCMD.Parameters.AddWithValue("?zipcode", Trim(kkkkk))
                        MyCMD.Parameters.AddWithValue("?city", Trim(kk))
                        ' The user name goes through Chars4SQL before storage, the same helper
                        ' used for the tree labels above.
                        MyCMD.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                        MyCMD.Parameters.AddWithValue("?free1", "")
                        MyCMD.Parameters.AddWithValue("?free2", "")
                        MyCMD.Parameters.AddWithValue("?free3", Nothing)
                        MyCMD.Parameters.AddWithValue("?free4", Nothing)

                        Try
                            ' A failed insert, for instance a rejected row, is ignored and the
                            ' next line is still processed.
                            MyCMD.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try

                    Loop Until k Is Nothing
                    sr.Close()
                End If

            Catch ex As Exception
            Finally
                ' The Finally closes the reader even when parsing stops on an exception.
                If sr IsNot Nothing Then sr.Close()
            End Try

        End If
    End Sub

End Class
