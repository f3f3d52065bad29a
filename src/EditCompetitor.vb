Public Class EditCompetitor
    Inherits System.Windows.Forms.Form
End Class
