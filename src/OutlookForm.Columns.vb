' Manages the column layout of DataGrid1 and the check-list filters beside it. ArrayQUO holds, for
' each field index, a display Position (-1 when not shown) and a Width. Entries 0 to 38 are in
' use, or 0 to 51 when GLB_ShowExtendedFields is set. Pressing a header arms a half-second timer
' that starts a drag; the drop records the target, ReArrangeColumns rewrites Positions, and
' OpenGestData(True) is called. Resizes are read back by ResizeTimer, clamped by ForceSafeWidths
' and saved to a file. Each filter combo opens a CheckedListBox where item 0 means "all", and
' AvoidOverflow stops programmatic check changes from re-running the ItemCheck logic.
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the header flag first, so a press anywhere else clears it. A press on a resize border
    ''' records the column. A press on a header records the drag source and arms DragColumnTimer, so
    ''' the drag only starts if the timer ticks 500 ms later; DataGrid1_LostFocus disarms it.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseDown
        ClickedDownInHeader = False
        Dim HtInfo As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)
        Select Case HtInfo.Type
            Case DataGrid.HitTestType.ColumnResize
                Dim HtInfo1 As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)
                LastColumnResized = HtInfo1.Column
                ClickedDownInHeader = True
            Case DataGrid.HitTestType.ColumnHeader
                Dim HtInfo1 As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)
                ' This is the grid's display column, which ReArrangeColumns uses as a Position
                ' rather than as an ArrayQUO index.
                LastColumnMoved = HtInfo1.Column
                DragColumnTimer.Interval = 500
                DragColumnTimer.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' A drag is accepted only when its allowed effects exactly match the mask DragColumnTimer_Tick
    ''' passes to DoDragDrop. Drags offering other effects get no effect.
    ''' </summary>
    Private Sub DataGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragEnter
        If e.AllowedEffect = &H80000003 Then
            e.Effect = &H80000003
        End If
    End Sub
    Private Sub DataGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragDrop

        Dim HtInfo As DataGrid.HitTestInfo
        ' DragEventArgs gives screen coordinates, so they are converted to client coordinates
        ' before the hit test.
        HtInfo = DataGrid1.HitTest(DataGrid1.PointToClient(New Point(e.X, e.Y)))
        SharedTargetedColumn = HtInfo.Column

        ' A column of -1 means the drop was not over a column, and the layout is left unchanged.
        If SharedTargetedColumn > -1 Then ReArrangeColumns()
    End Sub
    ''' <summary>
    ''' Builds the default layout. Positions 0 to 26 are fixed. With extended fields shown, entries
    ''' 39 to 51 take Positions 27 to 39, and the six entries 32, 33, 34, 9, 17 and 2 move from 27
    ''' to 32 up to 40 to 45. This gives 46 shown columns instead of 33.
    ''' </summary>
    Private Sub SetDefaultColumnsPositions()

        ArrayQUO(0).Position = 0
        ArrayQUO(4).Position = 1
        ArrayQUO(35).Position = 2
        ArrayQUO(5).Position = 3
        ArrayQUO(15).Position = 4
        ArrayQUO(3).Position = 5
        ArrayQUO(1).Position = 6
        ArrayQUO(36).Position = 7
        ArrayQUO(37).Position = 8
        ArrayQUO(25).Position = 9
        ArrayQUO(16).Position = 10
        ArrayQUO(7).Position = 11
        ArrayQUO(12).Position = 12
        ArrayQUO(13).Position = 13
        ArrayQUO(11).Position = 14
        ArrayQUO(20).Position = 15
        ArrayQUO(8).Position = 16
        ArrayQUO(6).Position = 17
        ArrayQUO(18).Position = 18
        ArrayQUO(26).Position = 19
        ArrayQUO(27).Position = 20
        ArrayQUO(28).Position = 21
        ArrayQUO(29).Position = 22
        ArrayQUO(30).Position = 23
        ArrayQUO(10).Position = 24
        ArrayQUO(31).Position = 25
        ArrayQUO(19).Position = 26
        ' IIf evaluates both branches and returns Object, which is converted to Integer here. With
        ' extended fields off, entry 32 gets Position 27.
        ArrayQUO(32).Position = IIf(Not GLB_ShowExtendedFields, 27, 40)
        ArrayQUO(33).Position = IIf(Not GLB_ShowExtendedFields, 28, 41)
        ArrayQUO(34).Position = IIf(Not GLB_ShowExtendedFields, 29, 42)
        ArrayQUO(9).Position = IIf(Not GLB_ShowExtendedFields, 30, 43)
        ArrayQUO(17).Position = IIf(Not GLB_ShowExtendedFields, 31, 44)
        ArrayQUO(2).Position = IIf(Not GLB_ShowExtendedFields, 32, 45)

        ' With extended fields off, every one of these extended entries is hidden with -1.
        ArrayQUO(39).Position = IIf(GLB_ShowExtendedFields, 27, -1)
        ArrayQUO(45).Position = IIf(GLB_ShowExtendedFields, 28, -1)
        ArrayQUO(40).Position = IIf(GLB_ShowExtendedFields, 29, -1)
        ArrayQUO(41).Position = IIf(GLB_ShowExtendedFields, 30, -1)
        ArrayQUO(43).Position = IIf(GLB_ShowExtendedFields, 31, -1)
        ArrayQUO(44).Position = IIf(GLB_ShowExtendedFields, 32, -1)
        ArrayQUO(46).Position = IIf(GLB_ShowExtendedFields, 33, -1)
        ArrayQUO(47).Position = IIf(GLB_ShowExtendedFields, 34, -1)
        ArrayQUO(48).Position = IIf(GLB_ShowExtendedFields, 35, -1)
        ArrayQUO(42).Position = IIf(GLB_ShowExtendedFields, 36, -1)
        ArrayQUO(51).Position = IIf(GLB_ShowExtendedFields, 37, -1)
        ArrayQUO(49).Position = IIf(GLB_ShowExtendedFields, 38, -1)
        ArrayQUO(50).Position = IIf(GLB_ShowExtendedFields, 39, -1)

        ' Entries 14 and 21 to 24 are always hidden here. This satisfies CheckCompatiblePositions,
        ' which requires them to be hidden whenever entry 0 sits at Position 0.
        ArrayQUO(14).Position = -1
        ArrayQUO(21).Position = -1
        ArrayQUO(22).Position = -1
        ArrayQUO(23).Position = -1
        ArrayQUO(24).Position = -1

        ArrayQUO(38).Position = -1

        ' Widths are in the same unit as the grid column styles, because ResizeTimer_Tick copies
        ' them across. Zero-width entries match the ones ForceSafeWidths pins to 0, apart from
        ' entry 38.
        ArrayQUO(0).Width = 0
        ArrayQUO(1).Width = 200
        ArrayQUO(2).Width = 150
        ArrayQUO(3).Width = 150
        ArrayQUO(4).Width = 100
        ArrayQUO(5).Width = 100
        ArrayQUO(6).Width = 150
        ArrayQUO(7).Width = 250
        ArrayQUO(8).Width = 75
        ArrayQUO(9).Width = 0
        ArrayQUO(10).Width = 150
        ArrayQUO(11).Width = 75
        ArrayQUO(12).Width = 100
        ArrayQUO(13).Width = 50
        ArrayQUO(14).Width = 0
        ArrayQUO(15).Width = 100
        ArrayQUO(16).Width = 50
        ArrayQUO(17).Width = 0
        ArrayQUO(18).Width = 200
        ArrayQUO(19).Width = 150
        ArrayQUO(20).Width = 150
        ArrayQUO(21).Width = 0
        ArrayQUO(22).Width = 0
        ArrayQUO(23).Width = 0
        ArrayQUO(24).Width = 0
        ArrayQUO(25).Width = 150
        ArrayQUO(26).Width = 150
        ArrayQUO(27).Width = 200
        ArrayQUO(28).Width = 150
        ArrayQUO(29).Width = 200
        ArrayQUO(30).Width = 150
        ArrayQUO(31).Width = 150
        ArrayQUO(32).Width = 150
        ArrayQUO(33).Width = 100
        ArrayQUO(34).Width = 150
        ArrayQUO(35).Width = 100
        ArrayQUO(36).Width = 60
        ArrayQUO(37).Width = 100
        ArrayQUO(38).Width = 0
        ArrayQUO(39).Width = 150
        ArrayQUO(40).Width = 100
        ArrayQUO(41).Width = 100
        ArrayQUO(42).Width = 75
        ArrayQUO(43).Width = 100
        ArrayQUO(44).Width = 100
        ArrayQUO(45).Width = 85
        ArrayQUO(46).Width = 75
        ArrayQUO(47).Width = 75
        ArrayQUO(48).Width = 75
        ArrayQUO(49).Width = 100
        ArrayQUO(50).Width = 100
        ArrayQUO(51).Width = 75

    End Sub
    ''' <summary>
    ''' Repeats the DragEnter test on each move, so the effect stays set while the pointer is over
    ''' the grid.
    ''' </summary>
    Private Sub DataGrid1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragOver
        If e.AllowedEffect = &H80000003 Then
            e.Effect = &H80000003
        End If
    End Sub
    ''' <summary>
    ''' The timer is disabled first so that one press gives one drag. The grid itself is the drag
    ''' data, and the drop handler runs ReArrangeColumns.
    ''' </summary>
    Private Sub DragColumnTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DragColumnTimer.Tick
        DragColumnTimer.Enabled = False
        DataGrid1.DoDragDrop(DataGrid1, &H80000003)
    End Sub
    ''' <summary>
    ''' Moves the dragged column next to the drop target. For example, with Positions 0 to 4 holding
    ''' e0 to e4, dragging Position 1 onto 3 gives [e0,e2,e3,e4] after removal; e3 is then found at
    ''' slot 2, and e1 is inserted after it: [e0,e2,e3,e1,e4]. Dragging 3 onto 1 removes e3, finds
    ''' e1 still at slot 1 and inserts before it: [e0,e3,e1,e2,e4].
    ''' </summary>
    Private Sub ReArrangeColumns()

        'This routine gets executed after columns drag-and-drop.

        Dim TempArray(51) As Integer
        Dim A As Integer
        Dim SourceColumnNum As Integer
        Dim DestinyColumnNum As Integer
        Dim GoUp As Boolean
        Dim SourceColumnNo As Integer
        Dim DestinyColumnNo As Integer

        SourceColumnNo = LastColumnMoved
        DestinyColumnNo = SharedTargetedColumn

        If DestinyColumnNo > SourceColumnNo Then
            GoUp = True
        Else
            GoUp = False
        End If

        ' Every slot up to the bound starts as -1, meaning no column is at that Position.
        For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
            TempArray(A) = -1
        Next A

        For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
            If ArrayQUO(A).Position >= 0 Then
                ' This builds the inverse map, slot = Position and value = entry index. Positions
                ' must be unique and within the bound; a duplicate would overwrite an earlier
                ' entry.
                TempArray(ArrayQUO(A).Position) = A
            End If
        Next

        'Locates original source column
        SourceColumnNum = TempArray(SourceColumnNo)

        'Locates original destination column
        DestinyColumnNum = TempArray(DestinyColumnNo)

        'Deletes SourceColumn in the tempArray

        For A = SourceColumnNo To IIf(GLB_ShowExtendedFields, 51, 38) - 1
            ' Shifts each later slot left by one to close the gap left by the source. The last
            ' slot is then cleared.
            TempArray(A) = TempArray(A + 1)
        Next A
        TempArray(IIf(GLB_ShowExtendedFields, 51, 38)) = -1

        'Locates the destination column in the tempArray
        For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
            ' The target entry moves left by one when it followed the source. Searching for it by
            ' entry, rather than adjusting the index, covers both drag directions.
            If TempArray(A) = DestinyColumnNum Then
                DestinyColumnNo = A
                Exit For
            End If
        Next A

        If GoUp Then
            ' Moving right opens slot Dest+1, so the source lands just after the target. The loop
            ' runs downward so each value is copied before it is overwritten.
            For A = IIf(GLB_ShowExtendedFields, 51, 38) To (DestinyColumnNo + 2) Step -1
                TempArray(A) = TempArray(A - 1)
            Next
            TempArray(DestinyColumnNo + 1) = SourceColumnNum
        Else
            ' Moving left opens the target's own slot, so the source lands just before the target.
            For A = IIf(GLB_ShowExtendedFields, 51, 38) To (DestinyColumnNo + 1) Step -1
                TempArray(A) = TempArray(A - 1)
            Next
            TempArray(DestinyColumnNo) = SourceColumnNum
        End If

        ' Puts All has been changed in Array_QUO
        For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
            ' Empty slots are skipped, so hidden entries keep Position -1.
            If TempArray(A) > -1 Then
                ArrayQUO(TempArray(A)).Position = A
            End If
        Next A
        ' Hands the new Positions to OpenGestData(True), the same call ResetDefaults_Activate
        ' makes after restoring the defaults.
        OpenGestData(True)
    End Sub
    ''' <summary>
    ''' Returns False only when entry 0 is at Position 0 and at least one of entries 14 or 21 to 24
    ''' is shown. Every other layout passes. The ElseIf chain stops at the first shown entry, which
    ''' gives the same result.
    ''' </summary>
    Private Function CheckCompatiblePositions() As Boolean

        Dim Flag_Ok As Boolean

        Flag_Ok = True

        If ArrayQUO(0).Position = 0 Then
            'Must be hidden
            If ArrayQUO(14).Position <> -1 Then
                Flag_Ok = False
            ElseIf ArrayQUO(21).Position <> -1 Then
                Flag_Ok = False
            ElseIf ArrayQUO(22).Position <> -1 Then
                Flag_Ok = False
            ElseIf ArrayQUO(23).Position <> -1 Then
                Flag_Ok = False
            ElseIf ArrayQUO(24).Position <> -1 Then
                Flag_Ok = False
            End If
        End If

        CheckCompatiblePositions = Flag_Ok

    End Function
    ''' <summary>
    ''' Writes one Position per line to ColumnsPositions.inf in a "Projects Monitor" folder under
    ''' the user's application-data folder. There are 39 or 52 lines, depending on
    ''' GLB_ShowExtendedFields at the time of saving. Errors from creating the folder or writing the
    ''' file are ignored.
    ''' </summary>
    Private Sub StoreColumnsPositions()

        Dim LastColumn As Integer
        Dim A As Integer

        LastColumn = IIf(GLB_ShowExtendedFields, 51, 38)

        Dim MonitorFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Projects Monitor"
        Dim TheFile As String
        ' Dir with the Directory attribute returns "" when the folder does not exist.
        If Dir(MonitorFolder, FileAttribute.Directory) = "" Then
            Try
                MkDir(MonitorFolder)
            Catch ex As Exception
            End Try
        End If

        TheFile = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Projects Monitor\ColumnsPositions.inf"

        Try
            Dim FP As System.IO.StreamWriter = New System.IO.StreamWriter(TheFile, False)
            'Opens the file for writing. If the file already exists, it overwrites that file.

            For A = 0 To LastColumn
                FP.WriteLine(ArrayQUO(A).Position)
            Next A

            'Ends the file and closes the file.
            FP.Close()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Same scheme as StoreColumnsPositions, but it writes Widths to ColumnsWidths.inf, one per
    ''' line.
    ''' </summary>
    Private Sub StoreColumnsWidths()

        Dim A As Integer

        Dim MonitorFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Projects Monitor"
        Dim TheFile As String
        If Dir(MonitorFolder, FileAttribute.Directory) = "" Then
            Try
                MkDir(MonitorFolder)
            Catch ex As Exception
            End Try
        End If

        TheFile = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Projects Monitor\ColumnsWidths.inf"

        Try
            Dim FP As System.IO.StreamWriter = New System.IO.StreamWriter(TheFile, False)
            'Opens the file for writing. If the file already exists, it overwrites that file.

            For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
                FP.WriteLine(ArrayQUO(A).Width)
            Next A

            'Ends the file and closes the file.
            FP.Close()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Raises any width of 0 or below to 1 so no visible column collapses, then pins entries 0, 9,
    ''' 14, 17 and 21 to 24 back to 0. For example, a column dragged to 0 becomes 1 wide.
    ''' </summary>
    Private Sub ForceSafeWidths()

        Dim A As Integer

        For A = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
            If ArrayQUO(A).Width <= 1 Then
                ArrayQUO(A).Width = 1
            End If
        Next A

        ArrayQUO(0).Width = 0
        ArrayQUO(9).Width = 0
        ArrayQUO(14).Width = 0
        ArrayQUO(17).Width = 0
        ArrayQUO(21).Width = 0
        ArrayQUO(22).Width = 0
        ArrayQUO(23).Width = 0
        ArrayQUO(24).Width = 0

    End Sub
    ''' <summary>
    ''' Restores the default Positions and Widths and calls OpenGestData(True). Neither store method
    ''' is called here.
    ''' </summary>
    Private Sub ResetDefaults_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetDefaults.Activate

        SetDefaultColumnsPositions()
        OpenGestData(True)

    End Sub
    ''' <summary>
    ''' Cancels a pending header drag and clears the resize state, so a press made before focus left
    ''' cannot start a drag later.
    ''' </summary>
    Private Sub DataGrid1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.LostFocus
        ClickedDownInHeader = False
        DragColumnTimer.Enabled = False
        LastColumnResized = -1
    End Sub
    ''' <summary>
    ''' One-shot check after a resize. It finds the entry whose Position is TheColumnToResize and
    ''' copies the grid width into it, then applies ForceSafeWidths. If clamping brings back the old
    ''' width, the grid column is set back and nothing is saved. For example, entry 9 is stored as
    ''' 0; widened to 80, it is forced back to 0 and the grid column returns to 0.
    ''' </summary>
    Private Sub ResizeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResizeTimer.Tick
        Dim WW As Integer
        Dim N As Integer
        Dim Columnumber As Integer
        Dim XColumn As Integer

        ResizeTimer.Enabled = False

        If TheColumnToResize >= 0 Then
            XColumn = -1
            'Finds the ColumnName of the column to be Resized
            For N = 0 To IIf(GLB_ShowExtendedFields, 51, 38)
                If ArrayQUO(N).Position = TheColumnToResize Then
                    XColumn = N
                    Exit For
                End If
            Next N
            If XColumn >= 0 Then
                ' Despite its name, Columnumber holds the stored width.
                Columnumber = ArrayQUO(XColumn).Width
                If DataGrid1.TableStyles(0).GridColumnStyles(TheColumnToResize).Width <> Columnumber Then
                    WW = DataGrid1.TableStyles(0).GridColumnStyles(TheColumnToResize).Width
                    ArrayQUO(XColumn).Width = WW
                    ForceSafeWidths()
                    If Columnumber = ArrayQUO(XColumn).Width Then
                        DataGrid1.TableStyles(0).GridColumnStyles(TheColumnToResize).Width = Columnumber
                    Else
                        StoreColumnsWidths()
                    End If
                End If
            End If
        End If
        ' Cleared so a later tick does nothing until a new column is set.
        TheColumnToResize = -1
    End Sub
    ''' <summary>
    ''' Closing the list on focus loss writes its checks into the combo text.
    ''' </summary>
    Private Sub ListFltAOKind_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListFltAOKind.LostFocus
        HideCheckedFltAOKind()
    End Sub
    Private Sub combofltaokind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFltAOKind.Click
        ShowCheckedFltAOKind()
    End Sub
    ''' <summary>
    ''' Joins the checked items into the filter text. Each item is trimmed to its first 150
    ''' characters, so with X and Y checked and item 0 unchecked the text is "{X};{Y}". If item 0 is
    ''' checked, or nothing is, the text is empty and every item is re-checked. The list is hidden
    ''' by TimerLists on its next tick.
    ''' </summary>
    Private Sub HideCheckedFltAOKind()
        Dim TheFilter As String = ""
        Dim CheckedItems(1000) As String
        Dim N As Integer
        Dim Count As Integer = 0

        If ListFltAOKind.Visible Then
            Dim OldAvoidOverflow As Boolean
            If ListFltAOKind.GetItemChecked(0) Then
                TheFilter = ""
            Else
                For N = 1 To ListFltAOKind.Items.Count - 1
                    If ListFltAOKind.GetItemChecked(N) Then
                        CheckedItems(Count) = Trim(Strings.Left(ListFltAOKind.GetItemText(ListFltAOKind.Items(N)), 150))
                        Count = Count + 1
                    End If
                Next N
                For N = 0 To Count - 1
                    If N > 0 Then
                        TheFilter = TheFilter & ";{" & CheckedItems(N) & "}"
                    Else
                        TheFilter = "{" & CheckedItems(0) & "}"
                    End If
                Next N
            End If
            If TheFilter = "" Then
                ' The old value is restored rather than set to False, because the caller may
                ' already have it set.
                OldAvoidOverflow = AvoidOverflow
                AvoidOverflow = True
                For Count = 0 To ListFltAOKind.Items.Count - 1
                    ListFltAOKind.SetItemChecked(Count, True)
                Next Count
                AvoidOverflow = OldAvoidOverflow
            End If
            ComboFltAOKind.Text = TheFilter
            TimerLists.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Toggles the list. Opening puts it under the combo at the same width, with single-click
    ''' checking, and gives it focus so its LostFocus commits later. Closing here does not build the
    ''' filter text.
    ''' </summary>
    Private Sub ShowCheckedFltAOKind()
        If Not ListFltAOKind.Visible Then
            ListFltAOKind.Left = ComboFltAOKind.Left
            ListFltAOKind.Width = ComboFltAOKind.Width
            ListFltAOKind.Top = ComboFltAOKind.Top + ComboFltAOKind.Height
            ListFltAOKind.CheckOnClick = True
            ListFltAOKind.Visible = True
            ListFltAOKind.BringToFront()
            ListFltAOKind.Focus()
        Else
            ListFltAOKind.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' One tick hides all three filter lists.
    ''' </summary>
    Private Sub TimerLists_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerLists.Tick
        TimerLists.Enabled = False
        ListFltAOKind.Visible = False
        ListFltProjectKind.Visible = False
        ListFltResult.Visible = False
    End Sub
    ''' <summary>
    ''' Item 0 acts as "all". Checking it checks every item, and unchecking it unchecks every item.
    ''' Unchecking any other item unchecks item 0, while checking another item leaves item 0 as it
    ''' is. SelectedIndex, not e.Index, tells whether item 0 was clicked. The guard is needed
    ''' because SetItemChecked raises ItemCheck again.
    ''' </summary>
    Private Sub ListFltAOKind_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListFltAOKind.ItemCheck
        If AvoidOverflow Then Exit Sub

        Dim N As Integer

        If e.NewValue = CheckState.Checked Then
            If ListFltAOKind.SelectedIndex = 0 Then
                AvoidOverflow = True
                For N = 1 To ListFltAOKind.Items.Count - 1
                    ListFltAOKind.SetItemChecked(N, True)
                Next N
            End If
        ElseIf ListFltAOKind.SelectedIndex = 0 Then
            AvoidOverflow = True
            For N = 1 To ListFltAOKind.Items.Count - 1
                ListFltAOKind.SetItemChecked(N, False)
            Next N
        Else
            AvoidOverflow = True
            ListFltAOKind.SetItemChecked(0, False)
        End If
        AvoidOverflow = False
    End Sub
    ''' <summary>
    ''' Reverses HideCheckedFltAOKind. Empty text checks everything. Otherwise an item is checked
    ''' when "{text}" occurs in the combo text, and the braces stop "X" from matching "{XY}". For
    ''' example, "{X}" with items X and Y checks X, leaves Y unchecked and unchecks item 0. If every
    ''' item matches, item 0 is checked too.
    ''' </summary>
    Private Sub RefreshComboFltAOKind()
        Dim SomeUnchecked As Boolean
        Dim N As Integer

        If Trim(ComboFltAOKind.Text) = "" Then
            AvoidOverflow = True
            For N = 0 To ListFltAOKind.Items.Count - 1
                ListFltAOKind.SetItemChecked(N, True)
            Next N
        Else
            AvoidOverflow = True
            For N = 1 To ListFltAOKind.Items.Count - 1
                If InStr(ComboFltAOKind.Text, "{" & Trim(Strings.Left(ListFltAOKind.GetItemText(ListFltAOKind.Items(N)), 150)) & "}") > 0 Then
                    ListFltAOKind.SetItemChecked(N, True)
                Else
                    ListFltAOKind.SetItemChecked(N, False)
                    SomeUnchecked = True
                End If
            Next N
            If Not SomeUnchecked Then
                ListFltAOKind.SetItemChecked(0, True)
                For N = 1 To ListFltAOKind.Items.Count - 1
                    ListFltAOKind.SetItemChecked(N, True)
                Next N
            Else
                ListFltAOKind.SetItemChecked(0, False)
            End If
        End If
        AvoidOverflow = False
    End Sub
    ''' <summary>
    ''' A printable key above space opens or closes the list, and Backspace (8) or Escape (27)
    ''' commits and hides it. If Asc fails, KeyCode stays 0 and nothing happens.
    ''' </summary>
    Private Sub ComboFltAOKind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboFltAOKind.KeyPress
        Dim KeyCode As Integer = 0
        Try
            KeyCode = Asc(e.KeyChar)
        Catch ex As Exception
        End Try
        If KeyCode > 32 Then
            ShowCheckedFltAOKind()
        ElseIf KeyCode = 8 Or KeyCode = 27 Then
            HideCheckedFltAOKind()
        End If
    End Sub
    ''' <summary>
    ''' Same rules as RefreshComboFltAOKind, applied to the project-kind list.
    ''' </summary>
    Private Sub RefreshComboFltProjectKind()
        Dim SomeUnchecked As Boolean
        Dim N As Integer

        If Trim(ComboFltProjectKind.Text) = "" Then
            AvoidOverflow = True
            For N = 0 To ListFltProjectKind.Items.Count - 1
                ListFltProjectKind.SetItemChecked(N, True)
            Next N
        Else
            AvoidOverflow = True
            For N = 1 To ListFltProjectKind.Items.Count - 1
                If InStr(ComboFltProjectKind.Text, "{" & Trim(Strings.Left(ListFltProjectKind.GetItemText(ListFltProjectKind.Items(N)), 150)) & "}") > 0 Then
                    ListFltProjectKind.SetItemChecked(N, True)
                Else
                    ListFltProjectKind.SetItemChecked(N, False)
                    SomeUnchecked = True
                End If
            Next N
            If Not SomeUnchecked Then
                ListFltProjectKind.SetItemChecked(0, True)
                For N = 1 To ListFltProjectKind.Items.Count - 1
                    ListFltProjectKind.SetItemChecked(N, True)
                Next N
            Else
                ListFltProjectKind.SetItemChecked(0, False)
            End If
        End If
        AvoidOverflow = False
    End Sub
    ''' <summary>
    ''' Same key handling as ComboFltAOKind_KeyPress. VB ignores case, so these calls resolve to
    ''' ShowCheckedFltProjectKind and HideCheckedFltProjectKind.
    ''' </summary>
    Private Sub ComboFltProjectKind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboFltProjectKind.KeyPress
        Dim KeyCode As Integer = 0
        Try
            KeyCode = Asc(e.KeyChar)
        Catch ex As Exception
        End Try
        If KeyCode > 32 Then
            ShowCheckedFltprojectKind()
        ElseIf KeyCode = 8 Or KeyCode = 27 Then
            HideCheckedFltprojectKind()
        End If
    End Sub

End Class
