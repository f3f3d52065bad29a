' Switches the form's single data grid between the charts, filters and estimates panels, opens and
' closes the main and optional slave database connections, and exports a grid to Excel. Each
' Display routine rebinds DataGrid1 to dvQUO only when MyLocation shows a different screen was
' active. When MustRefreshEstimatesWhenBack is set, it reopens the connections to redraw the
' estimate boxes. ConnectionOpen must precede any database work and ConnectionClose must follow
' it. Once per session ConnectionOpen also reads and checks the licence code stored in the master
' database, and it publishes the customer name and the limit month and year.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports TD.SandBar
Imports System.Data.OleDb
Imports System.Media
Imports System.Data.SqlClient
Imports System.Threading
Imports MySql.Data.MySqlClient

Partial Public Class OutlookForm
	Inherits System.Windows.Forms.Form
	'******************************
	Friend Sub DisplayCharts()
		' Then show the charts only        ****************************
		Bilans.Visible = True
		' Hiding every other panel first means only one overlay is visible whichever screen was
		' showing before.
		Filtres.Visible = False
		Devis.Visible = False
		DevisExt.Visible = False
		FilterExt.Visible = False
		' The extended panel is layered over the normal one, so BringToFront keeps it from being
		' covered.
		If GLB_ShowExtendedFields Then
			BilansExt.Visible = True
			BilansExt.BringToFront()
		End If
		' Lets the panel changes paint before the slower rebinding and refresh below.
		Application.DoEvents()
		' First fill with data only if new display
		If MyLocation <> "Liste des projets" Then
			' The marker is set before rebinding, so switching among the three panels later skips
			' the rebind and the filter pass.
			MyLocation = "Liste des projets"
			dvQUO.Sort = ""
			DataGrid1.DataSource = dvQUO            'if it's just a show/hide item, use only 1 datagrid to avoid selection problems
			DataGrid1.ColumnHeadersVisible = True
			' The filter is not applied when the table has no rows.
			If dvQUO.Table.Rows.Count > 0 Then ApplyFilter()
			' do this to redraw the Estimates box content in case we just updated parameters
			If MustRefreshEstimatesWhenBack = True Then
				' ConnectionOpen reports its own errors and closes any connections it opened, so a
				' False result simply skips the refresh.
				If ConnectionOpen(False) Then
					RefreshAllEstimatesBoxes()
					Dim LastID As Integer
					' The ID is read from column 0 of the row above the current one. When the
					' current row index is 0 the test fails and LastID stays 0.
					If DataGrid1.CurrentRowIndex > 0 Then LastID = Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex - 1, 0))
					RefreshEstimatesView(LastID, "")
					ConnectionClose()
				End If
			End If
		End If
		MNUXport2XL.Enabled = True
		MNUDocs.Enabled = True
		If QuickDevisInstalled Then MnuQD.Enabled = True
		DataGrid1.ReadOnly = True
		' FireCellChanged runs once before and once after LastItemSelectedInOV is updated, so the
		' second call sees the new panel index (0 charts, 1 filters, 2 estimates).
		FireCellChanged()

		DataGrid1.Focus()
		LastItemSelectedInOV = 0
		FullWasCalculated = False
		FireCellChanged()
	End Sub
	''' <summary>
	''' Does the same as DisplayCharts with the filters panel. It also clears
	''' MustRefreshEstimatesWhenBack after a rebind, so the refresh is not repeated on the next
	''' screen change.
	''' </summary>
	Friend Sub DisplayFilters()
		' Then show the filters only    *****************************
		Bilans.Visible = False
		Filtres.Visible = True
		Devis.Visible = False
		DevisExt.Visible = False
		BilansExt.Visible = False
		If GLB_ShowExtendedFields Then
			FilterExt.Visible = True
			FilterExt.BringToFront()
		End If
		Application.DoEvents()
		' First fill with data only if new display
		If MyLocation <> "Liste des projets" Then
			MyLocation = "Liste des projets"
			dvQUO.Sort = ""
			DataGrid1.DataSource = dvQUO            'if it's just a show/hide item, use only 1 datagrid to avoid selection problems
			DataGrid1.ColumnHeadersVisible = True
			If dvQUO.Table.Rows.Count > 0 Then ApplyFilter()
			' do this to redraw the Estimates box content in case we just updated parameters
			If MustRefreshEstimatesWhenBack = True Then
				If ConnectionOpen(False) Then
					RefreshAllEstimatesBoxes()
					Dim LastID As Integer
					If DataGrid1.CurrentRowIndex > 0 Then LastID = Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex - 1, 0))
					RefreshEstimatesView(LastID, "")
					ConnectionClose()
				End If
			End If
			' The flag is cleared even when the connection failed and no refresh happened.
			MustRefreshEstimatesWhenBack = False
		End If
		MNUXport2XL.Enabled = True
		MNUDocs.Enabled = True
		If QuickDevisInstalled Then MnuQD.Enabled = True
		DataGrid1.ReadOnly = True
		FireCellChanged()
		DataGrid1.Focus()
		' FullWasCalculated is left as it is here, unlike in DisplayCharts.
		LastItemSelectedInOV = 1
		FireCellChanged()
	End Sub
	''' <summary>
	''' Does the same as DisplayFilters with the estimates panel, recording panel index 2.
	''' </summary>
	Friend Sub DisplayEstimates()
		' Then show the estimates only    ***********************************
		Bilans.Visible = False
		Filtres.Visible = False
		Devis.Visible = True
		FilterExt.Visible = False
		BilansExt.Visible = False
		If GLB_ShowExtendedFields Then
			DevisExt.Visible = True
			DevisExt.BringToFront()
		End If
		Application.DoEvents()
		' First fill with data only if new display
		If MyLocation <> "Liste des projets" Then
			MyLocation = "Liste des projets"
			dvQUO.Sort = ""
			DataGrid1.DataSource = dvQUO            'if it's just a show/hide item, use only 1 datagrid to avoid selection problems
			DataGrid1.ColumnHeadersVisible = True
			If dvQUO.Table.Rows.Count > 0 Then ApplyFilter()
			' do this to redraw the Estimates box content in case we just updated parameters
			If MustRefreshEstimatesWhenBack = True Then
				If ConnectionOpen(False) Then
					RefreshAllEstimatesBoxes()
					Dim LastID As Integer
					If DataGrid1.CurrentRowIndex > 0 Then LastID = Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex - 1, 0))
					RefreshEstimatesView(LastID, "")
					ConnectionClose()
				End If
			End If
			MustRefreshEstimatesWhenBack = False
		End If
		MNUXport2XL.Enabled = True
		MNUDocs.Enabled = True
		If QuickDevisInstalled Then MnuQD.Enabled = True
		DataGrid1.ReadOnly = True
		FireCellChanged()
		DataGrid1.Focus()
		LastItemSelectedInOV = 2
		FireCellChanged()
	End Sub
	Private Sub AutoloadTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoloadTimer.Tick
		' Disabling the timer first makes this a one-shot tick, even if ConnectAndDisplay takes
		' long or shows dialogs.
		AutoloadTimer.Enabled = False
		If AlreadyPassedHere = False Then
			Try
				' The what's-new dialog appears only while no wnread.ini file sits in the
				' executable's folder. Any file error is ignored so that startup continues.
				If Dir(GetPath(Application.ExecutablePath) & "wnread.ini") = "" Then
					Dim wn As New whatsnew
					wn.ShowDialog()
				End If
			Catch ex As Exception
			End Try
			' AlreadyPassedHere keeps the dialog from showing again if the timer is re-enabled
			' later in the session.
			AlreadyPassedHere = True
		End If
		' If not connected, launch the connection form
		ConnectAndDisplay()
	End Sub
	''' <summary>
	''' Returns the form to its disconnected state: the grid is unbound, every panel is hidden, and
	''' only the connect, settings and quit menu items stay usable.
	''' </summary>
	Friend Sub CloseTheConnection()
		' Only the main connection is closed here. The slave is left to ConnectionClose.
		conn.Close()
		SQLQueryQUO = ""
		Panel4.Visible = False
		DataGrid1.ColumnHeadersVisible = True
		Application.DoEvents()
		DataGrid1.ReadOnly = True
		DataGrid1.Enabled = True
		DataGrid1.DataSource = Nothing
		Bilans.Visible = False
		Devis.Visible = False
		DevisExt.Visible = False
		Filtres.Visible = False
		BilansExt.Visible = False
		FilterExt.Visible = False
		Application.DoEvents()
		ToolBar1.Enabled = False
		MNUDisplay.Visible = False
		Application.DoEvents()
		' Clearing MyLocation makes the next Display call rebind the grid and reapply the filter.
		MyLocation = ""
		MNUConnectSettings.Enabled = True
		MNUConnect.Enabled = True
		MNUQuit.Enabled = True
		MNUDeconnect.Enabled = False
		MNUXport2XL.Enabled = False
		MNUDocs.Enabled = False
		MnuQD.Enabled = False
		MNUAdmin.Visible = False
		MNUDisplay.Visible = False
		MNURefresh.Enabled = False
		CustomerIdentifier.Text = ""
		CustomerIdentifier.Visible = False
		MyLicence.Enabled = False
		' The licence display is disabled, but CheckedOnceInSession is left set, so a later
		' reconnect skips the licence check.
		DatabaseIsLoaded = False
	End Sub
	''' <summary>
	''' Each close is wrapped so that a connection that was never opened, or was already disposed,
	''' does not stop the cleanup. This makes the routine usable from every failure path of
	''' ConnectionOpen.
	''' </summary>
	Friend Sub ConnectionClose()
		'When you close this application, make sure you close all connections
		Try
			conn.Close()
			conn.Dispose()
		Catch ex As Exception
		End Try
		If Remote_Replicate = True Then
			Try
				connslave.Close()
				connslave.Dispose()
			Catch ex As Exception
			End Try
		End If
		' Restores the cursor that ConnectionOpen set to WaitCursor.
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' The return value starts as False, so each Exit Function below reports failure.
	''' </summary>
	Friend Function ConnectionOpen(ByVal OpenSlaveOnly As Boolean) As Boolean
		'Returns TRUE if both connections were opened
		ConnectionOpen = False
		'precaution
		Try
			' Closing first makes a repeated call safe when an earlier one left connections open.
			' Errors are swallowed because they may not be open at all.
			conn.Close()
			conn.Dispose()
			If Remote_Replicate = True Then
				connslave.Close()
				connslave.Dispose()
			End If
		Catch ex As Exception
		End Try

		Cursor = Cursors.WaitCursor
		' With replication off, the main connection is opened whatever OpenSlaveOnly says. Only a
		' replicating setup can open the slave alone.
		If OpenSlaveOnly = False Or Remote_Replicate <> True Then
			Try
				conn.ConnectionString = GLB_ConnectionString
				conn.Open()
			Catch exMySQL As Exception
				Cursor = Cursors.Default
				MessageBox.Show("Impossible d'accèder à la base sur le serveur principal : " & Remote_Address _
				  & ControlChars.NewLine & "Vérifiez vos connexions SVP." & ControlChars.NewLine & ControlChars.NewLine & exMySQL.Message, "Erreur de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
				ConnectionClose()
				Exit Function
			End Try
		End If
		' The licence is read only once per session and only while Panel4 is hidden.
		If Panel4.Visible = False And CheckedOnceInSession = False Then
			Dim myCommand As MySqlCommand = New MySqlCommand
			Dim myAdapter As MySqlDataAdapter = New MySqlDataAdapter
			Dim myData As New DataTable
			Dim myDGS As New DataSet
			Dim dvMST As DataView
			' The check table is read through Master(), not conn. A failed read is reported as a
			' database that is not a master database.
			myCommand.Connection = Master()
			myCommand.CommandText = "SELECT * FROM masterdatabase.checkdata"
			Try
				myAdapter.SelectCommand = myCommand
				myData.Rows.Clear()
				myAdapter.Fill(myData)
			Catch exSQL As Exception
				Cursor = Cursors.Default
				MsgBox("Vous avez spécifié comme base de données maître une base qui ne permet pas l'écriture car elle n'est pas identifiée comme étant une 'master database'", MsgBoxStyle.Critical, "Connexion impossible")
				ConnectionClose()
				Return False
			End Try
			'Lecture du premier paramètre
			Try
				dvMST = New DataView(myData)
				' The filter is cleared and the rows are sorted by data_index, so Item(0) is the
				' lowest-indexed row, whose data_code holds the licence.
				dvMST.RowFilter = ""    'important so that we can dvMST(1) is interpreted correctly
				dvMST.Sort = "[data_index]"
				'Récupère le code licence
				Dim strcode As String = CStr(dvMST.Item(0).Row("data_code"))
				' The code must be exactly 255 characters: 85 groups of three decimal digits.
				If Len(strcode) <> 255 Then
					Cursor = Cursors.Default
					MsgBox("La base n'est pas intialisée et ne comporte pas de code licence valide !", MsgBoxStyle.Critical, "Pas de code valide")
					ConnectionClose()
					Return False
				End If
				Dim strspkd As String = ""
				Dim iii As Integer = 0
				Dim ppp As Integer
				' Each three-digit group is converted to a number and then to one character.
				' Option Strict Off allows the implicit string-to-integer conversion, and a
				' non-numeric group throws into the licence Catch below.
				For ppp = 1 To 85
					iii = Mid(strcode, 1 + (ppp - 1) * 3, 3)
					strspkd = strspkd & Chr(iii)
				Next ppp
				'OK, la chaine est spkode
				'    strspkd contains the string before despiking
				'    iii recomputes the 1st 4 chars
				'     nnn contains the Spikeculation matrix (unscrambling the chars)
				Dim nnn(85) As Integer
				nnn(1) = 7
				nnn(2) = 62
				nnn(3) = 39
				nnn(4) = 8
				nnn(5) = 64
				nnn(6) = 9
				nnn(7) = 56
				nnn(8) = 10
				nnn(9) = 33
				nnn(10) = 31
				nnn(11) = 35
				nnn(12) = 11
				nnn(13) = 2
				nnn(14) = 68
				nnn(15) = 29
				nnn(16) = 3
				nnn(17) = 85
				nnn(18) = 72
				nnn(19) = 17
				nnn(20) = 12
				nnn(21) = 16
				nnn(22) = 18
				nnn(23) = 19
				nnn(24) = 21
				nnn(25) = 14
				nnn(26) = 23
				nnn(27) = 6
				nnn(28) = 24
				nnn(29) = 25
				nnn(30) = 26
				nnn(31) = 27
				nnn(32) = 30
				nnn(33) = 1
				nnn(34) = 4
				nnn(35) = 59
				nnn(36) = 5
				nnn(37) = 32
				nnn(38) = 34
				nnn(39) = 67
				nnn(40) = 70
				nnn(41) = 36
				nnn(42) = 37
				nnn(43) = 38
				nnn(44) = 28
				nnn(45) = 40
				nnn(46) = 80
				nnn(47) = 41
				nnn(48) = 75
				nnn(49) = 42
				nnn(50) = 43
				nnn(51) = 44
				nnn(52) = 45
				nnn(53) = 46
				nnn(54) = 47
				nnn(55) = 15
				nnn(56) = 48
				nnn(57) = 49
				nnn(58) = 13
				nnn(59) = 50
				nnn(60) = 20
				nnn(61) = 51
				nnn(62) = 52
				nnn(63) = 53
				nnn(64) = 54
				nnn(65) = 55
				nnn(66) = 57
				nnn(67) = 58
				nnn(68) = 60
				nnn(69) = 65
				nnn(70) = 79
				nnn(71) = 61
				nnn(72) = 66
				nnn(73) = 73
				nnn(74) = 83
				nnn(75) = 69
				nnn(76) = 81
				nnn(77) = 84
				nnn(78) = 63
				nnn(79) = 74
				nnn(80) = 76
				nnn(81) = 71
				nnn(82) = 22
				nnn(83) = 82
				nnn(84) = 77
				nnn(85) = 78
				' nnns is built as the inverse of nnn: when nnn(a) = b, nnns(b) = a, so output
				' position b takes input character a.
				Dim nnns(85) As Integer
				For ppp = 1 To 85
					nnns(nnn(ppp)) = ppp
				Next ppp
				Dim strunscrambled As String = ""
				Dim iiii As Long
				For iiii = 1 To 85
					strunscrambled = strunscrambled & Mid(strspkd, nnns(iiii), 1)
				Next iiii
				'**redéterminer var3
				Dim var3 As Integer = CInt(Mid(strunscrambled, 81, 5))
				'**récupérer somme case1 à 80
				Dim var4 As Integer = 0
				' Characters 81 to 85 must hold a decimal number equal to the sum of the character
				' codes of characters 1 to 80. Any mismatch rejects the licence.
				Dim varxyz As Long
				For varxyz = 1 To 80
					var4 = var4 + Asc(Mid(strunscrambled, varxyz, 1))
				Next varxyz
				If var4 <> var3 Then
					Cursor = Cursors.Default
					MsgBox("Le code licence présent dans la base est invalide !", MsgBoxStyle.Critical, "Code invalide")
					ConnectionClose()
					Return False
				End If
				'Code licence valide
				'variable qui détermine l'offset de déspikulage en 2 chars
				Dim offsetvar As Integer = CInt(Mid(strunscrambled, 1, 2))
				' The first two characters give a numeric offset that is subtracted from the codes
				' of characters 3 to 80. This produces a 78-character string whose positions are
				' used below.
				Dim strdespiked As String = ""
				For iiii = 3 To 80
					strdespiked = strdespiked & Chr(Asc(Mid(strunscrambled, iiii, 1)) - offsetvar)
				Next iiii
				Dim strcipheredyears As String = Mid(strdespiked, 10, 2)
				' nb years
				Dim stryearcoding As String = Mid(strdespiked, 17, 2)
				' year coding coef
				'récupérer le nombre de mois et d'années
				Dim varmoisrestants As Integer = 0
				Dim varanneesrestantes As Integer = 0
				' Each of the two month characters is shifted down by 17 and the results are
				' joined as digits. A non-digit result makes CInt throw into the Catch.
				varmoisrestants = CInt(Chr(Asc(Mid(strcipheredyears, 1, 1)) - 17) & Chr(Asc(Mid(strcipheredyears, 2, 1)) - 17))
				' The value ZA sets the year to 0, and a year of 0 skips the expiry check
				' entirely.
				If stryearcoding = "ZA" Then
					varanneesrestantes = 0
				Else
					varanneesrestantes = CInt(Chr(Asc(Mid(stryearcoding, 1, 1)) - 17) & Chr(Asc(Mid(stryearcoding, 2, 1)) - 17))
				End If
				' The customer name is taken from up to 50 characters at position 26 and then cut
				' to the length stored in the first two characters.
				Dim strcustomer As String = Mid(strdespiked, 26, 50)
				'retirer les caractères de fin si nécessaire
				strcustomer = Strings.Left(strcustomer, CInt(Mid(strdespiked, 1, 2)))
				Dim mydate As Date = Now
				' The year limit is 2000 plus the decoded value, and the month limit allows
				' through the end of that month. With a value of N and a month of M, any later
				' year is rejected, and in year 2000+N any month after M is rejected.
				If varanneesrestantes > 0 Then
					If mydate.Year > 2000 + varanneesrestantes Then
						Cursor = Cursors.Default
						MsgBox("Votre licence a expiré pour cette base. Contactez votre revendeur !", MsgBoxStyle.Critical, "Licence expirée")
						ConnectionClose()
						Return False
					ElseIf mydate.Year = 2000 + varanneesrestantes Then
						If mydate.Month > varmoisrestants Then
							Cursor = Cursors.Default
							MsgBox("Votre licence a expiré pour cette base. Contactez votre revendeur !", MsgBoxStyle.Critical, "Licence expirée")
							ConnectionClose()
							Return False
						End If
					End If
				End If
				' These globals are set only after every check has passed, so a failed check
				' leaves the previous values in place.
				GLB_ThePMCustomer = strcustomer
				GLB_TheLimitMonth = varmoisrestants
				GLB_TheLimitYear = varanneesrestantes
				CustomerIdentifier.Text = strcustomer
				CustomerIdentifier.Visible = True
				MyLicence.Enabled = True
				CheckedOnceInSession = True
			Catch exLic As Exception
				Cursor = Cursors.Default
				MsgBox("Impossible de décoder la licence figurant dans la base !" & ControlChars.NewLine & ControlChars.NewLine & exLic.Message, MsgBoxStyle.Critical, "Licence invalide")
				ConnectionClose()
				Return False
			End Try
		End If
		' The slave opens last, so a slave failure closes the already opened main connection
		' through ConnectionClose and returns False.
		If Remote_Replicate = True Then
			Try
				connslave.ConnectionString = GLB_ConnectionSlave
				connslave.Open()
			Catch exMySQL As Exception
				Cursor = Cursors.Default
				MessageBox.Show("Impossible d'accèder à la base sur le serveur esclave : " & Remote_SlaveAddress _
				  & ControlChars.NewLine & "Vérifiez vos connexions SVP." & ControlChars.NewLine & ControlChars.NewLine & exMySQL.Message, "Erreur de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
				ConnectionClose()
				Exit Function
			End Try
		End If
		Return True
	End Function

	''' <summary>
	''' SharedString1 names the calling list. Its descriptor array, view and grid are taken from
	''' Outl. A table with a header row and one row per view entry is built and passed to
	''' XLRoutines.GetExcel.
	''' </summary>
	Friend Sub CSVExport()
		'Crée à la volée un array de string descriptif qui est passé à la routine d'export Excel
		Dim MyArrayDesc As Object = Nothing
		Dim MyGrid As Object = Nothing
		Dim MyView As Object = Nothing
		Dim strname As String = SharedString1
		Select Case strname
			Case "CALLEDFROMESTIMATES"
				MyArrayDesc = Outl.ArrayQUO
				MyView = Outl.dvQUO
				MyGrid = Outl.DataGrid1
			Case "CALLEDFROMCUSTOMERS"
				MyArrayDesc = Outl.MyCustomersList.ArrayFormatGrid
				MyView = Outl.MyCustomersList.DataV
				MyGrid = Outl.MyCustomersList.DataGrid1
			Case "CALLEDFROMINTERV"
				MyArrayDesc = Outl.MyForemenList.ArrayFormatGrid
				MyView = Outl.MyForemenList.DataV
				MyGrid = Outl.MyForemenList.DataGrid1
			Case "CALLEDFROMRA"
				MyArrayDesc = Outl.MyCiphersList.ArrayFormatGrid
				MyView = Outl.MyCiphersList.DataV
				MyGrid = Outl.MyCiphersList.DataGrid1
			Case "CALLEDFROMCOMPETITORS"
				MyArrayDesc = Outl.MyCompetitorsList.ArrayFormatGrid
				MyView = Outl.MyCompetitorsList.DataV
				MyGrid = Outl.MyCompetitorsList.DataGrid1
			Case "CALLEDFROMUSERS"
				MyArrayDesc = Outl.MyUsersList.ArrayFormatGrid
				MyView = Outl.MyUsersList.DataV
				MyGrid = Outl.MyUsersList.DataGrid1
			Case "CALLEDFROMCOSTENG"
				MyArrayDesc = Outl.MyCostersList.ArrayFormatGrid
				MyView = Outl.MyCostersList.DataV
				MyGrid = Outl.MyCostersList.DataGrid1
			' An unknown caller gets only a beep, and no export happens.
			Case Else
				Beep()
				Exit Sub
		End Select
		Dim i As Integer, j As Integer
		Try

			' Counts the descriptors whose position matches a loop index from 0 to UBound.
			' Positions beyond UBound are never matched. For example, positions 0, 1 and 5 among
			' three descriptors match only 0 and 1, leaving unused at 3.
			Dim unused As Integer = 1
			For i = 0 To UBound(MyArrayDesc)
				For j = 0 To UBound(MyArrayDesc)
					If MyArrayDesc(j).position = i Then
						unused = unused + 1
						Exit For
					End If
				Next
			Next i
			' VB bounds are inclusive, so the array has a header row plus MyView.Count data rows,
			' and one column more than the matched fields.
			Dim TheArray(MyView.Count, unused - 1) As Object
			'maintenant that we know the total number of fields, add a column
			unused = 0
			' Headers are written in position order with carriage returns removed. When this loop
			' ends, unused equals the number of matched fields.
			For i = 0 To UBound(MyArrayDesc)
				For j = 0 To UBound(MyArrayDesc)
					If MyArrayDesc(j).position = i Then
						TheArray(0, unused) = RemoveCR(CStr(MyArrayDesc(j).ShownName()))
						unused = unused + 1
						Exit For
					End If
				Next
			Next i


			' Cells are copied by grid row and column index, starting at column 0, not by
			' descriptor position.
			For i = 0 To MyView.Count - 1
				For j = 0 To unused - 1
					' A cell that cannot be read is left as Nothing, and the export continues.
					Try
						TheArray(i + 1, j) = MyGrid.Item(i, j)
					Catch ex As Exception
					End Try
				Next j
			Next i
			' The descriptor array is passed along with the data.
			XLRoutines.GetExcel(TheArray, MyArrayDesc)
		Catch ex As Exception
			Cursor = Cursors.Default
			MsgBox("Erreur d'export !" & ControlChars.NewLine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "")
		End Try
	End Sub
End Class
