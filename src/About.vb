Public Class About
    Inherits System.Windows.Forms.Form
End Class
