Imports System
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

Module XLRoutines

    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As IntPtr) As IntPtr
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr


    Friend Sub GetExcel(ByRef ArrayPassed As Object, ByRef FormattedArray As Object)
        'Function passes array information to Excel. If Excel is not open we will now open it.

        Dim XLapp As Object
        Dim k As Integer
        Dim j As Object
        ' Every failure from here on, including no Excel at all, is silently skipped and never
        ' reaches the caller.
        On Error Resume Next

        Err.Clear()

        ' With an empty path GetObject starts a new Excel instance instead of attaching to a
        ' running one.
        XLapp = GetObject("", "Excel.Application")

        ' A fresh workbook keeps the data off any sheet already open.
        XLapp.application.Workbooks.Add()


        With XLapp.application.Activesheet

            ' Bounds are zero-based, so a (9, 3) array fills A1:D10; the first dimension is rows,
            ' the second columns.
            .Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & Format(UBound(ArrayPassed, 1) + 1, "0")).Value = ArrayPassed

            'coloen refers to the physical column and the Given column
            'is the column as stated in the FormateArray
            'this is needed as some columns might be invisible

            Dim ValueGiven As String
            Dim GivenColumn, ColumnPrinted As Integer

            ColumnPrinted = 0

            ' The outer loop walks display positions and the inner loop finds the entry holding
            ' each one, so columns come out in position order, not array order. Positions with no
            ' entry do not advance ColumnPrinted, and only the first entry with a given position
            ' is used.
            For GivenColumn = 0 To UBound(FormattedArray, 1)
                For k = 0 To UBound(FormattedArray, 1)
                    If FormattedArray(k).position = GivenColumn Then
                        'search for given index in the array
                        'this way will make sure traversing array in correct order
                        'address properties of this column

                        ColumnPrinted = ColumnPrinted + 1

                        'We can change the layout of the output format based on specifics in the formated array
                        If FormattedArray(k).format = "" Then
                            ' An empty format writes the column as text ("@"), so values are not
                            ' reinterpreted as numbers or dates.
                            ValueGiven = "@"
                        ElseIf FormattedArray(k).format = "dd/MM/yy" Then
                            ValueGiven = "jj/mm/aa"
                        ElseIf FormattedArray(k).format = "#,##0" Then
                            ValueGiven = "# ##0,00"
                        Else
                            ' Formats other than the two above pass to Excel unchanged and must
                            ' already be valid Excel format codes.
                            ValueGiven = FormattedArray(k).format
                        End If
                        XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).NumberFormat = ValueGiven
                        'Set the column width to specifically be
                        'equivalent to the width of each pizel that
                        'the form has compared to the width of one
                        'pixel in the microsoft excel column.
                        'used division of 6 for the shown attempt in order
                        'to put column width as same as what is shown as
                        'displayed width
                        If FormattedArray(k).Width > 0 Then
                            ' Form pixels to Excel character units, e.g. a width of 120 gives 20.
                            XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).ColumnWidth = FormattedArray(k).Width / 6

                        Else
                            ' A zero or negative width gives zero column width, which also hides
                            ' the column in Excel.
                            XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).ColumnWidth = 0
                        End If


                        If FormattedArray(k).hidden = True Then
                            XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).EntireColumn.Hidden = True
                            ' Leaves only the inner search, so a hidden column still takes a sheet
                            ' column but gets no alignment or wrapping.
                            Exit For
                        Else
                            XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).EntireColumn.Hidden = False
                        End If

                        'controls the horizontal allignment of the
                        'elements in the spreadsheet on a column by
                        'column basis.
                        Select Case FormattedArray(k).alignement
                            Case HorizontalAlignment.Center
                                XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).HorizontalAlignment = 3
                            Case HorizontalAlignment.Left
                                XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).HorizontalAlignment = 2
                            Case HorizontalAlignment.Right
                                XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).HorizontalAlignment = -4152
                        End Select
                        'Allow overflow of data in each cell to print on multiple lines
                        XLapp.application.Activesheet.columns(GetSpreadSheetLetters(ColumnPrinted) & ":" & GetSpreadSheetLetters(ColumnPrinted)).WrapText = True
                        Exit For
                    End If
                Next
            Next

            'treat the top info row
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").HorizontalAlignment = 3 'center
            ' Border indexes 1 to 4 are the left, right, top and bottom edges of each cell; line
            ' style 1 is continuous.
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Borders(1).LineStyle = 1
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Borders(2).LineStyle = 1
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Borders(3).LineStyle = 1
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Borders(4).LineStyle = 1
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Interior.ColorIndex = 36
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & "1").Interior.Pattern = 1

            ' Body cells get only side borders, plus a bottom edge on the last row.
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & Format(UBound(ArrayPassed, 1) + 1, "0")).Borders(1).LineStyle = 1
            XLapp.application.Activesheet.Range("A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & Format(UBound(ArrayPassed, 1) + 1, "0")).Borders(2).LineStyle = 1
            XLapp.application.Activesheet.Range("A" & Format(UBound(ArrayPassed, 1) + 1, "0") & ":" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & Format(UBound(ArrayPassed, 1) + 1, "0")).Borders(4).LineStyle = 1

            'added orientation Landscape for printed worksheet
            XLapp.application.Activesheet.PageSetup.PrintArea = "A1:" & GetSpreadSheetLetters(UBound(ArrayPassed, 2) + 1) & Format(UBound(ArrayPassed, 1) + 1, "0")
            ' Repeats the header row on every printed page.
            XLapp.application.Activesheet.PageSetup.PrintTitleRows = "$1:$1"
            XLapp.application.Activesheet.PageSetup.Orientation = 2 'Lansdscape
            ' Zoom must be off for the fit-to-page settings to apply; one page wide, with as many
            ' pages tall as needed.
            XLapp.application.Activesheet.PageSetup.Zoom = False
            XLapp.application.Activesheet.PageSetup.FitToPagesWide = 1
            XLapp.application.Activesheet.PageSetup.FitToPagesTall = False


        End With


        'make visible
        For Each j In XLapp.windows
            ' A newly started instance is hidden, so its windows must be shown explicitly.
            j.visible = True

        Next


        XLapp.Application.Visible = True
        XLapp.Parent.Windows(1).Visible = True

        System.Windows.Forms.Application.DoEvents()
        XLapp = Nothing
        On Error GoTo 0


    End Sub

    Friend Function DetectExcel() As Boolean
        Dim XLAppHwnd As IntPtr
        Dim RetVal As IntPtr

        ' If Excel is not running, return false
        XLAppHwnd = FindWindow("XLMAIN", IntPtr.Zero)
        If XLAppHwnd = IntPtr.Zero Then
            DetectExcel = False
        Else
            ' If Excel is running, then bring it to the
            ' foreground and return True
            DetectExcel = True
            RetVal = SendMessage(XLAppHwnd, &H412, IntPtr.Zero, IntPtr.Zero)
        End If
    End Function

    'to transform column number into excel letter
    Friend Function GetSpreadSheetLetters(ByVal ColumnGiven As Integer) As String
        Dim NumberLetters, AddedLetters As Long
        NumberLetters = ColumnGiven

        ' Dividing by 26.0001 keeps exact multiples of 26 on the lower prefix: 26 gives Int 0, so
        ' "@" is dropped and the result is "Z"; 52 gives "AZ"; 27 gives "AA". Valid only for 1 to
        ' 702 ("ZZ"), since the prefix is a single character.
        AddedLetters = Int((NumberLetters / 26.0001)) + 64
        GetSpreadSheetLetters = Chr(AddedLetters)
        AddedLetters = NumberLetters - ((Int((NumberLetters / 26.0001))) * 26) + 64
        If GetSpreadSheetLetters = "@" Then GetSpreadSheetLetters = ""
        GetSpreadSheetLetters = GetSpreadSheetLetters & Chr(AddedLetters)
    End Function

End Module
