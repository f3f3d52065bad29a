' Refreshes the quote detail panel when the current row of the project grid changes, or refreshes
' the balance view instead when Bilans is visible. In the project list it first checks whether
' other grid rows are also selected. It then clears and locks every detail control, and for a
' single selection it reads the quote's estimates record, the group name, the four contact lists
' and the competitor list. Keys and ids come from the database row, while displayed text, amounts
' and dates come from grid cells located through ArrayQUO. List entries carry their numeric key
' after 150 spaces of padding, and every key match here reads it from the last 15 characters.
Option Strict Off
Option Explicit On 

Imports MySql.Data.MySqlClient


Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from form state: DataGrid1's current row and
    ''' selection, dvQUO for the row count, MyLocation and the GLB_ settings. Grid row indexes are
    ''' checked against dvQUO.Count, so the grid must show the rows that dvQUO counts.
    ''' </summary>
    Friend Sub FireCellChanged()

        Dim column25Text As String
        ' lastSeparator starts at 0 on each call, which makes the first competitor id start at
        ' character 1; risp holds each id parsed from that list.
        Dim i, lastSeparator, risp As Integer
        ' wantedIndex is reused as the key sought in each combo in turn; the contact values keep
        ' the stored contact ids until the contact lists are filled near the end.
        Dim wantedIndex, contactDesigner, contactCustomer, contactForeman, contactArchitect As Integer

        Dim dv As DataView
        ' This command, adapter and table serve the estimates query first and are then reused for
        ' each competitor lookup.
        Dim mysqlcmds As New MySqlCommand
        Dim MysqlDta As New MySqlDataAdapter
        Dim MysqlDt As New DataTable

        Dim dvtree As DataView
        ' A second set used only for the group-name lookup and set to Nothing right after it.
        Dim mysqltreecmds As New MySqlCommand
        Dim mysqltreeDta As New MySqlDataAdapter
        Dim mysqltreeDt As New DataTable

        Dim competitors, attribution As String

        ' Captured once, before the selection scan; the load later compares it with dvQUO.Count
        ' and also re-reads CurrentRowIndex, which is -1 when no row is current.
        Dim Rowselected As Integer

        ' Becomes True when any row other than the current one is also selected; then no quote is
        ' loaded and Devis is disabled.
        Dim DeletingLastLine As Boolean

        ' Raised for the whole refresh and lowered at the Bilans return, before the rethrow and at
        ' the end. Clearing CreatingAnEstimate and EditingQUO means a row change leaves both
        ' modes, whichever branch runs.
        FromFireCellChanged = True
        CreatingAnEstimate = False
        EditingQUO = False

        ' With the balance view shown, only FillBilans(False) runs; the quote controls and buttons
        ' are left as they are.
        If Bilans.Visible Then

            FillBilans(False)
            FromFireCellChanged = False
            Exit Sub

        Else

            Rowselected = DataGrid1.CurrentRowIndex
            ' Only this location refreshes the quote panel; for any other value the method just
            ' lowers the flag at the end.
            If MyLocation = "Liste des projets" Then
                If dvQUO.Count > 0 Then
                    ' Modifier needs at least one project in the list; when projects are locked
                    ' this line leaves its state unchanged.
                    If GLB_LOCKPROJECTS = False Then ButtonChange.Enabled = True
                Else
                    ButtonChange.Enabled = False
                End If
                ButtonChange.Text = "Modifier"
                ButtonNew.Text = "Nouveau"

                'SEARCHING FOR SELECTED LINES
                Try
                    ' Looks for another selected row, first after the current one and then before
                    ' it, stopping at the first hit. Example: current row 2 with rows 2 and 5
                    ' selected finds row 5 in the forward scan, so DeletingLastLine becomes True;
                    ' a lone selected row leaves it False.
                    If Rowselected < dvQUO.Count - 1 Then
                        For i = Rowselected + 1 To dvQUO.Count - 1
                            If DataGrid1.IsSelected(i) Then
                                DeletingLastLine = True
                                Exit For
                            End If
                        Next
                    End If
                    If DeletingLastLine = False Then
                        If Rowselected > 0 Then
                            ' The backward scan runs only when the forward scan found nothing and
                            ' there are rows above the current one.
                            For i = Rowselected - 1 To 0 Step -1
                                If DataGrid1.IsSelected(i) Then
                                    DeletingLastLine = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                    ' An IsSelected failure only beeps; DeletingLastLine keeps whatever value the
                    ' scan had reached.
                    Beep()
                End Try
                'END OF SEARCHING FOR SELECTED LINES

                LockLabels(0)
                LockExtendedLabels(0)
                LockExtendedControls()
                ' Every field is cleared before any load, so a row that is not loaded (no
                ' connection, other rows selected, no estimates row) shows an empty panel instead
                ' of the previous quote.
                NumEstimate.Text = ""
                CustomerQuote.Text = ""
                ForemanQuote.Text = ""
                DesignerQuote.Text = ""
                ArchitectQuote.Text = ""
                ClientCTN.Text = ""
                ForemanCTN.Text = ""

                AmountOrder.Text = ""
                BusinessNumber.Text = ""
                OrderNumber.Text = ""
                OrderBox.Text = ""
                CurrencyOrder.Text = "EUR"
                ' Assigning 0 to Checked relies on Option Strict Off converting it to False.
                SensitiveCheck.Checked = 0
                CurrentCheck.Checked = 0
                ReceiptCheck.Checked = 0
                ExpectedMargin.Text = ""
                RealMargin.Text = ""
                BeCTN.Text = ""
                IngeCTN.Text = ""
                ComboProjectKind.Text = ""
                CodeTIC.Text = ""
                LabelEstimate.Text = ""
                CommentEstimate.Text = ""
                DateTimeAnswer.Value = Now
                DateTimeReceived.Value = Now
                ' The empty amount uses the same decimal count as a loaded amount: level 1 gives
                ' two places, level 2 one, any other level none.
                Select Case GLB_RoundedLevel
                    Case 1
                        AmountEstimate.Text = "0.00"
                    Case 2
                        AmountEstimate.Text = "0.0"
                    Case Else
                        AmountEstimate.Text = "0"
                End Select
                CurrencyEstimate.Text = "EUR"
                ComboKindAO.Text = ""
                ComboStudy.Text = ""
                ComboRevision.Text = ""
                ComboResult.Text = ""
                ' The four contact lists are emptied here and refilled only when the quote has the
                ' matching company number.
                ClientCTN.Items.Clear()
                ForemanCTN.Items.Clear()
                BeCTN.Items.Clear()
                IngeCTN.Items.Clear()

                NumberCipher.Text = ""
                NumberCustomer.Text = ""
                NumberForeman.Text = ""
                NumberArchitect.Text = ""
                NumberDesigner.Text = ""
                NumberWhoGotIt.Text = ""
                NumberCost.Text = ""

                CipherQuote.Text = ""
                CostQuote.Text = ""
                ' The group defaults to the user's own branch; a loaded quote replaces it from
                ' quo_whoownlevel1.
                GroupQuote.Text = GLB_MyBranchName
                NumberGroup.Text = GLB_MyBranch
                WhoGotItQuote.Text = ""

                ' Extended fields get the control colour, and OrderBox defaults to "non", only
                ' when they are shown.
                If GLB_ShowExtendedFields Then
                    OrderBox.BackColor = System.Drawing.SystemColors.Control
                    AmountOrder.BackColor = System.Drawing.SystemColors.Control
                    BusinessNumber.BackColor = System.Drawing.SystemColors.Control
                    ExpectedMargin.BackColor = System.Drawing.SystemColors.Control
                    CodeTIC.BackColor = System.Drawing.SystemColors.Control
                    OrderNumber.BackColor = System.Drawing.SystemColors.Control
                    RealMargin.BackColor = System.Drawing.SystemColors.Control
                    RealMargin.BackColor = System.Drawing.SystemColors.Control
                    OrderBox.Text = "non"
                End If

                CustomerQuote.BackColor = System.Drawing.SystemColors.Control
                ForemanQuote.BackColor = System.Drawing.SystemColors.Control
                DesignerQuote.BackColor = System.Drawing.SystemColors.Control
                ArchitectQuote.BackColor = System.Drawing.SystemColors.Control
                CipherQuote.BackColor = System.Drawing.SystemColors.Control
                CostQuote.BackColor = System.Drawing.SystemColors.Control
                GroupQuote.BackColor = System.Drawing.SystemColors.Control
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control

                CustomerQuote.Enabled = False
                CustomerQuote.BackColor = System.Drawing.SystemColors.Control
                ForemanQuote.Enabled = False
                ForemanQuote.BackColor = System.Drawing.SystemColors.Control
                DesignerQuote.Enabled = False
                DesignerQuote.BackColor = System.Drawing.SystemColors.Control
                ArchitectQuote.Enabled = False
                ArchitectQuote.BackColor = System.Drawing.SystemColors.Control
                CipherQuote.Enabled = False
                CipherQuote.BackColor = System.Drawing.SystemColors.Control
                CostQuote.Enabled = False
                CostQuote.BackColor = System.Drawing.SystemColors.Control
                GroupQuote.Enabled = False
                GroupQuote.BackColor = System.Drawing.SystemColors.Control
                WhoGotItQuote.Enabled = False
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control

                ' Filled again only by the competitor loop at the end of the load.
                ShownListBox.Items.Clear()
                ' Loading needs no other selected row, a current row inside dvQUO and an open
                ' connection; failing any of these leaves the cleared panel, which is then
                ' disabled below.
                If DeletingLastLine = False Then
                    If Rowselected < dvQUO.Count Then
                        If DataGrid1.CurrentRowIndex >= 0 Then
                            ' The database is read only when ConnectionOpen(True) returns True.
                            If Outl.ConnectionOpen(True) Then
                                Try
                                mysqlcmds.Connection = Slave()
                                ' The quote key is grid column 0 of the current row, formatted as
                                ' a whole number; a cell that Convert.ToInt32 cannot read throws
                                ' to the outer Catch, which rethrows.
                                mysqlcmds.CommandText = "SELECT * FROM estimates WHERE quo_index = " & Format(Convert.ToInt32(DataGrid1(DataGrid1.CurrentRowIndex, 0)), "0")
                                MysqlDta.SelectCommand = mysqlcmds
                                MysqlDt.Rows.Clear()
                                MysqlDta.Fill(MysqlDt)
                                ' With no estimates row for the key, all loading below is skipped
                                ' and only the disabling that follows runs.
                                If MysqlDt.Rows.Count > 0 Then
                                    dv = New DataView(MysqlDt)
                                    ' Each column is read in its own Try, so a NULL or
                                    ' unconvertible value blanks only that field and the others
                                    ' still load.
                                    Try
                                        NumberCustomer.Text = Format(dv.Item(0).Row("quo_customerindex"), "0")
                                    Catch ex As Exception
                                        NumberCustomer.Text = ""
                                    End Try
                                    Try
                                        NumberCipher.Text = Format(dv.Item(0).Row("quo_lastciphernumber"), "0")
                                    Catch ex As Exception
                                        NumberCipher.Text = ""
                                    End Try
                                    Try
                                        NumberForeman.Text = Format(dv.Item(0).Row("quo_foreman"), "0")
                                    Catch ex As Exception
                                        NumberForeman.Text = ""
                                    End Try
                                    Try
                                        NumberArchitect.Text = Format(dv.Item(0).Row("quo_inge"), "0")
                                    Catch ex As Exception
                                        NumberArchitect.Text = ""
                                    End Try
                                    Try
                                        NumberDesigner.Text = Format(dv.Item(0).Row("quo_be"), "0")
                                    Catch ex As Exception
                                        NumberDesigner.Text = ""
                                    End Try
                                    Try
                                        NumberWhoGotIt.Text = Format(dv.Item(0).Row("quo_whogotit"), "0")
                                    Catch ex As Exception
                                        NumberWhoGotIt.Text = ""
                                    End Try
                                    Try
                                        NumberCost.Text = Format(dv.Item(0).Row("quo_lastcostengnumber"), "0")
                                    Catch ex As Exception
                                        NumberCost.Text = ""
                                    End Try
                                    Try
                                        ' Contact ids stay numeric for matching against the
                                        ' contact lists; a missing one becomes 0, which later
                                        ' selects the first contact.
                                        contactCustomer = Convert.ToInt32(dv.Item(0).Row("quo_contactincustomer"))
                                    Catch ex As Exception
                                        contactCustomer = 0
                                    End Try
                                    Try
                                        contactArchitect = Convert.ToInt32(dv.Item(0).Row("quo_contactininge"))
                                    Catch ex As Exception
                                        contactArchitect = 0
                                    End Try
                                    Try
                                        contactDesigner = Convert.ToInt32(dv.Item(0).Row("quo_contactinbe"))
                                    Catch ex As Exception
                                        contactDesigner = 0
                                    End Try
                                    Try
                                        contactForeman = Convert.ToInt32(dv.Item(0).Row("quo_contactinforeman"))
                                    Catch ex As Exception
                                        contactForeman = 0
                                    End Try

                                    Try
                                        ' The competitor list at the end is built from this
                                        ' database value.
                                        competitors = dv.Item(0).Row("quo_competitors")
                                    Catch ex As Exception
                                        competitors = ""
                                    End Try

                                    Try
                                        ' quo_consultkind is matched against ComboKindAO's
                                        ' trailing keys in the loop below.
                                        wantedIndex = Convert.ToInt32(dv.Item(0).Row("quo_consultkind"))
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    Try
                                        ' An item longer than 150 characters is read as ending in
                                        ' a padded key. Example: "X" & Space(150) & "7" has length
                                        ' 152; its last 15 characters are 14 spaces and "7", so
                                        ' CInt gives 7. Shorter items are skipped, and a tail CInt
                                        ' cannot read ends the search through the Catch. With no
                                        ' match the selection stays; ComboKindAO.Text is set again
                                        ' from the grid below.
                                        For j As Integer = 0 To ComboKindAO.Items.Count - 1
                                            If Len(ComboKindAO.Items(j)) > 150 Then
                                                If CInt(Trim(Strings.Right(ComboKindAO.Items(j), 15))) = wantedIndex Then
                                                    ComboKindAO.SelectedIndex = j
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    Try
                                        ' An empty group number shows "Non attribué" without
                                        ' querying userstree.
                                        NumberGroup.Text = Trim(dv.Item(0).Row("quo_whoownlevel1"))
                                    Catch ex As Exception
                                        NumberGroup.Text = ""
                                    End Try
                                    'UNA CONSULTA SUL NOME DEL GRUPPO
                                    If Trim(NumberGroup.Text) = "" Then
                                        GroupQuote.Text = "Non attribué"
                                    Else
                                        Try
                                            mysqltreecmds.Connection = Slave()
                                            ' The group number is passed as a parameter. When no
                                            ' userstree row matches, GroupQuote keeps the branch
                                            ' name set during clearing, and a query error blanks
                                            ' both group fields.
                                            mysqltreecmds.CommandText = "SELECT * FROM userstree WHERE treeus_index = @treeus_index"
                                            mysqltreecmds.Parameters.AddWithValue("@treeus_index", NumberGroup.Text)
                                            mysqltreeDta.SelectCommand = mysqltreecmds
                                            mysqltreeDt.Rows.Clear()
                                            mysqltreeDta.Fill(mysqltreeDt)
                                            If mysqltreeDt.Rows.Count > 0 Then
                                                dvtree = New DataView(mysqltreeDt)
                                                GroupQuote.Text = Trim(dvtree.Item(0).Row("treeus_label"))
                                            End If

                                        Catch ex As Exception
                                            NumberGroup.Text = ""
                                            GroupQuote.Text = ""
                                        End Try
                                    End If
                                    'UNA CONSULTA SUL NOME DEL GRUPPO
                                    dvtree = Nothing
                                    mysqltreeDta = Nothing
                                    mysqltreeDt = Nothing
                                    mysqltreecmds = Nothing

                                    Try
                                        ' Same trailing-key match for the project kind;
                                        ' ComboProjectKind.Text is also reassigned from the grid
                                        ' below.
                                        wantedIndex = Convert.ToInt32(dv.Item(0).Row("quo_projectkindnumber"))
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    Try
                                        For j As Integer = 0 To ComboProjectKind.Items.Count - 1
                                            If Len(ComboProjectKind.Items(j)) > 150 Then
                                                If CInt(Trim(Strings.Right(ComboProjectKind.Items(j), 15))) = wantedIndex Then
                                                ComboProjectKind.SelectedIndex = j
                                                Exit For
                                                End If
                                            End If
                                        Next
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    ' The TIC code combo is matched only when extended fields are
                                    ' shown.
                                    If GLB_ShowExtendedFields Then
                                        Try
                                            wantedIndex = Convert.ToInt32(dv.Item(0).Row("quo_foreignfield1"))
                                        Catch ex As Exception
                                            wantedIndex = 0
                                        End Try
                                        Try
                                            For j As Integer = 0 To CodeTIC.Items.Count - 1
                                                If Len(CodeTIC.Items(j)) > 150 Then
                                                    If CInt(Trim(Strings.Right(CodeTIC.Items(j), 15))) = wantedIndex Then
                                                    CodeTIC.SelectedIndex = j
                                                    Exit For
                                                    End If
                                                End If
                                            Next
                                        Catch ex As Exception
                                            wantedIndex = 0
                                        End Try
                                    End If
                                    Try
                                        ' One key, quo_attrib, is sought in the lost, won and
                                        ' not-studied lists in turn. All three loops share one
                                        ' Try, so an unreadable tail in an earlier list stops the
                                        ' later ones. ComboReasonNoFuture gets no key pass and is
                                        ' set only by the text match below.
                                        wantedIndex = Convert.ToInt32(dv.Item(0).Row("quo_attrib"))
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    Try
                                        For j As Integer = 0 To Comboreasonlost.Items.Count - 1
                                            If Len(Comboreasonlost.Items(j)) > 150 Then
                                                If CInt(Trim(Strings.Right(Comboreasonlost.Items(j), 15))) = wantedIndex Then
                                                    Comboreasonlost.SelectedIndex = j
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        For j As Integer = 0 To ComboReasonWon.Items.Count - 1
                                            If Len(ComboReasonWon.Items(j)) > 150 Then
                                                If CInt(Trim(Strings.Right(ComboReasonWon.Items(j), 15))) = wantedIndex Then
                                                    ComboReasonWon.SelectedIndex = j
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        For j As Integer = 0 To ComboReasonNotStudied.Items.Count - 1
                                            If Len(ComboReasonNotStudied.Items(j)) > 150 Then
                                                If CInt(Trim(Strings.Right(ComboReasonNotStudied.Items(j), 15))) = wantedIndex Then
                                                ComboReasonNotStudied.SelectedIndex = j
                                                Exit For
                                                End If
                                            End If
                                        Next
                                    Catch ex As Exception
                                        wantedIndex = 0
                                    End Try
                                    ' Displayed values come from grid cells rather than the
                                    ' database row; each ArrayQUO entry's Position gives the
                                    ' column, e.g. ArrayQUO(3).Position is the cell copied into
                                    ' NumEstimate.
                                    NumEstimate.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(3).Position)
                                    CustomerQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(1).Position)
                                    ForemanQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(18).Position)
                                    DesignerQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(27).Position)
                                    ArchitectQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(29).Position)
                                    CipherQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(10).Position)
                                    CostQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(31).Position)
                                    ComboProjectKind.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(6).Position)
                                    LabelEstimate.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(7).Position)
                                    CommentEstimate.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(9).Position)
                                    ' Amount formatting follows GLB_RoundedLevel: under an English
                                    ' culture, 1234.56 becomes 1,234.56 at level 1, 1,234.6 at
                                    ' level 2 and 1,235 at any other level.
                                    Select Case GLB_RoundedLevel
                                        Case 1
                                            AmountEstimate.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(12).Position), "#,##0.00")
                                        Case 2
                                            AmountEstimate.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(12).Position), "#,##0.0")
                                        Case Else
                                            AmountEstimate.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(12).Position), "#,##0")
                                    End Select
                                    CurrencyEstimate.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(13).Position)
                                    ComboKindAO.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(15).Position)
                                    ComboStudy.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(16).Position)
                                    ' "N/A" in the result column is shown as "non spécifié"; the
                                    ' comparison is exact and case-sensitive.
                                    If DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(11).Position) = "N/A" Then
                                        ComboResult.Text = "non spécifié"
                                    Else
                                        ComboResult.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(11).Position)
                                    End If
                                    ComboRevision.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(8).Position)
                                    ' The attribution text decides the reason selection below and
                                    ' overrides any selection made earlier by the quo_attrib key.
                                    attribution = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(20).Position)
                                    ' Exactly one of the four reason lists is made visible. Study
                                    ' "NON" in any case is tested first, so a quote not studied
                                    ' shows that list even when its result is "gagné". Results
                                    ' other than "gagné" and "sans suite", including "non
                                    ' spécifié", fall to the lost list.
                                    If UCase(ComboStudy.Text) = "NON" Then
                                        ' Index 0 is selected before matching; this throws if the
                                        ' list is empty. An item is chosen when its start equals
                                        ' the attribution text, ignoring case. When that text is
                                        ' empty, Left(…,0) matches the first item.
                                        ComboReasonNotStudied.SelectedIndex = 0
                                        For j As Integer = 0 To ComboReasonNotStudied.Items.Count - 1
                                            If UCase(Strings.Left(ComboReasonNotStudied.Items(j), Len(attribution))) = UCase(attribution) Then
                                                ComboReasonNotStudied.SelectedIndex = j
                                                Exit For
                                            End If
                                        Next
                                        ComboReasonWon.Visible = False
                                        Comboreasonlost.Visible = False
                                        ComboReasonNotStudied.Visible = True
                                        ComboReasonNoFuture.Visible = False
                                    ElseIf ComboResult.Text = "gagné" Then
                                        ComboReasonWon.SelectedIndex = 0
                                        For j As Integer = 0 To ComboReasonWon.Items.Count - 1
                                            ' Example: attribution "prix" selects an item "Prix
                                            ' bas", since both sides are upper-cased before
                                            ' comparing the item's first four characters with it.
                                            If UCase(Strings.Left(ComboReasonWon.Items(j), Len(attribution))) = UCase(attribution) Then
                                                ComboReasonWon.SelectedIndex = j
                                                Exit For
                                            End If
                                        Next
                                        ComboReasonWon.Visible = True
                                        Comboreasonlost.Visible = False
                                        ComboReasonNotStudied.Visible = False
                                        ComboReasonNoFuture.Visible = False
                                    ElseIf ComboResult.Text = "sans suite" Then
                                        ComboReasonNoFuture.SelectedIndex = 0
                                        For j As Integer = 0 To ComboReasonNoFuture.Items.Count - 1
                                            If UCase(Strings.Left(ComboReasonNoFuture.Items(j), Len(attribution))) = UCase(attribution) Then
                                                ComboReasonNoFuture.SelectedIndex = j
                                                Exit For
                                            End If
                                        Next
                                        ComboReasonNoFuture.Visible = True
                                        ComboReasonWon.Visible = False
                                        Comboreasonlost.Visible = False
                                        ComboReasonNotStudied.Visible = False
                                    Else
                                        ' The lost list is the fallback for every other result
                                        ' text, including an empty one.
                                        Comboreasonlost.SelectedIndex = 0
                                        For j As Integer = 0 To Comboreasonlost.Items.Count - 1
                                            If UCase(Strings.Left(Comboreasonlost.Items(j), Len(attribution))) = UCase(attribution) Then
                                                Comboreasonlost.SelectedIndex = j
                                                Exit For
                                            End If
                                        Next
                                        ComboReasonWon.Visible = False
                                        Comboreasonlost.Visible = True
                                        ComboReasonNotStudied.Visible = False
                                        ComboReasonNoFuture.Visible = False
                                    End If
                                    WhoGotItQuote.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(19).Position)
                                    ' Dates are assigned straight from grid cells and converted at
                                    ' run time under Option Strict Off; a cell that is not a date
                                    ' throws to the outer Catch.
                                    DateTimeAnswer.Value = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(5).Position)
                                    column25Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(25).Position)
                                    DateTimeReceived.Value = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(35).Position)
                                    ' Order, margin and status fields load only when extended
                                    ' fields are shown; otherwise they keep their cleared values.
                                    If GLB_ShowExtendedFields Then
                                        CodeTIC.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(39).Position)
                                        DateTimeOrder.Value = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(40).Position)
                                        OrderNumber.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(43).Position)
                                        BusinessNumber.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(44).Position)
                                        Select Case GLB_RoundedLevel
                                            Case 1
                                                AmountOrder.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(41).Position), "#,##0.00")
                                            Case 2
                                                AmountOrder.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(41).Position), "#,##0.0")
                                            Case Else
                                                AmountOrder.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(41).Position), "#,##0")
                                        End Select
                                        ' Margins use two decimals whatever GLB_RoundedLevel is.
                                        ExpectedMargin.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(42).Position), "#,##0.00")
                                        RealMargin.Text = Format(DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(51).Position), "#,##0.00")
                                        ' The order currency copies the estimate currency rather
                                        ' than reading a column of its own.
                                        CurrencyOrder.Text = CurrencyEstimate.Text
                                        OrderBox.Text = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(45).Position)
                                        ' Only the exact text "oui" checks a box; any other cell
                                        ' value unchecks it.
                                        If DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(46).Position) = "oui" Then
                                            SensitiveCheck.Checked = True
                                        Else
                                            SensitiveCheck.Checked = False
                                        End If
                                        If DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(47).Position) = "oui" Then
                                            CurrentCheck.Checked = True
                                        Else
                                            CurrentCheck.Checked = False
                                        End If
                                        If DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(48).Position) = "oui" Then
                                            ReceiptCheck.Checked = True
                                        Else
                                            ReceiptCheck.Checked = False
                                        End If
                                        DateTimeExpectedEnd.Value = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(49).Position)
                                        DateTimeRealEnd.Value = DataGrid1(DataGrid1.CurrentRowIndex, ArrayQUO(50).Position)
                                    End If

                                    ' Each of the four companies fills its contact list from its
                                    ' number and then picks the stored contact by trailing key. A
                                    ' stored id of 0 selects the first contact; on an empty list
                                    ' that assignment throws and the empty Catch leaves it
                                    ' unselected. Each company has its own Try, so one failure
                                    ' does not stop the rest.
                                    Try
                                        If Trim(NumberCustomer.Text) <> "" Then
                                            FillContactsList(NumberCustomer.Text, ClientCTN)
                                            If contactCustomer > 0 Then
                                                For j As Integer = 0 To ClientCTN.Items.Count - 1
                                                    If Len(ClientCTN.Items(j)) > 150 Then
                                                        If CInt(Trim(Strings.Right(ClientCTN.Items(j), 15))) = contactCustomer Then
                                                            ClientCTN.SelectedIndex = j
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                ' Index 0 is used whenever no contact id was stored,
                                                ' regardless of how many contacts the list holds.
                                                ClientCTN.SelectedIndex = 0
                                            End If

                                        End If

                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Trim(NumberArchitect.Text) <> "" Then
                                            FillContactsList(NumberArchitect.Text, IngeCTN)
                                            If contactArchitect > 0 Then
                                                For j As Integer = 0 To IngeCTN.Items.Count - 1
                                                    If Len(IngeCTN.Items(j)) > 150 Then
                                                        If CInt(Trim(Strings.Right(IngeCTN.Items(j), 15))) = contactArchitect Then
                                                            IngeCTN.SelectedIndex = j
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                IngeCTN.SelectedIndex = 0
                                            End If


                                        End If

                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Trim(NumberDesigner.Text) <> "" Then
                                            FillContactsList(NumberDesigner.Text, BeCTN)
                                            If contactDesigner > 0 Then
                                                For j As Integer = 0 To BeCTN.Items.Count - 1
                                                    If Len(BeCTN.Items(j)) > 150 Then
                                                        If CInt(Trim(Strings.Right(BeCTN.Items(j), 15))) = contactDesigner Then
                                                            BeCTN.SelectedIndex = j
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                BeCTN.SelectedIndex = 0
                                            End If

                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        If Trim(NumberForeman.Text) <> "" Then
                                            FillContactsList(NumberForeman.Text, ForemanCTN)
                                            If contactForeman > 0 Then
                                                For j As Integer = 0 To ForemanCTN.Items.Count - 1
                                                    If Len(ForemanCTN.Items(j)) > 150 Then
                                                        If CInt(Trim(Strings.Right(ForemanCTN.Items(j), 15))) = contactForeman Then
                                                            ForemanCTN.SelectedIndex = j
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                ForemanCTN.SelectedIndex = 0
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    ' competitors is a list of ids, each ended by ";". Example:
                                    ' "3;8;" reads Mid(…,1,1) = "3" at j = 2 and sets
                                    ' lastSeparator to 2, then reads Mid(…,3,1) = "8" at j = 4.
                                    ' Characters after the last ";" are not read, and an empty
                                    ' value adds nothing.
                                    Try
                                        For j As Integer = 1 To Microsoft.VisualBasic.Len(competitors)
                                            If Microsoft.VisualBasic.Mid(competitors, j, 1) = ";" Then
                                                ' A segment CInt cannot read, such as the empty one
                                                ' from ";;", throws, and the empty Catch ends the
                                                ' loop while keeping the competitors already listed.
                                                risp = CInt(Mid(competitors, lastSeparator + 1, j - lastSeparator - 1))
                                                ' This reuses the estimates command and table, and
                                                ' clearing its rows discards the estimate row, so
                                                ' every read from dv has to come before this loop.
                                                mysqlcmds.Connection = Slave()
                                                mysqlcmds.CommandText = "SELECT * FROM competitors WHERE com_index = " & Format(risp, "0")
                                                MysqlDta.SelectCommand = mysqlcmds
                                                MysqlDt.Rows.Clear()
                                                MysqlDta.Fill(MysqlDt)
                                                If MysqlDt.Rows.Count > 0 Then
                                                    dv = New DataView(MysqlDt)
                                                    ' Each entry shows "company (number)", then 150
                                                    ' spaces and the id, the same trailing-key layout
                                                    ' the combos are matched on, so Right(…,15) reads
                                                    ' the id back. An id with no competitors row adds no
                                                    ' entry.
                                                    ShownListBox.Items.Add(Trim(dv.Item(0).Row("com_company")) & " (" & Trim(dv.Item(0).Row("com_number")) & ")" & Space(150) & Format(risp, "0"))
                                                End If
                                                lastSeparator = j
                                            End If
                                        Next
                                    Catch ex As Exception
                                    End Try

                                End If
                                Catch ex As Exception
                                    ' Lowers the flag before rethrowing so a failed load does not
                                    ' leave it raised; the Finally below still closes the
                                    ' connection.
                                    FromFireCellChanged = False
                                    Throw
                                Finally
                                ' Runs whenever the connection was opened, also when no quote row
                                ' came back or a read failed.
                                Outl.ConnectionClose()
                                End Try
                            End If
                        End If
                    End If

                    ' Whether or not a quote was loaded, every detail control is disabled here, so
                    ' after a row change the panel is display-only.
                    NumEstimate.Enabled = False

                    CustomerQuote.Enabled = False
                    CustomerQuote.BackColor = System.Drawing.SystemColors.Control
                    ForemanQuote.Enabled = False
                    ForemanQuote.BackColor = System.Drawing.SystemColors.Control
                    DesignerQuote.Enabled = False
                    DesignerQuote.BackColor = System.Drawing.SystemColors.Control
                    ArchitectQuote.Enabled = False
                    ArchitectQuote.BackColor = System.Drawing.SystemColors.Control
                    ClientCTN.Enabled = False
                    ForemanCTN.Enabled = False
                    BeCTN.Enabled = False
                    IngeCTN.Enabled = False

                    ComboProjectKind.Enabled = False
                    OrderNumber.Enabled = False
                    DateTimeOrder.Enabled = False
                    AmountOrder.Enabled = False
                    CurrencyOrder.Enabled = False
                    CodeTIC.Enabled = False
                    ExpectedMargin.Enabled = False
                    RealMargin.Enabled = False
                    OrderNumber.Enabled = False
                    BusinessNumber.Enabled = False
                    DateTimeExpectedEnd.Enabled = False
                    DateTimeRealEnd.Enabled = False
                    SensitiveCheck.Enabled = False
                    CurrentCheck.Enabled = False
                    ReceiptCheck.Enabled = False

                    LabelEstimate.Enabled = False
                    ' The competitor list is greyed as well as disabled, like the quote fields
                    ' above.
                    ShownListBox.Enabled = False
                    ShownListBox.BackColor = System.Drawing.SystemColors.Control

                    CommentEstimate.Enabled = False
                    DateTimeAnswer.Enabled = False
                    DateTimeReceived.Enabled = False
                    AmountEstimate.Enabled = False
                    CurrencyEstimate.Enabled = False
                    ComboKindAO.Enabled = False
                    ComboStudy.Enabled = False
                    ComboRevision.Enabled = False
                    ComboReasonWon.Enabled = False
                    Comboreasonlost.Enabled = False
                    ComboReasonNoFuture.Enabled = False
                    ComboReasonNotStudied.Enabled = False

                    WhoGotItQuote.Enabled = False
                    WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control
                    ComboResult.Enabled = False


                    ' Locked projects disable New, Delete and Modifier together; unlocked ones
                    ' re-enable New, and Delete when the list has a project.
                    If GLB_LOCKPROJECTS = False Then
                        ButtonNew.Enabled = True
                        ButtonDelete.Enabled = dvQUO.Count > 0
                    Else
                        ButtonNew.Enabled = False
                        ButtonDelete.Enabled = False
                        ButtonChange.Enabled = False
                    End If

                    ' Devis follows the selection scan alone: enabled when no other row is
                    ' selected, disabled otherwise, whatever the load found.
                    Devis.Enabled = True
                Else
                    Devis.Enabled = False
                End If
            End If
        End If
        ' Reached by every path that did not return earlier, including locations other than the
        ' project list.
        FromFireCellChanged = False

    End Sub
End Class
