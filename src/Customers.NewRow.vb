Imports MySql.Data.MySqlClient
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb

Partial Public Class Customers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one record of the kind chosen by CalledFromForm. It checks the right, clears the shared
    ''' strings, opens the matching edit dialog and reads back what the dialog left in the shared
    ''' strings. It then inserts the row under the category last displayed and reselects the new row
    ''' in the refreshed grid. Only a value other than "CANCELED" left in SharedString14 after the
    ''' dialog closes lets the insert go on.
    ''' </summary>
    Private Sub NewRow()

        ' Each mode has its own creation right. A missing right shows a message and leaves before
        ' any dialog opens or any shared string is touched.
        Select Case CalledFromForm
            Case 0
                If GLB_CanCreateCustomers = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des clients !", MsgBoxStyle.Information, "")
                    Return
                End If
            Case 3
                If GLB_CanCreateCompetitors = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des concurrents !", MsgBoxStyle.Information, "")
                    Return
                End If
            Case 2
                If GLB_CanCreateCiphers = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des responsables d'affaires !", MsgBoxStyle.Information, "")
                    Return
                End If
            Case 1
                If GLB_CanCreateForemen = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des intervants !", MsgBoxStyle.Information, "")
                    Return
                End If
            Case 4, 5
                ' User creation in modes 4 and 5 has an extra branch rule, checked before the
                ' general right. A non-administrator who cannot work in its own branch is refused
                ' when the selected node is the branch itself or the root, whose Tag is empty.
                If GLB_Administrator = False And GLB_CannotWorkInItsBranch = True Then
                    If TreeView1.SelectedNode.Tag = GLB_MyBranch Or TreeView1.SelectedNode.Tag = "" Then
                        MsgBox("Vous n'êtes pas autorisé à créer des utilisateurs dans votre propre branche !", MsgBoxStyle.Exclamation, "Accès interdit")
                        Return
                    End If
                End If
                If GLB_CanCreateUsers = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des utilisateurs !", MsgBoxStyle.Information, "")
                    Return
                End If
            Case 6
                If GLB_CanCreateCostEng = False Then
                    MsgBox("Vous n'êtes pas autorisé à créer des responsables d'études !", MsgBoxStyle.Information, "")
                    Return
                End If
        End Select

        Dim cmd As MySqlCommand = New MySqlCommand
        Dim dta As New MySqlDataAdapter
        Dim dtb As New DataTable
        Dim a As Integer
        Dim theNumber As String, selectednodepath As String

        a = -1

        ' Every shared string is emptied, so values left by an earlier dialog cannot reach this
        ' insert. SharedString14 starts as "CANCELED", so closing the dialog without changing it
        ' means nothing is written.
        SharedString1 = ""
        SharedString2 = ""
        SharedString3 = ""
        SharedString4 = ""
        SharedString5 = ""
        SharedString6 = ""
        SharedString7 = ""
        SharedString8 = ""
        SharedString9 = ""
        SharedString10 = ""
        SharedString11 = ""
        SharedString12 = ""
        SharedString13 = ""
        SharedString14 = "CANCELED"

        ' If the current row index cannot be read, the method beeps and stops before any dialog is
        ' shown.
        Try
            a = DataGrid1.CurrentRowIndex
        Catch ex As Exception
            Beep()
            Exit Sub
        End Try

        ' With no current row or no node displayed yet, the grid is shown again. The last
        ' displayed node is used if there is one; otherwise the root is used, with an empty path.
        If a = -1 Or LastDisplayedNode Is Nothing Then
            If Not LastDisplayedNode Is Nothing Then
                TreeView1.SelectedNode = LastDisplayedNode
                selectednodepath = Trim(LastDisplayedNode.Tag)
                DisplayTheGrid(selectednodepath, False, "")
            Else
                ' LastDisplayedNode must be set here, because every insert below reads its Tag as
                ' the owning category.
                TreeView1.SelectedNode = TreeView1.Nodes(0)
                LastDisplayedNode = TreeView1.SelectedNode
                DisplayTheGrid("", False, "")
            End If
        End If

        Try
            DataGrid1.Focus()
        Catch ex As Exception

        End Try

        ' The shared string that carries "FORNEW" depends on the dialog: SharedString7 for
        ' EditCustomer and EditUser, SharedString8 for EditCipher, SharedString13 for
        ' EditCompetitor. Modes 0 and 1 share EditCustomer and are told apart by SharedString8.
        ' Modes 2 and 6 share EditCipher and are told apart by SharedString9.
        Select Case CalledFromForm
            Case 0
                SharedString7 = "FORNEW"
                SharedString8 = "CUSTOMERS"
                Dim ce As New EditCustomer
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
            Case 1
                SharedString7 = "FORNEW"
                SharedString8 = "FOREMEN"
                Dim ce As New EditCustomer
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
            Case 2
                SharedString8 = "FORNEW"
                SharedString9 = "CIPHERS"
                Dim ce As New EditCipher
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
            Case 3
                SharedString13 = "FORNEW"
                Dim ce As New EditCompetitor
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
            Case 4, 5
                SharedString7 = "FORNEW"
                Dim ce As New EditUser
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
            Case 6
                SharedString8 = "FORNEW"
                SharedString9 = "COSTENG"
                Dim ce As New EditCipher
                Me.Cursor = Cursors.Default
                ce.ShowDialog()
        End Select

        If SharedString14 = "CANCELED" Then Return

        ' When Outl.ConnectionOpen(False) returns False, the connection is closed and nothing is
        ' inserted, although the dialog was already accepted.
        If Outl.ConnectionOpen(False) = False Then
            Outl.CloseTheConnection()
            Return
        End If

        ' The entered number is kept so the new row can be found in the grid after the refresh.
        theNumber = SharedString1

        ' The owner column always gets the trimmed Tag of LastDisplayedNode, so the new record
        ' lands in the category last shown. Text fields are trimmed and passed through Chars4SQL.
        ' The change date comes from the server through NOW().
        Select Case CalledFromForm
            Case 0
                cmd.CommandText = "INSERT INTO customers(cli_whoownlevel1,cli_number,cli_company,cli_address,cli_zip_code,cli_city,cli_lastchguser,cli_lastchgdate,cli_free1,cli_free2,cli_free3,cli_free4) VALUES(?whoownlevel1,?number,?company,?address,?zipcode,?city,?lastchguser,NOW(),?free1,?free2,?free3,?free4)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?number", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?company", Trim(Chars4SQL(SharedString2)))
                cmd.Parameters.AddWithValue("?address", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?zipcode", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?city", Trim(Chars4SQL(SharedString5)))
                cmd.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                cmd.Parameters.AddWithValue("?free1", "")
                cmd.Parameters.AddWithValue("?free2", "")
                ' The decimal free columns get a parameter with a type but no value set.
                cmd.Parameters.Add("?free3", MySqlDbType.Decimal)
                cmd.Parameters.Add("?free4", MySqlDbType.Decimal)

            Case 1
                cmd.CommandText = "INSERT INTO foremen(for_whoownlevel1,for_number,for_company,for_address,for_zip_code,for_city,for_lastchguser,for_lastchgdate,for_free1,for_free2,for_free3,for_free4) VALUES(?whoownlevel1,?number,?company,?address,?zipcode,?city,?lastchguser,NOW(),?free1,?free2,?free3,?free4)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?number", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?company", Trim(Chars4SQL(SharedString2)))
                cmd.Parameters.AddWithValue("?address", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?zipcode", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?city", Trim(Chars4SQL(SharedString5)))
                cmd.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                cmd.Parameters.AddWithValue("?free1", "")
                cmd.Parameters.AddWithValue("?free2", "")
                cmd.Parameters.Add("?free3", MySqlDbType.Decimal)
                cmd.Parameters.Add("?free4", MySqlDbType.Decimal)

            ' For ciphers the dialog output maps as SharedString1 number, 2 gender, 3 name, 4
            ' location, 5 telephone, 6 email and 7 comment. The comment is passed as is, without
            ' Trim or Chars4SQL.
            Case 2
                cmd.CommandText = "INSERT INTO ciphers(cip_whoownlevel1,cip_number,cip_ciphername,cip_telephone,cip_email,cip_location,cip_comment,cip_gender,cip_lastchguser,cip_lastchgdate,cip_free1,cip_free2) VALUES(?whoownlevel1,?number,?name,?telephone,?email,?location,?comment,?gender,?lastchguser,NOW(),?free1,?free2)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?number", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?name", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?telephone", Trim(Chars4SQL(SharedString5)))
                cmd.Parameters.AddWithValue("?email", Trim(Chars4SQL(SharedString6)))
                cmd.Parameters.AddWithValue("?location", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?comment", SharedString7)
                cmd.Parameters.AddWithValue("?gender", Trim(Chars4SQL(SharedString2)))
                cmd.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                cmd.Parameters.AddWithValue("?free1", "")
                cmd.Parameters.Add("?free2", MySqlDbType.Decimal)

            ' For competitors the mapping is SharedString1 number, 2 gender, 3 name, 4 telephone,
            ' 5 telefax, 6 email, 7 comment, 8 address, 9 zip code, 10 city and 12 company. The
            ' parameters are named, so adding them in a different order from the column list does
            ' not matter.
            Case 3
                cmd.CommandText = "INSERT INTO competitors(com_contact_name,com_gender,com_telephone,com_telefax,com_email,com_comment,com_whoownlevel1,com_number,com_company,com_address,com_zip_code,com_city,com_lastchguser,com_lastchgdate,com_free1,com_free2,com_free3,com_free4) VALUES(?name,?gender,?telephone,?telefax,?email,?comment,?whoownlevel1,?number,?company,?address,?zipcode,?city,?lastchguser,NOW(),?free1,?free2,?free3,?free4)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?number", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?company", Trim(Chars4SQL(SharedString12)))
                cmd.Parameters.AddWithValue("?address", Trim(Chars4SQL(SharedString8)))
                cmd.Parameters.AddWithValue("?zipcode", Trim(Chars4SQL(SharedString9)))
                cmd.Parameters.AddWithValue("?city", Trim(Chars4SQL(SharedString10)))
                cmd.Parameters.AddWithValue("?name", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?gender", Trim(Chars4SQL(SharedString2)))
                cmd.Parameters.AddWithValue("?telephone", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?telefax", Trim(Chars4SQL(SharedString5)))
                cmd.Parameters.AddWithValue("?email", Trim(Chars4SQL(SharedString6)))
                cmd.Parameters.AddWithValue("?comment", SharedString7)
                cmd.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                cmd.Parameters.AddWithValue("?free1", "")
                cmd.Parameters.AddWithValue("?free2", "")
                cmd.Parameters.Add("?free3", MySqlDbType.Decimal)
                cmd.Parameters.Add("?free4", MySqlDbType.Decimal)

            ' Users take SharedString1 as name, 2 as login, 3 as password and 4 as settings. The
            ' administrator flag is always the text "FALSE", and the location is always empty.
            Case 4, 5
                cmd.CommandText = "INSERT INTO databaseusers(us_username,us_password,us_administrator,us_location,us_settings,us_login,us_whoownlevel1) VALUES(?name,?password,?administrator,?location,?settings,?login,?whoownlevel1)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?name", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?password", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?administrator", "FALSE")
                cmd.Parameters.AddWithValue("?location", "")
                cmd.Parameters.AddWithValue("?settings", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?login", Trim(Chars4SQL(SharedString2)))

            Case 6
                cmd.CommandText = "INSERT INTO costeng(cos_whoownlevel1,cos_number,cos_costengname,cos_telephone,cos_email,cos_location,cos_comment,cos_gender,cos_lastchguser,cos_lastchgdate,cos_free1,cos_free2) VALUES(?whoownlevel1,?number,?name,?telephone,?email,?location,?comment,?gender,?lastchguser,NOW(),?free1,?free2)"
                cmd.Parameters.AddWithValue("?whoownlevel1", Trim(LastDisplayedNode.Tag))
                cmd.Parameters.AddWithValue("?number", Trim(Chars4SQL(SharedString1)))
                cmd.Parameters.AddWithValue("?name", Trim(Chars4SQL(SharedString3)))
                cmd.Parameters.AddWithValue("?telephone", Trim(Chars4SQL(SharedString5)))
                cmd.Parameters.AddWithValue("?email", Trim(Chars4SQL(SharedString6)))
                cmd.Parameters.AddWithValue("?location", Trim(Chars4SQL(SharedString4)))
                cmd.Parameters.AddWithValue("?comment", SharedString7)
                cmd.Parameters.AddWithValue("?gender", Trim(Chars4SQL(SharedString2)))
                cmd.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                cmd.Parameters.AddWithValue("?free1", "")
                cmd.Parameters.Add("?free2", MySqlDbType.Decimal)

        End Select

        ' On a failed insert the connection is closed, the error text is shown, and the grid is
        ' not refreshed.
        Try
            cmd.Connection = Master()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Outl.ConnectionClose()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "")
            Return
        End Try

        Outl.ConnectionClose()

        ' The grid is reloaded for the same category so the new row appears. The row that was
        ' current before is remembered as a fallback.
        selectednodepath = Trim(LastDisplayedNode.Tag)
        Dim t As Integer
        Dim z As Integer, g As Boolean

        t = DataGrid1.CurrentRowIndex

        DisplayTheGrid(selectednodepath, False, "")

        g = True
        Try
            ' Rows are scanned from 0, comparing column 1 with the saved number after trimming and
            ' upper-casing, so "acme " matches "ACME". Reading past the last row throws. The empty
            ' Catch ends the scan with g still True.
            For z = 0 To 100000
                If Trim(UCase(DataGrid1(z, 1))) = Trim(UCase(theNumber)) Then
                    g = False
                    DataGrid1.CurrentRowIndex = z
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            ' When no row matched, the cursor goes back to the row that was current before the
            ' reload.
            If g = True Then DataGrid1.CurrentRowIndex = t
            DataGrid1.Focus()
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Starts a drag from a grid cell. HitTest gives -1 for a row or column outside the cells, so
    ''' only a press on a cell starts one. Column 0 holds the record number. The exchange string is
    ''' the label plus the number in brackets: for example, label "Dupont" and number "DUP01" give
    ''' "Dupont (DUP01)".
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseDown

        Dim hi As DataGrid.HitTestInfo = Me.DataGrid1.HitTest(e.X, e.Y)

        If hi.Row > -1 And hi.Column > -1 Then
            TheDraggedCustomerRow = hi.Row
            TheExchangedRecordNumber = Convert.ToInt32(DataGrid1.Item(TheDraggedCustomerRow, 0))
            Select Case CalledFromForm
                Case 0, 1, 3, 4
                    Outl.CustomersExchangeString = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) + " (" + Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) + ")"
                ' Ciphers and cost records keep their label in column 3 instead of column 2.
                Case 2, 6
                    Outl.CustomersExchangeString = Trim(DataGrid1.Item(TheDraggedCustomerRow, 3)) + " (" + Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) + ")"
            End Select
            CurrentyDraggingTree = True
            DraggingFromWhichForm = CalledFromForm
            ' DoDragDrop does not return until the drop ends or is cancelled. The fields set above
            ' describe the drag to the drop target meanwhile.
            Me.DataGrid1.DoDragDrop(Me.DataGrid1, DragDropEffects.Copy)
        End If

    End Sub
    ''' <summary>
    ''' Puts every drag field back to its idle value: False, or -1 for the row, form and record
    ''' number. The drag boxes also get their normal colours back.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp

        CurrentyDraggingTree = False
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub
    ''' <summary>
    ''' Saves the window bounds and the last category for the current mode under the user's
    ''' application data folder. Every file error is ignored.
    ''' </summary>
    Private Sub StoreWindowPositions()
        Dim sFile As String, theFile As String
        Dim sw As StreamWriter

        ' Bounds are written only in the normal state, so a maximized or minimized window never
        ' overwrites the restored size.
        If WindowState = FormWindowState.Normal Then
            sFile = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor")
            ' Dir returns an empty string when the folder is missing. Creating it first lets the
            ' writers below open their files.
            If Dir(sFile, FileAttribute.Directory) = "" Then
                Try
                    MkDir(sFile)
                Catch ex As Exception

                End Try
            End If

            ' The file name carries the mode as two digits, so mode 4 writes Winpos04.inf. Its
            ' four lines hold left, top, width and height, in that order.
            theFile = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\Winpos" & Format(CalledFromForm, "00") & ".inf")
            Try
                sw = New StreamWriter(theFile, False)
                sw.WriteLine(Me.Left)
                sw.WriteLine(Me.Top)
                sw.WriteLine(Me.Width)
                sw.WriteLine(Me.Height)
                sw.Close()
            Catch ex As Exception

            End Try

        End If

        ' The last category shown, reselected by PopulateTreeView at the next opening
        Try
            ' Choose is 1-based, hence CalledFromForm + 1. Mode 3 writes LastCom.INI, and modes 4
            ' and 5 both write LastUse.INI. This part runs in any window state. The stored Tag is
            ' the value PopulateTreeView compares with each tree index.
            sw = New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\Last" & Choose(CalledFromForm + 1, "Cus", "For", "Cip", "Com", "Use", "Use", "Cos") & ".INI", False)
            sw.WriteLine(Trim(LastDisplayedNode.Tag))
            sw.Close()
        Catch ex As Exception

        End Try

    End Sub
End Class
