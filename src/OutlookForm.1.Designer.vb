Partial Public Class OutlookForm
    Private Sub InitializeComponent()
    End Sub
End Class
