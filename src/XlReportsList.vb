Public Class XlReportsList
    Inherits System.Windows.Forms.Form
End Class
