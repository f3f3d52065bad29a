' Stand-in for Microsoft Excel, which the export drives through GetObject("", "Excel.Application") and which cannot be
' had here. It holds only the members the export sets and needs: it keeps the cell values and, for each column, its
' number format, width and hidden state. When it is made visible, it writes the sheet as shown (hidden or zero-width
' columns left out) to "Classeur<n>.csv" (separator ";") in ApplicationData\Projects Monitor\Excel.
' Alignment, wrapping, borders, fill and page setup are left out: the export skips them on its own error handling.
Imports System.Runtime.InteropServices

Namespace Global.Excel

    <ProgId("Excel.Application")> Public Class Application
        Private Shared Count As Integer
        Private _Visible As Boolean
        Public ActiveSheet As Sheet
        Public Windows As New ArrayList

        Public ReadOnly Property Application() As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks() As Application
            Get
                Return Me
            End Get
        End Property

        Public Sub Add()
            ActiveSheet = New Sheet
        End Sub

        Public Property Visible() As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal Value As Boolean)
                If Value And Not _Visible And ActiveSheet IsNot Nothing Then
                    Count = Count + 1
                    Dim Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\Excel"
                    IO.Directory.CreateDirectory(Folder)
                    ActiveSheet.Save(Folder & "\Classeur" & Count & ".csv")
                End If
                _Visible = Value
            End Set
        End Property
    End Class

    Public Class Sheet
        Public Cells(,) As Object
        Public ColumnsKept As New Dictionary(Of String, Range)

        Public Function Range(ByVal Address As String) As Range
            Return New Range(Me)
        End Function

        ' Columns are named as the export names them: "B:B"
        Public Function Columns(ByVal Address As String) As Range
            If Not ColumnsKept.ContainsKey(Address) Then ColumnsKept(Address) = New Range(Me)
            Return ColumnsKept(Address)
        End Function

        Friend Sub Save(ByVal FileName As String)
            Dim Text As New System.Text.StringBuilder
            Dim Letters As String
            For r As Integer = 0 To UBound(Cells, 1)
                Dim Separator As String = ""
                For c As Integer = 0 To UBound(Cells, 2)
                    Letters = PM.XLRoutines.GetSpreadSheetLetters(c + 1)
                    If ColumnsKept.ContainsKey(Letters & ":" & Letters) Then
                        If ColumnsKept(Letters & ":" & Letters).Hidden Or ColumnsKept(Letters & ":" & Letters).ColumnWidth = 0 Then Continue For
                    End If
                    Text.Append(Separator & """" & Replace(CStr(IIf(IsDBNull(Cells(r, c)), "", Cells(r, c))), """", """""") & """")
                    Separator = ";"
                Next
                Text.AppendLine()
            Next
            IO.File.WriteAllText(FileName, Text.ToString, System.Text.Encoding.UTF8)
        End Sub
    End Class

    ' A range keeps what is set on it; a column keeps its format, width and hidden state.
    Public Class Range
        Private ReadOnly Owner As Sheet
        Public NumberFormat As String = ""
        Public ColumnWidth As Double = 8.43
        Public Hidden As Boolean

        Friend Sub New(ByVal Sheet As Sheet)
            Owner = Sheet
        End Sub

        Public ReadOnly Property EntireColumn() As Range
            Get
                Return Me
            End Get
        End Property

        ' The export sets the whole array at once from A1.
        Public WriteOnly Property Value() As Object
            Set(ByVal Cells As Object)
                Owner.Cells = Cells
            End Set
        End Property
    End Class

End Namespace
