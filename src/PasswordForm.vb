Public Class PasswordForm
    Inherits System.Windows.Forms.Form
End Class
