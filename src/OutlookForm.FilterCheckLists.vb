' Runs two pop-up checked-list filters, one for project kind and one for result, each tied to a
' combo box; it also opens the report dialogs, exports the current estimate to a text file and
' enables or disables groups of controls. A combo click opens its list. An item check keeps item
' 0, which acts as "all", in step with the other items. Losing focus writes the checked labels
' back to the combo as "{A};{B}" text, and RefreshComboFltResult reads that text back into checks.
' The shared AvoidOverflow flag must be True during any bulk SetItemChecked so that the ItemCheck
' handlers return at once instead of reacting to each change.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.IO.Directory
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the project kind checks into the combo's filter text. If item 0 is checked, the text
    ''' is empty. Otherwise the first 150 characters of each checked label, trimmed and taken from
    ''' index 1 up, are joined as "{label}" pieces with ";". For example, with "Road" and "Bridge"
    ''' checked, the text is "{Road};{Bridge}".
    ''' </summary>
    Private Sub HideCheckedFltprojectKind()

        Dim TextTemp As String = ""
        Dim ArrayTemp(1000) As String
        Dim LoopTemp As Integer
        Dim NumberTemp As Integer = 0

        ' Does nothing when the list is not open, so a LostFocus on a hidden list changes nothing.
        ' The list's Visible state is not changed here.
        If ListFltProjectKind.Visible = True Then
            If ListFltProjectKind.GetItemChecked(0) = True Then
                TextTemp = ""
            Else
                For LoopTemp = 1 To ListFltProjectKind.Items.Count - 1
                    If ListFltProjectKind.GetItemChecked(LoopTemp) = True Then
                        ArrayTemp(NumberTemp) = Trim(Microsoft.VisualBasic.Left(ListFltProjectKind.GetItemText(ListFltProjectKind.Items(LoopTemp)), 150))
                        NumberTemp = NumberTemp + 1
                    End If
                Next

                For LoopTemp = 0 To NumberTemp - 1
                    If LoopTemp > 0 Then
                        TextTemp = TextTemp & ";{" & ArrayTemp(LoopTemp) & "}"
                    Else
                        TextTemp = "{" & ArrayTemp(0) & "}"
                    End If
                Next
            End If

            ' An empty result comes both from item 0 being checked and from nothing being checked
            ' at all. In either case every item is rechecked, so the list shows the "all" state
            ' the next time it opens.
            If TextTemp = "" Then
                Dim TempAvoidOverflow As Boolean

                ' Saves and restores the flag rather than forcing it back to False, so a caller
                ' that is already in a bulk update keeps its suppression.
                TempAvoidOverflow = AvoidOverflow
                AvoidOverflow = True

                For NumberTemp = 0 To ListFltProjectKind.Items.Count - 1
                    ListFltProjectKind.SetItemChecked(NumberTemp, True)
                Next
                AvoidOverflow = TempAvoidOverflow
            End If

            ComboFltProjectKind.Text = TextTemp

            ' TimerLists is started only after the combo text has been written.
            TimerLists.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Toggles the list. When hidden, it is placed directly below the combo at the same left and
    ''' width, shown in front and focused. When already visible, it is only hidden, and no text is
    ''' written back.
    ''' </summary>
    Private Sub ShowCheckedFltprojectKind()
        If ListFltProjectKind.Visible = False Then
            ListFltProjectKind.Left = ComboFltProjectKind.Left
            ListFltProjectKind.Width = ComboFltProjectKind.Width
            ListFltProjectKind.Top = ComboFltProjectKind.Top + ComboFltProjectKind.Height

            ' CheckOnClick makes a single click toggle an item, which also selects it. The
            ' ItemCheck handler relies on that selection.
            ListFltProjectKind.CheckOnClick = True

            ListFltProjectKind.Visible = True
            ListFltProjectKind.BringToFront()
            ListFltProjectKind.Focus()
        Else
            ListFltProjectKind.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the state changes, so e.NewValue is the state being applied.
    ''' SelectedIndex = 0 tells whether the user clicked the "all" item. Checking "all" checks every
    ''' other item, and unchecking "all" unchecks them. Unchecking any other item unchecks "all".
    ''' Checking another item never rechecks "all", even when every item ends up checked.
    ''' </summary>
    Private Sub ListFltprojectKind_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListFltProjectKind.ItemCheck
        Dim i As Integer ' --> COMPTE BOUCLE 
        ' Set during bulk changes made by this file, so nested ItemCheck events raised by
        ' SetItemChecked return here.
        If AvoidOverflow = True Then ' --> SI UNE RESENTRANCE
            Exit Sub ' --> SORT
        End If
        If e.NewValue = CheckState.Checked Then
            If ListFltProjectKind.SelectedIndex = 0 Then
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                For i = 1 To ListFltProjectKind.Items.Count - 1 ' POUR TOUS LES ITEMS
                    ListFltProjectKind.SetItemChecked(i, True) 'COCHE L'ELEMENT
                Next 'SUIVANT
            End If
        Else
            If ListFltProjectKind.SelectedIndex = 0 Then
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                For i = 1 To ListFltProjectKind.Items.Count - 1 ' POUR TOUS LES ITEMS
                    ListFltProjectKind.SetItemChecked(i, False) 'DECOCHE L'ELEMENT
                Next 'SUIVANT
            Else
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                ListFltProjectKind.SetItemChecked(0, False) 'DECOCHE ALL
            End If
        End If
        ' Reset to False on every path, including when no bulk change was made, instead of being
        ' restored to its earlier value.
        AvoidOverflow = False ' ---> REACTIVE ENTREE RECURSIVE

    End Sub

    Private Sub ListFltprojectKind_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListFltProjectKind.LostFocus
        HideCheckedFltprojectKind()
    End Sub

    Private Sub combofltprojectkind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFltProjectKind.Click
        ShowCheckedFltprojectKind()
    End Sub

    ''' <summary>
    ''' Rebuilds the result checks from the combo text. Blank text checks every item. Otherwise each
    ''' item from index 1 is checked only if its trimmed "{label}" appears in the text. Item 0 is
    ''' then checked together with all items if none was left unchecked, and unchecked otherwise.
    ''' For example, items "Won" and "Lost" with text "{Won}" leave Lost unchecked, so "all" is
    ''' unchecked.
    ''' </summary>
    Private Sub RefreshComboFltResult()

        Dim TempQUO As Integer
        Dim TempBool As Boolean

        If Trim(ComboFltResult.Text) = "" Then
            AvoidOverflow = True
            For TempQUO = 0 To ListFltResult.Items.Count - 1
                ListFltResult.SetItemChecked(TempQUO, True)
            Next
        Else
            AvoidOverflow = True
            For TempQUO = 1 To ListFltResult.Items.Count - 1
                ' The braces make the match cover the whole label. "{Won}" is found only if that
                ' exact piece is in the text, not merely a longer label that starts with Won.
                If InStr(ComboFltResult.Text, "{" & Trim(Microsoft.VisualBasic.Left(ListFltResult.GetItemText(ListFltResult.Items(TempQUO)), 150)) & "}") > 0 Then
                    ListFltResult.SetItemChecked(TempQUO, True)
                Else
                    ListFltResult.SetItemChecked(TempQUO, False)
                    ' TempBool starts as False and records whether any item was left unchecked.
                    TempBool = True
                End If
            Next
            If TempBool = False Then
                ListFltResult.SetItemChecked(0, True)
                For TempQUO = 1 To ListFltResult.Items.Count - 1
                    ListFltResult.SetItemChecked(TempQUO, True)
                Next
            Else
                ListFltResult.SetItemChecked(0, False)
            End If
        End If

        ' Reset to False, not restored, so this must not be called in the middle of another bulk
        ' update.
        AvoidOverflow = False
    End Sub

    ''' <summary>
    ''' Key codes above 32 (printable characters) go to ShowCheckedFltResult, which opens the list
    ''' if it is closed and hides it if it is open. Backspace (8) and Escape (27) close the list and
    ''' write its text. Space and other control keys do nothing.
    ''' </summary>
    Private Sub ComboFltResult_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboFltResult.KeyPress
        Dim TypeSelect As Integer = 0

        ' If the character cannot be converted, TypeSelect stays 0 and the key is ignored.
        Try
            TypeSelect = Asc(e.KeyChar)
        Catch exc As Exception

        End Try

        If TypeSelect > 32 Then
            ShowCheckedFltResult()
        ElseIf TypeSelect = 8 Or TypeSelect = 27 Then
            HideCheckedFltResult()
        End If

    End Sub

    ''' <summary>
    ''' Same text building as the project kind version, applied to the result list and
    ''' ComboFltResult. An empty result rechecks every item, including item 0.
    ''' </summary>
    Private Sub HideCheckedFltResult()

        Dim TextTemp As String = ""
        Dim ArrayTemp(1000) As String
        Dim LoopTemp As Integer
        Dim NumberTemp As Integer = 0

        If ListFltResult.Visible = True Then
            If ListFltResult.GetItemChecked(0) = True Then
                TextTemp = ""
            Else
                For LoopTemp = 1 To ListFltResult.Items.Count - 1
                    If ListFltResult.GetItemChecked(LoopTemp) = True Then
                        ArrayTemp(NumberTemp) = Trim(Microsoft.VisualBasic.Left(ListFltResult.GetItemText(ListFltResult.Items(LoopTemp)), 150))
                        NumberTemp = NumberTemp + 1
                    End If
                Next

                For LoopTemp = 0 To NumberTemp - 1
                    If LoopTemp > 0 Then
                        TextTemp = TextTemp & ";{" & ArrayTemp(LoopTemp) & "}"
                    Else
                        TextTemp = "{" & ArrayTemp(0) & "}"
                    End If
                Next
            End If

            If TextTemp = "" Then
                Dim TempAvoidOverflow As Boolean

                TempAvoidOverflow = AvoidOverflow
                AvoidOverflow = True

                For NumberTemp = 0 To ListFltResult.Items.Count - 1
                    ListFltResult.SetItemChecked(NumberTemp, True)
                Next
                AvoidOverflow = TempAvoidOverflow
            End If

            ComboFltResult.Text = TextTemp

            TimerLists.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The result list opens above its combo, with its top set to the combo top minus the list
    ''' height. The project kind list opens below its combo. A second call hides the list without
    ''' writing any text.
    ''' </summary>
    Private Sub ShowCheckedFltResult()
        If ListFltResult.Visible = False Then
            ListFltResult.Left = ComboFltResult.Left
            ListFltResult.Width = ComboFltResult.Width
            ListFltResult.Top = ComboFltResult.Top - ListFltResult.Height

            ListFltResult.CheckOnClick = True

            ListFltResult.Visible = True
            ListFltResult.BringToFront()
            ListFltResult.Focus()
        Else
            ListFltResult.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same "all" rules as the project kind handler. The clicked item is found through
    ''' SelectedIndex, and the flag blocks re-entry while other items are set.
    ''' </summary>
    Private Sub ListFltResult_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListFltResult.ItemCheck
        Dim i As Integer ' --> COMPTE BOUCLE 
        If AvoidOverflow = True Then ' --> SI UNE RESENTRANCE
            Exit Sub ' --> SORT
        End If
        If e.NewValue = CheckState.Checked Then
            If ListFltResult.SelectedIndex = 0 Then
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                For i = 1 To ListFltResult.Items.Count - 1 ' POUR TOUS LES ITEMS
                    ListFltResult.SetItemChecked(i, True) 'COCHE L'ELEMENT
                Next 'SUIVANT
            End If
        Else
            If ListFltResult.SelectedIndex = 0 Then
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                For i = 1 To ListFltResult.Items.Count - 1 ' POUR TOUS LES ITEMS
                    ListFltResult.SetItemChecked(i, False) 'DECOCHE L'ELEMENT
                Next 'SUIVANT
            Else
                AvoidOverflow = True 'DESACTIVE ENTREE RECURSIVE
                ListFltResult.SetItemChecked(0, False) 'DECOCHE ALL
            End If
        End If
        AvoidOverflow = False ' ---> REACTIVE ENTREE RECURSIVE
    End Sub

    Private Sub ListFltResult_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListFltResult.LostFocus
        HideCheckedFltResult()
    End Sub

    Private Sub combofltResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFltResult.Click
        ShowCheckedFltResult()
    End Sub

    ''' <summary>
    ''' SharedString2 and SharedString3 are set before ShowDialog, so they are in place for the
    ''' whole time the modal reports dialog runs. SharedString2 is cleared once the dialog closes.
    ''' </summary>
    Private Sub MenuButtonItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUReports.Activate
        SharedString2 = "ADMIN"
        SharedString3 = ""
        With New XlReportsList
            .ShowDialog()
        End With
        SharedString2 = ""
    End Sub

    Private Sub whatsnew_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles whatsnew.Activate
        Dim MyOnlineHelp As New whatsnew()

        MyOnlineHelp.ShowDialog()
    End Sub

    Private Sub MyLicence_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyLicence.Activate
        Dim MyOnlineHelp As New License()

        MyOnlineHelp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the reports dialog in "DOCUMENTS" mode. Both shared strings are cleared after the
    ''' dialog closes.
    ''' </summary>
    Private Sub MNUDocs_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNUDocs.Activate
        SharedString2 = "DOCUMENTS"

        Try
            ' Takes the cell in the current row of Outl.DataGrid1, in the column given by
            ' ArrayQUO(3).Position. Any failure, such as no current row, leaves SharedString3
            ' empty.
            SharedString3 = CType(Outl.DataGrid1.Item(Outl.DataGrid1.CurrentRowIndex, ArrayQUO(3).Position), String)
        Catch exc As Exception
            SharedString3 = ""
        End Try

        With New XlReportsList
            .ShowDialog()
        End With

        SharedString2 = ""
        SharedString3 = ""

    End Sub

    ''' <summary>
    ''' Loads the customer whose cli_index equals the trimmed NumberCustomer text. If a contact name
    ''' is entered, it also loads that contact. It then writes the estimate fields and these values
    ''' to a fixed file under the user's roaming application data folder, where each bracketed
    ''' header line is followed by its value line. Any exception ends in the error message box.
    ''' </summary>
    Private Sub MNUQD_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuQD.Activate
        Dim PathTemp As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Quick Devis\Projects Monitor.txt"
        Dim DataTemp As DataView
        Dim DataAdapterTemp As MySqlDataAdapter
        Dim CmdTemp As MySqlCommand
        Dim DTTemp As DataTable
        Dim StdoutStreamTemp As System.IO.StreamWriter
        Dim ContactGender, ContactName, ContactPhone, ContactEmail, ContactFax As String
        Dim CustumerNumber, CustumerCompany, CustumerAddress, CustumerZipCode, CustumerCity As String

        Try
            CmdTemp = New MySqlCommand
            DataAdapterTemp = New MySqlDataAdapter
            DTTemp = New DataTable

            CustumerNumber = ""
            CustumerCompany = ""
            CustumerAddress = ""
            CustumerZipCode = ""
            CustumerCity = ""
            ContactGender = ""
            ContactName = ""
            ContactPhone = ""
            ContactFax = ""
            ContactEmail = ""

            Try
            ' If ConnectionOpen does not return True, DataTemp stays Nothing. The customer fields
            ' then stay empty, but the file is still written.
            If ConnectionOpen(False) = True Then
                CmdTemp.Connection = Slave()
                CmdTemp.CommandText = "SELECT * FROM customers WHERE cli_index = @CustomerIndex"
                CmdTemp.Parameters.AddWithValue("@CustomerIndex", Trim(NumberCustomer.Text))
                DataAdapterTemp.SelectCommand = CmdTemp
                DataAdapterTemp.Fill(DTTemp)

                DataTemp = New DataView(DTTemp)
                DataTemp.RowFilter = ""
                DataTemp.Sort = ""
            End If

            ' Exactly one matching row is required. Zero or several rows leave every customer and
            ' contact field blank.
            If DataTemp IsNot Nothing AndAlso DataTemp.Count = 1 Then

                ' Each column is read in its own Try, so a missing column or a DBNull value, which
                ' cannot convert to String, leaves only that field empty.
                Try
                    CustumerNumber = DataTemp(0).Row.Item("cli_number")
                Catch exc As Exception

                End Try

                Try
                    CustumerCompany = DataTemp(0).Row.Item("cli_company")
                Catch exc As Exception

                End Try

                Try
                    CustumerAddress = DataTemp(0).Row.Item("cli_address")
                Catch exc As Exception

                End Try

                Try
                    CustumerZipCode = DataTemp(0).Row.Item("cli_zip_code")
                Catch exc As Exception

                End Try

                Try
                    CustumerCity = DataTemp(0).Row.Item("cli_city")
                Catch exc As Exception

                End Try
                Dim MyDataAdapter As New MySqlDataAdapter
                ' The contact query runs only when the first 100 characters of ClientCTN are not
                ' blank. The command is reused, so its parameters are cleared first to drop
                ' @CustomerIndex. The same NumberCustomer text is then matched against
                ' forcus_number.
                If Trim(Microsoft.VisualBasic.Left(ClientCTN.Text, 100)) <> "" Then
                    CmdTemp.CommandText = "SELECT * FROM contactsincustomer WHERE forcus_number = @CustomerNumber AND forcus_contact_name = @ContactName"
                    CmdTemp.Parameters.Clear()
                    CmdTemp.Parameters.AddWithValue("@CustomerNumber", Trim(NumberCustomer.Text))
                    CmdTemp.Parameters.AddWithValue("@ContactName", Trim(Microsoft.VisualBasic.Left(ClientCTN.Text, 100)))
                    MyDataAdapter.SelectCommand = CmdTemp
                    Dim myData As New DataTable
                    MyDataAdapter.Fill(myData)
                    DataTemp = New DataView(myData)

                    DataTemp.RowFilter = ""
                    DataTemp.Sort = ""

                    ' As with the customer, only a single matching contact row fills the contact
                    ' fields.
                    If DataTemp.Count = 1 Then
                        Try
                            ContactGender = DataTemp(0).Row.Item("forcus_gender")
                        Catch exc As Exception

                        End Try

                        Try
                            ContactName = DataTemp(0).Row.Item("forcus_contact_name")
                        Catch exc As Exception

                        End Try

                        Try
                            ContactPhone = DataTemp(0).Row.Item("forcus_telephone")
                        Catch exc As Exception

                        End Try

                        Try
                            ContactFax = DataTemp(0).Row.Item("forcus_telefax")
                        Catch exc As Exception

                        End Try

                        Try
                            ContactEmail = DataTemp(0).Row.Item("forcus_email")
                        Catch exc As Exception

                        End Try
                    End If
                End If

            End If

            Finally
            ' The connection is closed even if a query throws. The exception then reaches the
            ' outer Catch, and the file is not written.
            ConnectionClose()
            End Try

            ' False overwrites any earlier file instead of appending. A reader takes the values by
            ' their order after each header, so a multi-line value such as the comment spreads
            ' over several lines.
            StdoutStreamTemp = New System.IO.StreamWriter(PathTemp, False)

            StdoutStreamTemp.WriteLine("PROJECTS MONITOR COMMUNICATION FILE")
            StdoutStreamTemp.WriteLine("-----------------------------------")
            StdoutStreamTemp.WriteLine("[PROJECT NUMBER]")
            StdoutStreamTemp.WriteLine(NumEstimate.Text)
            StdoutStreamTemp.WriteLine("[MANAGER'S NAME]")
            StdoutStreamTemp.WriteLine(CipherQuote.Text)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S NUMBER]")
            StdoutStreamTemp.WriteLine(CustumerNumber)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S COMPANY]")
            StdoutStreamTemp.WriteLine(CustumerCompany)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S ADDRESS]")
            StdoutStreamTemp.WriteLine(CustumerAddress)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S ZIP CODE]")
            StdoutStreamTemp.WriteLine(CustumerZipCode)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CITY]")
            StdoutStreamTemp.WriteLine(CustumerCity)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CONTACT GENDER]")
            StdoutStreamTemp.WriteLine(ContactGender)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CONTACT NAME]")
            StdoutStreamTemp.WriteLine(ContactName)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CONTACT TELEPHONE]")
            StdoutStreamTemp.WriteLine(ContactPhone)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CONTACT TELEFAX]")
            StdoutStreamTemp.WriteLine(ContactFax)
            StdoutStreamTemp.WriteLine("[CUSTOMER'S CONTACT EMAIL]")
            StdoutStreamTemp.WriteLine(ContactEmail)
            StdoutStreamTemp.WriteLine("[COSTER'S NAME]")
            StdoutStreamTemp.WriteLine(CostQuote.Text)
            StdoutStreamTemp.WriteLine("[PROJECT KIND]")
            ' The project kind is cut to its first 100 characters and trimmed, as with the contact
            ' name above.
            StdoutStreamTemp.WriteLine(Trim(Microsoft.VisualBasic.Left(ComboProjectKind.Text, 100)))
            StdoutStreamTemp.WriteLine("[PROJECT LABEL]")
            StdoutStreamTemp.WriteLine(LabelEstimate.Text)
            StdoutStreamTemp.WriteLine("[DATE OF BID]")
            StdoutStreamTemp.WriteLine(DateTimeAnswer.Text)
            StdoutStreamTemp.WriteLine("[AMOUNT]")
            StdoutStreamTemp.WriteLine(AmountEstimate.Text)
            StdoutStreamTemp.WriteLine("[RESULT]")
            StdoutStreamTemp.WriteLine(ComboResult.Text)
            StdoutStreamTemp.WriteLine("[COMMENT]")
            StdoutStreamTemp.WriteLine(CommentEstimate.Text)


            StdoutStreamTemp.Close()

            ' The cursor is reset to the default on both the success path and the failure path.
            Me.Cursor = Cursors.Default

            MsgBox("Les champs du devis sélectionné ont été copiés dans le tampon de copie de Quick Devis." & vbCrLf & vbCrLf & "Utilisez la fonction appropriée dans la fenêtre de gestion de Quick Devis pour récupèrer les données.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Données copiées vers Quick Devis")

        Catch exc As Exception

            Me.Cursor = Cursors.Default

            MsgBox("Impossible d'exporter les données !" & vbCrLf & vbCrLf & exc.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Export impossible")


        End Try

    End Sub

    ''' <summary>
    ''' Sets the same Enabled value on a fixed group of labels and on Button10, so they are enabled
    ''' or disabled together.
    ''' </summary>
    Private Sub LockLabels(ByVal Toggle As Boolean)
        Label87.Enabled = Toggle
        Label2.Enabled = Toggle
        Label4.Enabled = Toggle
        Label1.Enabled = Toggle
        Label5.Enabled = Toggle
        Label25.Enabled = Toggle
        Label7.Enabled = Toggle
        Label89.Enabled = Toggle
        Label90.Enabled = Toggle
        Label92.Enabled = Toggle
        Label93.Enabled = Toggle
        Label91.Enabled = Toggle
        Label88.Enabled = Toggle
        Label3.Enabled = Toggle
        Label9.Enabled = Toggle
        Label24.Enabled = Toggle
        Label23.Enabled = Toggle
        Button10.Enabled = Toggle
        Label188.Enabled = Toggle
        Label6.Enabled = Toggle
        Label8.Enabled = Toggle
    End Sub

    ''' <summary>
    ''' Does nothing while GLB_ShowExtendedFields is False, so the extended labels keep their
    ''' current state.
    ''' </summary>
    Private Sub LockExtendedLabels(ByVal Toggle As Boolean)
        If GLB_ShowExtendedFields = True Then
            Label34.Enabled = Toggle
            Label37.Enabled = Toggle
            Label38.Enabled = Toggle
            Label39.Enabled = Toggle
            Label40.Enabled = Toggle
            Label41.Enabled = Toggle
            Label42.Enabled = Toggle
            Label43.Enabled = Toggle
            Label44.Enabled = Toggle
            Label45.Enabled = Toggle
        End If
    End Sub

    ''' <summary>
    ''' Only disables the order and follow-up controls. It takes no parameter, so nothing here
    ''' enables them again.
    ''' </summary>
    Private Sub LockExtendedControls()
        OrderBox.Enabled = False
        DateTimeOrder.Enabled = False
        AmountOrder.Enabled = False
        BusinessNumber.Enabled = False
        SensitiveCheck.Enabled = False
        CurrentCheck.Enabled = False
        DateTimeExpectedEnd.Enabled = False
        CodeTIC.Enabled = False
        OrderNumber.Enabled = False
        ReceiptCheck.Enabled = False
        RealMargin.Enabled = False
        DateTimeRealEnd.Enabled = False
    End Sub

End Class
