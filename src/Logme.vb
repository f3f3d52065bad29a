Public Class Logme
    Inherits System.Windows.Forms.Form
End Class
