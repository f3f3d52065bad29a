''' <summary>
''' Shows the licence decoded by ConnectionOpen for this session: licensee and time limit.
''' </summary>
Public Class License

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Label1.Text = "Licence accordée à : " & GLB_ThePMCustomer
        ' A year of 0 means no time limit; otherwise the licence runs to the end of that month
        If GLB_TheLimitYear = 0 Then
            Label2.Text = "Licence sans limite de durée"
        Else
            Label2.Text = "Valable jusqu'à fin " & Format(GLB_TheLimitMonth, "00") & "/" & (2000 + GLB_TheLimitYear)
        End If
    End Sub
End Class
