' Builds a row filter for the quotation grid from the filter panel's controls and applies it to
' the shared view dvQUO. Each filled control becomes one clause in a fixed-size array, and the
' non-blank clauses are then joined with AND. Pattern text goes through ChangeToMySQL, and its
' error flag aborts the whole method; an amount that will not convert or a bad currency code shows
' a message and also aborts. The filter is assigned only at the end, so any early exit leaves
' dvQUO's previous RowFilter in place. The applied string is kept in LastFilterApplied, and an
' empty result falls back to showing every row.
#Region "Imports"
Imports System.Math
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports Outils.Net
Imports Outils.Threading
Imports MySql.Data.MySqlClient
#End Region

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region "Filtres"

    ''' <summary>
    ''' Reads the filter controls in a fixed order. Each clause takes the next free slot of TSamp
    ''' and advances Pos, so clause order follows control order. When none of the Filtres, Bilans or
    ''' Devis panels is shown, the method only resets the view.
    ''' </summary>
    Friend Sub ApplyFilter()
        Dim Ind1 As Integer
        Dim StrFilter2 As String
        Dim NewWord As String

        Dim StrTemp As String
        ' TSamp(45) gives 46 slots, indices 0 to 45, and the join loop reads all of them. Unset
        ' slots are Nothing, which Trim turns into an empty string, so the loop skips them.
        Dim TSamp(45) As String
        Dim TempFilter As String

        Dim LigProjet As Integer
        ' Pos starts at 0, an Integer's default, and always holds the next free index in TSamp; it
        ' is reset and reused as the index of the final join loop.
        Dim Pos As Integer

        ' These hold the OLE Automation day numbers of a date pair's two bounds, rounded to a
        ' whole Long, for the date-range checks further down.
        Dim FromZipCode As Long
        Dim ToZipCode As Long
        Dim DecAmount As Long
        Dim ResDecAmount As Long
        Dim datStart As Date
        ' ChangeToMySQL fills this flag; when it comes back True the method leaves at once without
        ' touching the view.
        Dim ErrorOnJoker As Boolean

        LigProjet = 0

        ' With no filter, balance or quote panel visible, both the filter and the sort of dvQUO
        ' are cleared, so the grid shows every row in its natural order.
        If Filtres.Visible = False And Bilans.Visible = False And Devis.Visible = False Then

            dvQUO.RowFilter = ""
            dvQUO.Sort = ""
            Try
                ' Any exception from focusing the grid is ignored, since the view has already been
                ' reset.
                DataGrid1.Focus()
            Catch excDev As Exception  'pas d'exception
            End Try
        Else

            RemoveStars(ComboFltOwner)

            ' The owner clause needs both the combo and XFltOwner to be filled. The converted text
            ' serves only for the ErrorOnJoker check; the clause itself is a prefix match on
            ' XFltOwner's trimmed text followed by '*'.
            If Trim(ComboFltOwner.Text) <> "" And Trim(XFltOwner.Text) <> "" Then
                StrTemp = ChangeToMySQL(Trim(XFltOwner.Text), ErrorOnJoker)
                If ErrorOnJoker = True Then
                    Exit Sub
                End If
                TSamp(Pos) = "[quo_whoownlevel1] LIKE '" & Trim(XFltOwner.Text) & "*'"
                Pos += 1
            End If

            If Trim(FltNumEstimate.Text) <> "" Then
                StrTemp = ChangeToMySQL(Trim(FltNumEstimate.Text), ErrorOnJoker)
                If ErrorOnJoker = True Then
                    Exit Sub
                End If
                ' Each '*' becomes '%', and DataView LIKE accepts both as wildcards. For example,
                ' 'D12*' becomes 'D12%' and matches every number that starts with D12.
                For Ind1 = 1 To Len(StrTemp)
                    If Mid(StrTemp, Ind1, 1) = "*" Then
                        Mid(StrTemp, Ind1, 1) = "%"
                    End If
                Next
                TSamp(Pos) = "[quo_apparentnumber] LIKE '" & StrTemp & "'"
                Pos += 1
            End If

            RemoveStars(Combofltcustomer)
            If Trim(Combofltcustomer.Text) <> "" Then
                ' Text of the form 'Name (AB1)' is matched by the code in brackets: '(' must come
                ' after the first character and ')' after '('. Mid from the character after '('
                ' gives 'AB1)', Left up to the first ')' keeps 'AB1', and the clause matches any
                ' index containing '(AB1)'. Any other text is used whole as a pattern.
                If InStr(Trim(Combofltcustomer.Text), ")") > InStr(Trim(Combofltcustomer.Text), "(") And InStr(Trim(Combofltcustomer.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(Combofltcustomer.Text), InStr(Trim(Combofltcustomer.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_customerindex] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(Combofltcustomer.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_customerindex] like '" & StrTemp & "'"
                End If
                Pos += 1
            End If

            RemoveStars(ComboFltZipCode)
            If Trim(ComboFltZipCode.Text) <> "" Then
                StrTemp = ChangeToMySQL(Trim(ComboFltZipCode.Text), ErrorOnJoker)
                If ErrorOnJoker = True Then
                    Exit Sub
                End If
                For Ind1 = 1 To Len(StrTemp)
                    If Mid(StrTemp, Ind1, 1) = "*" Then
                        Mid(StrTemp, Ind1, 1) = "%"
                    End If
                Next
                TSamp(Pos) = "[Customers_Zip] like '" & StrTemp & "'"
                Pos += 1
            End If

            RemoveStars(ComboFltCity)

            If Trim(ComboFltCity.Text) <> "" Then
                StrTemp = ChangeToMySQL(Trim(ComboFltCity.Text), ErrorOnJoker)
                If ErrorOnJoker = True Then
                    Exit Sub
                End If
                For Ind1 = 1 To Len(StrTemp)
                    If Mid(StrTemp, Ind1, 1) = "*" Then
                        Mid(StrTemp, Ind1, 1) = "%"
                    End If
                Next
                TSamp(Pos) = "[Customers_City] like '" & StrTemp & "'"
                Pos += 1
            End If

            RemoveStars(Combofltforeman)
            If Trim(Combofltforeman.Text) <> "" Then
                ' Same bracketed-code rule as for the customer combo: a name followed by a code in
                ' brackets matches '%(code)%', and plain text is a pattern with '*' turned into
                ' '%'.
                If InStr(Trim(Combofltforeman.Text), ")") > InStr(Trim(Combofltforeman.Text), "(") And InStr(Trim(Combofltforeman.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(Combofltforeman.Text), InStr(Trim(Combofltforeman.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_foreman] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(Combofltforeman.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_foreman] like '" & StrTemp & "'"
                End If

                Pos += 1
            End If

            RemoveStars(CombofltBE)

            If Trim(CombofltBE.Text) <> "" Then
                If InStr(Trim(CombofltBE.Text), ")") > InStr(Trim(CombofltBE.Text), "(") And InStr(Trim(CombofltBE.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(CombofltBE.Text), InStr(Trim(CombofltBE.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_be] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(CombofltBE.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_be] like '" & StrTemp & "'"
                End If
                Pos += 1
            End If

            RemoveStars(Combofltinge)

            If Trim(Combofltinge.Text) <> "" Then
                If InStr(Trim(Combofltinge.Text), ")") > InStr(Trim(Combofltinge.Text), "(") And InStr(Trim(Combofltinge.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(Combofltinge.Text), InStr(Trim(Combofltinge.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_inge] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(Combofltinge.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_inge] like '" & StrTemp & "'"
                End If
                Pos += 1
            End If

            ' Checked items of ListFltProjectKind become equality tests joined with OR and wrapped
            ' in brackets, so they stay one term once joined with AND. The loop starts at index 1,
            ' so item 0 never contributes. If nothing is checked, no clause is added even though
            ' the combo is filled.
            If Trim(ComboFltProjectKind.Text) <> "" Then
                StrFilter2 = ""
                For Ind1 = 1 To ListFltProjectKind.Items.Count - 1
                    If ListFltProjectKind.GetItemChecked(Ind1) = True Then
                        StrTemp = Trim(VB.Left(ListFltProjectKind.GetItemText(ListFltProjectKind.Items.Item(Ind1)), 100))
                        ' 'Non spécifiés' stands for an empty value. Checking 'A' and 'Non
                        ' spécifiés' gives ([quo_projectkindnumber] = 'A' OR
                        ' [quo_projectkindnumber] = '').
                        If StrTemp = "Non spécifiés" Then
                            StrTemp = ""
                        End If
                        If StrFilter2 = "" Then
                            StrFilter2 = "[quo_projectkindnumber] = '" & StrTemp & "'"
                        Else
                            StrFilter2 = StrFilter2 & " OR [quo_projectkindnumber] = '" & StrTemp & "'"
                        End If
                    End If
                Next
                If StrFilter2 <> "" Then
                    TSamp(Pos) = "(" & StrFilter2 & ")"
                    Pos += 1
                End If
            End If

            RemoveStars(combofltcipher)
            If Trim(combofltcipher.Text) <> "" Then
                If InStr(Trim(combofltcipher.Text), ")") > InStr(Trim(combofltcipher.Text), "(") And InStr(Trim(combofltcipher.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(combofltcipher.Text), InStr(Trim(combofltcipher.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_lastciphernumber] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(combofltcipher.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_lastciphernumber] like '" & StrTemp & "'"
                End If
                Pos += 1
            End If

            RemoveStars(CombofltCostEng)

            If Trim(CombofltCostEng.Text) <> "" Then
                If InStr(Trim(CombofltCostEng.Text), ")") > InStr(Trim(CombofltCostEng.Text), "(") And InStr(Trim(CombofltCostEng.Text), "(") > 1 Then
                    StrTemp = ChangeToMySQL(Trim(Mid(Trim(CombofltCostEng.Text), InStr(Trim(CombofltCostEng.Text), "(") + 1, 255)), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_lastcostengnumber] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = ChangeToMySQL(Trim(CombofltCostEng.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_lastcostengnumber] like '" & StrTemp & "'"

                End If
                Pos += 1
            End If

            ' Same checked-list rule as for project kinds, including index 0 being skipped and the
            ' 'Non spécifiés' mapping, applied to the consultation kind.
            If Trim(ComboFltAOKind.Text) <> "" Then
                StrFilter2 = ""
                For Ind1 = 1 To ListFltAOKind.Items.Count - 1
                    If ListFltAOKind.GetItemChecked(Ind1) = True Then
                        StrTemp = Trim(VB.Left(ListFltAOKind.GetItemText(ListFltAOKind.Items.Item(Ind1)), 100))
                        If StrTemp = "Non spécifiés" Then
                            StrTemp = ""
                        End If
                        If StrFilter2 = "" Then
                            StrFilter2 = "[quo_consultkind] = '" & StrTemp & "'"
                        Else
                            StrFilter2 = StrFilter2 & " OR [quo_consultkind] = '" & StrTemp & "'"
                        End If
                    End If
                Next
                If StrFilter2 <> "" Then
                    TSamp(Pos) = "(" & StrFilter2 & ")"
                    Pos += 1
                End If
            End If

            ' An exact match on the trimmed text; nothing goes through ChangeToMySQL here.
            If Trim(ComboFltStudy.Text) <> "" Then
                TSamp(Pos) = "[quo_doit] = '" & Trim(ComboFltStudy.Text) & "'"
                Pos += 1
            End If

            ' Contact fields are exact matches on the first 100 characters, trimmed, with each
            ' single quote doubled so that it stays inside the quoted literal.
            If Trim(FltCus.Text) <> "" Then
                TSamp(Pos) = "[quo_contactincustomer] = '" & Replace(Trim(VB.Left(FltCus.Text, 100)), "'", "''") & "'"
                Pos += 1
            End If

            If Trim(FltFor.Text) <> "" Then
                TSamp(Pos) = "[quo_contactinforeman] = '" & Replace(Trim(VB.Left(FltFor.Text, 100)), "'", "''") & "'"
                Pos += 1
            End If

            If Trim(FltBe.Text) <> "" Then
                TSamp(Pos) = "[quo_contactinbe] = '" & Replace(Trim(VB.Left(FltBe.Text, 100)), "'", "''") & "'"
                Pos += 1
            End If

            If Trim(FltInge.Text) <> "" Then
                TSamp(Pos) = "[quo_contactininge] = '" & Replace(Trim(VB.Left(FltInge.Text, 100)), "'", "''") & "'"
                Pos += 1
            End If


            ' Assigning the trimmed text to a Long converts it implicitly. Text that is not a
            ' number, including an empty field, throws; the user is then told, focus moves to the
            ' field and the method exits.
            ResDecAmount = 0
            Try
                ResDecAmount = Trim(FltLowAmount.Text)
            Catch exc As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Le montant inférieur n'est pas correctement spécifié !", MsgBoxStyle.Critical, "")
                FltLowAmount.Focus()
                Exit Sub
            End Try

            DecAmount = 0
            Try
                DecAmount = Trim(FltUpAmount.Text)
            Catch exc As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Le montant supérieur n'est pas correctement spécifié !", MsgBoxStyle.Critical, "")
                FltUpAmount.Focus()
                Exit Sub
            End Try

            ' The range clause is left out only when the bounds are exactly -999999999999 and
            ' 999999999999; otherwise both limits are written. For example, a low of 1000 with the
            ' upper bound left at 999999999999 gives [quo_lastamount] <= 999999999999 AND
            ' [quo_lastamount] >= 1000.
            If ResDecAmount <> -999999999999L Or DecAmount <> 999999999999L Then
                TSamp(Pos) = "[quo_lastamount] " + "<= " & Format(DecAmount, "0") & " AND [quo_lastamount] >= " & Format(ResDecAmount, "0")
                Pos += 1
            End If

            ' A currency must be either empty or exactly three characters long; any other length
            ' stops the method with a warning.
            If Len(Trim(FltCurrency.Text)) > 0 And Len(Trim(FltCurrency.Text)) <> 3 Then
                Me.Cursor = Cursors.Default
                MsgBox("Une monnaie doit être exprimée impérativement par un code à trois lettres !", 48, "Erreur monnaie")
                FltCurrency.Focus()
                Exit Sub
            End If

            If Trim(FltCurrency.Text) <> "" Then
                TSamp(Pos) = "[quo_lastcurrency] = '" & Trim(FltCurrency.Text) & "'"
                Pos += 1
            End If

            ' Each picker value is turned into its OLE Automation number and rounded to a Long, so
            ' only the whole day number takes part in the check below.
            datStart = DateTimeLowAnswer.Value
            FromZipCode = datStart.ToOADate
            datStart = DateTimeUpAnswer.Value
            ToZipCode = datStart.ToOADate

            ' The clause is skipped only when the day numbers are 36526 and 58440. Otherwise the
            ' lower bound is written as a date alone and the upper bound with 23:59:59, so that
            ' the whole last day is included.
            If FromZipCode <> 36526 Or ToZipCode <> 58440 Then
                TSamp(Pos) = "[quo_bounddate] >= '" & Format(DateTimeLowAnswer.Value, "yyyy-MM-dd") & "' AND [quo_bounddate]" + " <= '" & Format(DateTimeUpAnswer.Value, "yyyy-MM-dd 23:59:59") & "'"
                Pos += 1
            End If

            datStart = DateTimeLowDeclare.Value
            FromZipCode = datStart.ToOADate
            datStart = DateTimeUpDeclare.Value
            ToZipCode = datStart.ToOADate

            ' Same day-number rule, applied to the creation-date pickers.
            If FromZipCode <> 36526 Or ToZipCode <> 58440 Then
                TSamp(Pos) = "[quo_creationdate] >= '" & Format(DateTimeLowDeclare.Value, "yyyy-MM-dd") & "' AND [quo_creationdate]" + " <= '" & Format(DateTimeUpDeclare.Value, "yyyy-MM-dd 23:59:59") & "'"
                Pos += 1
            End If

            datStart = DateTimeLowReceive.Value
            FromZipCode = datStart.ToOADate
            datStart = DateTimeUpReceive.Value
            ToZipCode = datStart.ToOADate

            ' Same day-number rule, applied to the receipt-date pickers.
            If FromZipCode <> 36526 Or ToZipCode <> 58440 Then
                TSamp(Pos) = "[quo_receiptdate] >= '" & Format(DateTimeLowReceive.Value, "yyyy-MM-dd") & "' AND [quo_receiptdate]" + " <= '" & Format(DateTimeUpReceive.Value, "yyyy-MM-dd 23:59:59") & "'"
                Pos += 1
            End If

            ' Works like the other checked lists, starting at index 1, but has no 'Non spécifiés'
            ' mapping, so each checked item is compared by its own text.
            If Trim(ComboFltResult.Text) <> "" Then
                StrFilter2 = ""
                For Ind1 = 1 To ListFltResult.Items.Count - 1
                    If ListFltResult.GetItemChecked(Ind1) = True Then
                        StrTemp = Trim(VB.Left(ListFltResult.GetItemText(ListFltResult.Items.Item(Ind1)), 100))
                        If StrFilter2 = "" Then
                            StrFilter2 = "[quo_lastresult] = '" & StrTemp & "'"
                        Else
                            StrFilter2 = StrFilter2 & " OR [quo_lastresult] = '" & StrTemp & "'"
                        End If
                    End If
                Next
                If StrFilter2 <> "" Then
                    TSamp(Pos) = "(" & StrFilter2 & ")"
                    Pos += 1
                End If
            End If

            RemoveStars(Combofltwhogotit)

            ' Unlike the other person combos, this text does not pass through ChangeToMySQL, so it
            ' cannot stop the method. A bracketed code matches '%(code)%'; plain text has its
            ' quotes doubled and is wrapped in '%' on both sides, which makes it a contains match.
            If Trim(Combofltwhogotit.Text) <> "" Then
                If InStr(Trim(Combofltwhogotit.Text), ")") > InStr(Trim(Combofltwhogotit.Text), "(") And InStr(Trim(Combofltwhogotit.Text), "(") > 1 Then
                    StrTemp = Trim(Mid(Trim(Combofltwhogotit.Text), InStr(Trim(Combofltwhogotit.Text), "(") + 1, 255))
                    StrTemp = VB.Left(StrTemp, InStr(StrTemp, ")") - 1)
                    TSamp(Pos) = "[quo_whogotit] like '%(" & StrTemp & ")%'"
                Else
                    StrTemp = Replace(Trim(Combofltwhogotit.Text), "'", "''")
                    TSamp(Pos) = "[quo_whogotit] like '%" & StrTemp & "%'"
                End If
                Pos += 1
            End If

            ' Order-related clauses are built only when GLB_ShowExtendedFields is True; otherwise
            ' these controls are ignored even when filled.
            If GLB_ShowExtendedFields = True Then

                If Trim(fltOrder.Text) <> "" Then
                    TSamp(Pos) = "[quo_ordered] = '" & Trim(fltOrder.Text) & "'"
                    Pos += 1
                End If

                ' A checked box requires its free binary column to hold 'oui'. An unchecked box
                ' adds no clause, so it never selects rows lacking 'oui'.
                If fltsensitive.Checked = True Then
                    TSamp(Pos) = "[quo_freebinary1] = 'oui'"
                    Pos += 1
                End If

                If fltcurrent.Checked = True Then
                    TSamp(Pos) = "[quo_freebinary2] = 'oui'"
                    Pos += 1
                End If

                If fltreceipt.Checked = True Then
                    TSamp(Pos) = "[quo_freebinary3] = 'oui'"
                    Pos += 1
                End If

                ' The code is compared exactly, on its first 100 characters after trimming.
                If Trim(fltcodeTic.Text) <> "" Then
                    NewWord = Trim(VB.Left(fltcodeTic.Text, 100))
                    TSamp(Pos) = "[quo_foreignfield1] = '" & NewWord & "'"
                    Pos += 1
                End If

                RemoveStars(fltNumberOrder)

                If Trim(fltNumberOrder.Text) <> "" Then
                    StrTemp = ChangeToMySQL(Trim(fltNumberOrder.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_purchaseordernumber] like '" & StrTemp & "'"
                    Pos += 1
                End If

                RemoveStars(fltNumberBusiness)

                If Trim(fltNumberBusiness.Text) <> "" Then
                    StrTemp = ChangeToMySQL(Trim(fltNumberBusiness.Text), ErrorOnJoker)
                    If ErrorOnJoker = True Then
                        Exit Sub
                    End If
                    For Ind1 = 1 To Len(StrTemp)
                        If Mid(StrTemp, Ind1, 1) = "*" Then
                            Mid(StrTemp, Ind1, 1) = "%"
                        End If
                    Next
                    TSamp(Pos) = "[quo_projectbusinessnumber] like '" & StrTemp & "'"
                    Pos += 1
                End If

                ' Same parsing and bound rules as for the quotation amount, applied to the
                ' contract amount, each with its own message and focus target.
                ResDecAmount = 0
                Try
                    ResDecAmount = Trim(fltLowAmountOrder.Text)
                Catch exc As Exception
                    Me.Cursor = Cursors.Default
                    MsgBox("Le montant de commande inférieur n'est pas correctement spécifié !", MsgBoxStyle.Critical, "")
                    fltLowAmountOrder.Focus()
                    Exit Sub
                End Try

                DecAmount = 0
                Try
                    DecAmount = Trim(fltUpAmountOrder.Text)
                Catch exc As Exception
                    Me.Cursor = Cursors.Default
                    MsgBox("Le montant de commande supérieur n'est pas correctement spécifié !", MsgBoxStyle.Critical, "")
                    fltUpAmountOrder.Focus()
                    Exit Sub
                End Try

                If ResDecAmount <> -999999999999L Or DecAmount <> 999999999999L Then
                    TSamp(Pos) = "[quo_contractamount] <= " + Format(DecAmount, "0") & " AND [quo_contractamount] >= " + Format(ResDecAmount, "0")
                    Pos += 1
                End If

                ' Same day-number rule as for the other date pairs, applied to the ordering date.
                datStart = fltlowdateorder.Value
                FromZipCode = datStart.ToOADate
                datStart = fltupdateorder.Value
                ToZipCode = datStart.ToOADate

                If FromZipCode <> 36526 Or ToZipCode <> 58440 Then
                    TSamp(Pos) = "[quo_orderingdate] >= '" & Format(fltlowdateorder.Value, "yyyy-MM-dd") & "' AND [quo_orderingdate]" + " <= '" & Format(fltupdateorder.Value, "yyyy-MM-dd 23:59:59") & "'"
                    Pos += 1
                End If

            End If

            ' Pos is reset to 0 and walks all 46 slots, joining the non-blank clauses with ' AND
            ' '. Clauses A and B give 'A AND B', and no clause at all gives an empty filter, which
            ' shows every row.
            TempFilter = ""
            Pos = 0

            Do
                If Trim(TSamp(Pos)) <> "" Then
                    If TempFilter <> "" Then
                        TempFilter = TempFilter + " AND "
                    End If
                    TempFilter = TempFilter + TSamp(Pos)
                End If
                Pos += 1
            Loop While Pos < 46


            ' MyDv2 refers to the same DataView as dvQUO, so setting its RowFilter filters the
            ' grid's view. LastFilterApplied keeps the exact string that was applied.
            Dim MyDv2 As DataView = dvQUO
            MyDv2.RowFilter = TempFilter
            LastFilterApplied = TempFilter
            ' Under Mono, binding the grid again to its own view moves its current row to the first one
            If DataGrid1.DataSource IsNot dvQUO Then DataGrid1.DataSource = dvQUO

            ' An empty result is never left on screen. The message appears only when the filter
            ' panel is visible, and then the filter is removed so that all rows come back.
            If dvQUO.Count = 0 Then
                If Filtres.Visible = True Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Aucun projet ne correspond au filtre !" & vbCrLf & vbCrLf & "Tous les projets vont être affichés.", 64, "Pas de projet correspondant !")
                End If
                ' Under Mono a grid bound to an empty view is lost when the view fills again: it is
                ' bound again once filled, and put on its first row so that the panel follows it
                DataGrid1.DataSource = Nothing
                MyDv2.RowFilter = ""
                DataGrid1.DataSource = dvQUO
                ' Row 0, column 1 is selected only when the unfiltered view has rows, since an
                ' empty grid has no cell to select.
                If dvQUO.Count > 0 Then DataGrid1.CurrentCell = New DataGridCell(0, 1)
            End If
        End If

    End Sub


#End Region


End Class
