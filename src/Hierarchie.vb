Public Class Hierarchie
    Inherits System.Windows.Forms.Form
    Friend WithEvents ListBox1 As New ListBox
End Class
