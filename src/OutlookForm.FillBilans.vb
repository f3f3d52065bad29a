' Builds the statistics tab for the quotations in dvQUO: counts, amounts and percentages by study
' state and result, optional order and margin figures, and a table of causes. FillBilans reads the
' rows of dvQUO in one pass, using either every row or only the rows selected in DataGrid1, and
' collects counts, sums and per-cause totals in local variables. It then writes formatted text
' into the tab's labels and rebuilds ListView1 from the cause arrays. The shared flag
' FullWasCalculated lets a call with no selection return at once when the all-rows figures are
' already on screen; a call with a selection clears it. Amount labels show "monnaies différentes"
' when the counted rows mix currencies.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

#End Region

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region "Bilans"

    '**********************************************************************
    ' Fill bilan's tab
    '**********************************************************************
    Friend Sub FillBilans(ByVal NoSelection As Boolean)

        ' NoSelection True forces the all-rows calculation and ignores the grid selection. False
        ' lets the grid selection decide, and the method may return early when the cached all-rows
        ' figures are still valid. The current row index is where the selection search below
        ' starts.
        Dim currentcell As Integer

        ' CurrentRowIndex is -1 when the grid has no current row. The range check below keeps the
        ' forward scan away from that value and from an index past the end of dvQUO.
        currentcell = Me.DataGrid1.CurrentRowIndex()

        'Check if the view is filtered in order to disable the
        'Change and delete quotations button
        If dvQUO.Count > 0 Then
            ' Change is enabled only when the view has at least one row and projects are not
            ' locked. An empty view disables it.
            If Not GLB_LOCKPROJECTS Then Me.ButtonChange.Enabled = True
        Else
            Me.ButtonChange.Enabled = False
        End If
        'Disable New/Change/Delete buttons if in lock mode
        If GLB_LOCKPROJECTS Then
            ' Lock mode overrides the step above, so all three buttons end up disabled whatever
            ' the row count.
            Me.ButtonNew.Enabled = False
            Me.ButtonDelete.Enabled = False
            Me.ButtonChange.Enabled = False
        End If

        'Define default value
        Me.ButtonChange.Text = "Modifier"
        ' Both captions are set back to their default text on every call.
        Me.ButtonNew.Text = "Nouveau"

        ' rowvA is the view entry at a position in dvQUO and rowA is its underlying DataRow. All
        ' fields are read from rowA by column name.
        Dim rowA As System.Data.DataRow
        Dim rowvA As System.Data.DataRowView

        ' ProjectsStudied counts every row taken into account. ProjectsToDo counts rows whose
        ' quo_doit is "oui" and ProjectsNotstudied counts the rest. The five result counters split
        ' the "oui" rows by quo_lastresult.
        Dim ProjectsWons, ProjectsLosts, ProjectsNAs, ProjectsNoFuture, ProjectsNotstudied, ProjectsRunning, ProjectsStudied, ProjectsToDo As Integer
        ' These amount sums are Integer while each row amount is Double. Each addition is
        ' therefore converted back to a whole number, and a sum beyond the Integer range raises an
        ' overflow.
        Dim AmountProjectsTotal, SumStudied, SumNotStudied, SumNA, SumNoFuture, AmountWons, AmountLosts, SumRunning As Integer
        ' EstimateTotal and AmountEstimateWons sum the contract amounts of expected and received
        ' orders. AmountTotalEstimate and AmountWonsTotal sum the margin part of those same
        ' amounts.
        Dim AmountAStudied, AmountTotalEstimate, AmountEstimateWons, AmountWonsTotal, EstimateTotal, AmountEstimates, AmountTotalProjects, Margin As Double
        Dim wontotal, NbExpectedOrders, NbEstimates As Integer
        Dim TWonVsDevis, TLostVsDevis, TRunningVsDevis, TNoFutureVsDevis, TNAVsDevis As Double
        Dim PercentProjects, PctNotStudied, PercentWons, PercentLosts, PctRunning, PctNoFuture, PercentNAs As Double
        Dim PercentWonVsProjects, PercentLostVsProjects, PercentRunningVsProjects, PercentNoFutureVsProjects, PercentNAsVsProjects As Double
        Dim PercentAStudied, PercentANotStudied, PercentWonVsDevis, PercentLostVsDevis, PercentRunningVsDevis, PercentNoFutureVsDevis, PercentNAVsDevis As Double

        Dim ToDo As Boolean

        ' Display tells whether the current row counts. Display2 tells whether the grid has any
        ' selected row, which switches the pass from all rows to selected rows only.
        Dim Display As Boolean
        Dim Display2 As Boolean

        ' Parallel arrays hold the distinct causes. Slot k holds the cause text, a status code (1
        ' won, 2 lost, 3 sans suite, 4 non spécifié, 5 not studied), the number of rows and the
        ' summed amount. NbDistinctsCauses is the number of slots in use.
        Dim Cause() As String
        Dim CauseStatus() As Integer
        Dim CauseAmount() As Double
        Dim CauseQty() As Integer
        Dim NbDistinctsCauses, I, Prt As Integer
        Dim WonCauses, LostCauses, NoSuiteCauses, NoStudiedCauses, TotalCauses As Integer
        Dim Devise, DeviseOrders, Ligne As String
        ' There are two separate currency checks. SeveralCurrency and Devise cover every counted
        ' row. SeveralCurrenciesAReceived and DeviseOrders cover only rows seen in the
        ' extended-fields block. The Projects and pasToDo flags record that a second currency
        ' appeared in each check.
        Dim SeveralCurrenciesAReceived, SeveralCurrency, SeveralCurrenciesProjects, SeveralCurrencypasToDo As Boolean
        Dim SelRow As Long

        'Check if some rows are selected
        If Not NoSelection Then
            ' Scans forward from the current row to the end of the view for any selected row.
            ' Display2 becomes True at the first hit.
            If currentcell > -1 And currentcell < dvQUO.Count Then
                For SelRow = currentcell To dvQUO.Count - 1
                    If Me.DataGrid1.IsSelected(SelRow) Then
                        Display2 = True
                        Exit For
                    End If
                Next
            End If
            ' If nothing is selected from the current row onward, this scans backward from the row
            ' above it down to row 0, so a selection anywhere in the grid is found. Example:
            ' current row 5 with only row 2 selected; the forward scan finds nothing and the
            ' backward scan stops at row 2.
            If Not Display2 AndAlso currentcell > 0 Then
                For SelRow = currentcell - 1 To 0 Step -1
                    If Me.DataGrid1.IsSelected(SelRow) Then
                        Display2 = True
                        Exit For
                    End If
                Next
            End If
            ' A selection invalidates the cached all-rows figures. With no selection and the flag
            ' still set, the labels already hold the all-rows results, so the method returns
            ' without recomputing.
            If Display2 Then
                FullWasCalculated = False
            ElseIf FullWasCalculated Then
                Exit Sub
            End If
        Else
            Display2 = False
        End If

        wontotal = 0
        NbExpectedOrders = 0
        AmountEstimateWons = 0
        EstimateTotal = 0
        ProjectsStudied = 0
        ProjectsToDo = 0
        ProjectsNotstudied = 0
        ProjectsWons = 0
        ProjectsLosts = 0
        ProjectsRunning = 0
        ProjectsNoFuture = 0
        ProjectsNAs = 0
        AmountProjectsTotal = 0
        SumStudied = 0
        SumNotStudied = 0
        AmountWons = 0
        AmountLosts = 0
        SumRunning = 0
        SumNoFuture = 0
        SumNA = 0
        Margin = 0
        AmountTotalEstimate = 0
        AmountWonsTotal = 0
        AmountAStudied = 0

        Display = False
        SeveralCurrency = False
        I = 0
        NbDistinctsCauses = 0
        ToDo = False

        ' The arrays are recreated on each call. Cause holds up to 1001 distinct causes (indices 0
        ' to 1000); one more raises IndexOutOfRangeException. A new slot starts with no text and
        ' zeros, so the first addition into it starts from 0.
        ReDim Cause(1000)
        ReDim CauseQty(5000)
        ReDim CauseAmount(5000)
        ReDim CauseStatus(5000)

        SeveralCurrenciesAReceived = False
        DeviseOrders = ""
        SeveralCurrenciesProjects = False
        Ligne = ""
        SeveralCurrencypasToDo = False

        Dim item As Long

        ' One pass over the view in its current sort order. An Exit For on a currency conflict
        ' below ends the pass early and keeps whatever was counted up to that row.
        For item = 0 To dvQUO.Count - 1

            Display = False
            ' Without a selection every row counts; with one, only the rows selected in DataGrid1
            ' count. The same index addresses the grid selection and dvQUO.
            If Not Display2 Then
                Display = True
            ElseIf Display2 AndAlso Me.DataGrid1.IsSelected(item) Then
                Display = True
            End If

            If Display Then

                'get the row object we are interested in
                rowvA = dvQUO(item)
                rowA = rowvA.Row

                ' Every counted row adds here whatever its state. This total is the base of the
                ' "vs projects" percentages and of the Qté/Projets column.
                ProjectsStudied = ProjectsStudied + 1

                'Costs
                If rowA.IsNull("quo_lastamount") Then
                    ' A null last amount counts as 0. The row still adds to the counts but to no
                    ' amount.
                    AmountAStudied = 0
                Else
                    AmountAStudied = CDbl(rowA("quo_lastamount"))
                End If

                ' Amounts are added only while no second currency has been flagged for the counted
                ' rows.
                If Not SeveralCurrencypasToDo Then

                    AmountProjectsTotal = AmountProjectsTotal + AmountAStudied

                End If

                ' Order and margin figures are collected only when extended fields are shown.
                ' Otherwise their accumulators stay at 0 and their labels are left untouched
                ' further down.
                If GLB_ShowExtendedFields Then

                    If Not rowA.IsNull("quo_ordered") Then

                        ' quo_ordered "prévue" marks an expected order and "reçue" a received one.
                        ' Any other non-null value counts as neither.
                        If rowA("quo_ordered") = "prévue" Then
                            'Nombre de bon de commandes prévus
                            NbExpectedOrders = NbExpectedOrders + 1

                            If Not rowA.IsNull("quo_contractamount") Then
                                'Somme des Bons de commandes prévus
                                EstimateTotal = EstimateTotal + rowA("quo_contractamount")

                                ' Margins are percentages: the real one when quo_freebinary3 is
                                ' "oui", the expected one otherwise. Example: a contract of 20,000
                                ' with a margin of 12.5 adds 20,000 × 0.125 = 2,500 to the margin
                                ' sum.
                                If rowA("quo_freebinary3") = "oui" Then 'Marge réelle
                                    Margin = CDbl(rowA("quo_realmargin"))
                                Else 'Marge estimée
                                    Margin = CDbl(rowA("quo_expectedmargin"))
                                End If
                                'Somme des marges sur les Bons de commandes prévus
                                AmountTotalEstimate = AmountTotalEstimate + _
                                rowA("quo_contractamount") * (Margin / 100)
                            End If

                        ElseIf rowA("quo_ordered") = "reçue" Then
                            'Nombre de bon de commandes reçus
                            wontotal = wontotal + 1

                            ' Received orders follow the same rule as expected ones and feed
                            ' AmountEstimateWons and AmountWonsTotal. Their ratio later gives the
                            ' received margin percentage.
                            If Not rowA.IsNull("quo_contractamount") Then
                                'Somme des Bons de commandes reçu
                                AmountEstimateWons = AmountEstimateWons + rowA("quo_contractamount")

                                If rowA("quo_freebinary3") = "oui" Then 'Marge réelle
                                    Margin = CDbl(rowA("quo_realmargin"))
                                Else 'Marge estimée
                                    Margin = CDbl(rowA("quo_expectedmargin"))
                                End If
                                'Somme des marges sur les Bons de commandes reçus
                                AmountWonsTotal = AmountWonsTotal + _
                                rowA("quo_contractamount") * (Margin / 100)
                            End If
                        End If

                        'Monnaie
                        If rowA.IsNull("quo_lastcurrency") Then
                            ' The first row through this block sets the reference currency; a null
                            ' currency gives an empty reference. After that, a null currency
                            ' conflicts only with a non-empty reference, and a non-null one
                            ' conflicts with any different reference. A conflict sets
                            ' SeveralCurrenciesProjects and ends the row loop before this row
                            ' reaches the status counting below.
                            If Not SeveralCurrenciesAReceived Then
                                DeviseOrders = ""
                            Else
                                If Not (DeviseOrders = "") Then
                                    SeveralCurrenciesProjects = True
                                    Exit For
                                End If
                            End If
                        Else
                            If Not SeveralCurrenciesAReceived Then 'première devise sélectionnée
                                DeviseOrders = rowA("quo_lastcurrency")
                            Else
                                If DeviseOrders <> rowA("quo_lastcurrency") Then
                                    SeveralCurrenciesProjects = True
                                    Exit For
                                End If
                            End If
                        End If
                        ' Marks the reference as taken after the first row through this block, so
                        ' later rows are compared against it.
                        SeveralCurrenciesAReceived = True

                    End If

                End If

                'Quotations to do ? 
                Select Case rowA("quo_doit")
                    ' quo_doit "oui" means the quotation was studied, and its result then picks
                    ' one of five buckets. Any other text counts as not studied.
                    Case "oui"
                        ProjectsToDo = ProjectsToDo + 1
                        If Not SeveralCurrencypasToDo Then
                            SumStudied = SumStudied + AmountAStudied
                        End If
                        ' Won, lost, sans suite and non spécifié rows also feed the cause table.
                        ' Any other result text is treated as running and adds no cause entry.
                        Select Case rowA("quo_lastresult")
                            Case "gagné"
                                'This quotation is won
                                ProjectsWons = ProjectsWons + 1
                                If Not SeveralCurrencypasToDo Then
                                    AmountWons = AmountWons + AmountAStudied
                                    'attrib Reasons
                                    ToDo = False
                                    ' The cause text comes from quo_attrib. A null or blank value
                                    ' gets a default that names the result, so unspecified causes
                                    ' of different results stay separate.
                                    If Not rowA.IsNull("quo_attrib") Then
                                        Ligne = rowA("quo_attrib")
                                        If Trim(Ligne) = "" Then Ligne = "Gagné (cause non spécifiée)"
                                    Else
                                        Ligne = "Gagné (cause non spécifiée)"
                                    End If
                                    ' Linear search of the causes found so far, by exact text. The
                                    ' same text under two results shares one entry, which keeps
                                    ' the status of its first use. Example: "Prix" won twice and
                                    ' then lost once gives one entry with count 3, shown under the
                                    ' won group.
                                    For I = 0 To NbDistinctsCauses - 1
                                        If Cause(I) = Ligne Then
                                            CauseQty(I) = CauseQty(I) + 1
                                            CauseAmount(I) = CauseAmount(I) + AmountAStudied
                                            CauseStatus(NbDistinctsCauses) = 1
                                            ToDo = True
                                            Exit For
                                        End If
                                    Next

                                    ' With no match, the cause is appended at the first free slot.
                                    ' Example: with "Prix" and "Délai" stored, a new "Qualité"
                                    ' goes to slot 2 and NbDistinctsCauses becomes 3.
                                    If Not ToDo Then
                                        Cause(NbDistinctsCauses) = Ligne
                                        CauseQty(NbDistinctsCauses) = CauseQty(NbDistinctsCauses) + 1
                                        CauseAmount(NbDistinctsCauses) = CauseAmount(NbDistinctsCauses) + AmountAStudied
                                        CauseStatus(NbDistinctsCauses) = 1
                                        NbDistinctsCauses = NbDistinctsCauses + 1
                                    End If
                                    'end attrib reasons

                                End If

                            ' Lost rows follow the won pattern with status 2 and their own default
                            ' cause text.
                            Case "perdu"
                                'This quotation is lost
                                ProjectsLosts = ProjectsLosts + 1
                                If Not SeveralCurrencypasToDo Then
                                    AmountLosts = AmountLosts + AmountAStudied
                                    'attrib Reason
                                    ToDo = False
                                    If Not rowA.IsNull("quo_attrib") Then
                                        Ligne = rowA("quo_attrib")
                                        If Trim(Ligne) = "" Then Ligne = "Perdu (cause non spécifiée)"
                                    Else
                                        Ligne = "Perdu (cause non spécifiée)"
                                    End If

                                    For I = 0 To NbDistinctsCauses - 1
                                        If Cause(I) = Ligne Then
                                            CauseQty(I) = CauseQty(I) + 1
                                            CauseAmount(I) = CauseAmount(I) + AmountAStudied
                                            CauseStatus(NbDistinctsCauses) = 2
                                            ToDo = True
                                            Exit For
                                        End If
                                    Next I

                                    If Not ToDo Then
                                        Cause(NbDistinctsCauses) = Ligne
                                        CauseQty(NbDistinctsCauses) = CauseQty(NbDistinctsCauses) + 1
                                        CauseAmount(NbDistinctsCauses) = CauseAmount(NbDistinctsCauses) + AmountAStudied
                                        CauseStatus(NbDistinctsCauses) = 2
                                        NbDistinctsCauses = NbDistinctsCauses + 1
                                    End If
                                    'end attrib reasons

                                End If

                            ' Sans suite rows follow the same pattern with status 3.
                            Case "sans suite"
                                'This quotation is stopped
                                ProjectsNoFuture = ProjectsNoFuture + 1
                                If Not SeveralCurrencypasToDo Then
                                    SumNoFuture = SumNoFuture + AmountAStudied
                                    'attrib Reason
                                    ToDo = False
                                    If Not rowA.IsNull("quo_attrib") Then
                                        Ligne = rowA("quo_attrib")
                                        If Trim(Ligne) = "" Then Ligne = "Sans suite (cause non spécifiée)"
                                    Else
                                        Ligne = "Sans suite (cause non spécifiée)"
                                    End If


                                    For I = 0 To NbDistinctsCauses - 1
                                        If Cause(I) = Ligne Then
                                            CauseQty(I) = CauseQty(I) + 1
                                            CauseAmount(I) = CauseAmount(I) + AmountAStudied
                                            CauseStatus(NbDistinctsCauses) = 3
                                            ToDo = True
                                            Exit For
                                        End If
                                    Next I

                                    If Not ToDo Then
                                        Cause(NbDistinctsCauses) = Ligne
                                        CauseQty(NbDistinctsCauses) = CauseQty(NbDistinctsCauses) + 1
                                        CauseAmount(NbDistinctsCauses) = CauseAmount(NbDistinctsCauses) + AmountAStudied
                                        CauseStatus(NbDistinctsCauses) = 3
                                        NbDistinctsCauses = NbDistinctsCauses + 1
                                    End If
                                    'end attrib reasons

                                End If

                            ' Non spécifié rows follow the same pattern with status 4.
                            Case "non spécifié"
                                'This quotation is not applicable
                                ProjectsNAs = ProjectsNAs + 1
                                If Not SeveralCurrencypasToDo Then
                                    SumNA = SumNA + AmountAStudied
                                    'attrib Reason
                                    ToDo = False
                                    If Not rowA.IsNull("quo_attrib") Then
                                        Ligne = rowA("quo_attrib")
                                        If Trim(Ligne) = "" Then Ligne = "N/A (cause non spécifiée)"
                                    Else
                                        Ligne = "N/A (cause non spécifiée)"
                                    End If

                                    For I = 0 To NbDistinctsCauses - 1
                                        If Cause(I) = Ligne Then
                                            CauseQty(I) = CauseQty(I) + 1
                                            CauseAmount(I) = CauseAmount(I) + AmountAStudied
                                            CauseStatus(NbDistinctsCauses) = 4
                                            ToDo = True
                                            Exit For
                                        End If
                                    Next I

                                    If Not ToDo Then
                                        Cause(NbDistinctsCauses) = Ligne
                                        CauseQty(NbDistinctsCauses) = CauseQty(NbDistinctsCauses) + 1
                                        CauseAmount(NbDistinctsCauses) = CauseAmount(NbDistinctsCauses) + AmountAStudied
                                        CauseStatus(NbDistinctsCauses) = 4
                                        NbDistinctsCauses = NbDistinctsCauses + 1
                                    End If
                                    'end attrib reasons

                                End If

                            ' Any result text not named above lands here. It adds only to the
                            ' running count and SumRunning.
                            Case Else

                                'it is running
                                ProjectsRunning = ProjectsRunning + 1
                                If Not SeveralCurrencypasToDo Then
                                    SumRunning = SumRunning + AmountAStudied
                                End If
                        End Select
                    Case Else 'Quotation to do?
                        ' Not-studied rows add to the not-studied totals and go into the cause
                        ' table with status 5 and the "Non étudié" default text.
                        ProjectsNotstudied = ProjectsNotstudied + 1
                        If Not SeveralCurrencypasToDo Then
                            SumNotStudied = SumNotStudied + AmountAStudied
                        End If

                        If Not SeveralCurrencypasToDo Then
                            'attrib Reason
                            ToDo = False
                            If Not rowA.IsNull("quo_attrib") Then
                                Ligne = rowA("quo_attrib")
                                If Trim(Ligne) = "" Then Ligne = "Non étudié (cause non spécifiée)"
                            Else
                                Ligne = "Non étudié (cause non spécifiée)"
                            End If


                            For I = 0 To NbDistinctsCauses - 1
                                If Cause(I) = Ligne Then
                                    CauseQty(I) = CauseQty(I) + 1
                                    CauseAmount(I) = CauseAmount(I) + AmountAStudied
                                    CauseStatus(NbDistinctsCauses) = 5
                                    ToDo = True
                                    Exit For
                                End If
                            Next I

                            If Not ToDo Then
                                Cause(NbDistinctsCauses) = Ligne
                                CauseQty(NbDistinctsCauses) = CauseQty(NbDistinctsCauses) + 1
                                CauseAmount(NbDistinctsCauses) = CauseAmount(NbDistinctsCauses) + AmountAStudied
                                CauseStatus(NbDistinctsCauses) = 5
                                NbDistinctsCauses = NbDistinctsCauses + 1
                            End If
                            'end attrib reasons
                        End If
                End Select
                'Monnaie
                If rowA.IsNull("quo_lastcurrency") Then
                    ' Same reference-currency rule as the order block, but applied to every
                    ' counted row whatever the extended-fields setting. A conflict sets
                    ' SeveralCurrencypasToDo and ends the loop after this row has been counted,
                    ' and all amount labels below then show "monnaies différentes".
                    If Not SeveralCurrency Then
                        Devise = ""
                    Else
                        If Not (Devise = "") Then
                            SeveralCurrencypasToDo = True
                            Exit For
                        End If
                    End If
                Else
                    If Not SeveralCurrency Then 'première devise sélectionnée
                        Devise = rowA("quo_lastcurrency")
                    Else
                        If Devise <> rowA("quo_lastcurrency") Then
                            SeveralCurrencypasToDo = True
                            Exit For
                        End If
                    End If
                End If
                SeveralCurrency = True
            End If
        Next

        ' Prt keeps the row total for the per-cause Qté/Projets ratio in the list.
        Prt = ProjectsStudied
        'Number of quotations
        Me.nbprojects.Text = Format$(ProjectsStudied, "0") 'Nombre total de devis
        Me.nbstudied.Text = Format$(ProjectsToDo, "0") ' To do = "Oui" 'Nombre de devis attribués
        Me.nbnotstudied.Text = Format$(ProjectsNotstudied, "0") 'To do <> "Oui"  'Nombre de devis non attribués
        Me.nbwon.Text = Format$(ProjectsWons, "0") 'result = "Gagné" 'Nombre de devis gagnés
        Me.nblost.Text = Format$(ProjectsLosts, "0") 'result = "Perdu" 'Nombre de devis perdus
        Me.nbrunning.Text = Format$(ProjectsRunning, "0") 'autre résultat 'Nombre de devis en cours
        Me.NbNoFuture.Text = Format$(ProjectsNoFuture, "0") 'result = "sans suite" 'Nombre de devis sans suite
        Me.NbNA.Text = Format$(ProjectsNAs, "0") 'result = "N/A" 'Nombre de devis N/A
        ' Every studied row lands in exactly one of the five result buckets, so NbEstimates equals
        ' ProjectsToDo.
        NbEstimates = ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs
        Me.NbEstimates.Text = Format$(NbEstimates, "0")


        'Percent
        If ProjectsStudied <> 0 Then
            ' Share of studied rows among counted rows. Example: 10 rows with 6 studied gives 0.6,
            ' shown as "60.00", and the not-studied share shows "40.00".
            PercentProjects = (ProjectsToDo / ProjectsStudied)
        Else
            PercentProjects = 0
        End If
        Me.PercentStudied.Text = Format$(PercentProjects * 100, "0.00")


        If ProjectsStudied <> 0 Then
            PctNotStudied = (ProjectsNotstudied / ProjectsStudied)
        Else
            PctNotStudied = 0
        End If
        Me.Percentnotstudied.Text = Format$(PctNotStudied * 100, "0.00")


        ' Shows 100.00 when any row was counted and 0.00 when none was.
        Me.Percenttotal.Text = Format$((PercentProjects + PctNotStudied) * 100, "0.00")


        ' Result shares use the studied rows as base. Example: 6 studied rows with 3 won, 1 lost
        ' and 2 running give 50.00, 16.67 and 33.33.
        If (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs) <> 0 Then
            PercentWons = ProjectsWons / (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs)
        Else
            PercentWons = 0
        End If
        Me.percentwon.Text = Format$(PercentWons * 100, "0.00")

        If (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs) <> 0 Then
            PercentLosts = ProjectsLosts / (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs)
        Else
            PercentLosts = 0
        End If
        Me.percentlost.Text = Format$(PercentLosts * 100, "0.00")


        If (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs) <> 0 Then
            PctRunning = ProjectsRunning / (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs)
        Else
            PctRunning = 0
        End If
        Me.percentrunning.Text = Format$(PctRunning * 100, "0.00")

        If (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs) <> 0 Then
            PctNoFuture = ProjectsNoFuture / (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs)
        Else
            PctNoFuture = 0
        End If
        Me.percentnofuture.Text = Format$(PctNoFuture * 100, "0.00")


        If (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs) <> 0 Then
            PercentNAs = ProjectsNAs / (ProjectsWons + ProjectsLosts + ProjectsRunning + ProjectsNoFuture + ProjectsNAs)
        Else
            PercentNAs = 0
        End If
        Me.percentNA.Text = Format$(PercentNAs * 100, "0.00")

        ' Sum of the five result shares: 100.00 (up to rounding) when any studied row exists, else
        ' 0.00.
        Me.estimatestotal.Text = Format$((PercentWons + PercentLosts + PctRunning + PctNoFuture + PercentNAs) * 100, "0.00")


        ' The same result counts against all counted rows. Example: 3 won out of 10 rows gives
        ' 30.00.
        If ProjectsStudied <> 0 Then
            PercentWonVsProjects = ProjectsWons / ProjectsStudied
        Else
            PercentWonVsProjects = 0
        End If
        Me.wonvsprojects.Text = Format$(PercentWonVsProjects * 100, "0.00")

        If ProjectsStudied <> 0 Then
            PercentLostVsProjects = ProjectsLosts / ProjectsStudied
        Else
            PercentLostVsProjects = 0
        End If
        Me.lostsvsprojects.Text = Format$(PercentLostVsProjects * 100, "0.00")


        If ProjectsStudied <> 0 Then
            PercentRunningVsProjects = ProjectsRunning / ProjectsStudied
        Else
            PercentRunningVsProjects = 0
        End If
        Me.runningvsprojects.Text = Format$(PercentRunningVsProjects * 100, "0.00")

        If ProjectsStudied <> 0 Then
            PercentNoFutureVsProjects = ProjectsNoFuture / ProjectsStudied
        Else
            PercentNoFutureVsProjects = 0
        End If
        Me.nofuturevsprojects.Text = Format$(PercentNoFutureVsProjects * 100, "0.00")


        If ProjectsStudied <> 0 Then
            PercentNAsVsProjects = ProjectsNAs / ProjectsStudied
        Else
            PercentNAsVsProjects = 0
        End If
        Me.NAvsprojects.Text = Format$(PercentNAsVsProjects * 100, "0.00")

        ' Equals the studied share of all rows, because the five buckets together hold exactly the
        ' studied rows. Example: 6 of 10 gives 60.00.
        Me.totalvsprojects.Text = Format$((PercentWonVsProjects + PercentLostVsProjects + PercentRunningVsProjects + PercentNoFutureVsProjects + PercentNAsVsProjects) * 100, "0.00")




        'Costs
        If AmountProjectsTotal <> 0 Then
            ' Amount shares use AmountProjectsTotal as base, which includes rows of every state. A
            ' total of 0 shows 0.00. With mixed currencies these ratios use the amounts collected
            ' before the loop stopped.
            PercentAStudied = SumStudied / AmountProjectsTotal
        Else
            PercentAStudied = 0
        End If
        Me.PercentAStudied.Text = Format$(PercentAStudied * 100, "0.00")


        If AmountProjectsTotal <> 0 Then
            PercentANotStudied = SumNotStudied / AmountProjectsTotal
        Else
            PercentANotStudied = 0
        End If
        Me.PercentANotStudied.Text = Format$(PercentANotStudied * 100, "0.00")


        Me.PercentATotal.Text = Format$((PercentAStudied + PercentANotStudied) * 100, "0.00")


        If AmountProjectsTotal <> 0 Then
            PercentWonVsDevis = AmountWons / AmountProjectsTotal
        Else
            PercentWonVsDevis = 0
        End If
        Me.WonVsDevis.Text = Format$(PercentWonVsDevis * 100, "0.00")


        If AmountProjectsTotal <> 0 Then
            PercentLostVsDevis = AmountLosts / AmountProjectsTotal
        Else
            PercentLostVsDevis = 0
        End If
        Me.LostVsDevis.Text = Format$(PercentLostVsDevis * 100, "0.00")


        If AmountProjectsTotal <> 0 Then
            PercentRunningVsDevis = SumRunning / AmountProjectsTotal
        Else
            PercentRunningVsDevis = 0
        End If
        Me.RunningVsDevis.Text = Format$(PercentRunningVsDevis * 100, "0.00")

        If AmountProjectsTotal <> 0 Then
            PercentNoFutureVsDevis = SumNoFuture / AmountProjectsTotal
        Else
            PercentNoFutureVsDevis = 0
        End If
        Me.NoFutureVsDevis.Text = Format$(PercentNoFutureVsDevis * 100, "0.00")


        If AmountProjectsTotal <> 0 Then
            PercentNAVsDevis = SumNA / AmountProjectsTotal
        Else
            PercentNAVsDevis = 0
        End If
        Me.NAVsDevis.Text = Format$(PercentNAVsDevis * 100, "0.00")

        Me.TTLVsDevis.Text = Format$((PercentWonVsDevis + PercentLostVsDevis + PercentRunningVsDevis + PercentNoFutureVsDevis + PercentNAVsDevis) * 100, "0.00")

        ' These shares use as base only the amounts of rows that have a result bucket. Example:
        ' won 30,000 and lost 10,000 with nothing else give 75.00 and 25.00.
        If (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA) <> 0 Then
            TWonVsDevis = AmountWons / (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA)
        Else
            TWonVsDevis = 0
        End If
        Me.TWonVsDevis.Text = Format$(TWonVsDevis * 100, "0.00")


        If (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA) <> 0 Then
            TLostVsDevis = AmountLosts / (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA)
        Else
            TLostVsDevis = 0
        End If
        Me.TLostVsDevis.Text = Format$(TLostVsDevis * 100, "0.00")


        If (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA) <> 0 Then
            TRunningVsDevis = SumRunning / (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA)
        Else
            TRunningVsDevis = 0
        End If
        Me.TRunningVsDevis.Text = Format$(TRunningVsDevis * 100, "0.00")

        If (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA) <> 0 Then
            TNoFutureVsDevis = SumNoFuture / (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA)
        Else
            TNoFutureVsDevis = 0
        End If
        Me.TNoFutureVsDevis.Text = Format$(TNoFutureVsDevis * 100, "0.00")


        If (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA) <> 0 Then
            TNAVsDevis = SumNA / (AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA)
        Else
            TNAVsDevis = 0
        End If
        Me.TNAVsDevis.Text = Format$(TNAVsDevis * 100, "0.00")

        ' Shows 100.00 (up to rounding) when the bucketed amounts are non-zero, else 0.00.
        Me.TTTLVsDevis.Text = Format$((TWonVsDevis + TLostVsDevis + TRunningVsDevis + TNoFutureVsDevis + TNAVsDevis) * 100, "0.00")

        'Total Amount


        If Not SeveralCurrencypasToDo Then
            ' AmountTotalProjects copies the total for the cause list. It stays 0 under mixed
            ' currencies, which makes the list's Mont/Projets column show 0.00%.
            AmountTotalProjects = AmountProjectsTotal

            ' "#,##0" rounds to a whole number and groups thousands with the current culture's
            ' separator; for example, 1234567 shows as "1,234,567" under an English culture.
            Me.amountprojects.Text = Format(AmountProjectsTotal, "#,##0")
            Me.amountstudied.Text = Format(SumStudied, "#,##0")
            Me.amountnotstudied.Text = Format(SumNotStudied, "#,##0")
            Me.amountwon.Text = Format(AmountWons, "#,##0")
            Me.amountlost.Text = Format(AmountLosts, "#,##0")
            Me.amountrunning.Text = Format(SumRunning, "#,##0")
            Me.amountnofuture.Text = Format(SumNoFuture, "#,##0")
            Me.amountNA.Text = Format(SumNA, "#,##0")
            AmountEstimates = AmountWons + AmountLosts + SumRunning + SumNoFuture + SumNA
            Me.AmountEstimates.Text = Format(AmountEstimates, "#,##0")

        Else
            ' Under mixed currencies every amount label shows this text, while counts and
            ' percentages stay numeric.
            Me.amountprojects.Text = "monnaies différentes"
            Me.amountstudied.Text = "monnaies différentes"
            Me.amountnotstudied.Text = "monnaies différentes"
            Me.amountwon.Text = "monnaies différentes"
            Me.amountlost.Text = "monnaies différentes"
            Me.amountnofuture.Text = "monnaies différentes"
            Me.amountNA.Text = "monnaies différentes"
            Me.amountrunning.Text = "monnaies différentes"
            Me.AmountEstimates.Text = "monnaies différentes"
            ' Setting AmountEstimates to 0 makes the cause list's Mont/Devis column and the order
            ' ratios against it fall back to 0.
            AmountEstimates = 0
            AmountTotalProjects = 0
        End If

        ' Order counts are shown against all counted rows and against studied rows. Example: 2
        ' received orders with 10 rows and 6 studied give 20.00 and 33.33.
        If GLB_ShowExtendedFields Then
            Me.NbOrderReceived.Text = Format$(wontotal, "0") 'Nombre de bons de commande reçus
            Me.NbOrderExpected.Text = Format$(NbExpectedOrders, "0") 'Nombre de bons de commande prévus
            If ProjectsStudied <> 0 Then
                Me.OrderReceivedVsProjects.Text = Format$((wontotal / ProjectsStudied) * 100, "0.00") 'Nombre de BC reçus / total des devis
                Me.OrderExpectedVsProjects.Text = Format$((NbExpectedOrders / ProjectsStudied) * 100, "0.00") 'Nombre de BC prévus / total des devis
            Else
                Me.OrderReceivedVsProjects.Text = Format$(0, "0.00")
                Me.OrderExpectedVsProjects.Text = Format$(0, "0.00")
            End If

            ' NbEstimates is the studied-row count from above, so these ratios are 0.00 when no
            ' studied row was counted.
            If NbEstimates <> 0 Then
                Me.OrderReceivedVSDevis.Text = Format$((wontotal / NbEstimates) * 100, "0.00") 'Nombre de BC reçus / devis avec résultat
                Me.OrderExpectedVSDevis.Text = Format$((NbExpectedOrders / NbEstimates) * 100, "0.00") 'Nombre de BC prévus / devis avec résultat
            Else
                Me.OrderReceivedVSDevis.Text = Format$(0, "0.00")
                Me.OrderExpectedVSDevis.Text = Format$(0, "0.00")
            End If

            ' Order amounts and margins are shown only when the order rows share one currency.
            ' Because that check ends the row loop, the counts above then cover only the rows up
            ' to the conflict.
            If Not SeveralCurrenciesProjects Then

                Me.AmountOrderReceived.Text = Format(AmountEstimateWons, "#,##0")
                Me.Amountorderexpected.Text = Format(EstimateTotal, "#,##0")


                ' Contract amounts of orders are compared with the summed last amounts of all
                ' counted rows. Example: 15,000 received against a total of 60,000 gives 25.00.
                If AmountProjectsTotal <> 0 Then
                    Me.AmReceivedOrderVsProjects.Text = Format((AmountEstimateWons / AmountProjectsTotal) * 100, "0.00")
                    Me.AmExpOrderVsProjects.Text = Format((EstimateTotal / AmountProjectsTotal) * 100, "0.00")
                Else
                    Me.AmReceivedOrderVsProjects.Text = Format(0, "0.00")
                    Me.AmExpOrderVsProjects.Text = Format(0, "0.00")
                End If

                If AmountEstimates <> 0 Then
                    Me.AmReceveidOrderVsDevis.Text = Format(AmountEstimateWons / AmountEstimates * 100, "0.00")
                    Me.AmExpOrderVsDevis.Text = Format(EstimateTotal / AmountEstimates * 100, "0.00")
                Else
                    Me.AmReceveidOrderVsDevis.Text = Format(0, "0.00")
                    Me.AmExpOrderVsDevis.Text = Format(0, "0.00")
                End If


                Me.AmountMReceived.Text = Format(AmountWonsTotal, "#,##0")
                Me.AmountMExpected.Text = Format(AmountTotalEstimate, "#,##0")

                ' Average margin weighted by contract amount. Example: received orders of 10,000
                ' at 10 and 30,000 at 20 give (1,000 + 6,000) / 40,000 = 17.50.
                If AmountEstimateWons <> 0 Then
                    Me.MarginReceived.Text = Format((AmountWonsTotal / AmountEstimateWons) * 100, "0.00")
                Else
                    Me.MarginReceived.Text = Format(0, "0.00")
                End If

                If EstimateTotal <> 0 Then
                    Me.MarginExpected.Text = Format((AmountTotalEstimate / EstimateTotal) * 100, "0.00")
                Else
                    Me.MarginExpected.Text = Format(0, "0.00")
                End If
            Else
                ' Under mixed order currencies the margins and amount ratios show 0.00 and the
                ' amounts show the mixed-currency text.
                Me.MarginReceived.Text = Format(0, "0.00")
                Me.MarginExpected.Text = Format(0, "0.00")

                Me.AmountMReceived.Text = "monnaies différentes"
                Me.AmountMExpected.Text = "monnaies différentes"
                Me.AmountOrderReceived.Text = "monnaies différentes"
                Me.Amountorderexpected.Text = "monnaies différentes"

                Me.AmReceveidOrderVsDevis.Text = Format(0, "0.00")
                Me.AmExpOrderVsDevis.Text = Format(0, "0.00")
                Me.AmReceivedOrderVsProjects.Text = Format(0, "0.00")
                Me.AmExpOrderVsProjects.Text = Format(0, "0.00")

            End If


        End If

        'Construct listview
        Me.ListView1.Items.Clear()
        ' The list is cleared and reconfigured on each call. It is then rebuilt as bold group
        ' headers, one row per cause, and blank separator rows.
        Me.ListView1.View = View.Details
        Me.ListView1.LabelEdit = False
        Me.ListView1.AllowColumnReorder = False
        Me.ListView1.CheckBoxes = False
        Me.ListView1.FullRowSelect = False
        Me.ListView1.GridLines = True
        Me.ListView1.Sorting = SortOrder.None

        WonCauses = 0
        ' Counts causes per status. The loop runs to NbDistinctsCauses inclusive, one past the
        ' last used slot. Slots with no text are skipped because an unassigned String compares
        ' equal to "" in Visual Basic.
        For I = 0 To NbDistinctsCauses

            If Cause(I) <> "" Then
                If CauseStatus(I) = 1 Then
                    WonCauses = WonCauses + 1
                End If

            End If

        Next


        LostCauses = 0
        For I = 0 To NbDistinctsCauses

            If Cause(I) <> "" Then
                If CauseStatus(I) = 2 Then
                    LostCauses = LostCauses + 1
                End If
            End If

        Next


        NoSuiteCauses = 0
        For I = 0 To NbDistinctsCauses

            If Cause(I) <> "" Then
                If CauseStatus(I) = 3 Then
                    NoSuiteCauses = NoSuiteCauses + 1
                End If
            End If

        Next


        NoStudiedCauses = 0
        For I = 0 To NbDistinctsCauses

            If Cause(I) <> "" Then
                If CauseStatus(I) = 5 Then
                    NoStudiedCauses = NoStudiedCauses + 1
                End If
            End If

        Next

        TotalCauses = 0

        If WonCauses > 0 Then TotalCauses = TotalCauses + 2
        If LostCauses > 0 Then TotalCauses = TotalCauses + 2
        If NoSuiteCauses > 0 Then TotalCauses = TotalCauses + 2
        If NoStudiedCauses > 0 Then TotalCauses = TotalCauses + 1

        ' Seven columns: cause text, count, amount, count and amount against studied rows, and
        ' count and amount against all rows. Widths are fixed in pixels.
        Me.ListView1.Columns.Clear()
        Me.ListView1.Scrollable = True
        Me.ListView1.Columns.Add("Cause", 193, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Qté", 50, HorizontalAlignment.Right)
        Me.ListView1.Columns.Add("Montant", 80, HorizontalAlignment.Right)
        Me.ListView1.Columns.Add("Qté/Devis", 80, HorizontalAlignment.Right)
        Me.ListView1.Columns.Add("Mont/Devis", 80, HorizontalAlignment.Right)
        Me.ListView1.Columns.Add("Qté/Projets", 80, HorizontalAlignment.Right)
        Me.ListView1.Columns.Add("Mont/Projets", 80, HorizontalAlignment.Right)

        ' Set again after the columns are built, replacing the False set above.
        ListView1.FullRowSelect = True

        If WonCauses > 0 Then
            ' A group header carries bold text in the first column and one empty sub-item. Its
            ' colour ends black because the second assignment replaces the first.
            Dim WC As New ListViewItem("Devis gagnés", 0)
            WC.ForeColor = System.Drawing.Color.LightGray
            WC.ForeColor = System.Drawing.Color.Black
            Dim f As Font = New Font(WC.Font, FontStyle.Bold)
            WC.Font = f
            WC.SubItems.Add("")
            Me.ListView1.Items.AddRange(New ListViewItem() _
           {WC})

            For I = 0 To NbDistinctsCauses

                If Cause(I) <> "" Then
                    If CauseStatus(I) = 1 Then
                        Dim ListItem As ListViewItem = New ListViewItem(Cause(I), 0)
                        'Create one item and six subitems for each cause.
                        ListItem.SubItems.Add(Format$(CauseQty(I), "0") & " ")
                        ' "#,##00" pads to at least two digits, so an amount of 5 shows as "05"
                        ' and 0 as "00".
                        ListItem.SubItems.Add(Format$(CauseAmount(I), "#,##00") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(NbEstimates > 0, CauseQty(I) / NbEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountEstimates > 0, CauseAmount(I) / AmountEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(Prt > 0, CauseQty(I) / Prt, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountTotalProjects > 0, CauseAmount(I) / AmountTotalProjects, 0), "0.00%") & " ")
                        'Add the items to the ListView.
                        Me.ListView1.Items.AddRange(New ListViewItem() _
                       {ListItem})
                    End If
                End If

            Next
            ' An empty row separates this group from the next.
            Dim WC2 As New ListViewItem("", 0)
            Me.ListView1.Items.AddRange(New ListViewItem() _
            {WC2})
        End If


        ' Lost group: same layout, listing status 2 entries.
        If LostCauses > 0 Then
            Dim LC As New ListViewItem("Devis perdus", 0)

            LC.ForeColor = System.Drawing.Color.LightGray
            LC.ForeColor = System.Drawing.Color.Black
            Dim f As Font = New Font(LC.Font, FontStyle.Bold)
            LC.Font = f
            LC.SubItems.Add("")

            Me.ListView1.Items.AddRange(New ListViewItem() _
           {LC})

            For I = 0 To NbDistinctsCauses

                If Cause(I) <> "" Then
                    If CauseStatus(I) = 2 Then
                        Dim ListItem As ListViewItem = New ListViewItem(Cause(I), 0)
                        'Create one item and six subitems for each cause.
                        ListItem.SubItems.Add(Format$(CauseQty(I), "0") & " ")
                        ListItem.SubItems.Add(Format$(CauseAmount(I), "#,##00") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(NbEstimates > 0, CauseQty(I) / NbEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountEstimates > 0, CauseAmount(I) / AmountEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(Prt > 0, CauseQty(I) / Prt, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountTotalProjects > 0, CauseAmount(I) / AmountTotalProjects, 0), "0.00%") & " ")
                        'Add the items to the ListView.
                        Me.ListView1.Items.AddRange(New ListViewItem() _
                       {ListItem})
                    End If
                End If

            Next

            Dim LC2 As New ListViewItem("", 0)
            Me.ListView1.Items.AddRange(New ListViewItem() _
            {LC2})
        End If


        ' Sans suite group: same layout, listing status 3 entries.
        If NoSuiteCauses > 0 Then
            Dim NSC As New ListViewItem("Devis sans suite", 0)
            NSC.ForeColor = System.Drawing.Color.LightGray
            NSC.ForeColor = System.Drawing.Color.Black
            Dim f As Font = New Font(NSC.Font, FontStyle.Bold)
            NSC.Font = f
            NSC.SubItems.Add("")

            Me.ListView1.Items.AddRange(New ListViewItem() _
           {NSC})

            For I = 0 To NbDistinctsCauses

                If Cause(I) <> "" Then
                    If CauseStatus(I) = 3 Then
                        Dim ListItem As ListViewItem = New ListViewItem(Cause(I), 0)
                        'Create one item and six subitems for each cause.
                        ListItem.SubItems.Add(Format$(CauseQty(I), "0") & " ")
                        ListItem.SubItems.Add(Format$(CauseAmount(I), "#,##00") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(NbEstimates > 0, CauseQty(I) / NbEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountEstimates > 0, CauseAmount(I) / AmountEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(Prt > 0, CauseQty(I) / Prt, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountTotalProjects > 0, CauseAmount(I) / AmountTotalProjects, 0), "0.00%") & " ")
                        'Add the items to the ListView.
                        Me.ListView1.Items.AddRange(New ListViewItem() _
                       {ListItem})
                    End If
                End If


            Next
            Dim NSC2 As New ListViewItem("", 0)
            Me.ListView1.Items.AddRange(New ListViewItem() _
            {NSC2})
        End If


        ' Not-studied group, listing status 5 entries with no trailing separator. Only statuses 1,
        ' 2, 3 and 5 get a group in this list.
        If NoStudiedCauses > 0 Then
            Dim NST As New ListViewItem("Projets non étudiés", 0)
            NST.ForeColor = System.Drawing.Color.LightGray
            NST.ForeColor = System.Drawing.Color.Black
            Dim f As Font = New Font(NST.Font, FontStyle.Bold)
            NST.Font = f
            NST.SubItems.Add("")

            Me.ListView1.Items.AddRange(New ListViewItem() _
           {NST})

            ' Causes appear in the order they were first met during the pass, not sorted by count
            ' or amount.
            For I = 0 To NbDistinctsCauses

                If Cause(I) <> "" Then
                    If CauseStatus(I) = 5 Then
                        Dim ListItem As ListViewItem = New ListViewItem(Cause(I), 0)
                        'Create one item and six subitems for each cause.
                        ListItem.SubItems.Add(Format$(CauseQty(I), "0") & " ")
                        ListItem.SubItems.Add(Format$(CauseAmount(I), "#,##00") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(NbEstimates > 0, CauseQty(I) / NbEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountEstimates > 0, CauseAmount(I) / AmountEstimates, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(Prt > 0, CauseQty(I) / Prt, 0), "0.00%") & " ")
                        ListItem.SubItems.Add(Format$(VB.IIf(AmountTotalProjects > 0, CauseAmount(I) / AmountTotalProjects, 0), "0.00%") & " ")
                        'Add the items to the ListView.
                        Me.ListView1.Items.AddRange(New ListViewItem() _
                       {ListItem})
                    End If
                End If

            Next
        End If

        'End attrib reasons


        If Not Display2 Then FullWasCalculated = True

    End Sub
#End Region

End Class
