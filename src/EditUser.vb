Public Class EditUser
    Inherits System.Windows.Forms.Form
End Class
