Public Class whatsnew
    Inherits System.Windows.Forms.Form
End Class
