' Handles drag-and-drop from picker windows onto the filter combo boxes, plus the small handlers
' that clear or reset filter and quote fields. All drag handlers share form-level state:
' DraggingFromWhichForm says which picker started the drag, TheDraggedCustomerRow is above -1
' while a row is being dragged, and CustomersExchangeString and TheExchangedRecordNumber carry the
' dropped name and its record number. A combo accepts a drop only when the source code and the
' data format match its own. Each completed drop writes the name into the combo and the number
' into its paired X field, then sets the shared state back to -1. Typing in a combo resets its
' paired number to "0".
Imports System.Data.OleDb
Imports stdole
Imports System.Drawing.Color
Imports Microsoft.Win32

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form


#Region "Draggin over the Filter comboboxes controls "

    ''' <summary>
    ''' Accepts a drag only from source 5, a TreeView, and only while a row is marked as dragged;
    ''' any other source gets no drop effect.
    ''' </summary>
    Private Sub ComboFltOwner_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ComboFltOwner.DragEnter

        ' Source 5 is the only code this combo accepts; every drag from another picker is refused
        ' here before the row or format is looked at.
        If DraggingFromWhichForm <> 5 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' A value of -1 means no drag is in progress, because every drop handler in this class
        ' sets it back to -1 when it finishes.
        If TheDraggedCustomerRow > -1 _
        Then
            ' The second argument allows the data to be offered in a converted format, so the
            ' check succeeds whenever the dragged object can be presented as a TreeView.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeView", True) _
            Then
                e.Effect = DragDropEffects.Copy
                ' BackColor stays Window. The border is not changed: under Mono a new border makes
                ' the field's window anew, and the drag then loses its drop.
                ComboFltOwner.BackColor = System.Drawing.SystemColors.Window
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' DragOver fires repeatedly while the pointer moves over the combo, so it repeats the
    ''' DragEnter checks and keeps the effect at None for foreign sources on every move.
    ''' </summary>
    Private Sub ComboFltOwner_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ComboFltOwner.DragOver

        If DraggingFromWhichForm <> 5 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.TreeView", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' The dropped owner is not written here; the handler only starts Timer5, and Timer5_Tick later
    ''' copies the user tree's selected node into ComboFltOwner and XFltOwner.
    ''' </summary>
    Private Sub ComboFltOwner_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ComboFltOwner.DragDrop

        If DraggingFromWhichForm <> 5 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            ' Timer5 takes over the update, so the tree selection is read on a later tick, after
            ' this handler has returned, rather than inside the drop.
            Timer5.Enabled = True
        End If

        ' The shared drag state is cleared even when no row was dragged, so a later drag over
        ' another combo cannot pick up a stale row or record number.
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

    ''' <summary>
    ''' Puts the normal border and window colour back when the pointer leaves, undoing any highlight
    ''' while the drag was over the field.
    ''' </summary>
    Private Sub ComboFltCustomer_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combofltcustomer.DragLeave

        Combofltcustomer.BorderStyle = BorderStyle.Fixed3D
        Combofltcustomer.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' Customer drops come from source 0 and must carry a DataGrid; a drag matching either test
    ''' alone is refused with DragDropEffects.None.
    ''' </summary>
    Private Sub ComboFltCustomer_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltcustomer.DragEnter

        If DraggingFromWhichForm <> 0 _
         Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                Combofltcustomer.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Repeats the DragEnter checks on every pointer move so that a foreign source or a finished
    ''' drag keeps the effect at None.
    ''' </summary>
    Private Sub ComboFltCustomer_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltcustomer.DragOver

        If DraggingFromWhichForm <> 0 _
         Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' On a valid customer drop the name and number are written, the customer's contacts fill
    ''' FltCus, and the picker list's node position is restored before the shared state is cleared.
    ''' </summary>
    Private Sub ComboFltCustomer_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltcustomer.DragDrop

        If DraggingFromWhichForm <> 0 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                ' The text must be set before the number and contacts: a changed Text fires
                ' Combofltcustomer_TextChanged, which empties FltCus and sets Xfltcustomer to "0",
                ' so the steps below would be wiped if they ran first.
                Combofltcustomer.Text = CustomersExchangeString
                ' The "0" format gives a plain whole number with no separators; a record number of
                ' 1234 becomes "1234".
                Xfltcustomer.Text = Format(TheExchangedRecordNumber, "0")
                ' FillContactsList fills FltCus from the record number just dropped, so it depends
                ' on TheExchangedRecordNumber still holding that value; it is set to -1 only
                ' further down.
                FillContactsList(TheExchangedRecordNumber, FltCus)
                ' The list is enabled only with two or more entries; with three items index 0 is
                ' selected and the box enabled, while one or zero items leave it disabled.
                If FltCus.Items.Count > 1 _
                Then
                    FltCus.SelectedIndex = 0
                    FltCus.Enabled = True
                Else
                    FltCus.Enabled = False
                End If
            End If
        End If

        ' Runs after every customer drop that passes the source check, whether or not the format
        ' matched, so the customers picker is always handed back its node position.
        MyCustomersList.RestoreNodePosition(False)
        ' Clears the shared drag state; a drop rejected by the source check exits above and leaves
        ' these values untouched.
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

    ''' <summary>
    ''' Restores the normal border and colour when a drag leaves the cipher combo.
    ''' </summary>
    Private Sub ComboFltCipher_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combofltcipher.DragLeave

        combofltcipher.BorderStyle = BorderStyle.Fixed3D
        combofltcipher.BackColor = System.Drawing.SystemColors.Window

    End Sub

    Private Sub ComboFltCosteng_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombofltCostEng.DragLeave

        CombofltCostEng.BorderStyle = BorderStyle.Fixed3D
        CombofltCostEng.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' The cipher combo accepts only source 2 with DataGrid data while a row is dragged.
    ''' </summary>
    Private Sub ComboFltCipher_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles combofltcipher.DragEnter

        If DraggingFromWhichForm <> 2 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                combofltcipher.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' The CostEng combo accepts only source 6 with DataGrid data while a row is dragged.
    ''' </summary>
    Private Sub ComboFltCosteng_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltCostEng.DragEnter

        If DraggingFromWhichForm <> 6 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                CombofltCostEng.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Repeats the cipher acceptance checks on every pointer move.
    ''' </summary>
    Private Sub ComboFltCipher_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles combofltcipher.DragOver

        If DraggingFromWhichForm <> 2 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Repeats the CostEng acceptance checks on every pointer move.
    ''' </summary>
    Private Sub ComboFltCosteng_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltCostEng.DragOver

        If DraggingFromWhichForm <> 6 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Writes the dropped name and number into the cipher filter; unlike the customer drop there is
    ''' no contact list to fill.
    ''' </summary>
    Private Sub ComboFltCipher_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles combofltcipher.DragDrop

        If DraggingFromWhichForm <> 2 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                combofltcipher.Text = CustomersExchangeString
                ' Must follow the Text assignment, because combofltcipher_TextChanged sets
                ' Xfltcipher back to "0" whenever the text changes.
                Xfltcipher.Text = Format(TheExchangedRecordNumber, "0")
            End If
        End If

        ' The ciphers picker gets its node position back before the shared drag state is cleared.
        MyCiphersList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

    ''' <summary>
    ''' Writes the dropped name and number into the CostEng filter and then clears the shared drag
    ''' state.
    ''' </summary>
    Private Sub ComboFltCosteng_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltCostEng.DragDrop

        If DraggingFromWhichForm <> 6 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                CombofltCostEng.Text = CustomersExchangeString
                ' Written after the Text so that combofltcosteng_TextChanged, which sets
                ' XfltCostEng to "0", does not overwrite it.
                XfltCostEng.Text = Format(TheExchangedRecordNumber, "0")
            End If
        End If

        MyCostersList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

    ''' <summary>
    ''' Restores the normal border and colour when a drag leaves the foreman combo.
    ''' </summary>
    Private Sub ComboFltForeman_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combofltforeman.DragLeave

        Combofltforeman.BorderStyle = BorderStyle.Fixed3D
        Combofltforeman.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' Source 1 is shared by three combos, foreman, BE and Inge, so the same dragged row can be
    ''' dropped on any of them.
    ''' </summary>
    Private Sub ComboFltForeman_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltforeman.DragEnter

        If DraggingFromWhichForm <> 1 _
             Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                Combofltforeman.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub ComboFltForeman_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltforeman.DragOver

        If DraggingFromWhichForm <> 1 _
         Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Fills the foreman filter and its FltFor contact list the same way the customer drop fills
    ''' FltCus.
    ''' </summary>
    Private Sub ComboFltForeman_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltforeman.DragDrop

        If DraggingFromWhichForm <> 1 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                ' Setting the text first lets Combofltforeman_TextChanged clear FltFor before the
                ' list is filled again below.
                Combofltforeman.Text = CustomersExchangeString
                Xfltforeman.Text = Format(TheExchangedRecordNumber, "0")
                FillContactsList(TheExchangedRecordNumber, FltFor)
                ' FltFor is enabled only with more than one entry; otherwise it stays disabled.
                If FltFor.Items.Count > 1 _
                Then
                    FltFor.SelectedIndex = 0
                    FltFor.Enabled = True
                Else
                    FltFor.Enabled = False
                End If
            End If
        End If

        ' MyForemenList is the picker behind source 1, so each of the three source-1 drops
        ' restores its node position.
        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub


    ''' <summary>
    ''' Restores the normal border and colour when a drag leaves the BE combo.
    ''' </summary>
    Private Sub ComboFltbe_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CombofltBE.DragLeave

        CombofltBE.BorderStyle = BorderStyle.Fixed3D
        CombofltBE.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' Accepts the same source-1 DataGrid drags as the foreman and Inge combos.
    ''' </summary>
    Private Sub ComboFltBE_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltBE.DragEnter

        If DraggingFromWhichForm <> 1 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                CombofltBE.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub ComboFltBE_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltBE.DragOver

        If DraggingFromWhichForm <> 1 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Fills the BE filter and its FltBe contact list from the dropped source-1 row.
    ''' </summary>
    Private Sub ComboFltBE_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CombofltBE.DragDrop

        If DraggingFromWhichForm <> 1 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                CombofltBE.Text = CustomersExchangeString
                XFltBE.Text = Format(TheExchangedRecordNumber, "0")
                ' Runs after the Text assignment because CombofltBE_TextChanged empties FltBe.
                FillContactsList(TheExchangedRecordNumber, FltBe)
                If FltBe.Items.Count > 1 _
                Then
                    FltBe.SelectedIndex = 0
                    FltBe.Enabled = True
                Else
                    FltBe.Enabled = False
                End If

            End If
        End If

        ' Uses the same foremen picker as the foreman drop, since both accept source 1.
        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub


    ''' <summary>
    ''' Restores the normal border and colour when a drag leaves the Inge combo.
    ''' </summary>
    Private Sub ComboFltInge_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combofltinge.DragLeave

        Combofltinge.BorderStyle = BorderStyle.Fixed3D
        Combofltinge.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' Accepts the same source-1 DataGrid drags as the foreman and BE combos.
    ''' </summary>
    Private Sub ComboFltInge_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltinge.DragEnter

        If DraggingFromWhichForm <> 1 _
             Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
                Combofltinge.BackColor = System.Drawing.SystemColors.Window
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub ComboFltInge_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltinge.DragOver

        If DraggingFromWhichForm <> 1 _
         Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Fills the Inge filter and its FltInge contact list from the dropped source-1 row.
    ''' </summary>
    Private Sub ComboFltInge_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Combofltinge.DragDrop

        If DraggingFromWhichForm <> 1 _
        Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If TheDraggedCustomerRow > -1 _
        Then
            If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) _
            Then
                Combofltinge.Text = CustomersExchangeString
                Xfltinge.Text = Format(TheExchangedRecordNumber, "0")
                ' Must follow the Text assignment, because Combofltinge_TextChanged clears FltInge
                ' and resets Xfltinge.
                FillContactsList(TheExchangedRecordNumber, FltInge)
                If FltInge.Items.Count > 1 _
                Then
                    FltInge.SelectedIndex = 0
                    FltInge.Enabled = True
                Else
                    FltInge.Enabled = False
                End If
            End If
        End If

        ' Source-1 drops all hand the node position back to MyForemenList.
        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()

    End Sub

#End Region

    ''' <summary>
    ''' Runs once per owner drop: it reads the users tree's selected node and copies its text and
    ''' tag into the owner filter.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        ' The timer is switched off first so the tick does not repeat; only the next owner drop
        ' enables it again.
        Timer5.Enabled = False

        ' If the users window was never created there is nothing to read, and the owner fields
        ' keep their current values.
        If Not MyUsersList Is Nothing Then

            ' With no selected node the owner filter is emptied and a beep signals that the drop
            ' produced no owner.
            If MyUsersList.TreeView1.SelectedNode Is Nothing Then
                ComboFltOwner.Text = ""
                XFltOwner.Text = ""
                Beep()
            Else
                ' The node text becomes the shown name and its tag becomes the owner number, both
                ' trimmed of surrounding spaces.
                ComboFltOwner.Text = Trim(MyUsersList.TreeView1.SelectedNode.Text)
                XFltOwner.Text = Trim(MyUsersList.TreeView1.SelectedNode.Tag)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Any key pressed in the owner combo opens the users picker; the key is not checked.
    ''' </summary>
    Private Sub ComboFltOwner_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboFltOwner.KeyDown

        DisplayUsersWindow()

    End Sub

    ''' <summary>
    ''' The foreman, architect and designer quote fields all open the same foremen picker on any
    ''' key.
    ''' </summary>
    Private Sub ForemanQuote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ForemanQuote.KeyDown

        DisplayForemenWindow()

    End Sub

    Private Sub ArchitectQuote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArchitectQuote.KeyDown

        DisplayForemenWindow()

    End Sub

    Private Sub DesignerQuote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DesignerQuote.KeyDown

        DisplayForemenWindow()

    End Sub

    ''' <summary>
    ''' Any key in the winner field opens the competitors picker.
    ''' </summary>
    Private Sub WhoGotItQuote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WhoGotItQuote.KeyDown

        DisplayCompetitorsWindow()

    End Sub

    ''' <summary>
    ''' Once the customer text is edited by hand, its old contact list and record number no longer
    ''' match, so the list is emptied and disabled and the number is reset to "0".
    ''' </summary>
    Private Sub Combofltcustomer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combofltcustomer.TextChanged

        FltCus.Items.Clear()
        FltCus.Enabled = False
        Xfltcustomer.Text = "0"

    End Sub

    ''' <summary>
    ''' Editing the foreman text clears FltFor and resets the foreman number to "0", as for the
    ''' customer filter.
    ''' </summary>
    Private Sub Combofltforeman_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combofltforeman.TextChanged

        FltFor.Items.Clear()
        FltFor.Enabled = False
        Xfltforeman.Text = "0"

    End Sub

    ''' <summary>
    ''' Editing the Inge text clears FltInge and resets its number to "0".
    ''' </summary>
    Private Sub Combofltinge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combofltinge.TextChanged

        FltInge.Items.Clear()
        FltInge.Enabled = False
        Xfltinge.Text = "0"

    End Sub

    ''' <summary>
    ''' Editing the BE text clears FltBe and resets its number to "0".
    ''' </summary>
    Private Sub CombofltBE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombofltBE.TextChanged

        FltBe.Items.Clear()
        FltBe.Enabled = False
        XFltBE.Text = "0"

    End Sub

    ''' <summary>
    ''' The cipher filter has no contact list, so only its number is reset to "0".
    ''' </summary>
    Private Sub combofltcipher_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combofltcipher.TextChanged

        Xfltcipher.Text = "0"

    End Sub

    ''' <summary>
    ''' Editing the CostEng text resets only its number to "0".
    ''' </summary>
    Private Sub combofltcosteng_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombofltCostEng.TextChanged

        XfltCostEng.Text = "0"

    End Sub

    ''' <summary>
    ''' Editing the winner filter resets only its number to "0"; no drop handler for it appears
    ''' here.
    ''' </summary>
    Private Sub Combofltwhogotit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combofltwhogotit.TextChanged

        Xfltwhogotit.Text = "0"

    End Sub

    ''' <summary>
    ''' Clicking this label opens the competitors picker, as a key in WhoGotItQuote does.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

        DisplayCompetitorsWindow()

    End Sub

    ''' <summary>
    ''' Clicking this label opens the costers picker, as the MNUDesigners menu does.
    ''' </summary>
    Private Sub Label188_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label188.Click

        DisplayCostersWindow()

    End Sub

    ''' <summary>
    ''' A right-click on a filled, enabled field asks for confirmation and, on Yes, empties it and
    ''' sets its number to "0", the same value the TextChanged handlers use for no record.
    ''' </summary>
    Private Sub CostQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CostQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            ' With And both conditions are always evaluated; the dialog appears only when the
            ' field is enabled and not already empty.
            If CostQuote.Enabled = True _
            And CostQuote.Text <> "" _
            Then
                ' The cursor is set back to Default before the modal question is shown.
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du responsable d'études pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    CostQuote.Text = ""
                    NumberCost.Text = "0"

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The group field is never emptied: after confirmation it falls back to the user's own branch
    ''' name and number.
    ''' </summary>
    Private Sub GroupQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            ' The prompt is skipped when the field already shows GLB_MyBranchName, since resetting
            ' would change nothing.
            If GroupQuote.Enabled = True _
            And GroupQuote.Text <> GLB_MyBranchName _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du groupe pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    GroupQuote.Text = GLB_MyBranchName
                    NumberGroup.Text = GLB_MyBranch

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Right-click clearing works as it does for CostQuote, with the same confirm-then-reset steps
    ''' for the cipher field and NumberCipher.
    ''' </summary>
    Private Sub CipherQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CipherQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            If CipherQuote.Enabled = True _
            And CipherQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du responsable d'affaires pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    CipherQuote.Text = ""
                    NumberCipher.Text = "0"

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Besides the name and number, clearing the customer also empties and disables ClientCTN,
    ''' because its contacts belonged to the removed customer.
    ''' </summary>
    Private Sub CustomerQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CustomerQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
         Then
            If CustomerQuote.Enabled = True _
            And CustomerQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du client pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    CustomerQuote.Text = ""
                    NumberCustomer.Text = "0"
                    ClientCTN.Items.Clear()
                    ClientCTN.Enabled = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clearing the foreman also empties and disables ForemanCTN.
    ''' </summary>
    Private Sub ForemanQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ForemanQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            If ForemanQuote.Enabled = True _
            And ForemanQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du maître d'oeuvre pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    ForemanQuote.Text = ""
                    NumberForeman.Text = "0"
                    ForemanCTN.Items.Clear()
                    ForemanCTN.Enabled = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The architect field's contacts live in IngeCTN, which is emptied and disabled along with the
    ''' name and number.
    ''' </summary>
    Private Sub ArchitectQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ArchitectQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            If ArchitectQuote.Enabled = True _
            And ArchitectQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression de l'architecte pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    ArchitectQuote.Text = ""
                    NumberArchitect.Text = "0"
                    IngeCTN.Items.Clear()
                    IngeCTN.Enabled = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clearing the designer also empties and disables BeCTN.
    ''' </summary>
    Private Sub DesignerQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DesignerQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            If DesignerQuote.Enabled = True _
            And DesignerQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression du bureau d'études pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    DesignerQuote.Text = ""
                    NumberDesigner.Text = "0"
                    BeCTN.Items.Clear()
                    BeCTN.Enabled = False
                End If
            End If
        End If

    End Sub



    ''' <summary>
    ''' The winner field has no contact list, so only the name and NumberWhoGotIt are reset.
    ''' </summary>
    Private Sub WhoGotItQuote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WhoGotItQuote.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right _
        Then
            If WhoGotItQuote.Enabled = True _
            And WhoGotItQuote.Text <> "" _
            Then
                Me.Cursor = Cursors.Default
                Dim MsgAnswer As Integer = MsgBox("Confirmer vous la suppression de l'adjudicataire pour ce projet ?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                                   "Supprimer ?")
                If MsgAnswer = vbYes Then

                    WhoGotItQuote.Text = ""
                    NumberWhoGotIt.Text = "0"

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets both ends of the receive-date range to the current moment, narrowing the range to now,
    ''' and puts focus on the lower bound.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        DateTimeLowReceive.Value = Now
        DateTimeUpReceive.Value = Now
        DateTimeLowReceive.Focus()

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        ' The strings are converted implicitly to dates, widening the range from the start of 2000
        ' to the end of 2059.
        DateTimeLowReceive.Value = "January 1, 2000"
        DateTimeUpReceive.Value = "December 31, 2059"
        DateTimeLowReceive.Focus()

    End Sub

    ''' <summary>
    ''' Refreshes the estimates view when this menu item is activated.
    ''' </summary>
    Private Sub ButtonItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem1.Activate

        RefreshTheEstimatesView()

    End Sub

    ''' <summary>
    ''' The charts view is displayed first and the filter applied to it afterwards; the filters and
    ''' estimates menus below follow the same order.
    ''' </summary>
    Private Sub MNUBilans_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUBilans.Activate

        DisplayCharts()
        ApplyFilter()

    End Sub

    Private Sub MNUFilters_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUFilters.Activate

        DisplayFilters()
        ApplyFilter()


    End Sub

    Private Sub MenuButtonItem3_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem3.Activate

        DisplayEstimates()
        ApplyFilter()

    End Sub


    ''' <summary>
    ''' Each of these menu items opens one picker window, the same windows the key and label
    ''' handlers above open.
    ''' </summary>
    Private Sub MNUProManagers_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUProManagers.Activate

        DisplayCiphersWindow()

    End Sub

    Private Sub MNUDesigners_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUDesigners.Activate

        DisplayCostersWindow()

    End Sub


    Private Sub MNUCustomers_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUCustomers.Activate

        DisplayCustomersWindow()

    End Sub

    Private Sub MNUInterv_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUInterv.Activate

        DisplayForemenWindow()

    End Sub

    ''' <summary>
    ''' The groups menu opens the users picker, the same window the owner combo opens on a key
    ''' press.
    ''' </summary>
    Private Sub MNUGroups_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUGroups.Activate

        DisplayUsersWindow()

    End Sub


End Class
