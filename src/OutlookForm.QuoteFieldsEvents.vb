' Handles the quote form's party fields. It covers dragging a grid row into the winner box, the
' competitor list and the winner filter combo, clearing a field by right-clicking its label, and
' the buttons that open the pick-list windows. All drag handlers share form-level state that must
' be set before a drop: DraggingFromWhichForm, TheDraggedCustomerRow, TheExchangedRecordNumber and
' CustomersExchangeString. The enter and over handlers only choose the cursor effect; the drop
' handlers copy the name and record number, set the three numeric fields back to -1 and restore
' the look of the drop boxes. Each quote field change, and the AO kind combo, calls
' BuildNumEstimate, while Timer4 copies the users tree selection into the group field.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Partial Public Class OutlookForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills the winner name and its record number from the dragged row, then clears the drag state
	''' whether or not anything was copied.
	''' </summary>
	Private Sub WhoGotItQuote_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles WhoGotItQuote.DragDrop
		' Only a drag whose source is marked 3 is accepted; any other value, including the -1 left
		' by a finished drop, refuses the drop and leaves both boxes untouched.
		If DraggingFromWhichForm <> 3 Then
			e.Effect = System.Windows.Forms.DragDropEffects.None
			Exit Sub
		End If
		
		'If the mouse was in the client area, copy to the appropriate box(es)
		If TheDraggedCustomerRow > -1 Then 
            ' The True argument lets the check also accept data that can be converted to the grid
            ' format, not only that exact format.
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
			WhoGotItQuote.Text = CustomersExchangeString
            ' Format with "0" writes the record number as a plain integer with no separators, so
            ' 1234 becomes "1234".
            NumberWhoGotIt.Text = Format(TheExchangedRecordNumber, "0")

			End If
		End If

        ' Setting these back to -1 makes every later drag event fail the source and row checks
        ' until a new drag fills them again, so a stray drop cannot reuse the last row.
        TheDraggedCustomerRow = -1
		DraggingFromWhichForm = -1
		TheExchangedRecordNumber = -1
		' Puts the borders and background colours of all drop targets back to normal through Outl.
		Outl.ResetDragBoxesColors()
		
	End Sub
	
	''' <summary>
	''' Chooses the cursor for a drag entering the competitor list: Copy only when the source is
	''' marked 3, a row is recorded and the data carries the grid format; every other case shows
	''' None.
	''' </summary>
	Private Sub ShownListBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ShownListBox.DragEnter
		If DraggingFromWhichForm <> 3 Then
			e.Effect = System.Windows.Forms.DragDropEffects.None
			Exit Sub
		End If

        'If the mouse is in the client area, Display the "can drop" mouse pointer
        If TheDraggedCustomerRow > -1 Then
            ' The border is not changed here: under Mono a new border makes the box's window anew,
            ' and the drag then loses its drop.
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                e.Effect = System.Windows.Forms.DragDropEffects.Copy
            Else
                e.Effect = System.Windows.Forms.DragDropEffects.None
            End If
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If

    End Sub
	
	''' <summary>
	''' Repeats the entry checks on each mouse move over the list, so the cursor turns to None as
	''' soon as the drag state is cleared.
	''' </summary>
	Private Sub ShownListBox_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ShownListBox.DragOver
		If DraggingFromWhichForm <> 3 Then
			e.Effect = System.Windows.Forms.DragDropEffects.None
			Exit Sub
		End If

        'If the mouse is in the client area, Display the "can drop" mouse pointer
        If TheDraggedCustomerRow > -1 Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                e.Effect = System.Windows.Forms.DragDropEffects.Copy
            End If
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If

    End Sub
	
	''' <summary>
	''' Appends the dragged competitor to the list unless an entry with the same record number is
	''' already there, then clears the drag state.
	''' </summary>
	Private Sub ShownListBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ShownListBox.DragDrop
		Dim NewForm As Integer
		Dim JustCheckItem As Boolean
		
		If DraggingFromWhichForm <> 3 Then
			e.Effect = System.Windows.Forms.DragDropEffects.None
			Exit Sub
		End If
		
		'If the mouse was in the client area, copy to the competitors box
		If TheDraggedCustomerRow > -1 Then 
			' Any exception, such as a suffix CInt cannot read, is swallowed, so the list keeps
			' its current items while the drag state below is still reset.
			Try
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
					'check if the competitor is already available
					For NewForm = 0 To ShownListBox.Items.Count - 1
                        ' Only entries longer than 150 characters carry the name, 150 spaces and
                        ' the record number, so shorter ones are skipped rather than parsed.
                        If Len(ShownListBox.Items.Item(NewForm)) > 150 Then
                            ' The last 15 characters hold the number plus padding: "Dupont" + 150
                            ' spaces + "42" is 158 characters, its right 15 are 13 spaces and
                            ' "42", trimmed and converted to 42.
                            If CInt(Trim(Microsoft.VisualBasic.Right(ShownListBox.Items.Item(NewForm), 15))) = TheExchangedRecordNumber Then
                                JustCheckItem = True
                                Exit For
                            End If
                        End If
					Next NewForm
					
					' JustCheckItem starts False, so an empty list or a list with no match always
					' adds the item.
					If JustCheckItem = False Then 
						' The entry stores the visible name first and the record number after 150
						' spaces, which the duplicate check and the removal prompt rely on.
						ShownListBox.Items.Add(CustomersExchangeString & Space(150) & Format(TheExchangedRecordNumber, "0"))
					End If
				End If

		 Catch myException As Exception
		 End Try
		End If

        ' Clears the shared drag state so later events on any drop target refuse the finished
        ' drag.
        TheDraggedCustomerRow = -1
		DraggingFromWhichForm = -1
		TheExchangedRecordNumber = -1
        ResetDragBoxesColors()

	End Sub
	
	''' <summary>
	''' Restores the normal three-dimensional border of every drop box and gives each box the
	''' background that matches its editable state; called after each drop.
	''' </summary>
	Friend Sub ResetDragBoxesColors()
        DesignerQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        CustomerQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ForemanQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ArchitectQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        CipherQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        CostQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        GroupQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        WhoGotItQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		
		' The seven quote fields follow LabelEstimate: grey Control background while it is
		' disabled, white Window background while it is enabled.
		If LabelEstimate.Enabled = False Then
            CipherQuote.BackColor = System.Drawing.SystemColors.Control
            CostQuote.BackColor = System.Drawing.SystemColors.Control
            GroupQuote.BackColor = System.Drawing.SystemColors.Control
            ArchitectQuote.BackColor = System.Drawing.SystemColors.Control
            ForemanQuote.BackColor = System.Drawing.SystemColors.Control
            DesignerQuote.BackColor = System.Drawing.SystemColors.Control
            CustomerQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            CipherQuote.BackColor = System.Drawing.SystemColors.Window
            CostQuote.BackColor = System.Drawing.SystemColors.Window
            GroupQuote.BackColor = System.Drawing.SystemColors.Window
            ArchitectQuote.BackColor = System.Drawing.SystemColors.Window
            ForemanQuote.BackColor = System.Drawing.SystemColors.Window
            DesignerQuote.BackColor = System.Drawing.SystemColors.Window
            CustomerQuote.BackColor = System.Drawing.SystemColors.Window
        End If
		
        ' The winner box follows its own Enabled flag instead of LabelEstimate, matching its
        ' DragLeave handler.
        If WhoGotItQuote.Enabled = False Then
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Window
        End If

        ' The competitor list only gets its border restored; its colour is never changed here.
        ShownListBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

        ' Filter combos are given the Window background unconditionally, whatever the state of
        ' LabelEstimate.
        ComboFltOwner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ComboFltOwner.BackColor = System.Drawing.SystemColors.Window


        Combofltinge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Combofltinge.BackColor = System.Drawing.SystemColors.Window
        CombofltBE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        CombofltBE.BackColor = System.Drawing.SystemColors.Window
        Combofltforeman.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Combofltforeman.BackColor = System.Drawing.SystemColors.Window
        Combofltwhogotit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Combofltwhogotit.BackColor = System.Drawing.SystemColors.Window
        Combofltcustomer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Combofltcustomer.BackColor = System.Drawing.SystemColors.Window
        combofltcipher.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        combofltcipher.BackColor = System.Drawing.SystemColors.Window
        CombofltCostEng.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        CombofltCostEng.BackColor = System.Drawing.SystemColors.Window

    End Sub

	''' <summary>
	''' Undoes any drag highlight on the designer box when the pointer leaves, using the same colour
	''' rule as ResetDragBoxesColors; the six quote-field handlers that follow do the same for their
	''' own box.
	''' </summary>
	Private Sub DesignerQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerQuote.DragLeave
        DesignerQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            DesignerQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            DesignerQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub customerQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerQuote.DragLeave
        CustomerQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            CustomerQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            CustomerQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub ForemanQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForemanQuote.DragLeave
        ForemanQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            ForemanQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            ForemanQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub ArchitectQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArchitectQuote.DragLeave
        ArchitectQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            ArchitectQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            ArchitectQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	''' <summary>
	''' The winner box takes its colour from its own Enabled flag, as in ResetDragBoxesColors.
	''' </summary>
	Private Sub WhoGotItQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhoGotItQuote.DragLeave
        WhoGotItQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        If WhoGotItQuote.Enabled = False Then
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub CostQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CostQuote.DragLeave
        CostQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            ' that's normal and write protected
            CostQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            CostQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub CipherQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CipherQuote.DragLeave
        CipherQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            CipherQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            CipherQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	Private Sub GroupQuote_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupQuote.DragLeave
        GroupQuote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		If LabelEstimate.Enabled = False Then
            GroupQuote.BackColor = System.Drawing.SystemColors.Control
        Else
            GroupQuote.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
	
	''' <summary>
	''' Only the border is restored, since the list's colour is never altered during a drag.
	''' </summary>
	Private Sub ShownListBox_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShownListBox.DragLeave
        ShownListBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub
	
	''' <summary>
	''' Opens the competitors window, just as ButtonWhoGotIt does.
	''' </summary>
	Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.Click
		DisplayCompetitorsWindow()
	End Sub
	
	''' <summary>
	''' Right-clicking this label offers to clear the business manager field; the following label
	''' handlers follow the same pattern for their own field.
	''' </summary>
	Private Sub Label88_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label88.MouseDown
		Dim Rep As MsgBoxResult
		
        ' Nothing is asked unless it is a right click, the field can be edited and it holds a
        ' name; with And, every part of the condition is evaluated.
        If e.Button = System.Windows.Forms.MouseButtons.Right And CipherQuote.Enabled = True And CipherQuote.Text <> "" Then
            ' Resets the form cursor so the dialog does not show a drag or wait cursor.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Style 36 is Yes/No buttons with the question icon, so Rep is either Yes or No.
            Rep = MsgBox("Confirmer vous la suppression du responsable d'affaires pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                CipherQuote.Text = ""
                ' The hidden number box is set to 0 together with the emptied name, so both fields
                ' stay consistent.
                NumberCipher.Text = "0"
            End If
        End If
	End Sub
	
	Private Sub Label188_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label188.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And CostQuote.Enabled = True And CostQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression du responsable d'études pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                CostQuote.Text = ""
                NumberCost.Text = "0"
            End If
        End If
	End Sub
	
	Private Sub Button10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseDown
		Dim Rep As MsgBoxResult
		
        ' The group is never emptied: it can be reset only when it differs from GLB_MyBranchName,
        ' and a reset puts the user's own branch back.
        If e.Button = System.Windows.Forms.MouseButtons.Right And GroupQuote.Enabled = True And GroupQuote.Text <> GLB_MyBranchName Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression du groupe pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                GroupQuote.Text = GLB_MyBranchName
                NumberGroup.Text = GLB_MyBranch
            End If
        End If
	End Sub
	
	Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And CustomerQuote.Enabled = True And CustomerQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression du client pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                CustomerQuote.Text = ""
                NumberCustomer.Text = "0"
                ' Clearing the customer also empties and disables its contact list, since those
                ' contacts belong to the removed party.
                ClientCTN.Items.Clear()
                ClientCTN.Enabled = False
            End If
        End If
	End Sub
	
	Private Sub Label9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label9.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And ForemanQuote.Enabled = True And ForemanQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression du maître d'oeuvre pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                ForemanQuote.Text = ""
                NumberForeman.Text = "0"
                ForemanCTN.Items.Clear()
                ForemanCTN.Enabled = False
            End If
        End If
	End Sub
	
	Private Sub Label24_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label24.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And ArchitectQuote.Enabled = True And ArchitectQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression de l'architecte pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                ArchitectQuote.Text = ""
                NumberArchitect.Text = "0"
                IngeCTN.Items.Clear()
                IngeCTN.Enabled = False
            End If
        End If
	End Sub
	
	Private Sub Label23_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label23.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And DesignerQuote.Enabled = True And DesignerQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression du bureau d'études pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                DesignerQuote.Text = ""
                NumberDesigner.Text = "0"
                BeCTN.Items.Clear()
                BeCTN.Enabled = False
            End If
        End If
	End Sub
	
	Private Sub Label6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseDown
		Dim Rep As MsgBoxResult
		
        If e.Button = System.Windows.Forms.MouseButtons.Right And WhoGotItQuote.Enabled = True And WhoGotItQuote.Text <> "" Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Rep = MsgBox("Confirmer vous la suppression de l'adjudicataire pour ce projet ?", 36, "Supprimer ?")
            If Rep = MsgBoxResult.Yes Then
                WhoGotItQuote.Text = ""
                NumberWhoGotIt.Text = "0"
            End If
        End If
	End Sub
	
	''' <summary>
	''' Right-clicking a selected competitor asks for confirmation and then removes that entry from
	''' the list.
	''' </summary>
	Private Sub ShownListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ShownListBox.MouseDown
        Dim Rep As MsgBoxResult
		
		Try
			
			' Exits when no entry is selected, so a right click on empty space does nothing.
			If ShownListBox.SelectedItem = Nothing Then Exit Sub

			If e.Button = System.Windows.Forms.MouseButtons.Right And ShownListBox.Enabled = True Then
				Me.Cursor = System.Windows.Forms.Cursors.Default
                ' The prompt shows only the first 100 characters, trimmed, which is the name part
                ' ahead of the 150 spaces and the record number.
                Rep = MsgBox("Confirmer vous la suppression du concurrent " & Trim(Microsoft.VisualBasic.Left(ShownListBox.SelectedItem, 100)) & " ?", 36, "Supprimer ?")
				If Rep = MsgBoxResult.Yes Then
                    ShownListBox.Items.Remove(ShownListBox.SelectedItem)
				End If
				
			End If
			
		Catch myException As Exception
		End Try
		
	End Sub
	
	''' <summary>
	''' A left click on the group button opens the users window; its MouseDown handler handles the
	''' right-click reset.
	''' </summary>
	Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        DisplayUsersWindow()
    End Sub 'Button10_Click
	
	''' <summary>
	''' Any change of a quote field, including one made in code by a clear or a drop, calls
	''' BuildNumEstimate; the handlers below do the same for the other fields and the AO kind combo.
	''' </summary>
	Private Sub GroupQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	''' <summary>
	''' Copies the node selected in the users window into the group field and its number, falling
	''' back to the user's own branch.
	''' </summary>
	Private Sub Timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer4.Tick
		' The timer disables itself first, so each enabling produces exactly one copy.
		Timer4.Enabled = False
		
		' If the users window does not exist, the group field keeps its current value.
		If MyUsersList Is Nothing Then Exit Sub
		' With no node selected, the group returns to the user's branch and a beep signals that no
		' choice was taken.
		If MyUsersList.TreeView1.SelectedNode Is Nothing Then
			GroupQuote.Text = GLB_MyBranchName
            NumberGroup.Text = GLB_MyBranch
			Beep()
		Else
			' The node text becomes the group name and its Tag the group number, each trimmed;
			' setting the text in turn calls BuildNumEstimate.
			GroupQuote.Text = Trim(MyUsersList.TreeView1.SelectedNode.Text)
			NumberGroup.Text = Trim(CStr(MyUsersList.TreeView1.SelectedNode.Tag))
		End If
	End Sub
	
	Private Sub CipherQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CipherQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub CostQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CostQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub CustomerQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub ForemanQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForemanQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub ArchitectQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArchitectQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub DesignerQuote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerQuote.TextChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub ComboKindAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboKindAO.SelectedIndexChanged
		BuildNumEstimate()
	End Sub
	
	Private Sub ButtonWhoGotIt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonWhoGotIt.Click
		DisplayCompetitorsWindow()
	End Sub
	
	Private Sub ButtonGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonGroup.Click
		DisplayUsersWindow()
	End Sub
	
	Private Sub ButtonCipher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCipher.Click
		DisplayCiphersWindow()
	End Sub
	
	Private Sub ButtonCostEng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCostEng.Click
		DisplayCostersWindow()
	End Sub
	
	Private Sub ButtonCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCustomer.Click
		DisplayCustomersWindow()
	End Sub
	
	Private Sub Buttonforeman_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonforeman.Click
		DisplayForemenWindow()
	End Sub
	
	''' <summary>
	''' The engineering and design office buttons open the same foremen window as Buttonforeman.
	''' </summary>
	Private Sub ButtonInge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonInge.Click
		DisplayForemenWindow()
	End Sub
	
	Private Sub ButtonBE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonBE.Click
		DisplayForemenWindow()
	End Sub
	
	''' <summary>
	''' Right-clicking the button clears the design office filter, its number, and empties and
	''' disables its contact filter list; the next three handlers do the same for their own filters.
	''' </summary>
	Private Sub ButtonBE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonBE.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			CombofltBE.Text = ""
			XFltBE.Text = "0"
			FltBe.Items.Clear()
            FltBe.Enabled = False
        End If
	End Sub
	
	Private Sub ButtonInge_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonInge.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Combofltinge.Text = ""
			Xfltinge.Text = "0"
			FltInge.Items.Clear()
            FltInge.Enabled = False
        End If
	End Sub
	
	Private Sub Buttonforeman_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Buttonforeman.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Combofltforeman.Text = ""
			Xfltforeman.Text = "0"
			FltFor.Items.Clear()
            FltFor.Enabled = False
        End If
	End Sub
	
	Private Sub ButtonCustomer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonCustomer.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Combofltcustomer.Text = ""
			Xfltcustomer.Text = "0"
			FltCus.Items.Clear()
            FltCus.Enabled = False
        End If
	End Sub
	
	''' <summary>
	''' The cipher and cost filters have no contact list, so only the combo and its number are
	''' cleared.
	''' </summary>
	Private Sub ButtonCipher_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonCipher.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			combofltcipher.Text = ""
			Xfltcipher.Text = "0"
		End If
	End Sub
	
	Private Sub ButtonCosteng_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonCostEng.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			CombofltCostEng.Text = ""
			XfltCostEng.Text = "0"
		End If
	End Sub
	
	''' <summary>
	''' Right-clicking the group button clears the owner filter combo and empties its number box.
	''' </summary>
	Private Sub ButtonGroup_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonGroup.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			ComboFltOwner.Text = ""
			XFltOwner.Text = ""
		End If
	End Sub
	
	Private Sub ButtonWhoGotIt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonWhoGotIt.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Combofltwhogotit.Text = ""
			Xfltwhogotit.Text = "0"
		End If
	End Sub

    ''' <summary>
    ''' Restores the winner filter combo's border and white background when a drag leaves it.
    ''' </summary>
    Private Sub ComboFltWhoGotIt_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combofltwhogotit.DragLeave
        Combofltwhogotit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Combofltwhogotit.BackColor = System.Drawing.SystemColors.Window
    End Sub

    ''' <summary>
    ''' Accepts a drag into the winner filter combo on the same conditions as the competitor list,
    ''' setting the combo background to Window when it accepts.
    ''' </summary>
    Private Sub ComboFltWhoGotIt_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltwhogotit.DragEnter
        If DraggingFromWhichForm <> 3 Then
            e.Effect = System.Windows.Forms.DragDropEffects.None
            Exit Sub
        End If

        'If the mouse is in the client area, Display the "can drop" mouse pointer
        If TheDraggedCustomerRow > -1 Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                e.Effect = System.Windows.Forms.DragDropEffects.Copy
                Combofltwhogotit.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = System.Windows.Forms.DragDropEffects.None
            End If
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If

    End Sub

    Private Sub ComboFltWhoGotIt_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltwhogotit.DragOver
        If DraggingFromWhichForm <> 3 Then
            e.Effect = System.Windows.Forms.DragDropEffects.None
            Exit Sub
        End If

        'If the mouse is in the client area, Display the "can drop" mouse pointer
        If TheDraggedCustomerRow > -1 Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                e.Effect = System.Windows.Forms.DragDropEffects.Copy
            End If
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Copies the dragged name and record number into the winner filter and its number box, then
    ''' clears the drag state just as the winner box drop does.
    ''' </summary>
    Private Sub ComboFltWhoGotIt_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltwhogotit.DragDrop
        If DraggingFromWhichForm <> 3 Then
            e.Effect = System.Windows.Forms.DragDropEffects.None
            Exit Sub
        End If

        'If the mouse was in the client area, copy to the appropriate box(es)
        If TheDraggedCustomerRow > -1 Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                Combofltwhogotit.Text = CustomersExchangeString
                Xfltwhogotit.Text = Format(TheExchangedRecordNumber, "0")

            End If
        End If

        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

    ''' <summary>
    ''' Restores the owner filter combo's border and white background when a drag leaves it.
    ''' </summary>
    Private Sub ComboFltOwner_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFltOwner.DragLeave
        ComboFltOwner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ComboFltOwner.BackColor = System.Drawing.SystemColors.Window
    End Sub

    
End Class
