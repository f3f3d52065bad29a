''' <summary>
''' Branch chooser at login. The caller fills ListBox1 with "label (mode)" & Space(150) & code and
''' selects item 0. OK hands back SharedString1 label, SharedString2 code and SharedString3
''' "OKUNLOCK" (item 0, view and modify) or "OKLOCK" (view only); Cancel leaves them "".
''' </summary>
Public Class Hierarchie

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub okbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbutton.Click, ListBox1.DoubleClick
        Dim Item As String = ListBox1.Text
        Dim Label As String = Strings.Left(Item, InStr(Item, Space(150)) - 1)

        SharedString1 = Trim(Strings.Left(Label, InStrRev(Label, " (Visualisation") - 1))
        SharedString2 = Trim(Mid(Item, InStr(Item, Space(150)) + 150))
        If ListBox1.SelectedIndex = 0 Then
            SharedString3 = "OKUNLOCK"
        Else
            SharedString3 = "OKLOCK"
        End If

        Me.Close()
    End Sub

    Private Sub cabutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cabutton.Click
        Me.Close()
    End Sub
End Class
