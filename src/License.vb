Public Class License
    Inherits System.Windows.Forms.Form
End Class
