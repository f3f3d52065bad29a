''' <summary>
''' Product name and version.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
