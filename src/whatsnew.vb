''' <summary>
''' Notes of version 1.27. Closing the dialog writes wnread.ini in the program's folder, so that
''' it is no longer shown at start-up.
''' </summary>
Public Class whatsnew

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub whatsnew_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The program's folder may be read-only: the notes then show again at the next start
        Try
            Dim F_wn As New System.IO.StreamWriter(GetPath(Application.ExecutablePath) & "wnread.ini")
            F_wn.Close()
        Catch ex As Exception
        End Try
    End Sub
End Class
