' Keeps the grid's current cell inside an allowed column range and re-enables Timer1 after every
' cell change; Grid1_BeginEdit only shows a message box.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Xml.Serialization
Imports MySql.Data.MySqlClient

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    Public Sub Grid1_BeginEdit()
        MsgBox("A")
    End Sub
    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        Dim CurrentDataGridCell As DataGridCell
        CurrentDataGridCell = DataGrid1.CurrentCell
        ' Columns past the limit (42 when GLB_ShowExtendedFields is set, otherwise 29) are pulled
        ' back to that limit in the same row, so column 35 without extended fields becomes 29.
        If CurrentDataGridCell.ColumnNumber > (IIf(GLB_ShowExtendedFields, 42, 29)) Then
            Try
                DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentRowIndex, IIf(GLB_ShowExtendedFields, 42, 29))
            Catch ex As Exception
            End Try
        Else
            With DataGrid1.CurrentCell
                ' Column 0 is never left current: focus moves to column 1, and any failure of that
                ' move is ignored.
                If .ColumnNumber < 1 Then
                    Try
                        DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentRowIndex, 1)
                    Catch ex As Exception
                    End Try
                End If
            End With
        End If
        ' This runs on every cell change, including the ones raised by the corrections above.
        Timer1.Enabled = True
    End Sub

End Class
