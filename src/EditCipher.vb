Public Class EditCipher
    Inherits System.Windows.Forms.Form
End Class
