' Validates the estimate form and writes it to the estimates table in MySQL, either as an UPDATE
' of the grid's current row or as an INSERT of a new row. RecordAnEstimate first checks the
' project number, the amounts and the currency, and rebuilds the competitor list from the list
' box. A failed check shows a message and stops before the database is touched. With the
' connection open, it refuses a changed number that already exists. It then collects lookup
' indexes from the combos, blanks the order fields unless the estimate is won and studied, binds
' one set of parameters for either statement, refreshes the view on success and closes the
' connection.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient


Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ForCreation alone chooses INSERT over UPDATE; CreatingAnEstimate, read below, only decides
    ''' whether a number is built first. Each exit that shows a message restores the default cursor
    ''' beforehand.
    ''' </summary>
    Private Sub RecordAnEstimate(ByVal ForCreation As Boolean)
        'On modifie (UPDATE) ou on crée (INSERT)
        Dim OutlookCommand As New MySqlCommand
        Dim OutlookDataAdapter As New MySqlDataAdapter
        Dim OutlookDataTable As DataTable
        Dim i As Integer
        Dim NumCustomer As Integer
        Dim NumOwnerL1 As Integer
        Dim NumBe As Integer
        Dim NumInge As Integer
        Dim NumForeman As Integer
        Dim AffaireNum As String = ""
        Dim affaireBusinessNum As String = ""
        Dim CipherTIC As Integer
        Dim AmountCosting As Integer
        Dim NumWhoGotIt As Integer
        Dim ExpectedMarginValue As Double
        Dim RealMarginValue As Double
        Dim Sensitive As String
        Dim Current As String
        Dim Receipt As String
        Dim statusorder As String
        Dim CurrentReliability As Integer

        OutlookDataTable = New DataTable
        CurrentReliability = 0
        Dim LaFrappe As Integer = 0
        Dim NumRes As Integer
        Dim NumContact As Integer
        Dim NumContractType As Integer
        Dim NumReason As Integer
        Dim NumKindAO As Integer
        Dim ExpectedEndDate As Date
        Dim realenddate As Date
        Dim orderdate As Date
        Dim ex As Exception

        Dim ListeConcurrents As String

        ' Order values start empty or zero here; the won-and-studied branch further down fills
        ' them, and the other branch overwrites them.
        CipherTIC = 0
        statusorder = ""
        Sensitive = ""
        Current = ""
        Receipt = ""

        ' A blank or all-space number stops the save at once, before any number is built; 64 is
        ' the information icon style.
        If Trim(NumEstimate.Text) = "" Then
            Cursor = Cursors.Default
            MsgBox("Un projet doit impérativement avoir un numéro !", 64 + 0 + 0 + 0, "Pas de numéro de projet")
            Return
        End If

        CurrentEstimNum = 0

        'S'il s'agit d'un nouveau projet
        If CreatingAnEstimate Then
            ' For a new project the number is generated into NumEstimate here, so the
            ' question-mark check below tests the built value rather than the typed one.
            BuildNumEstimate()
        End If

        ' In manual numbering mode the text is saved as typed; otherwise a '?' left in the number
        ' marks a part that was not filled in, and the save is refused. For example 'AB-??-12'
        ' gives InStr 4 and stops here.
        If GLB_Number = "Manuel" Then
        Else
            Dim ssQue As Integer
            ssQue = InStr(NumEstimate.Text, "?")
            If ssQue > 0 Then
                Cursor = Cursors.Default
                MsgBox("Le numéro de projet contient des points d'interrogation, " & _
                "des champs qui le composent ne sont pas renseignés !", 48 + vbOKOnly, _
                "Renseignements manquants")
                Return
            End If
        End If

        Dim AnyError As Boolean
        AnyError = False
        ' Order amount and margins are parsed only when the extended fields are shown; otherwise
        ' both margins keep their Double default of 0, and OrderAmount is set to 0 by the zeroing
        ' branch further down.
        If GLB_ShowExtendedFields Then
            Try
                ' Any text CDbl cannot convert, including an empty box, lands in the Catch, which
                ' reports it, focuses the box and leaves the method.
                OrderAmount = CDbl(AmountOrder.Text)
            Catch ex
                Cursor = Cursors.Default
                MsgBox("Vérifiez le montant de la commande saisi SVP !", 64 + 0 + 0 + 0, "Montant invalide")
                ' Focus is wrapped so that a control unable to take focus does not turn the
                ' validation message into an unhandled error.
                Try
                    AmountOrder.Focus()
                Catch ex
                End Try
                AnyError = True
                Return
            End Try
            ' GLB_RoundedLevel maps to the digits argument of RoundNumber: level 1 passes 2, level
            ' 2 passes 1, level 3 passes 0, levels 4 to 6 pass -1 to -3, and any other level,
            ' including 0, passes 0. For instance level 5 calls RoundNumber(OrderAmount, -2).
            Select Case GLB_RoundedLevel
                Case 1
                    OrderAmount = RoundNumber(OrderAmount, 2)
                Case 2
                    OrderAmount = RoundNumber(OrderAmount, 1)
                Case 3
                    OrderAmount = RoundNumber(OrderAmount, 0)
                Case 4
                    OrderAmount = RoundNumber(OrderAmount, -1)
                Case 5
                    OrderAmount = RoundNumber(OrderAmount, -2)
                Case 6
                    OrderAmount = RoundNumber(OrderAmount, -3)
                Case Else
                    OrderAmount = RoundNumber(OrderAmount, 0)
            End Select

            ' Unlike the real margin, the expected margin is not reset by the zeroing branch
            ' below, so whatever is parsed here is saved whenever the extended fields are shown.
            Try
                ExpectedMarginValue = CDbl(ExpectedMargin.Text)
            Catch ex
                Cursor = Cursors.Default
                MsgBox("Vérifiez la marge prévue saisie SVP !", 64 + 0 + 0 + 0, "Marge invalide")
                Try
                    ExpectedMargin.Focus()
                Catch ex
                End Try
                AnyError = True
                Return
            End Try

            Try
                ' The real margin is parsed even when the estimate is not won; in that case the
                ' zeroing branch below overwrites it with 0.
                RealMarginValue = CDbl(RealMargin.Text)
            Catch ex
                Cursor = Cursors.Default
                MsgBox("Vérifiez la marge réelle saisie SVP !", 64 + 0 + 0 + 0, "Marge invalide")
                Try
                    RealMargin.Focus()
                Catch ex
                End Try
                AnyError = True
                Return
            End Try
        End If

        ' The estimate amount is validated whether or not the extended fields are shown, because
        ' quo_lastamount is written on every save.
        Dim AmountEst As Double
        Try
            AmountEst = CDbl(AmountEstimate.Text)
        Catch ex
            Cursor = Cursors.Default
            MsgBox("Vérifiez le montant du projet saisi SVP !", 64 + 0 + 0 + 0, "Montant invalide")
            AnyError = True
            Try
                AmountEstimate.Focus()
            Catch ex
            End Try
            Return
        End Try
        ' Same level-to-digits mapping as for OrderAmount, so both amounts follow one rounding
        ' rule.
        Select Case GLB_RoundedLevel
            Case 1
                AmountEst = RoundNumber(AmountEst, 2)
            Case 2
                AmountEst = RoundNumber(AmountEst, 1)
            Case 3
                AmountEst = RoundNumber(AmountEst, 0)
            Case 4
                AmountEst = RoundNumber(AmountEst, -1)
            Case 5
                AmountEst = RoundNumber(AmountEst, -2)
            Case 6
                AmountEst = RoundNumber(AmountEst, -3)
            Case Else
                AmountEst = RoundNumber(AmountEst, 0)
        End Select

        ' AnyError can still be False here only if every parse above succeeded, because each
        ' failed parse returns; from this point it is the flag that gates saving.
        If Not AnyError Then
            ' The length is tested before the character loop so that Mid never reads past the
            ' text; a two-letter code such as 'EU' fails here.
            If Len(CurrencyEstimate.Text) <> 3 Then
                Cursor = Cursors.Default
                MsgBox("La monnaie doit toujours être composée de 3 lettres !", 64 + 0 + 0 + 0, "Monnaie incorrecte")
                AnyError = True
            Else
                For i = 1 To 3
                    ' Asc codes 65 to 90 are the uppercase ASCII letters A to Z. 'EUR' passes,
                    ' while 'eur' fails on 'e' (101) and 'E1R' fails on '1' (49), even though the
                    ' value is upper-cased later when it is bound. Exit For keeps the message from
                    ' appearing more than once.
                    If (Asc(Mid(CurrencyEstimate.Text, i, 1)) < 65) Or (Asc(Mid(CurrencyEstimate.Text, i, 1)) > 90) Then
                        Cursor = Cursors.Default
                        MsgBox("La monnaie doit toujours être composée de 3 lettres !", 64 + 0 + 0 + 0, "Monnaie incorrecte")
                        AnyError = True
                        Exit For 'on sort
                    End If
                Next i
            End If
        End If

        If Not AnyError Then
            'on doit étudier ?
            If ComboStudy.Text = "non" Then
                ' When the project is not to be studied, the revision is cleared on the form
                ' itself, so the saved quo_visiblestate is empty.
                ComboRevision.Text = ""
            End If

            'On doit reconstituer la liste des concurrents
            Try
                ' Any exception while building the list is swallowed, and the save goes on with
                ' whatever ListeConcurrents holds at that point.
                Dim p As Integer
                ' Entries longer than 150 characters carry a record number in their last 15
                ' characters, and only those numbers are kept, each followed by ';'. Shorter
                ' entries are skipped. Two entries ending in '   12' and '    7' give '12;7;'.
                ListeConcurrents = ""
                For i = 0 To ShownListBox.Items.Count - 1
                    If Len(ShownListBox.Items.Item(i)) > 150 Then
                        ListeConcurrents = ListeConcurrents & Trim(Strings.Right(ShownListBox.Items.Item(i), 15)) & ";"
                        ' Once the list passes 255 characters it is cut back at a separator. The
                        ' scan runs from one before the end down to position 200 and keeps
                        ' everything up to and including the first ';' it finds, which drops the
                        ' last number. For a 260-character list whose previous ';' is at 252, the
                        ' first 252 characters remain. If no ';' lies in that range, the list is
                        ' left as is. Later items are still appended, so the cut and its message
                        ' can repeat.
                        If Len(ListeConcurrents) > 255 Then
                            'On sait plus jouer pour le message de redressement
                            'L'utilisateur est trop bavard
                            For p = Len(ListeConcurrents) - 1 To 200 Step -1
                                If Mid(ListeConcurrents, p, 1) = ";" Then
                                    Cursor = Cursors.Default
                                    MsgBox("Trop de concurrents ont été ajoutés pour ce projet, les derniers ont été supprimés !", 48 + 0 + 0 + 0, "Trop de concurrents")
                                    ListeConcurrents = Strings.Left(ListeConcurrents, p)
                                    Exit For
                                End If
                            Next p
                        End If
                    End If
                Next i
            Catch ex
            End Try
        End If

        ' Saving happens only if every check passed and ConnectionOpen(False) reports success;
        ' otherwise the method ends here without a further message, and ConnectionClose below is
        ' not reached.
        If Not AnyError AndAlso Module1.Outl.ConnectionOpen(False) Then
            Dim SelectCommand As New MySqlCommand
            Dim SelectDataAdapter As New MySqlDataAdapter
            Dim SelectDataTable As DataTable

            SelectDataTable = New DataTable
            ' IsOK is the single gate for writing; it stays False when the number already exists
            ' or when the lookup fails.
            Dim IsOK As Boolean
            IsOK = False
            'si y en a déjà un FC_DEVIS
            If LastQUONumber <> Trim(UCase(NumEstimate.Text)) Then
                ' The duplicate lookup runs only when the trimmed, upper-cased number differs from
                ' LastQUONumber; when they are equal, the save proceeds without a lookup. Any
                ' existing row with the same quo_apparentnumber refuses the save.
                Try
                    SelectDataTable.Rows.Clear()
                    SelectCommand.Connection = Master()
                    SelectCommand.CommandText = "SELECT quo_index " & _
                        "FROM estimates WHERE quo_apparentnumber = ?apparentnumber"
                    SelectCommand.Parameters.AddWithValue("?apparentnumber", Trim(UCase(NumEstimate.Text)))
                    SelectDataAdapter.SelectCommand = SelectCommand
                    SelectDataAdapter.Fill(SelectDataTable)
                    ' Parameters are cleared because the same SelectCommand object is reused for
                    ' the UPDATE or INSERT, which adds its own parameters.
                    SelectCommand.Parameters.Clear()
                    If SelectDataTable.Rows.Count > 0 Then
                        Cursor = Cursors.Default
                        MsgBox("Le numéro de projet : " & Trim(UCase(NumEstimate.Text)) & " existe déjà dans la Liste des projets !", 48 + vbOKOnly, "Projet existant")
                        ' The jump lands on Exitus with IsOK still False, so nothing is written
                        ' and focus returns to the number field.
                        GoTo Exitus
                    Else
                        IsOK = True
                    End If
                Catch myerror As MySqlException
                    ' A database error during the lookup leaves IsOK False, so the save is
                    ' abandoned after the message; 16 is the critical icon style.
                    Cursor = Cursors.Default
                    MsgBox("Impossible de modifier l'enregistrement dans la base." & vbCrLf & vbCrLf & myerror.Message, 16 + 0, "Modification impossible")
                End Try
            Else
                IsOK = True
            End If
Exitus:
            ' When IsOK is False, the final Else sends focus to NumEstimate if it is editable, and
            ' to CustomerQuote otherwise.
            If IsOK Then
                Dim ProjectKindNum As Integer

                ProjectKindNum = 0
                ' The same convention as in the competitor list applies: an entry longer than 150
                ' characters holds its index in the last 15 characters, and shorter or empty text
                ' saves 0.
                If Len(ComboProjectKind.Text) > 150 Then
                    ProjectKindNum = CInt(Trim(Strings.Right(ComboProjectKind.Text, 15)))
                End If

                ' Order details are kept only when the extended fields are shown, the result is
                ' 'gagné' and the study answer is 'oui'. And rather than AndAlso is used, so all
                ' three tests are evaluated. The check boxes are stored as 'oui' or 'non' strings.
                If GLB_ShowExtendedFields And ComboResult.Text = "gagné" And ComboStudy.Text = "oui" Then
                    CipherTIC = 0
                    ' The TIC index follows the 150/15 convention; without a long enough entry it
                    ' stays 0.
                    If Len(CodeTIC.Text) > 150 Then
                        CipherTIC = CInt(Trim(Strings.Right(CodeTIC.Text, 15)))
                    End If
                    AffaireNum = Trim(OrderNumber.Text)
                    affaireBusinessNum = Trim(BusinessNumber.Text)
                    statusorder = Trim(OrderBox.Text)
                    If SensitiveCheck.Checked Then
                        Sensitive = "oui"
                    Else
                        Sensitive = "non"
                    End If
                    If CurrentCheck.Checked Then
                        Current = "oui"
                    Else
                        Current = "non"
                    End If
                    If ReceiptCheck.Checked Then
                        Receipt = "oui"
                    Else
                        Receipt = "non"
                    End If
                    ExpectedEndDate = DateTimeExpectedEnd.Value
                    realenddate = DateTimeRealEnd.Value
                    orderdate = DateTimeOrder.Value
                Else
                    'S'il s'agit d'un créneau caché contenant des valeurs qui pourraient
                    'tromper quelqu'un on les dégomme
                    CipherTIC = 0
                    ' In every other case the order fields are overwritten so that values left in
                    ' hidden or unused controls do not reach the row. The amounts and the real
                    ' margin become 0, the texts become empty, the flags become 'non' and the
                    ' three dates become 1 January 1900.
                    RealMarginValue = 0
                    OrderAmount = 0
                    AffaireNum = ""
                    affaireBusinessNum = ""
                    statusorder = "non"
                    Sensitive = "non"
                    Current = "non"
                    Receipt = "non"
                    ' 1 January 1900 is the fixed date written for each order date that does not
                    ' apply.
                    ExpectedEndDate = #1/1/1900#
                    realenddate = #1/1/1900#
                    orderdate = #1/1/1900#
                End If

                ' A non-numeric cipher or cost number is stored as 0, because the conversion error
                ' is swallowed.
                NumRes = 0
                If Trim(NumberCipher.Text) <> "" Then
                    Try
                        NumRes = CInt(Trim(NumberCipher.Text))
                    Catch ex
                    End Try
                End If

                AmountCosting = 0
                If Trim(NumberCost.Text) <> "" Then
                    Try
                        AmountCosting = CInt(Trim(NumberCost.Text))
                    Catch ex
                    End Try
                End If

                NumForeman = 0
                NumContact = 0
                ' Unlike the two fields above, the foreman number is converted without a Try, so
                ' non-numeric text raises an exception out of this method. Its contact index comes
                ' from ForemanCTN and is read only when a foreman number is present; otherwise the
                ' contact is saved as 0.
                If Trim(NumberForeman.Text) <> "" Then
                    NumForeman = CInt(Trim(NumberForeman.Text))
                    If Len(ForemanCTN.Text) > 150 Then
                        NumContact = CInt(Trim(Strings.Right(ForemanCTN.Text, 15)))
                    End If
                End If

                NumBe = 0
                NumContractType = 0
                ' The designer number and its BeCTN contact follow the foreman pattern; the
                ' contact index reaches quo_contactinbe through NumContractType.
                If Trim(NumberDesigner.Text) <> "" Then
                    NumBe = CInt(Trim(NumberDesigner.Text))
                    If Len(BeCTN.Text) > 150 Then
                        NumContractType = CInt(Trim(Strings.Right(BeCTN.Text, 15)))
                    End If
                End If

                NumInge = 0
                LaFrappe = 0
                ' The architect number is stored as quo_inge, and its IngeCTN contact, held in
                ' LaFrappe, is stored as quo_contactininge.
                If Trim(NumberArchitect.Text) <> "" Then
                    NumInge = CInt(Trim(NumberArchitect.Text))
                    If Len(IngeCTN.Text) > 150 Then
                        LaFrappe = CInt(Trim(Strings.Right(IngeCTN.Text, 15)))
                    End If
                End If

                NumCustomer = 0
                NumOwnerL1 = 0
                ' The customer number and its ClientCTN contact are stored as quo_customerindex
                ' and quo_contactincustomer, the contact going through NumOwnerL1.
                If Trim(NumberCustomer.Text) <> "" Then
                    NumCustomer = CInt(Trim(NumberCustomer.Text))
                    If Len(ClientCTN.Text) > 150 Then
                        NumOwnerL1 = CInt(Trim(Strings.Right(ClientCTN.Text, 15)))
                    End If
                End If

                NumWhoGotIt = 0
                ' NumberWhoGotIt is optional; a blank value saves 0, and other text goes through
                ' an unguarded CInt like the foreman number.
                If Trim(NumberWhoGotIt.Text) <> "" Then
                    NumWhoGotIt = CInt(Trim(NumberWhoGotIt.Text))
                End If

                'analyse de la raison
                NumReason = 0

                ' Only one reason combo is read. It is chosen by visibility in the order lost,
                ' won, no future, with not studied as the fallback, and its 150/15 index becomes
                ' quo_attrib. If the lost combo is visible, the others are ignored even when they
                ' are visible too.
                If Comboreasonlost.Visible Then
                    If Len(Comboreasonlost.Text) > 150 Then
                        NumReason = CInt(Trim(Strings.Right(Comboreasonlost.Text, 15)))
                    End If
                Else
                    If ComboReasonWon.Visible Then
                        If Len(ComboReasonWon.Text) > 150 Then
                            NumReason = CInt(Trim(Strings.Right(ComboReasonWon.Text, 15)))
                        End If
                    Else
                        If ComboReasonNoFuture.Visible Then
                            If Len(ComboReasonNoFuture.Text) > 150 Then
                                NumReason = CInt(Trim(Strings.Right(ComboReasonNoFuture.Text, 15)))
                            End If
                        Else
                            If Len(ComboReasonNotStudied.Text) > 150 Then
                                NumReason = CInt(Trim(Strings.Right(ComboReasonNotStudied.Text, 15)))
                            End If
                        End If
                    End If
                End If

                'Récupérer dans la Liste le numéro du type de prospection correspondant
                NumKindAO = 0
                ' The consultation kind index is taken the same way and saved as quo_consultkind.
                If Len(ComboKindAO.Text) > 150 Then
                    NumKindAO = CInt(Trim(Strings.Right(ComboKindAO.Text, 15)))
                End If

                'Modification en utilisant des paramètres
                If Not ForCreation Then
                    ' The UPDATE targets the row whose quo_index is the first column of the grid's
                    ' current row, formatted as a whole number and concatenated into the text;
                    ' every other value is bound as a ?name parameter. The server's NOW() sets
                    ' quo_lastchgdate, and quo_free3 and quo_free4 are forced to 0.
                    SelectCommand.CommandText = "UPDATE estimates SET " & _
                    "quo_customerindex=?estimatecustomer,quo_whoownlevel1=?owner1," & _
                    "quo_apparentnumber=?estimatenum,quo_bounddate=?BoundDate," & _
                    "quo_projectkindnumber=?estimateprojectKind," & _
                    "quo_title=?estimateTitle,quo_visiblestate=?estimateRevision," & _
                    "quo_comment=?estimateComment," & _
                    "quo_lastciphernumber=?estimateCipher,quo_lastresult=?estimateResult," & _
                    "quo_lastamount=?estimateAmount,quo_lastcurrency=?estimatecurrency," & _
                    "quo_lastpath=?estimatelastpath,quo_consultkind=?estimateAOkind," & _
                    "quo_doit=?estimatedoit,quo_competitors=?estimatecompetitors," & _
                    "quo_foreman=?estimateforeman,quo_whogotit=?estimatewhogotit," & _
                    "quo_attrib=?estimateattrib,quo_be=?estimatebe,quo_inge=?estimateinge," & _
                    "quo_contactincustomer=?estimatecontcus,quo_contactinforeman=?estimatecontfor," & _
                    "quo_contactinbe=?estimatecontbe,quo_contactininge=?estimatecontinge," & _
                    "quo_lastcostengnumber=?lastcosteng,quo_lastchguser=?lastchguser," & _
                    "quo_lastchgdate=NOW(),quo_free1=?free1,quo_free2=?free2," & _
                    "quo_free3 = 0,quo_free4 = 0,quo_receiptdate=?receiveddate," & _
                    "quo_foreignfield1=?codeticnum,quo_expectedmargin=?expectedmargin," & _
                    "quo_realmargin=?realmargin," & _
                    "quo_contractamount=?amountorder,quo_purchaseordernumber=?commandnumber," & _
                    "quo_projectbusinessnumber=?businessnumber,quo_ordered=?statusorder," & _
                    "quo_freebinary1=?sensitivech,quo_freebinary2=?currentch,quo_freebinary3=?receiptch," & _
                    "quo_expectedenddate=?expectedenddate,quo_realenddate=?realendate,quo_orderingdate=?orderingdate " & _
                    "WHERE quo_index= " & Format(Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex, 0)), "0")
                    ' The parameter set is identical for UPDATE and INSERT. owner1 is bound as the
                    ' raw NumberGroup text, not as a converted integer.
                    SelectCommand.Parameters.AddWithValue("?estimatecustomer", NumCustomer)
                    SelectCommand.Parameters.AddWithValue("?owner1", NumberGroup.Text)
                    SelectCommand.Parameters.AddWithValue("?estimatenum", Trim(UCase(Chars4SQL(NumEstimate.Text))))
                    SelectCommand.Parameters.AddWithValue("?BoundDate", DateTimeAnswer.Value)
                    SelectCommand.Parameters.AddWithValue("?estimateprojectKind", ProjectKindNum)
                    SelectCommand.Parameters.AddWithValue("?estimateTitle", Trim(Chars4SQL(LabelEstimate.Text)))
                    SelectCommand.Parameters.AddWithValue("?estimateRevision", Trim(UCase(Chars4SQL(ComboRevision.Text))))
                    SelectCommand.Parameters.AddWithValue("?estimateComment", Trim(CommentEstimate.Text))
                    SelectCommand.Parameters.AddWithValue("?estimateCipher", NumRes)
                    ' 'non spécifié' is stored as 'N/A'; any other result text is stored exactly
                    ' as shown.
                    SelectCommand.Parameters.AddWithValue("?estimateResult", IIf(ComboResult.Text = "non spécifié", "N/A", ComboResult.Text))
                    SelectCommand.Parameters.AddWithValue("?estimateAmount", AmountEst)
                    SelectCommand.Parameters.AddWithValue("?estimatecurrency", Trim(UCase(Chars4SQL(CurrencyEstimate.Text))))
                    ' quo_lastpath, like free1 and free2 below, is always written as an empty
                    ' string.
                    SelectCommand.Parameters.AddWithValue("?estimatelastpath", "")
                    SelectCommand.Parameters.AddWithValue("?estimateAOkind", NumKindAO)
                    SelectCommand.Parameters.AddWithValue("?estimatedoit", Chars4SQL(ComboStudy.Text))
                    SelectCommand.Parameters.AddWithValue("?estimatecompetitors", ListeConcurrents)
                    SelectCommand.Parameters.AddWithValue("?estimateforeman", NumForeman)
                    SelectCommand.Parameters.AddWithValue("?estimatewhogotit", NumWhoGotIt)
                    SelectCommand.Parameters.AddWithValue("?estimateattrib", NumReason)
                    SelectCommand.Parameters.AddWithValue("?estimatebe", NumBe)
                    SelectCommand.Parameters.AddWithValue("?estimateinge", NumInge)
                    SelectCommand.Parameters.AddWithValue("?estimatecontcus", NumOwnerL1)
                    SelectCommand.Parameters.AddWithValue("?estimatecontfor", NumContact)
                    SelectCommand.Parameters.AddWithValue("?estimatecontbe", NumContractType)
                    SelectCommand.Parameters.AddWithValue("?estimatecontinge", LaFrappe)
                    SelectCommand.Parameters.AddWithValue("?lastcosteng", AmountCosting)
                    SelectCommand.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                    SelectCommand.Parameters.AddWithValue("?free1", "")
                    SelectCommand.Parameters.AddWithValue("?free2", "")
                    SelectCommand.Parameters.AddWithValue("?receiveddate", DateTimeReceived.Value)
                    SelectCommand.Parameters.AddWithValue("?codeticnum", CipherTIC)
                    SelectCommand.Parameters.AddWithValue("?expectedmargin", ExpectedMarginValue)
                    SelectCommand.Parameters.AddWithValue("?realmargin", RealMarginValue)
                    SelectCommand.Parameters.AddWithValue("?amountorder", OrderAmount)
                    SelectCommand.Parameters.AddWithValue("?commandnumber", AffaireNum)
                    SelectCommand.Parameters.AddWithValue("?businessnumber", affaireBusinessNum)
                    SelectCommand.Parameters.AddWithValue("?statusorder", statusorder)
                    SelectCommand.Parameters.AddWithValue("?sensitivech", Sensitive)
                    SelectCommand.Parameters.AddWithValue("?currentch", Current)
                    SelectCommand.Parameters.AddWithValue("?receiptch", Receipt)
                    SelectCommand.Parameters.AddWithValue("?expectedenddate", ExpectedEndDate)
                    SelectCommand.Parameters.AddWithValue("?realendate", realenddate)
                    SelectCommand.Parameters.AddWithValue("?orderingdate", orderdate)

                    Dim uniquekey As String
                    ' The refresh key is built exactly like ?estimatenum, so it matches the
                    ' quo_apparentnumber just written.
                    uniquekey = Trim(UCase(Chars4SQL(NumEstimate.Text)))

                    Try
                        ' The connection is assigned again here, and the view is refreshed only
                        ' when ExecuteNonQuery did not throw.
                        SelectCommand.Connection = Master()
                        SelectCommand.ExecuteNonQuery()
                        RefreshEstimatesView(0, uniquekey)
                    Catch myerror As MySqlException
                        Cursor = Cursors.Default
                        ' A MySQL error shows its message and returns focus to the grid;
                        ' exceptions of other types are not caught here.
                        MsgBox("Impossible de modifier l'enregistrement dans la base." & vbCrLf & vbCrLf & myerror.Message, 16 + 0, "Modification impossible")
                        DataGrid1.Focus()
                    End Try
                Else
                    ' The INSERT sets both quo_creationdate and quo_lastchgdate from NOW() and
                    ' writes 0 into quo_free3 and quo_free4. The column list and the value list
                    ' must be kept in the same order whenever either one is edited.
                    SelectCommand.CommandText = "INSERT INTO estimates(" & _
                    "quo_customerindex,quo_whoownlevel1,quo_apparentnumber" & _
                    ",quo_creationdate,quo_bounddate,quo_projectkindnumber" & _
                    ",quo_title,quo_visiblestate,quo_comment,quo_lastciphernumber" & _
                    ",quo_lastresult,quo_lastamount,quo_lastcurrency,quo_lastpath" & _
                    ",quo_consultkind,quo_doit,quo_competitors,quo_foreman" & _
                    ",quo_whogotit,quo_attrib,quo_be,quo_inge,quo_contactincustomer" & _
                    ",quo_contactinforeman,quo_contactinbe,quo_contactininge" & _
                    ",quo_lastcostengnumber,quo_lastchguser,quo_lastchgdate" & _
                    ",quo_free1,quo_free2,quo_free3,quo_free4,quo_receiptdate" & _
                    ",quo_foreignfield1,quo_expectedmargin,quo_realmargin" & _
                    ",quo_contractamount,quo_purchaseordernumber,quo_projectbusinessnumber" & _
                    ",quo_ordered,quo_freebinary1,quo_freebinary2,quo_freebinary3" & _
                    ",quo_expectedenddate,quo_realenddate,quo_orderingdate)" & _
                    " VALUES(" & _
                    "?estimatecustomer,?owner1,?estimatenum" & _
                    ",Now(),?BoundDate,?estimateprojectKind" & _
                    ",?estimateTitle,?estimateRevision,?estimateComment" & _
                    ",?estimateCipher,?estimateResult,?estimateAmount" & _
                    ",?estimatecurrency,?estimatelastpath,?estimateAOkind" & _
                    ",?estimatedoit,?estimatecompetitors,?estimateforeman" & _
                    ",?estimatewhogotit,?estimateattrib,?estimatebe,?estimateinge" & _
                    ",?estimatecontcus,?estimatecontfor,?estimatecontbe,?estimatecontinge" & _
                    ",?lastcosteng,?lastchguser,NOW(),?free1,?free2,0" & _
                    ",0,?receiveddate,?codeticnum,?expectedmargin,?realmargin" & _
                    ",?amountorder,?commandnumber,?businessnumber,?statusorder" & _
                    ",?sensitivech,?currentch,?receiptch,?expectedenddate,?realendate" & _
                    ",?orderingdate)"
                    ' These bindings mirror the UPDATE block above; a change made to one block
                    ' without the other would make the two save paths store different data for the
                    ' same form.
                    SelectCommand.Parameters.AddWithValue("?estimatecustomer", NumCustomer)
                    SelectCommand.Parameters.AddWithValue("?owner1", NumberGroup.Text)
                    SelectCommand.Parameters.AddWithValue("?estimatenum", Trim(UCase(Chars4SQL(NumEstimate.Text))))
                    SelectCommand.Parameters.AddWithValue("?BoundDate", DateTimeAnswer.Value)
                    SelectCommand.Parameters.AddWithValue("?estimateprojectKind", ProjectKindNum)
                    SelectCommand.Parameters.AddWithValue("?estimateTitle", Trim(Chars4SQL(LabelEstimate.Text)))
                    SelectCommand.Parameters.AddWithValue("?estimateRevision", Trim(UCase(Chars4SQL(ComboRevision.Text))))
                    SelectCommand.Parameters.AddWithValue("?estimateComment", Trim(CommentEstimate.Text))
                    SelectCommand.Parameters.AddWithValue("?estimateCipher", NumRes)
                    SelectCommand.Parameters.AddWithValue("?estimateResult", IIf(ComboResult.Text = "non spécifié", "N/A", ComboResult.Text))
                    SelectCommand.Parameters.AddWithValue("?estimateAmount", AmountEst)
                    SelectCommand.Parameters.AddWithValue("?estimatecurrency", Trim(UCase(Chars4SQL(CurrencyEstimate.Text))))
                    SelectCommand.Parameters.AddWithValue("?estimatelastpath", "")
                    SelectCommand.Parameters.AddWithValue("?estimateAOkind", NumKindAO)
                    SelectCommand.Parameters.AddWithValue("?estimatedoit", Chars4SQL(ComboStudy.Text))
                    SelectCommand.Parameters.AddWithValue("?estimatecompetitors", ListeConcurrents)
                    SelectCommand.Parameters.AddWithValue("?estimateforeman", NumForeman)
                    SelectCommand.Parameters.AddWithValue("?estimatewhogotit", NumWhoGotIt)
                    SelectCommand.Parameters.AddWithValue("?estimateattrib", NumReason)
                    SelectCommand.Parameters.AddWithValue("?estimatebe", NumBe)
                    SelectCommand.Parameters.AddWithValue("?estimateinge", NumInge)
                    SelectCommand.Parameters.AddWithValue("?estimatecontcus", NumOwnerL1)
                    SelectCommand.Parameters.AddWithValue("?estimatecontfor", NumContact)
                    SelectCommand.Parameters.AddWithValue("?estimatecontbe", NumContractType)
                    SelectCommand.Parameters.AddWithValue("?estimatecontinge", LaFrappe)
                    SelectCommand.Parameters.AddWithValue("?lastcosteng", AmountCosting)
                    SelectCommand.Parameters.AddWithValue("?lastchguser", Chars4SQL(GLB_Name))
                    SelectCommand.Parameters.AddWithValue("?free1", "")
                    SelectCommand.Parameters.AddWithValue("?free2", "")
                    SelectCommand.Parameters.AddWithValue("?receiveddate", DateTimeReceived.Value)
                    SelectCommand.Parameters.AddWithValue("?codeticnum", CipherTIC)
                    SelectCommand.Parameters.AddWithValue("?expectedmargin", ExpectedMarginValue)
                    SelectCommand.Parameters.AddWithValue("?realmargin", RealMarginValue)
                    SelectCommand.Parameters.AddWithValue("?amountorder", OrderAmount)
                    SelectCommand.Parameters.AddWithValue("?commandnumber", AffaireNum)
                    SelectCommand.Parameters.AddWithValue("?businessnumber", affaireBusinessNum)
                    SelectCommand.Parameters.AddWithValue("?statusorder", statusorder)
                    SelectCommand.Parameters.AddWithValue("?sensitivech", Sensitive)
                    SelectCommand.Parameters.AddWithValue("?currentch", Current)
                    SelectCommand.Parameters.AddWithValue("?receiptch", Receipt)
                    SelectCommand.Parameters.AddWithValue("?expectedenddate", ExpectedEndDate)
                    SelectCommand.Parameters.AddWithValue("?realendate", realenddate)
                    SelectCommand.Parameters.AddWithValue("?orderingdate", orderdate)

                    Dim uniquekey As String
                    uniquekey = Trim(UCase(Chars4SQL(NumEstimate.Text)))

                    Try
                        SelectCommand.Connection = Master()
                        SelectCommand.ExecuteNonQuery()
                        ' After a successful insert the grid is refreshed on the new number.
                        RefreshEstimatesView(0, uniquekey)
                    Catch myerror As MySqlException
                        Cursor = Cursors.Default
                        ' Mirrors the UPDATE failure path, with creation wording in the message.
                        MsgBox("Impossible de créer l'enregistrement dans la base." & vbCrLf & vbCrLf & myerror.Message, 16 + 0, "Création impossible")
                        DataGrid1.Focus()
                    End Try
                End If
            Else
                ' Reached when IsOK is False after a duplicate number or a failed lookup.
                If NumEstimate.Enabled Then
                    NumEstimate.Focus()
                Else
                    CustomerQuote.Focus()
                End If
            End If
            ' Every path inside this branch falls through to here, including refusals and database
            ' errors, so the connection opened for this save is always closed.
            Module1.Outl.ConnectionClose()
        End If
    End Sub

End Class
