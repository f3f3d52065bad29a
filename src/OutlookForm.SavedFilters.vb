' Saves and reloads named filter presets as text files with one field per line, kept under the
' user's application-data folder with the .fltr extension, and handles a few grid and timer
' events. Button1_Click writes the filter controls in a fixed order, and Timer2_Tick reads them
' back in the same order. The two sequences must change together, or every later field shifts onto
' the wrong control. Selecting a preset in ListBox1 only starts Timer2; its tick loads the file,
' refreshes dependent combos, restores contact selections and applies the filter.
' GLB_ShowExtendedFields decides whether the trailing order-related lines are written and read.
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer1 works as a one-shot delay: it turns itself off before calling FireCellChanged, so
    ''' each time it is enabled it produces a single call.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        FireCellChanged()
    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        Dim ht As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)
        DragColumnTimer.Enabled = False

        ' ResizeTimer gets the column index to handle only when three things hold: the press began
        ' in a header, a column was recorded as resized, and the button is released over a column
        ' header.
        If ClickedDownInHeader And LastColumnResized > -1 Then
            If ht.Type = DataGrid.HitTestType.ColumnHeader Then
                Dim Info As DataGrid.HitTestInfo
                Info = Me.DataGrid1.HitTest(e.X, e.Y)
                Me.TheColumnToResize = LastColumnResized
                Me.ResizeTimer.Enabled = True
            End If
        End If
        ' Drag state is cleared on every release, whatever was hit, so the next press starts
        ' fresh; Timer3 is then started.
        LastColumnResized = -1
        ClickedDownInHeader = False
        Timer3.Enabled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sw As System.IO.StreamWriter
        Dim Filename As String
        ' A blank name stops the save before any file is touched, because the trimmed name becomes
        ' the file name.
        If Trim(TextBox8.Text) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox("Spécifiez un nom pour le filtre SVP !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Pas de nom")
            TextBox8.Focus()
            Exit Sub
        End If

        Filename = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\" + Trim(TextBox8.Text) + ".fltr"

        ' Dir returns an empty string when no file matches, so a non-empty result means the preset
        ' already exists; any answer but Yes leaves the existing file untouched.
        If Dir(Filename) <> "" Then
            Me.Cursor = Cursors.Default
            Dim Reply As Integer
            Reply = MsgBox("Le filtre spécifié existe déjà !" + vbNewLine + vbNewLine + "Désirez-vous le remplacer ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remplacer le filtre ?")
            If Reply <> MsgBoxResult.Yes Then
                TextBox8.Focus()
                Exit Sub
            End If
        End If

        sw = New System.IO.StreamWriter(Filename)
        ' The first line is left blank, and the loader reads and discards one line before the
        ' owner field; dropping this line would shift every field on load.
        sw.WriteLine("")

        sw.WriteLine(ComboFltOwner.Text)
        sw.WriteLine(FltNumEstimate.Text)

        sw.WriteLine(Combofltcustomer.Text)
        sw.WriteLine(Combofltforeman.Text)
        sw.WriteLine(ComboFltProjectKind.Text)
        sw.WriteLine(combofltcipher.Text)
        sw.WriteLine(ComboFltAOKind.Text)
        sw.WriteLine(ComboFltStudy.Text)
        sw.WriteLine(ComboFltResult.Text)

        sw.WriteLine(Combofltwhogotit.Text)

        ' Amount bounds are stored as plain Long values; text that cannot be converted, such as an
        ' empty box, is saved as 0.
        Try
            sw.WriteLine(CType(FltLowAmount.Text, Long))
        Catch baseException As System.Exception
            sw.WriteLine(0)
        End Try

        Try
            sw.WriteLine(CType(FltUpAmount.Text, Long))
        Catch baseException As System.Exception
            sw.WriteLine(0)
        End Try

        sw.WriteLine(FltCurrency.Text)
        ' Dates are stored as the whole-day part of their OLE Automation value, so the time of day
        ' is dropped: 45000.75 is written as 45000 and reloads as midnight of that day.
        sw.WriteLine(Fix(DateTimeLowAnswer.Value.ToOADate))
        sw.WriteLine(Fix(DateTimeUpAnswer.Value.ToOADate))
        sw.WriteLine(Fix(DateTimeLowDeclare.Value.ToOADate))
        sw.WriteLine(Fix(DateTimeUpDeclare.Value.ToOADate))
        sw.WriteLine(CombofltBE.Text)
        sw.WriteLine(Combofltinge.Text)

        ' These four lines keep the visible contact texts; the loader holds them aside and
        ' reapplies them only after the contact lists have been refilled from the IDs below.
        sw.WriteLine(FltCus.Text)
        sw.WriteLine(FltFor.Text)
        sw.WriteLine(FltBe.Text)
        sw.WriteLine(FltInge.Text)

        sw.WriteLine(XFltOwner.Text)

        ' Each ID field is saved as an integer, with blank text written as 0; the loader treats
        ' blank or 0 as no selection.
        If Trim(Xfltcipher.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(Xfltcipher.Text, Integer))
        If Trim(Xfltcustomer.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(Xfltcustomer.Text, Integer))
        If Trim(Xfltforeman.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(Xfltforeman.Text, Integer))
        If Trim(Xfltinge.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(Xfltinge.Text, Integer))
        If Trim(XFltBE.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(XFltBE.Text, Integer))

        If Trim(Xfltwhogotit.Text) = "" Then sw.WriteLine("0") Else sw.WriteLine(CType(Xfltwhogotit.Text, Integer))

        sw.WriteLine(CombofltCostEng.Text)

        sw.WriteLine(Fix(DateTimeLowReceive.Value.ToOADate))
        sw.WriteLine(Fix(DateTimeUpReceive.Value.ToOADate))

        ' Extended order fields are appended only when the option is on, so they always come last;
        ' the loader resets these controls to defaults before trying to read them.
        If GLB_ShowExtendedFields Then
            sw.WriteLine(fltOrder.Text)

            sw.WriteLine(Fix(fltlowdateorder.Value.ToOADate))
            sw.WriteLine(Fix(fltupdateorder.Value.ToOADate))

            sw.WriteLine(fltcodeTic.Text)
            sw.WriteLine(fltNumberOrder.Text)
            sw.WriteLine(fltNumberBusiness.Text)

            Try
                sw.WriteLine(fltLowAmountOrder.Text)
            Catch ex As Exception
                sw.WriteLine(0)
            End Try

            Try
                sw.WriteLine(fltUpAmountOrder.Text)
            Catch ex As Exception
                sw.WriteLine(0)
            End Try

            ' Check boxes are written as 0 when unchecked and -1 when checked; on load, any value
            ' other than 0 counts as checked.
            If fltsensitive.Checked = False Then
                sw.WriteLine(0)
            Else
                sw.WriteLine(-1)
            End If
            If fltcurrent.Checked = False Then
                sw.WriteLine(0)
            Else
                sw.WriteLine(-1)
            End If
            If fltreceipt.Checked = False Then
                sw.WriteLine(0)
            Else
                sw.WriteLine(-1)
            End If
        End If

        sw.Close()
        ' The preset list is refilled so that a newly created file shows up at once.
        FillFiltersBox()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        AllowEverythingButFile(Me.TextBox8)
        Try
            ' With no selection, SelectedIndex is -1 and indexing throws, and the Catch then picks
            ' Add mode; the button reads Replace only when the typed name matches the selected
            ' preset, ignoring case.
            If UCase(TextBox8.Text) = UCase(ListBox1.Items(ListBox1.SelectedIndex)) Then
                Button1.Text = "&Remplacer"
            Else
                Button1.Text = "&Ajouter"
            End If
        Catch
            Button1.Text = "&Ajouter"
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' January 1, 2000 to December 31, 2059 is the widest range the form uses; the loader falls
        ' back to the same bounds when a stored date is 0.
        DateTimeLowAnswer.Value = CType("January 1, 2000", Date)
        DateTimeUpAnswer.Value = CType("December 31, 2059", Date)
        DateTimeLowAnswer.Focus()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DateTimeLowDeclare.Value = CType("January 1, 2000", Date)
        DateTimeUpDeclare.Value = CType("December 31, 2059", Date)
        DateTimeLowDeclare.Focus()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Both bounds get the current date and time, collapsing the range to the present moment.
        DateTimeLowAnswer.Value = Now()
        DateTimeUpAnswer.Value = Now()
        DateTimeLowAnswer.Focus()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DateTimeLowDeclare.Value = Now()
        DateTimeUpDeclare.Value = Now()
        DateTimeLowDeclare.Focus()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Loading is deferred to Timer2's tick rather than done inside the selection event; Timer2
        ' disables itself first, so each selection loads the file once.
        Timer2.Enabled = True
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim FullFileName, Buffer, OWb, OWf, OWm, OWe As String

        Timer2.Enabled = False

        ' Amount bounds are reset to the widest values first, so they keep defaults if reading
        ' fails before the amount lines.
        Me.FltLowAmount.Text = Format(-999999999999, "#,##0")
        Me.FltUpAmount.Text = Format(999999999999, "#,##0")

        Try
            TextBox8.Text = ListBox1.Items(ListBox1.SelectedIndex)
            Button1.Text = "&Remplacer"

            FullFileName = _
            System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\" & ListBox1.Items(ListBox1.SelectedIndex) & ".fltr"

            Using MyReader As New System.IO.StreamReader(FullFileName)
            ' The first ReadLine discards the blank line that Button1_Click writes at the top of
            ' the file.
            Buffer = MyReader.ReadLine
            Buffer = MyReader.ReadLine

            ComboFltOwner.Text = Buffer
            Buffer = MyReader.ReadLine
            Me.FltNumEstimate.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.Combofltcustomer.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.Combofltforeman.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.ComboFltProjectKind.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.combofltcipher.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.ComboFltAOKind.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.ComboFltStudy.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.ComboFltResult.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.Combofltwhogotit.Text = Buffer

            Buffer = MyReader.ReadLine
            ' Stored amounts are reformatted with group separators for display; for example,
            ' 1500000 shows as 1,500,000 under a culture that uses commas.
            Me.FltLowAmount.Text = Format(CType(Buffer, Long), "#,##0")

            Buffer = MyReader.ReadLine
            Me.FltUpAmount.Text = Format(CType(Buffer, Long), "#,##0")

            Buffer = MyReader.ReadLine
            Me.FltCurrency.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.DateTimeLowAnswer.Value = Date.FromOADate(CType(Buffer, Double))

            Buffer = MyReader.ReadLine
            Me.DateTimeUpAnswer.Value = Date.FromOADate(CType(Buffer, Double))

            Buffer = MyReader.ReadLine
            Me.DateTimeLowDeclare.Value = Date.FromOADate(CType(Buffer, Double))

            Buffer = MyReader.ReadLine
            Me.DateTimeUpDeclare.Value = Date.FromOADate(CType(Buffer, Double))

            Buffer = MyReader.ReadLine
            Me.CombofltBE.Text = Buffer

            Buffer = MyReader.ReadLine
            Me.Combofltinge.Text = Buffer

            ' The four saved contact texts are kept in locals in file order (FltCus, FltFor,
            ' FltBe, FltInge). They are applied after the contact lists are filled and the combos
            ' refreshed.
            Buffer = MyReader.ReadLine
            OWb = Buffer

            Buffer = MyReader.ReadLine
            OWf = Buffer

            Buffer = MyReader.ReadLine
            OWm = Buffer

            Buffer = MyReader.ReadLine
            OWe = Buffer

            Buffer = MyReader.ReadLine
            Me.XFltOwner.Text = Trim(Buffer)
            ' An owner ID that is blank or 0 means no owner was chosen, so the owner combo text
            ' read earlier is cleared.
            If Buffer = "" Or Buffer = "0" Then
                ComboFltOwner.Text = ""
            End If

            Buffer = MyReader.ReadLine
            Me.Xfltcipher.Text = Trim(Buffer)

            Buffer = MyReader.ReadLine
            Me.Xfltcustomer.Text = Trim(Buffer)
            ' A non-zero ID refills the matching contact list. The list is enabled, with its first
            ' entry selected, only when it holds more than one entry; otherwise it is disabled.
            If Not (Buffer = "" Or Buffer = "0") Then
                FillContactsList(CType(Buffer, Integer), Me.FltCus)
                If FltCus.Items.Count > 1 Then
                    Me.FltCus.SelectedIndex = 0
                    FltCus.Enabled = True
                Else
                    FltCus.Enabled = False
                End If
            End If

            Buffer = MyReader.ReadLine
            Me.Xfltforeman.Text = Trim(Buffer)
            If Not (Buffer = "" Or Buffer = "0") Then
                FillContactsList(CType(Buffer, Integer), Me.FltFor)
                If FltFor.Items.Count > 1 Then
                    Me.FltFor.SelectedIndex = 0
                    FltFor.Enabled = True
                Else
                    FltFor.Enabled = False
                End If
            End If

            Buffer = MyReader.ReadLine
            Me.Xfltinge.Text = Trim(Buffer)
            If Not (Buffer = "" Or Buffer = "0") Then
                FillContactsList(CType(Buffer, Integer), Me.FltInge)
                If FltInge.Items.Count > 1 Then
                    Me.FltInge.SelectedIndex = 0
                    FltInge.Enabled = True
                Else
                    FltInge.Enabled = False
                End If
            End If

            Buffer = MyReader.ReadLine
            Me.XFltBE.Text = Trim(Buffer)
            If Not (Buffer = "" Or Buffer = "0") Then
                FillContactsList(CType(Buffer, Integer), Me.fltbe)
                If fltbe.Items.Count > 1 Then
                    Me.fltbe.SelectedIndex = 0
                    fltbe.Enabled = True
                Else
                    fltbe.Enabled = False
                End If
            End If

            Buffer = ""
            Buffer = MyReader.ReadLine
            Me.Xfltwhogotit.Text = Trim(Buffer)

            Buffer = ""
            Buffer = MyReader.ReadLine
            Me.CombofltCostEng.Text = Trim(Buffer)

            Buffer = "0"
            Buffer = MyReader.ReadLine
            ' Buffer is compared numerically with 0; a 0 date line falls back to the default bound
            ' instead of being converted to a day number.
            If Buffer = 0 Then
                Me.DateTimeLowReceive.Value = CType("January 1, 2000", Date)
            Else
                Me.DateTimeLowReceive.Value = Date.FromOADate(CType(Buffer, Double))
            End If

            Buffer = "0"
            Buffer = MyReader.ReadLine
            If Buffer = 0 Then
                Me.DateTimeUpReceive.Value = CType("December 31, 2059", Date)
            Else
                Me.DateTimeUpReceive.Value = Date.FromOADate(CType(Buffer, Double))
            End If

            ' Extended controls are reset before reading, so they hold defaults when the option is
            ' off.
            fltLowAmountOrder.Text = Format(-999999999999, "#,##0")
            fltUpAmountOrder.Text = Format(999999999999, "#,##0")
            fltOrder.Text = ""
            fltlowdateorder.Value = CDate("January 1, 2000")
            fltupdateorder.Value = CDate("December 31, 2059")
            fltcodeTic.Text = ""
            fltNumberOrder.Text = ""
            fltNumberBusiness.Text = ""
            fltsensitive.Checked = False
            fltcurrent.Checked = False
            fltreceipt.Checked = False

            If GLB_ShowExtendedFields Then
                Try
                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltOrder.Text = Buffer

                    Buffer = "0"
                    Buffer = MyReader.ReadLine
                    If Buffer = 0 Then
                        fltlowdateorder.Value = CDate("January 1, 2000")
                    Else
                        fltlowdateorder.Value = Date.FromOADate(CType(Buffer, Double))
                    End If

                    Buffer = "0"
                    Buffer = MyReader.ReadLine
                    If Buffer = 0 Then
                        fltupdateorder.Value = CDate("December 31, 2059")
                    Else
                        fltupdateorder.Value = Date.FromOADate(CType(Buffer, Double))
                    End If

                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltcodeTic.Text = Buffer

                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltNumberOrder.Text = Buffer

                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltNumberBusiness.Text = Buffer

                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltLowAmountOrder.Text = Buffer

                    Buffer = ""
                    Buffer = MyReader.ReadLine
                    fltUpAmountOrder.Text = Buffer

                    Buffer = CType(0, String)
                    Buffer = MyReader.ReadLine
                    If Buffer = 0 Then
                        fltsensitive.Checked = False
                    Else
                        fltsensitive.Checked = True
                    End If

                    Buffer = CType(0, String)
                    Buffer = MyReader.ReadLine
                    If Buffer = 0 Then
                        fltcurrent.Checked = False
                    Else
                        fltcurrent.Checked = True
                    End If

                    Buffer = CType(0, String)
                    Buffer = MyReader.ReadLine
                    If Buffer = 0 Then
                        fltreceipt.Checked = False
                    Else
                        fltreceipt.Checked = True
                    End If
                Catch ex As ExecutionEngineException
                End Try
            End If

            MyReader.Close()
            End Using
        Catch ex As Exception
            ' Any open or conversion failure stops reading at that field and is reported with the
            ' path. Controls already filled keep their new values, and controls not yet reached
            ' keep whatever they held before.
            Me.Cursor = Cursors.Default
            MsgBox("Impossible de lire le fichier " + FullFileName + vbNewLine + vbNewLine + ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Lecture impossible")
        End Try

        ' Empty order-amount text, such as from a file that stops before those lines, is set back
        ' to the widest bounds.
        If Trim(fltLowAmountOrder.Text) = "" Then
            fltLowAmountOrder.Text = Format(-999999999999, "#,##0")
        End If
        If fltUpAmountOrder.Text = "" Then
            fltUpAmountOrder.Text = Format(999999999999, "#,##0")
        End If

        ' Dependent combos are refreshed before the saved contact texts are reapplied. Each
        ' contact assignment and the final ApplyFilter is wrapped so that a failure there does not
        ' interrupt the rest.
        RefreshComboFltProjectKind()
        RefreshComboFltAOKind()
        RefreshComboFltResult()

        Try
            Me.FltCus.Text = OWb
        Catch ex As Exception
        End Try
        Try
            Me.FltFor.Text = OWf
        Catch ex As Exception
        End Try
        Try
            Me.FltInge.Text = OWe
        Catch ex As Exception
        End Try
        Try
            Me.fltbe.Text = OWm
        Catch ex As Exception
        End Try

        Try
            Me.ApplyFilter()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Resets the filter controls through SetDefaultValuesInFilter and reruns the filter at
        ' once.
        SetDefaultValuesInFilter()
        ApplyFilter()
    End Sub

End Class
