' Loads lookup tables from MySQL into the form's estimate combo boxes and filter lists, and
' handles a few filter-panel actions: resetting the amount range, deleting a saved filter file and
' listing saved filters. Each lookup entry is stored as its display name, then 150 spaces, then
' its integer index, so the index travels inside the item text. Filter combos keep their current
' text across a reload and are then passed to their RefreshComboFlt routines. Saved filters are
' .fltr files in a "Projects Monitor" folder under the user's application data folder;
' FillFiltersBox lists them and Button2_Click deletes from there.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Rebuilds the lookup boxes in a fixed order: project kinds, the optional extended code list,
    ''' bid kinds, then win/loss reasons. Each block queries its table through a command on a
    ''' Slave() connection and sorts a DataView on the name column. It clears the target controls
    ''' before refilling them, so repeated calls do not duplicate items.
    ''' </summary>
    Friend Sub RefreshAllEstimatesBoxes()

        Dim Cmd As New MySqlCommand
        Dim MyAdapt As New MySqlDataAdapter
        Dim MyTable As New DataTable
        Dim MyView As New DataView
        Dim MyViewBid As New DataView
        Dim CmdBid As New MySqlCommand
        Dim MyAdaptBid As New MySqlDataAdapter
        Dim MyTableBid As New DataTable
        Dim CmdReasons As New MySqlCommand
        Dim MyAdaptReasons As New MySqlDataAdapter
        Dim MyTableReasons As New DataTable
        Dim MyViewReasons As New DataView
        Dim Cpt As Integer
        Dim TmpString As String
        'Fill Project Kind and Bid Kind Boxes
        Cmd.Connection = Slave()

        Cmd.CommandText = "SELECT * FROM projectkinds"
        MyAdapt.SelectCommand = Cmd
        MyAdapt.Fill(MyTable)
        MyView = New DataView(MyTable)
        MyView.RowFilter = ""
        MyView.RowFilter = ""
        MyView.Sort = "[pro_projectkindname]"
        ComboProjectKind.Items.Clear()
        ' The leading blank item allows a record with no kind. The filter list starts with the two
        ' fixed entries "[Tous]" and "Non spécifiés" before the real kinds.
        ComboProjectKind.Items.Add("")
        Dim SaveComboFltProjectKindText As String = ComboFltProjectKind.Text
        ComboFltProjectKind.Text = ""
        ListFltProjectKind.Items.Clear()
        ListFltProjectKind.Items.Add("[Tous]")
        ListFltProjectKind.Items.Add("Non spécifiés")
        For Cpt = 0 To MyView.Count - 1
            ' For example, name "Route" with index 12 gives "Route" followed by 150 spaces and
            ' then "12".
            TmpString = MyView.Item(Cpt).Row("pro_projectkindname") & Space(150) & Format(Convert.ToInt32(MyView.Item(Cpt).Row("pro_index")), "0")
            ComboProjectKind.Items.Add(TmpString)
            ListFltProjectKind.Items.Add(TmpString)
        Next Cpt
        ' The list is 16 pixels per row, counting the two fixed entries, and is capped at 107. For
        ' example, 3 kinds give 80, 5 kinds give 112, so 107 is used, and no kinds give 17.
        If (MyView.Count + 2) * 16 > 107 Then
            ListFltProjectKind.Height = 107
        ElseIf MyView.Count > 0 Then
            ListFltProjectKind.Height = (MyView.Count + 2) * 16
        Else
            ListFltProjectKind.Height = 17
        End If
        ' Puts back the text saved before the list was rebuilt, so the refresh routine sees the
        ' user's current filter instead of the blank set above.
        ComboFltProjectKind.Text = SaveComboFltProjectKindText
        RefreshComboFltProjectKind()
        MyView.Sort = ""
        ' CodeTIC and fltcodeTic are filled from foreignfields1 only when GLB_ShowExtendedFields
        ' is set. The save variable is reused to carry fltcodeTic's text across the clear.
        If GLB_ShowExtendedFields Then
            Dim CmdFF1 As New MySqlCommand
            Dim MyAdaptFF1 As New MySqlDataAdapter
            Dim MyTableFF1 As New DataTable
            Dim MyViewFF1 As New DataView
            CmdFF1.Connection = Slave()
            CmdFF1.CommandText = "SELECT * FROM foreignfields1"
            MyAdaptFF1.SelectCommand = CmdFF1
            MyAdaptFF1.Fill(MyTableFF1)
            MyViewFF1 = New DataView(MyTableFF1)
            MyViewFF1.RowFilter = ""
            MyViewFF1.RowFilter = ""
            MyViewFF1.Sort = "[fo1_name]"
            CodeTIC.Items.Clear()
            CodeTIC.Items.Add("")
            SaveComboFltProjectKindText = fltcodeTic.Text
            fltcodeTic.Items.Clear()
            fltcodeTic.Items.Add("")
            fltcodeTic.Text = ""

            For Cpt = 0 To MyViewFF1.Count - 1
                TmpString = MyViewFF1.Item(Cpt).Row("fo1_name") & Space(150) & Format(Convert.ToInt32(MyViewFF1.Item(Cpt).Row("fo1_index")), "0")
                CodeTIC.Items.Add(TmpString)
                fltcodeTic.Items.Add(TmpString)
            Next Cpt
            fltcodeTic.Text = SaveComboFltProjectKindText
            MyViewFF1.Sort = ""
        End If
        CmdBid.Connection = Slave()
        CmdBid.CommandText = "SELECT * FROM bidkind"
        MyAdaptBid.SelectCommand = CmdBid
        MyAdaptBid.Fill(MyTableBid)
        MyViewBid = New DataView(MyTableBid)
        MyViewBid.RowFilter = ""
        MyViewBid.RowFilter = ""
        MyViewBid.Sort = "[bid_bidname]"
        ComboKindAO.Items.Clear()
        ComboKindAO.Items.Add("")
        ' The bid kind filter keeps its text and sizes its list by the same 16-per-row, 107-cap
        ' rule used for project kinds.
        SaveComboFltProjectKindText = ComboFltAOKind.Text
        ListFltAOKind.Items.Clear()
        ListFltAOKind.Items.Add("[Tous]")
        ListFltAOKind.Items.Add("Non spécifiés")
        For Cpt = 0 To MyViewBid.Count - 1
            TmpString = MyViewBid.Item(Cpt).Row("bid_bidname") & Space(150) & Format(Convert.ToInt32(MyViewBid.Item(Cpt).Row("bid_index")), "0")
            ComboKindAO.Items.Add(TmpString)
            ListFltAOKind.Items.Add(TmpString)
        Next Cpt
        If (MyViewBid.Count + 2) * 16 > 107 Then
            ListFltAOKind.Height = 107
        ElseIf MyViewBid.Count > 0 Then
            ListFltAOKind.Height = (MyViewBid.Count + 2) * 16
        Else
            ListFltAOKind.Height = 17
        End If
        ComboFltAOKind.Text = SaveComboFltProjectKindText
        RefreshComboFltAOKind()
        MyViewBid.Sort = ""
        ' Fill Win/Loss Reasons combos
        CmdReasons.Connection = Slave()
        CmdReasons.CommandText = "SELECT * FROM losswinreasons"
        MyAdaptReasons.SelectCommand = CmdReasons
        MyAdaptReasons.Fill(MyTableReasons)
        MyViewReasons = New DataView(MyTableReasons)
        MyViewReasons.RowFilter = ""
        MyViewReasons.RowFilter = ""
        ' Reasons are sorted by their text, so each of the four combos lists its entries
        ' alphabetically after its blank first item.
        MyViewReasons.Sort = "[lwr_case]"
        ComboReasonNotStudied.Items.Clear()
        ComboReasonNotStudied.Items.Add("")
        ComboReasonWon.Items.Clear()
        ComboReasonWon.Items.Add("")
        Comboreasonlost.Items.Clear()
        Comboreasonlost.Items.Add("")
        ComboReasonNoFuture.Items.Clear()
        ComboReasonNoFuture.Items.Add("")
        For Cpt = 0 To MyViewReasons.Count - 1
            TmpString = MyViewReasons.Item(Cpt).Row("lwr_case") & Space(150) & Format(Convert.ToInt32(MyViewReasons.Item(Cpt).Row("lwr_index")), "0")
            ' Routes each reason by its lwr_losswin value: "gagnées" goes to won, "perdues" to
            ' lost, "sans suite" to no future. Any other value, including an empty one, lands in
            ' the not-studied combo.
            Select Case MyViewReasons.Item(Cpt).Row("lwr_losswin")
                Case "gagnées"
                    ComboReasonWon.Items.Add(TmpString)
                Case "perdues"
                    Comboreasonlost.Items.Add(TmpString)
                Case "sans suite"
                    ComboReasonNoFuture.Items.Add(TmpString)
                Case Else
                    ComboReasonNotStudied.Items.Add(TmpString)
            End Select
        Next Cpt
        MyViewReasons.Sort = ""
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Widens the amount filter to ±999,999,999,999, shown with thousands separators, and
        ' clears the currency so no amount or currency narrows the filter.
        FltLowAmount.Text = Format(-999999999999, "#,##0")
        FltUpAmount.Text = Format(999999999999, "#,##0")
        FltCurrency.Text = ""
        FltLowAmount.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim FilterFile As String
        ' A blank or missing selection stops here; CStr turns a null selection into an empty
        ' string.
        If Trim(CStr(ListBox1.SelectedItem)) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox("Sélectionnez le filtre à détruire avant d'appeler la fonction SVP !", MsgBoxStyle.Exclamation, "Pas de sélection")
            Exit Sub
        End If
        ' Nothing is deleted while TextBox8 is blank. After a successful delete it is cleared and
        ' the list is reloaded.
        If Trim(TextBox8.Text) <> "" Then
            Try
                ' For example, selecting "Mon filtre" targets "<AppData>\Projects Monitor\Mon
                ' filtre.fltr".
                FilterFile = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\" & Trim(CStr(ListBox1.SelectedItem)) & ".fltr"
                File.Delete(FilterFile)
                TextBox8.Text = ""
                FillFiltersBox()
            Catch Ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Impossible de détruire le fichier !" & vbCrLf & vbCrLf & Ex.Message, MsgBoxStyle.Critical, "")
            End Try
        End If
    End Sub

    Private Sub FillFiltersBox()
        Dim FileName As String
        ListBox1.Items.Clear()
        ' Dir with a pattern returns the first match. Each later Dir() with no argument returns
        ' the next match, and an empty string ends the loop, including when the folder has no
        ' filters.
        FileName = Dir(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\*.fltr")
        While FileName <> ""
            ' Drops the five characters of ".fltr", so "Actifs.fltr" is listed as "Actifs".
            ListBox1.Items.Add(Mid(FileName, 1, Len(FileName) - 5))
            FileName = Dir()
        End While
    End Sub

    Private Sub FltNumEstimate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FltNumEstimate.TextChanged
        ' Every edit of the estimate number filter is passed through AllowEverythingButSQL as it
        ' is typed.
        AllowEverythingButSQL(FltNumEstimate)
    End Sub

End Class
