' Keeps the quotation form's extended fields consistent with the result, order and receipt
' choices, and provides buttons that reset filter ranges. It also defines a DataGrid column that
' draws and edits cells with a chosen alignment, and a module of shared helpers that return
' connections from the form and filter text box contents character by character.
' CheckExtendedControlStatus is the hub: the OrderBox and ReceiptCheck handlers call it while
' EditingQUO is set. It guards itself with ChangingStatus because its own writes to those controls
' can raise the same events again. The text filters share LockRecursivity for the same reason,
' rewrite Text and then restore the caret, and Module1 reaches the form only through Outl, which
' must be assigned before Master or Slave is used.
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form
    ' ##########################################################
    '               DETAIL FORMAT PROCEDURES
    ' ##########################################################

    ' Change of some Quotation fields according to values of others.
    Private Sub CheckExtendedControlStatus()
        '   Exit if already in routine
        '   ==========================
        If ChangingStatus Then Exit Sub
        ' Setting the flag before any control is touched means that the change events raised by
        ' the writes below re-enter through the OrderBox and ReceiptCheck handlers and return at
        ' once.
        ChangingStatus = True
        '   Ignore if the user's option is set to hide advanced fields
        '   ==========================================================
        If Not GLB_ShowExtendedFields Then
            ' The flag must be cleared on this early exit too, otherwise every later call would
            ' return at the guard and the fields would never update again.
            ChangingStatus = False
            Exit Sub
        End If
        '   Activate extended fields according to box 1
        '   ===========================================
        If ComboResult.Text = "gagné" Then
            ' The result "gagné" unlocks the first tier of extended fields and gives the editable
            ' ones the normal window background.
            OrderBox.Enabled = True
            OrderBox.BackColor = SystemColors.Window
            AmountOrder.Enabled = True
            AmountOrder.BackColor = SystemColors.Window
            BusinessNumber.Enabled = True
            BusinessNumber.BackColor = SystemColors.Window
            SensitiveCheck.Enabled = True
            CurrentCheck.Enabled = True
            ExpectedMargin.Enabled = True
            ExpectedMargin.BackColor = SystemColors.Window
            DateTimeExpectedEnd.Enabled = True
            ' A picker still holding the sentinel date is treated as never set and gets the
            ' current time, while a real date already entered is kept.
            If DateTimeExpectedEnd.Value = #1/1/1900# Then DateTimeExpectedEnd.Value = Now
            ReceiptCheck.Enabled = True

            ' Activate extended fields according to box 2
            ' ===========================================
            If OrderBox.Text = "reçue" Then
                DateTimeOrder.Enabled = True
                If DateTimeOrder.Value = #1/1/1900# Then DateTimeOrder.Value = Now
                CodeTIC.Enabled = True
                CodeTIC.BackColor = SystemColors.Window
                OrderNumber.Enabled = True
                OrderNumber.BackColor = SystemColors.Window
            ElseIf OrderBox.Text = "non" Then
                DateTimeOrder.Enabled = False
                DateTimeOrder.Value = #1/1/1900#
                OrderNumber.Text = ""
                CodeTIC.Text = ""
            Else
                DateTimeOrder.Enabled = True
                If DateTimeOrder.Value = #1/1/1900# Then DateTimeOrder.Value = Now
            End If
            ' Any value other than "reçue" also disables and greys the TIC code and order number,
            ' so in the "non" case they end up both empty and locked.
            If OrderBox.Text <> "reçue" Then
                CodeTIC.Enabled = False
                CodeTIC.BackColor = SystemColors.Control
                OrderNumber.Enabled = False
                OrderNumber.BackColor = SystemColors.Control
            End If

            '   Activate extended fields according to box 3
            '   ===========================================
            If ReceiptCheck.Checked Then
                RealMargin.Enabled = True
                RealMargin.BackColor = SystemColors.Window
                DateTimeRealEnd.Enabled = True
                If DateTimeRealEnd.Value = #1/1/1900# Then DateTimeRealEnd.Value = Now
            Else
                RealMargin.Enabled = False
                DateTimeRealEnd.Value = #1/1/1900#
                RealMargin.Text = Format(0, "0.00")
                RealMargin.BackColor = SystemColors.Control
                DateTimeRealEnd.Enabled = False
            End If

            '   Empty extended fields according to box 1
            '   ========================================
        Else
            ' Any result other than "gagné" returns every extended field to its default before
            ' locking them. Writing OrderBox.Text and ReceiptCheck.Checked here can raise their
            ' handlers, which return because ChangingStatus is still set.
            OrderBox.Text = "non"
            DateTimeOrder.Value = #1/1/1900#
            AmountOrder.Text = "0"
            CodeTIC.Text = ""
            OrderNumber.Text = ""
            BusinessNumber.Text = ""
            SensitiveCheck.Checked = False
            CurrentCheck.Checked = False
            ReceiptCheck.Checked = False
            RealMargin.Text = Format(0, "0.00")
            DateTimeExpectedEnd.Value = #1/1/1900#
            DateTimeRealEnd.Value = #1/1/1900#
            ' MUST BE DISABLED OR ELSE IF WE CLICK THREE TIMES RECURSION PREVENTS
            LockExtendedControls()
        End If
        ' Cleared only after all writes are done, so events fired by those writes stay suppressed.
        ChangingStatus = False

    End Sub

    ' Triggered only in Windows 2000 and above
    ' ========================================
    Private Sub OrderBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OrderBox.SelectedIndexChanged
        ' Reacts only while a quotation is being edited, so loading values into the controls does
        ' not reset fields.
        If EditingQUO Then CheckExtendedControlStatus()
    End Sub
    Private Sub ReceiptCheck_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReceiptCheck.CheckedChanged
        If EditingQUO Then CheckExtendedControlStatus()
    End Sub

    ' ##########################################################
    '               FILTER VALUES ACTIONS
    ' ##########################################################
    ' Set past today
    ' ==============
    Private Sub Button13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button13.Click

        ' Both bounds of the order date filter become the current moment, which narrows the filter
        ' to today.
        fltlowdateorder.Value = Now
        fltupdateorder.Value = Now
        fltlowdateorder.Focus()

    End Sub
    ' Past Infinite
    ' =============
    Private Sub Button15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button15.Click

        ' The strings are converted to dates implicitly, widening the order date filter to a broad
        ' fixed range.
        fltlowdateorder.Value = "January 1, 2000"
        fltupdateorder.Value = "December 31, 2059"
        fltlowdateorder.Focus()

    End Sub
    ' Reset money fields
    ' ==================
    Private Sub Button16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button16.Click

        ' Sets the amount filter to a wide symmetric range, shown with group separators from the
        ' current culture.
        fltLowAmountOrder.Text = Format(-999999999999, "#,##0")
        fltUpAmountOrder.Text = Format(999999999999, "#,##0")
        fltLowAmountOrder.Focus()

    End Sub

    Private Sub TWonVsDevis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TWonVsDevis.Click

    End Sub

    Private Sub ShownListBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ShownListBox.SelectedIndexChanged

    End Sub



End Class
''' <summary>
''' Text column for the old DataGrid that formats values itself and aligns both painted and edited
''' text according to DataAlignment.
''' </summary>
Public Class HeaderAndDataAlignColumn
    Inherits DataGridTextBoxColumn
    ''' <summary>
    ''' Left alignment here matches the default Near alignment of the new StringFormat, so the two
    ''' agree until DataAlignment is set.
    ''' </summary>
    Private mTxtAlign As HorizontalAlignment = HorizontalAlignment.Left
    ' change the alignment of the text of each cell
    Private mDrawTxt As New StringFormat()

    ''' <summary>
    ''' The base call creates and positions the edit TextBox, so its alignment and forced upper case
    ''' can only be applied after it.
    ''' </summary>
    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        ' make the call to the base class
        MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)

        ' change the edit-text position
        TextBox.TextAlign = mTxtAlign

        ' force uppercase on dbgrid
        TextBox.CharacterCasing = CharacterCasing.Upper


    End Sub
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)

        Dim s As String
        Dim r As Rectangle

        ' clear the cell background
        g.FillRectangle(backBrush, bounds)

        ' get a value that is to be painted on the given row
        Dim obj As Object = Me.GetColumnValueAtRow(source, rowNum)

        ' check if obj can be converted to the type of the datagrid
        Try
            ' Dates use the column's Format and FormatInfo. Other values go through Double only
            ' when a format string exists, and any conversion failure falls back to plain
            ' ToString.
            If TypeOf obj Is DateTime Or TypeOf obj Is System.DateTime Then
                s = CType(Me.GetColumnValueAtRow(source, rowNum), System.DateTime).ToString(Format, FormatInfo)
            Else
                If Format.Length > 0 Then
                    s = CDbl(Me.GetColumnValueAtRow(source, rowNum)).ToString(Format, FormatInfo)
                Else
                    ' the underlying data is related to a string, don't apply a format
                    s = Me.GetColumnValueAtRow(source, rowNum).ToString
                End If
            End If
        Catch
            ' any conversion error: apply a void format
            s = Me.GetColumnValueAtRow(source, rowNum).ToString
        End Try


        ' draw the text inside the cell
        r = bounds
        ' Shrinks the text area by one pixel at top and bottom, so the cell is two pixels shorter
        ' in all.
        r.Inflate(0, -1)

        ' These writes change the shared edit TextBox, so they affect how the editor looks the
        ' next time a cell is edited, not the painted text.
        TextBox.BorderStyle = BorderStyle.FixedSingle

        TextBox.BackColor = SystemColors.ActiveCaption

        ' The painted text uses mDrawTxt, whose alignment comes from DataAlignment, and the edit
        ' TextBox's font.
        g.DrawString(s, TextBox.Font, foreBrush, CType(r, RectangleF), mDrawTxt)


    End Sub

    ' ##########################################################
    '               NEW PROPERTY TO ALIGN THE TEXT
    ' ##########################################################

    Public Property DataAlignment() As HorizontalAlignment
        Get
            Return mTxtAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            ' Also maps the value onto mDrawTxt: Right gives Far, Center gives Center, and
            ' anything else gives Near.
            mTxtAlign = Value

            If mTxtAlign = HorizontalAlignment.Right Then
                mDrawTxt.Alignment = StringAlignment.Far
            ElseIf mTxtAlign = HorizontalAlignment.Center Then
                mDrawTxt.Alignment = StringAlignment.Center
            Else
                mDrawTxt.Alignment = StringAlignment.Near           'Left
            End If
        End Set
    End Property

End Class
Module Module1
    ''' <summary>
    ''' LockRecursivity is one guard shared by every Allow routine, so while any of them runs, a
    ''' second call from any text box returns without filtering.
    ''' </summary>
    Friend LockRecursivity, DatabaseIsLoaded, FromFireCellChanged As Boolean
    Friend Outl As OutlookForm
    ''' <summary>
    ''' Outl must be assigned before this is called, because the connection is read from that form.
    ''' </summary>
    Friend Function Master()
        Dim X
        X = Outl.conn
        Return X
    End Function
    Friend Function Slave()
        ' A Remote_Replicate value of -1 selects the form's second connection. Any other value
        ' falls back to the same connection Master returns.
        If Remote_Replicate = -1 Then
            Slave = Outl.connslave
        Else
            Slave = Outl.conn
        End If
    End Function

    ' ##########################################################
    '               LEADING & FILLING OF IN STATEMENT
    ' ##########################################################
    Friend Sub AllowEverythingButPhone(ByVal TextBoxPassed)

        If LockRecursivity = True Then Exit Sub
        LockRecursivity = True
        Dim a, IStatement As String, x As Integer, myCursor As Integer, Reseted As Boolean
        myCursor = TextBoxPassed.SelectionStart
        a = TextBoxPassed.Text
        IStatement = ""
        Reseted = False
        ' Keeps digits, plus, period, parentheses and spaces. The caret moves back one for each
        ' dropped character, wherever that character was: "12a3" with the caret at 4 becomes "123"
        ' with the caret at 3.
        For x = 1 To Len(a)
            If (Mid(a, x, 1) >= "0" And Mid(a, x, 1) <= "9") Or _
                    Mid(a, x, 1) = "+" Or _
                    Mid(a, x, 1) = "." Or _
                    Mid(a, x, 1) = "(" Or _
                    Mid(a, x, 1) = ")" Or _
                    Mid(a, x, 1) = " " _
                    Then
                IStatement = IStatement & Mid(a, x, 1)
            Else
                Reseted = True
                myCursor = myCursor - 1
            End If
        Next
        TextBoxPassed.text = IStatement
        ' When removals outnumber the caret position, for example "ab1" with the caret at 1 giving
        ' -1, the caret is clamped to the start.
        If myCursor > 0 Then
            TextBoxPassed.SelectionStart = myCursor
        Else
            TextBoxPassed.SelectionStart = 0
        End If
        TextBoxPassed.selectionlength = 0
        ' The beep is suppressed while cells are changing and before the database is loaded, so
        ' only user typing is signalled.
        If Reseted = True And FromFireCellChanged = False And DatabaseIsLoaded = True Then Beep()
        LockRecursivity = False
    End Sub
    Friend Sub AllowOnlyIntegers(ByVal TextBoxPassed)
        If LockRecursivity = True Then Exit Sub
        LockRecursivity = True
        Dim a, IStatement As String, x As Integer, myCursor As Integer, Reseted As Boolean
        myCursor = TextBoxPassed.SelectionStart
        a = TextBoxPassed.Text
        IStatement = ""
        Reseted = False
        For x = 1 To Len(a)
            ' Only the digits 0 to 9 survive. Signs, separators and decimal points are removed
            ' too.
            If Mid(a, x, 1) >= "0" And Mid(a, x, 1) <= "9" Then
                IStatement = IStatement & Mid(a, x, 1)
            Else
                Reseted = True
                myCursor = myCursor - 1
            End If
        Next
        TextBoxPassed.text = IStatement
        If myCursor > 0 Then
            TextBoxPassed.SelectionStart = myCursor
        Else
            TextBoxPassed.SelectionStart = 0
        End If
        TextBoxPassed.selectionlength = 0
        If Reseted = True And FromFireCellChanged = False And DatabaseIsLoaded = True Then Beep()
        LockRecursivity = False
    End Sub
    Friend Sub AllowOnlyAZ(ByVal TextBoxPassed)
        If LockRecursivity = True Then Exit Sub
        LockRecursivity = True
        Dim a, IStatement As String, x As Integer, myCursor As Integer, Reseted As Boolean
        myCursor = TextBoxPassed.SelectionStart
        ' Upper-casing before the test keeps lowercase letters as capitals. Accented letters,
        ' digits and spaces fall outside A to Z and are removed.
        a = UCase(TextBoxPassed.Text)
        IStatement = ""
        Reseted = False
        For x = 1 To Len(a)
            If Mid(a, x, 1) >= "A" And Mid(a, x, 1) <= "Z" Then
                IStatement = IStatement & Mid(a, x, 1)
            Else
                Reseted = True
                myCursor = myCursor - 1
            End If
        Next
        TextBoxPassed.text = IStatement
        If myCursor > 0 Then
            TextBoxPassed.SelectionStart = myCursor
        Else
            TextBoxPassed.SelectionStart = 0
        End If
        TextBoxPassed.selectionlength = 0
        If Reseted = True And FromFireCellChanged = False And DatabaseIsLoaded = True Then Beep()
        LockRecursivity = False
    End Sub

    Friend Sub AllowEverythingButSQL(ByVal TextBoxPassed)
        ' Don't allow any char unable to SQL insert
        If LockRecursivity = True Then Exit Sub
        LockRecursivity = True
        Dim a, IStatement As String, x, myCursor As Integer
        myCursor = TextBoxPassed.SelectionStart
        a = TextBoxPassed.Text
        IStatement = ""

        ' Double and single quotes are replaced by a backtick rather than removed, so the length
        ' stays the same and the caret can be restored unchanged.
        For x = 1 To Len(a)
            If Mid(a, x, 1) = Chr(34) Or Mid(a, x, 1) = Chr(39) Then
                Mid(a, x, 1) = "`"
            End If
        Next

        IStatement = a
        TextBoxPassed.text = IStatement
        If myCursor > 0 Then
            TextBoxPassed.SelectionStart = myCursor
        Else
            TextBoxPassed.SelectionStart = 0
        End If
        TextBoxPassed.selectionlength = 0
        LockRecursivity = False
    End Sub

    Friend Sub AllowEverythingButFile(ByVal TextBoxPassed)
        If LockRecursivity = True Then Exit Sub
        LockRecursivity = True
        Dim a, IStatement As String, x, myCursor, z As Integer
        myCursor = TextBoxPassed.SelectionStart

        a = TextBoxPassed.Text

        IStatement = ""

        ' Backslash (92), slash (47), control codes below 32 and codes above 249 are each replaced
        ' by a space, so the length and caret position are kept.
        For x = 1 To Len(a)
            z = Asc(Mid(a, x, 1))
            If z = 92 Or z = 47 Then
                Mid(a, x, 1) = " "
            ElseIf z > 249 Then
                Mid(a, x, 1) = " "
            ElseIf z < 32 Then
                Mid(a, x, 1) = " "
            End If
        Next

        IStatement = a

        TextBoxPassed.text = IStatement
        If myCursor > 0 Then
            TextBoxPassed.SelectionStart = myCursor
        Else
            TextBoxPassed.SelectionStart = 0
        End If
        TextBoxPassed.selectionlength = 0

        LockRecursivity = False
    End Sub

    ' Replace quotes so that texts can go into SQL
    ' ----------------------------------------------------------------
    Friend Function Chars4SQL(ByVal TextPassed As String) As String
        ' The input is copied into a local variable before the replacements, so the caller's
        ' string is unchanged.
        Dim a As String, z As Integer

        a = TextPassed
        ' Each double or single quote becomes a backtick, the same mapping AllowEverythingButSQL
        ' applies to a text box.
        For z = 1 To Len(a)
            If Mid(a, z, 1) = """" Or Mid(a, z, 1) = "'" Then
                Mid(a, z, 1) = "`"
            End If
        Next

        Return a
    End Function

End Module
