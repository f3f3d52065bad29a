' Copies the record under the cursor of DataGrid1, or for the owner case the node selected in
' TreeView1, into fields of the Outl form, so that an entry picked here fills a quote field or a
' filter field there. Each handler first stores the row index and the record number from column 0
' in shared fields. The value of CalledFromForm then picks which Outl controls receive a display
' text and that number. Quote fields are written only while Outl.Devis is visible and ButtonChange
' does not read "Modifier". Filter fields are written only while Outl.Filtres is visible. After a
' successful insert the three shared drag fields go back to -1 and ResetDragBoxesColors is called.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient


Partial Public Class Customers
	Inherits System.Windows.Forms.Form
	

	''' <summary>
	''' Handles the first insert command. In every case except 5 it needs a current grid row whose
	''' column 0 converts to an integer record number.
	''' </summary>
	Private Sub Insert1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Insert1.Activate
		
		' Cleared first so that no number from an earlier insert survives. On the owner path it
		' stays 0, because that path never reads the grid.
		TheExchangedRecordNumber = 0
		
		' The owner case takes its value from TreeView1.SelectedNode, not from a grid row, so the
		' row checks below are skipped.
		If CalledFromForm = 5 Then
			GoTo NewOwner
		End If
		
		Try
			' An empty grid, a bad row index, or a column 0 value that Convert.ToInt32 rejects
			' (such as DBNull or non-numeric text) lands in the Catch. The user is then told to
			' place the cursor on a row, and the drag state is reset to -1.
			TheDraggedCustomerRow = DataGrid1.CurrentRowIndex
			TheExchangedRecordNumber = Convert.ToInt32(DataGrid1.Item(TheDraggedCustomerRow, 0))
		Catch myerror As Exception
			MsgBox("Le curseur doit être placé sur la ligne à partir de " & _
			"laquelle vous souhaitez insérer les données !", MsgBoxStyle.Exclamation, _
			"Pas de ligne de données")
			TheDraggedCustomerRow = -1
			DraggingFromWhichForm = -1
			TheExchangedRecordNumber = -1
			Exit Sub
		End Try
		
		' Catches a negative row index that did not raise an exception, so no case below reads a
		' row that does not exist.
		If TheDraggedCustomerRow <= -1 Then
			TheDraggedCustomerRow = -1
			DraggingFromWhichForm = -1
			TheExchangedRecordNumber = -1
			Exit Sub
		End If
		
NewOwner: 
		Select Case CalledFromForm
			
			Case 0 ' MAIN customer on quote requested
				
				If Outl.Devis.Visible = True Then
					
					' When the button text is exactly "Modifier", the quote is treated as not
					' editable. Nothing is written, and the state is reset before leaving.
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						' The display text is column 2 trimmed, followed by column 1 in
						' parentheses. For example, "North Site " and "C12" give "North Site
						' (C12)". The number field gets the record number with no decimals.
						Outl.CustomerQuote.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
						" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                        Outl.NumberCustomer.Text = Format(TheExchangedRecordNumber, "0")
						
						' The extra parentheses pass a copy of the shared field, so a ByRef
						' parameter cannot change TheExchangedRecordNumber.
						Outl.FillContactsList((TheExchangedRecordNumber), Outl.ClientCTN)
						
						' After the list is refilled, the contacts combo is enabled and set to its
						' first item only when it holds more than one item. With zero or one item
						' it is disabled.
						If Outl.ClientCTN.Items.Count > 1 Then
							
							Outl.ClientCTN.SelectedIndex = 0
                            Outl.ClientCTN.Enabled = True
							
						Else
                            Outl.ClientCTN.Enabled = False
							
						End If
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					' Clearing the shared drag fields ends this insert, so a later insert cannot
					' reuse this row or number.
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				ElseIf Outl.Filtres.Visible = True Then
					
					' Same text and number as the quote branch, but written to the filter
					' controls. There is no edit-mode check in this branch.
					Outl.Combofltcustomer.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
					" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
					Outl.Xfltcustomer.Text = Format(TheExchangedRecordNumber, "0")
					
                    Outl.FillContactsList(TheExchangedRecordNumber, Outl.FltCus)
					
                    If Outl.FltCus.Items.Count > 1 Then
						
                        Outl.FltCus.SelectedIndex = 0
                        Outl.FltCus.Enabled = True
						
					Else
						
                        Outl.FltCus.Enabled = False
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
				
			Case 1 ' MAIN foreman on quote requested
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						Outl.ForemanQuote.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
						" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                        Outl.NumberForeman.Text = Format(TheExchangedRecordNumber, "0")
						
						Outl.FillContactsList((TheExchangedRecordNumber), Outl.ForemanCTN)
						
						If Outl.ForemanCTN.Items.Count > 1 Then
							
							Outl.ForemanCTN.SelectedIndex = 0
                            Outl.ForemanCTN.Enabled = True
							
						Else
                            Outl.ForemanCTN.Enabled = False
							
						End If
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				ElseIf Outl.Filtres.Visible = True Then
					
					Outl.Combofltforeman.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
					" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
					Outl.Xfltforeman.Text = Format(TheExchangedRecordNumber, "0")
					
                    Outl.FillContactsList(TheExchangedRecordNumber, Outl.FltFor)
					
                    If Outl.FltFor.Items.Count > 1 Then
						
                        Outl.FltFor.SelectedIndex = 0
                        Outl.FltFor.Enabled = True
						
					Else
						
                        Outl.FltFor.Enabled = False
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
				
			Case 2 ' SALESMAN customer on quote requested
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						' This case builds its text from column 3 instead of column 2. No contacts
						' list is refilled here.
						Outl.CipherQuote.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 3)) & _
						" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                        Outl.NumberCipher.Text = Format(TheExchangedRecordNumber, "0")
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				ElseIf Outl.Filtres.Visible = True Then
					Outl.combofltcipher.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 3)) & _
					" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
					Outl.Xfltcipher.Text = Format(TheExchangedRecordNumber, "0")
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
				
			Case 3 ' Insert SALESMAN NAME
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						' IsInList records whether the person is already shown, so the same record
						' number is never added twice.
						Dim TestRows As Integer = 0
						Dim IsInList As Boolean = False
						
						' Any error while scanning or converting is reported, and nothing is
						' added in that case. The drag state is then reset as on other error paths.
						Try
							
							' Only entries longer than 150 characters are compared. Their last 15
							' characters, trimmed, are read as the record number. For example,
							' "Name (12)" plus 150 spaces plus "345" is 162 characters long; its
							' last 15 characters trim to "345", and CInt gives 345.
							For TestRows = 0 To Outl.ShownListBox.Items.Count - 1
								
								If Len(Outl.ShownListBox.Items.Item(TestRows)) > 150 Then
									
									If CInt(Trim(Microsoft.VisualBasic.Right(Outl.ShownListBox.Items.Item(TestRows), 15))) = TheExchangedRecordNumber Then
										
										IsInList = True
										Exit For
										
									End If
									
								End If
								
							Next TestRows
							
							' Each entry holds the visible name, 150 spaces, and then the number.
							' This padding is what lets the scan above find the number in the
							' rightmost 15 characters.
							If (IsInList = False) Then Outl.ShownListBox.Items.Add(Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & " (" & _
							Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")" & Space(150) & _
							Format(TheExchangedRecordNumber, "0"))
							
						Catch myerror As Exception
							
							' A conversion error from an entry whose tail is not numeric also ends
							' up here, so the new person is not added.
							MsgBox("Impossible d'ajouter cette personne à la liste !" & vbCrLf & myerror.Message, MsgBoxStyle.Exclamation, "Insertion impossible")
							TheDraggedCustomerRow = -1
							DraggingFromWhichForm = -1
							TheExchangedRecordNumber = -1
							Exit Sub
							
						End Try
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				ElseIf Outl.Filtres.Visible = True Then
					
					Outl.Combofltwhogotit.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
					" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
					Outl.Xfltwhogotit.Text = Format(TheExchangedRecordNumber, "0")
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
				
				
			Case 5 ' ChangeOwner
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						' With no node selected, the quote falls back to GLB_MyBranchName and
						' GLB_MyBranch and beeps. Otherwise the node text and its Tag become the
						' group name and number.
						If (TreeView1.SelectedNode Is Nothing) = True Then
							
							Outl.GroupQuote.Text = GLB_MyBranchName
							Outl.NumberGroup.Text = GLB_MyBranch
							Beep()
							
						Else
							
							Outl.GroupQuote.Text = Trim(TreeView1.SelectedNode.Text)
							Outl.NumberGroup.Text = Trim(TreeView1.SelectedNode.Tag)
							
						End If
						
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Outl.ResetDragBoxesColors()
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
				ElseIf Outl.Filtres.Visible = True Then
					
					' In the filter view, no selection clears both owner fields (with a beep)
					' instead of falling back to a default.
					If (TreeView1.SelectedNode Is Nothing) = True Then
						
						Outl.ComboFltOwner.Text = ""
						Outl.XFltOwner.Text = ""
						Beep()
						
					Else
						
						Outl.ComboFltOwner.Text = Trim(TreeView1.SelectedNode.Text)
						Outl.XFltOwner.Text = Trim(TreeView1.SelectedNode.Tag)
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
				' This reset runs after the view checks as well, so in this case the drag state is
				' cleared even when neither view is visible.
				TheDraggedCustomerRow = -1
				DraggingFromWhichForm = -1
				TheExchangedRecordNumber = -1
				
			Case 6 ' Insert CarriedOut by
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
                        ' Column 3 and column 1 form the display text, as in case 2, and the grid
                        ' record number fills NumberCost.
                        Outl.CostQuote.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 3)) & _
                        " (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                        Outl.NumberCost.Text = Format(TheExchangedRecordNumber, "0")
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
                ElseIf Outl.Filtres.Visible = True Then
                    ' The filter branch mirrors the quote branch, without the edit-mode check.
                    Outl.CombofltCostEng.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 3)) & _
                    " (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                    Outl.XfltCostEng.Text = Format(TheExchangedRecordNumber, "0")
                    TheDraggedCustomerRow = -1
                    DraggingFromWhichForm = -1
                    TheExchangedRecordNumber = -1
                    Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
		End Select
		
	End Sub
	

	''' <summary>
	''' Handles the second insert command. It has no owner path, so it always needs a current grid
	''' row with a numeric column 0.
	''' </summary>
	Private Sub Insert2_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Insert2.Activate
		
		' Cleared before the grid read for the same reason as in the first handler.
		TheExchangedRecordNumber = 0
		
		Try
			TheDraggedCustomerRow = DataGrid1.CurrentRowIndex
			TheExchangedRecordNumber = Convert.ToInt32(DataGrid1.Item(TheDraggedCustomerRow, 0))
		Catch myerror As Exception
			MsgBox("Le curseur doit être placé sur la ligne à partir de " & _
			"laquelle vous souhaitez insérer les données !", MsgBoxStyle.Exclamation, _
			"Pas de ligne de données")
			TheDraggedCustomerRow = -1
			DraggingFromWhichForm = -1
			TheExchangedRecordNumber = -1
			Exit Sub
		End Try
		
		If TheDraggedCustomerRow <= -1 Then
			TheDraggedCustomerRow = -1
			DraggingFromWhichForm = -1
			TheExchangedRecordNumber = -1
			Exit Sub
		End If
		
		' Only value 1 is handled here. Any other value of CalledFromForm leaves the Select
		' without writing to Outl.
		Select Case CalledFromForm 
			
			Case 1 ' MAIN architect on quote requested
				
				If Outl.Devis.Visible = True Then
					
					If (Outl.ButtonChange.Text <> "Modifier") Then
						
						Outl.ArchitectQuote.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
						" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
                        Outl.NumberArchitect.Text = Format(TheExchangedRecordNumber, "0")
						
						' Refills the IngeCTN list from the record number. The enabled state then
						' follows the same rule as the other contacts lists: more than one item
						' selects the first one and enables the combo.
						Outl.FillContactsList((TheExchangedRecordNumber), Outl.IngeCTN)
						
						If Outl.IngeCTN.Items.Count > 1 Then
							
							Outl.IngeCTN.SelectedIndex = 0
                            Outl.IngeCTN.Enabled = True
							
						Else
                            Outl.IngeCTN.Enabled = False
							
						End If
						
					Else
						
						MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
						TheDraggedCustomerRow = -1
						DraggingFromWhichForm = -1
						TheExchangedRecordNumber = -1
						Exit Sub
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				ElseIf Outl.Filtres.Visible = True Then
					
					Outl.Combofltinge.Text = Trim(DataGrid1.Item(TheDraggedCustomerRow, 2)) & _
					" (" & Trim(DataGrid1.Item(TheDraggedCustomerRow, 1)) & ")"
					Outl.Xfltinge.Text = Format(TheExchangedRecordNumber, "0")
					
                    ' The filter contacts list FltInge follows the same rule: it is enabled and
                    ' set to its first item only when it holds more than one item.
                    Outl.FillContactsList(TheExchangedRecordNumber, Outl.FltInge)
					
                    If Outl.FltInge.Items.Count > 1 Then
						
                        Outl.FltInge.SelectedIndex = 0
                        Outl.FltInge.Enabled = True
						
					Else
						
                        Outl.FltInge.Enabled = False
						
					End If
					
					TheDraggedCustomerRow = -1
					DraggingFromWhichForm = -1
					TheExchangedRecordNumber = -1
					Outl.ResetDragBoxesColors()
					
				Else
					
					MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
					
				End If
				
		End Select
		
	End Sub
	

End Class
