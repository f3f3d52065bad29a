' Handles the estimates grid on the main form: reloading it, driving the study and result combo
' boxes, and starting or deleting a project. RefreshEstimatesView reloads the grid, and deletion
' calls it with the key of the row to reselect. Changing the study or result combo runs CheckStudy
' or CheckResult, which enable, clear and show the reason combos. The shared EditingQUO flag gates
' both checks, so they act only in edit mode and don't re-enter while they set combo texts.
' ButtonNew switches the form into creation mode and relies on those checks to settle the combo
' states.
Imports MySql.Data.MySqlClient

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds dvQUO from a fresh query, keeps the previous sort order and column, and then
    ''' reselects a row. A positive RowToRetrieve is matched against the key in grid column 0.
    ''' Otherwise a non-empty TheApparentNumber is matched against the column at
    ''' ArrayQUO(3).Position. With 0 and "" no row is looked up, and the grid keeps whatever row it
    ''' lands on.
    ''' </summary>
    Friend Sub RefreshEstimatesView(ByVal RowToRetrieve As Integer, ByVal TheApparentNumber As String)

        Dim SQLCmdQUOentr As New MySqlCommand
        Dim SQLDaQUOentr As New MySqlDataAdapter
        Dim dtQUOentr As New DataTable
        Dim ord As String
        ' Defaults to column 0 when the current cell can't be read below.
        Dim ColPosit As Object = 0

        Dim I As Integer

        ' Reading the current cell can throw, for example with no grid data yet, so a failure just
        ' keeps column 0.
        Try
            With DataGrid1.CurrentCell
                ColPosit = .ColumnNumber
            End With

        Catch eall As System.Exception
        End Try


        Try
            SQLCmdQUOentr.Connection = Slave()
            SQLCmdQUOentr.CommandText = SQLQueryQUO
            SQLDaQUOentr.SelectCommand = SQLCmdQUOentr
            SQLDaQUOentr.Fill(dtQUOentr)
            ' The old sort must be read before dvQUO is replaced on the next line, or the user's
            ' ordering would be lost.
            ord = dvQUO.Sort
            dvQUO = New DataView(dtQUOentr)
            ' Read-only list: without a new row an empty list can take the focus.
            dvQUO.AllowNew = False
            FullWasCalculated = False
            ' The filter is cleared and then rebuilt by ApplyFilter, so the new view starts from
            ' the full table before the active filter is applied again.
            dvQUO.RowFilter = ""
            dvQUO.Sort = ord
            DataGrid1.DataSource = dvQUO

            ApplyFilter()

            ' Each search stops at the first match. If nothing matches, the current cell stays
            ' where the refresh left it.
            If RowToRetrieve > 0 Then

                For I = 0 To dvQUO.Table.Rows.Count - 1
                    If Convert.ToInt32(DataGrid1(I, 0)) = RowToRetrieve Then
                        DataGrid1.CurrentCell = New DataGridCell(I, 1)
                        Exit For
                    End If
                Next

            ElseIf Not TheApparentNumber = "" Then

                For I = 0 To dvQUO.Table.Rows.Count - 1
                    If DataGrid1(I, ArrayQUO(3).Position) = TheApparentNumber Then
                        DataGrid1.CurrentCell = New DataGridCell(I, 1)
                        Exit For
                    End If
                Next

            End If

        Catch eall As System.Exception
            ' The message depends on LastFilterApplied. With a filter active, the failure is
            ' reported as the edited project having dropped out of the filtered view rather than
            ' as a hard error.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If LastFilterApplied = "" Then
                MsgBox("Impossible de rafraichir l'écran après modification." & vbCrLf & vbCrLf & eall.Message, MsgBoxStyle.Critical, "Rafraichissement impossible")
            Else
                MsgBox("Compte tenu du filtre en cours et de la modification effectuée, le projet n'est plus présent à l'écran." & vbCrLf & vbCrLf & "Supprimez le filtre ou appliquez en un nouveau pour visualiser à nouveau le projet." & vbCrLf & vbCrLf & eall.Message, MsgBoxStyle.Information, "Projet non affiché")
            End If
        End Try

        ' Runs whether or not the refresh succeeded.
        Timer1.Enabled = False


        ' Re-selects the remembered column on whatever row is now current. Under Mono, setting it
        ' on an empty grid fails inside the grid and leaves it ignoring every later current cell.
        Try
            If dvQUO.Count > 0 Then DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentRowIndex, CType(ColPosit, Integer))
        Catch eall As System.Exception
        End Try

        ' Called only after the final current cell is set, so the handling it triggers sees the
        ' reselected row and column.
        FireCellChanged()

        DataGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Changing the result re-runs the result rules. CheckResult itself ignores the event outside
    ''' edit mode or while a check is already running.
    ''' </summary>
    Private Sub ComboResult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboResult.SelectedIndexChanged

        CheckResult()

    End Sub


    Private Sub ComboStudy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboStudy.SelectedIndexChanged

        CheckStudy()

    End Sub


    ''' <summary>
    ''' Applies the "study" rule, then always hands over to CheckResult. With study "non", the
    ''' result is forced to "non spécifié" and locked, the revision is cleared, and only the
    ''' not-studied reason stays usable. Otherwise result and revision are editable, and the reason
    ''' combos are enabled unless the result is "en cours".
    ''' </summary>
    Private Sub CheckStudy()

        If Not EditingQUO Then Exit Sub

        ' Lowering the flag makes any SelectedIndexChanged raised by the text changes below hit
        ' the EditingQUO guard in CheckResult and return. The flag is raised again before the
        ' explicit CheckResult call.
        EditingQUO = False

        If ComboStudy.Text = "non" Then
            ComboResult.Text = "non spécifié"
            Comboreasonlost.Text = ""
            ComboReasonNoFuture.Text = ""
            ComboReasonWon.Text = ""
            ComboResult.Enabled = False
            ComboRevision.Text = ""
            ComboRevision.Enabled = False
            Comboreasonlost.Enabled = False
            ComboReasonNoFuture.Enabled = False
            ComboReasonWon.Enabled = False
            Comboreasonlost.Visible = False
            ComboReasonNoFuture.Visible = False
            ComboReasonWon.Visible = False
            ComboReasonNotStudied.Enabled = True
            ComboReasonNotStudied.Visible = True

        Else
            ComboResult.Enabled = True
            ComboRevision.Enabled = True

            If ComboResult.Text = "en cours" Then
                Comboreasonlost.Text = ""
                ComboReasonWon.Text = ""
                ComboReasonNoFuture.Text = ""
                Comboreasonlost.Enabled = False
                ComboReasonWon.Enabled = False
                ComboReasonNoFuture.Enabled = False
            Else
                Comboreasonlost.Enabled = True
                ComboReasonWon.Enabled = True
                ComboReasonNoFuture.Enabled = True
            End If

        End If

        EditingQUO = True
        ' CheckResult must run after EditingQUO is back to True, or its guard would make it return
        ' at once.
        CheckResult()

    End Sub

    ''' <summary>
    ''' Chooses which reason combo is visible and usable from the result text, adjusted by whether
    ''' the study is "non". For example, study "oui" with result "perdu" shows Comboreasonlost
    ''' enabled and makes WhoGotItQuote editable. Study "non" with "perdu" still shows
    ''' Comboreasonlost, but clears and disables every reason combo.
    ''' </summary>
    Private Sub CheckResult()

        If Not EditingQUO Then Exit Sub

        EditingQUO = False

        ' For "en cours" or "non spécifié" no win, loss or no-follow-up reason applies, so those
        ' are emptied and hidden. Only the not-studied reason stays visible.
        If ComboResult.Text = "en cours" Or ComboResult.Text = "non spécifié" Then
            ComboReasonWon.Text = ""
            Comboreasonlost.Text = ""
            ComboReasonNoFuture.Text = ""

            ComboReasonWon.Enabled = False
            Comboreasonlost.Enabled = False
            ComboReasonNoFuture.Enabled = False
            If ComboStudy.Text = "non" Then
                WhoGotItQuote.Enabled = True
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Window
                ComboReasonNotStudied.Visible = True
                ComboReasonNotStudied.Enabled = True
            Else
                ' A studied project that is still open or unspecified has no winner, so the winner
                ' text is cleared and its number reset to "0".
                WhoGotItQuote.Text = ""
                WhoGotItQuote.Enabled = False
                NumberWhoGotIt.Text = "0"
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control
                ComboReasonNotStudied.Visible = True
                ComboReasonNotStudied.Enabled = False
                ComboReasonNoFuture.Text = ""
                ComboReasonNoFuture.Enabled = False
            End If

            Comboreasonlost.Visible = False
            ComboReasonWon.Visible = False
            ComboReasonNoFuture.Visible = False

            LockExtendedLabels(False)
            CheckExtendedControlStatus()

        ElseIf ComboResult.Text = "gagné" Then
            WhoGotItQuote.Text = ""
            WhoGotItQuote.Enabled = False
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control

            If Not ComboStudy.Text = "non" Then
                Comboreasonlost.Enabled = True
                ComboReasonWon.Enabled = True
            Else
                ComboReasonWon.Text = ""
                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonWon.Enabled = False
                Comboreasonlost.Enabled = False
                ComboReasonNoFuture.Enabled = False
            End If


            Comboreasonlost.Visible = False
            ComboReasonWon.Visible = True
            ComboReasonNotStudied.Visible = False
            ComboReasonNoFuture.Visible = False

            LockExtendedLabels(True)
            CheckExtendedControlStatus()

        ElseIf ComboResult.Text = "perdu" Then
            ' ComboReasonWon is enabled first, but when the study is "non" the else branch
            ' disables it again with the other reasons.
            ComboReasonWon.Enabled = True
            If Not ComboStudy.Text = "non" Then
                Comboreasonlost.Enabled = True
                WhoGotItQuote.Enabled = True
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Window
            Else
                ComboReasonWon.Text = ""
                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonWon.Enabled = False
                Comboreasonlost.Enabled = False
                ComboReasonNoFuture.Enabled = False
            End If

            Comboreasonlost.Visible = True
            ComboReasonWon.Visible = False
            ComboReasonNotStudied.Visible = False
            ComboReasonNoFuture.Visible = False

            LockExtendedLabels(False)
            CheckExtendedControlStatus()

        ElseIf ComboResult.Text = "sans suite" Then
            ComboReasonNoFuture.Enabled = True

            If Not ComboStudy.Text = "non" Then
                ComboReasonNoFuture.Enabled = True
                WhoGotItQuote.Enabled = False
                WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control
            Else
                ComboReasonWon.Text = ""
                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonWon.Enabled = False
                Comboreasonlost.Enabled = False
                ComboReasonNoFuture.Enabled = False
            End If

            Comboreasonlost.Visible = False
            ComboReasonWon.Visible = False
            ComboReasonNotStudied.Visible = False
            ComboReasonNoFuture.Visible = True

            LockExtendedLabels(False)
            CheckExtendedControlStatus()

        Else
            If ComboStudy.Text = "non" Then
                ComboReasonNotStudied.Enabled = True
                ComboReasonWon.Text = ""
                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonWon.Enabled = False
                Comboreasonlost.Enabled = False
                Comboreasonlost.Visible = False
                ComboReasonWon.Visible = False
                ComboReasonNoFuture.Enabled = False
                ComboReasonNotStudied.Visible = True
                ComboReasonNoFuture.Visible = False

                LockExtendedLabels(False)
                CheckExtendedControlStatus()
            End If
        End If

        EditingQUO = True

    End Sub


    ''' <summary>
    ''' The same button starts and cancels creation: its text is "Nouveau" at rest and is switched
    ''' to "Annuler" below. Starting asks whether to create a blank project or derive one from the
    ''' displayed row. With an empty list the blank project is chosen without asking.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNew.Click

        If ButtonNew.Text = "Nouveau" Then

            Dim answer As Integer

            If dvQUO.Count > 0 Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                answer = CType(MsgBox("Vous pouvez créer un projet vierge ou un devis dérivé des données actuellement affichées." & vbCrLf & vbCrLf & "Souhaitez vous Créer un projet vierge ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Créer un projet vierge ?"), Integer)
            Else
                answer = MsgBoxResult.Yes
            End If

            ' Yes means blank and No means derive from the current fields. Only Cancel leaves the
            ' form untouched.
            If answer = MsgBoxResult.Cancel Then Exit Sub

            NumEstimate.Text = ""

            If answer = MsgBoxResult.Yes Then

                CustomerQuote.Text = ""
                ForemanQuote.Text = ""
                ArchitectQuote.Text = ""
                DesignerQuote.Text = ""

                ClientCTN.Text = ""
                ForemanCTN.Text = ""
                BeCTN.Text = ""
                IngeCTN.Text = ""

                ComboProjectKind.Text = ""

                LabelEstimate.Text = ""
                CommentEstimate.Text = ""

                DateTimeAnswer.Value = Now()
                DateTimeReceived.Value = Now()

                AmountEstimate.Text = "0"
                CurrencyEstimate.Text = "EUR"

                ComboKindAO.Text = ""

                ComboStudy.Text = ""
                ComboRevision.Text = ""

                ComboResult.Text = ""
                ComboReasonWon.Text = ""
                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonNotStudied.Text = ""
                WhoGotItQuote.Text = ""

            End If

            ' When GLB_LOCKPROJECTS is set, ButtonNew, ButtonDelete and ButtonChange are all
            ' disabled. ButtonChange, relabelled "Créer" below, then can't be used.
            If Not GLB_LOCKPROJECTS Then
                ButtonChange.Enabled = True
            Else
                ButtonNew.Enabled = False
                ButtonDelete.Enabled = False
                ButtonChange.Enabled = False
            End If

            ButtonChange.Text = "Créer"
            ButtonNew.Text = "Annuler"
            ButtonDelete.Enabled = False

            If answer = MsgBoxResult.Yes Then
                ShownListBox.Items.Clear()
            End If

            ' Cleared along with LastQUONumber so nothing from the displayed row carries over into
            ' the new project's identity.
            CurrentEstimNum = 0
            LastQUONumber = ""

            ' Only the mode "Manuel" (trimmed and case-insensitive) lets the user type the number.
            ' The three relative modes and any unknown value leave the field disabled, and
            ' BuildNumEstimate runs later once the fields are set.
            If Trim(UCase(GLB_Number)) = Trim(UCase("Manuel")) Then
                NumEstimate.Enabled = True
            ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au préfixe")) Then
                NumEstimate.Enabled = False
            ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif à la suite")) Then
                NumEstimate.Enabled = False
            ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au suffixe")) Then
                NumEstimate.Enabled = False
            Else
                NumEstimate.Enabled = False
            End If

            CustomerQuote.Enabled = True
            CustomerQuote.BackColor = System.Drawing.SystemColors.Window

            ForemanQuote.Enabled = True
            ForemanQuote.BackColor = System.Drawing.SystemColors.Window

            DesignerQuote.Enabled = True
            DesignerQuote.BackColor = System.Drawing.SystemColors.Window

            ArchitectQuote.Enabled = True
            ArchitectQuote.BackColor = System.Drawing.SystemColors.Window

            ' The four CTN fields stay disabled in creation mode, while their matching quote
            ' fields become editable.
            ClientCTN.Enabled = False
            ForemanCTN.Enabled = False
            BeCTN.Enabled = False
            IngeCTN.Enabled = False

            ComboProjectKind.Enabled = True
            LockLabels(True)
            LabelEstimate.Enabled = True


            ShownListBox.Enabled = True
            ShownListBox.BackColor = SystemColors.Window

            CommentEstimate.Enabled = True
            DateTimeAnswer.Enabled = True
            DateTimeReceived.Enabled = True
            AmountEstimate.Enabled = True
            CurrencyEstimate.Enabled = True
            ComboKindAO.Enabled = True
            ComboStudy.Enabled = True
            ComboRevision.Enabled = True
            ComboResult.Enabled = True
            ComboReasonWon.Enabled = True
            Comboreasonlost.Enabled = True
            ComboReasonNoFuture.Enabled = True
            ComboReasonNotStudied.Enabled = True
            ComboReasonNotStudied.Visible = True
            Comboreasonlost.Visible = False
            ComboReasonWon.Visible = False
            WhoGotItQuote.Enabled = False
            ComboReasonNoFuture.Visible = False
            WhoGotItQuote.BackColor = System.Drawing.SystemColors.Control

            If answer = MsgBoxResult.Yes Then

                ' For a blank project this "en cours" is overwritten by "perdu" below, and
                ' CheckStudy then forces "non spécifié" because the study is set to "non".
                ComboResult.Text = "en cours"

                CipherQuote.Text = ""
                CostQuote.Text = ""

                GroupQuote.Text = GLB_MyBranchName
                NumberGroup.Text = GLB_MyBranch

            End If

            CipherQuote.Enabled = True
            CostQuote.Enabled = True

            CipherQuote.BackColor = System.Drawing.SystemColors.Window
            GroupQuote.BackColor = System.Drawing.SystemColors.Window

            If answer = MsgBoxResult.Yes Then
                ComboStudy.Text = "non"
                ' FindString returns the first item that starts with the given text, so the item
                ' must begin with "privé" followed by 150 spaces. If none does, it returns -1 and
                ' the selection is cleared.
                ComboKindAO.SelectedIndex = ComboKindAO.FindString("privé" & Space(150))
                ComboResult.Text = "perdu"

                Comboreasonlost.Text = ""
                ComboReasonNoFuture.Text = ""
                ComboReasonWon.Text = ""
                ComboReasonNotStudied.Text = ""

                ' Order and extended fields are reset only for a blank project. A derived project
                ' keeps the values shown for the row it was copied from.
                OrderBox.Text = "non"
                AmountOrder.Text = "0"
                BusinessNumber.Text = ""
                SensitiveCheck.Checked = False
                CurrentCheck.Checked = False
                ExpectedMargin.Text = Format(0, "0.00")
                DateTimeExpectedEnd.Value = #1/1/1900#
                ReceiptCheck.Checked = False
                DateTimeOrder.Value = #1/1/1900#
                CodeTIC.Text = ""
                OrderNumber.Text = ""
                RealMargin.Text = Format(0, "0.00")
                DateTimeRealEnd.Value = #1/1/1900#
            End If

            ComboResult.Enabled = False

            If answer = MsgBoxResult.Yes Then
                ComboRevision.Text = ""
                ComboRevision.Text = ""
            End If

            ComboRevision.Enabled = False
            Comboreasonlost.Enabled = False
            ComboReasonWon.Enabled = False
            ComboReasonNoFuture.Enabled = False

            ComboReasonWon.Visible = False
            Comboreasonlost.Visible = False
            ComboReasonNoFuture.Visible = False
            ComboReasonNotStudied.Enabled = True
            ComboReasonNotStudied.Visible = True
            ' EditingQUO must be True before CheckStudy, or both checks return at once. For a
            ' blank project the trace ends with study "non" and result "non spécifié".
            ' WhoGotItQuote becomes editable again, and only the not-studied reason is visible.
            EditingQUO = True
            CheckStudy()

            CreatingAnEstimate = True

            CurrentEstimNum = 0


            GroupQuote.Enabled = True

            ' The hidden number fields behind the name boxes are zeroed only for a blank project.
            ' A derived project keeps the references of the copied row.
            If answer = MsgBoxResult.Yes Then
                NumberCipher.Text = "0"
                NumberCustomer.Text = "0"
                NumberForeman.Text = "0"
                NumberArchitect.Text = "0"
                NumberDesigner.Text = "0"
                NumberWhoGotIt.Text = "0"
                NumberCost.Text = "0"
            End If

            CurrentEstimNum = 0

            BuildNumEstimate()

            ' The expected margin is editable only when extended fields are shown. Otherwise it
            ' keeps whatever enabled state it already had.
            If GLB_ShowExtendedFields Then
                ExpectedMargin.Enabled = True
                ExpectedMargin.BackColor = System.Drawing.SystemColors.Window
            End If

            ' Focus goes to the first field the user can actually type into, which depends on the
            ' numbering mode above.
            If NumEstimate.Enabled Then
                NumEstimate.Focus()
            Else
                CustomerQuote.Focus()
            End If
        Else
            ' While the button reads "Annuler", a click leaves creation by calling
            ' FireCellChanged, the same call RefreshEstimatesView ends with.
            FireCellChanged()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current row's estimate after an OK or Cancel confirmation, with Cancel as the
    ''' default button. It then reloads the grid positioned on the row just above the deleted one.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click

        Dim answer As Integer
        Dim NumEstimWork As String
        Dim LabelEstimWork As String

        ' The trimmed, upper-cased number and label are used only in the confirmation text.
        NumEstimWork = Trim(UCase(NumEstimate.Text))
        LabelEstimWork = Trim(UCase(LabelEstimate.Text))

        Me.Cursor = System.Windows.Forms.Cursors.Default

        answer = CType(MsgBox("Etes vous certain de vouloir supprimer le projet : " & NumEstimWork & " / " & LabelEstimWork & " ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Supprimer le projet ?"), Integer)

        If answer = MsgBoxResult.Ok Then
            ' Nothing is deleted unless Outl.ConnectionOpen returns True. Declining the
            ' confirmation just returns focus to the grid.
            If Outl.ConnectionOpen(False) Then
                Dim SQLCmdQUOdel As New MySqlCommand
                Dim SQLDaQUOdel As New MySqlDataAdapter
                Dim dtQUOdel As New DataTable
                Dim RowIndexCB As Integer

                ' The key of the row above is captured before deleting. On the first row it is 0,
                ' so RefreshEstimatesView looks up no row by key.
                If DataGrid1.CurrentRowIndex > 0 Then
                    RowIndexCB = Convert.ToInt32(DataGrid1(DataGrid1.CurrentRowIndex - 1, 0))
                Else
                    RowIndexCB = 0
                End If


                SQLCmdQUOdel.CommandText = "DELETE FROM estimates WHERE quo_index = @quo_index"
                ' The key comes from column 0 of the current grid row, the same column
                ' RefreshEstimatesView matches keys against.
                SQLCmdQUOdel.Parameters.AddWithValue("@quo_index", Convert.ToInt32(DataGrid1(DataGrid1.CurrentRowIndex, 0)))

                Try
                    ' The delete goes through Master(), while RefreshEstimatesView reads through
                    ' Slave().
                    SQLCmdQUOdel.Connection = Master()
                    SQLCmdQUOdel.ExecuteNonQuery()
                    ' The refresh sits inside the Try, so it runs only after the DELETE succeeded.
                    ' A MySqlException shows the message and skips the reload.
                    RefreshEstimatesView(RowIndexCB, "")
                Catch MySQLex As MySqlException
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox("Impossible de supprimer l'enregistrement dans la base." & vbCrLf & vbCrLf & MySQLex.Message, MsgBoxStyle.Critical, "Suppression impossible")
                End Try

                ' Closes the connection opened above after both the success path and a caught
                ' MySqlException.
                Outl.ConnectionClose()

            End If
        Else
            DataGrid1.Focus()
        End If

    End Sub

End Class
