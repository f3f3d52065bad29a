' Lets the quote form take a customer, foreman, architect, designer, cipher, coster, group or
' competitor by drag-and-drop from a list window, and opens those list windows on a click or key
' press. Each list window is a Customers form with its own CalledFromForm code: 0 customers, 1
' foremen, 2 ciphers, 3 competitors, 5 users, 6 costers. Each field's drag handlers compare
' DraggingFromWhichForm with the code of the list they accept. A drop reads
' CustomersExchangeString and TheExchangedRecordNumber, sets TheDraggedCustomerRow,
' DraggingFromWhichForm and TheExchangedRecordNumber back to -1, and calls
' Outl.ResetDragBoxesColors. Two helpers sit alongside: one finds the highest trailing number
' among quo_apparentnumber values, and one turns star wildcards into MySQL LIKE patterns.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32
Imports System.Security.Permissions

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Runs TheQuery, which must return a quo_apparentnumber column, and returns the largest number
    ''' found after the first TheMaxLength + 1 characters of each value. It returns 0 when no row
    ''' yields one. For example, with TheMaxLength 4 the value "DEVI-0037" is read from its sixth
    ''' character, which gives "0037" and so 37.
    ''' </summary>
    Private Function GetGreatestName(ByVal TheQuery As String, ByVal TheMaxLength As Integer) As Integer
        Dim C As New MySqlCommand
        Dim D As New MySqlDataAdapter
        Dim ds As New DataTable
        Dim dr As DataRow
        Dim TempCountStr As String
        Dim TempIndexStr As String
        Dim TempStr As String
        Dim TempCountInt As Integer

        ' Master() supplies the connection; D.Fill opens it for the read and closes it again when
        ' it was closed beforehand.
        C.Connection = Master()
        C.CommandText = TheQuery

        D.SelectCommand = C
        D.Fill(ds)

        Dim X As Integer = 0
        ' Starting at 0 means an empty result, or one where no value converts to a number, returns
        ' 0.
        GetGreatestName = 0

        For R As Long = 0 To ds.Rows.Count - 1
            dr = ds.Rows(CInt(R))
            TempStr = dr("quo_apparentnumber")
            ' Mid is 1-based, so position TheMaxLength + 2 skips the prefix and one separator
            ' character, and up to 20 characters are kept. A value no longer than TheMaxLength + 1
            ' gives an empty string here.
            TempCountStr = Trim(Mid(TempStr & Space(20), TheMaxLength + 2, 20))
            ' An empty tail counts as 0, so it can never raise the maximum.
            If TempCountStr = "" Then
                TempCountStr = "0"
            End If
            ' A tail that CInt cannot convert, such as one holding letters, throws and is skipped
            ' by the empty Catch, so one odd value does not stop the scan of the other rows.
            Try
                TempCountInt = CInt(TempCountStr)
                If TempCountInt > GetGreatestName Then
                    GetGreatestName = TempCountInt
                End If
            Catch ex1 As Exception
            End Try
        Next

        D.Dispose()
        C.Dispose()
    End Function


    ''' <summary>
    ''' Any change of project kind rebuilds the estimate number through BuildNumEstimate.
    ''' </summary>
    Private Sub ComboProjectKind_SelectedIndexChanged( _
                ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles ComboProjectKind.SelectedIndexChanged
        BuildNumEstimate()
    End Sub

    ''' <summary>
    ''' Turns a search value typed with * wildcards into a MySQL LIKE pattern: every * becomes % and
    ''' apostrophes are doubled. Wrong is set to True when a wildcard sits anywhere other than the
    ''' first or last character.
    ''' </summary>
    Private Function ChangeToMySQL(ByVal PassedString As String, ByRef Wrong As Boolean) As String
        'MySQL ne recherche pas le signe % (*) en début de chaine comme access...
        Dim TempString As String
        Dim FinalString As String
        Dim Ansi As Integer
        Dim TempChar As String

        ' Wrong is cleared first, so a flag passed in still True from an earlier call does not
        ' carry over.
        Wrong = False

        TempString = PassedString

        ' Mid$ used as a statement overwrites the character in place, so TempString keeps its
        ' length; % stays % and * becomes %, turning "*dup*" into "%dup%".
        For Ansi = 1 To Len(TempString)
            TempChar = Mid$(TempString, Ansi, 1)
            If TempChar = "%" OrElse TempChar = "*" Then
                Mid$(TempString, Ansi, 1) = "%"
            End If
        Next


        ' FinalString serves only the misplaced-wildcard test. One leading % is dropped here and
        ' one trailing % just below, so "%dupont%" leaves "dupont". Appending a space keeps Left
        ' working on an empty string.
        If Strings.Left(TempString & " ", 1) = "%" Then
            FinalString = Trim(Mid(TempString, 2, 255))
        Else
            FinalString = Trim(TempString)
        End If

        ' The test reads the end of TempString, not of FinalString. A value that is a single %
        ' loses that character at the start and is not cut again, because FinalString is then
        ' empty.
        If Strings.Right(" " & TempString, 1) = "%" AndAlso Len(FinalString) > 0 Then
            FinalString = Strings.Left(FinalString, Len(FinalString) - 1)
        End If

        ' Both tests must hold: a % is still left after the ends are stripped, and the characters
        ' between the first and last of TempString contain one. "du*pont" becomes "du%pont", whose
        ' middle "u%pon" holds a %, so Wrong is set; "*dupont*" strips to "dupont" and passes.
        If InStr(FinalString, "%") > 0 AndAlso InStr(Mid(TempString & Space(10), 2, Len(TempString) - 2), "%") > 0 Then
            ' The cursor is set back to the default before the message box, so the user is not
            ' left with whatever cursor a caller had set while reading it.
            Me.Cursor = Cursors.Default
            MsgBox("Le joker étoile (*), ne peut être employé qu'a la fin ou au début d'une condition, pas au milieu !", MsgBoxStyle.Exclamation, "Mauvaise utilisation d'un joker")
            Wrong = True
        End If

        ' The pattern is returned even when Wrong is True, so callers must test Wrong before using
        ' it. By then the message box has already been shown. An apostrophe is doubled, so it
        ' stays inside the quoted pattern.
        ChangeToMySQL = Replace(TempString, "'", "''")

    End Function

    ''' <summary>
    ''' Clicking this label opens the customers list, or brings back the one already open.
    ''' </summary>
    Private Sub Label3_Click( _
                ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles Label3.Click
        DisplayCustomersWindow()
    End Sub

    ''' <summary>
    ''' Clicking this label opens the ciphers list, which is the Customers form with CalledFromForm
    ''' 2.
    ''' </summary>
    Private Sub Label88_Click( _
                ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles Label88.Click
        DisplayCiphersWindow()
    End Sub

    ''' <summary>
    ''' Shows the customers list. It reuses the form in MyCustomersList when that form still works,
    ''' and otherwise makes a new Customers form with CalledFromForm 0. The five Display methods
    ''' below follow the same pattern, each with its own field, code and title.
    ''' </summary>
    Friend Sub DisplayCustomersWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        ' DontCallIt True means the existing window can be reused. Setting Visible throws when the
        ' field holds Nothing or a form that has been closed and disposed, and that exception is
        ' the only signal used to build a new one.
        DontCallIt = True
        Try
            MyCustomersList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        ' CalledFromForm is set before InitGrid and Show. The drag handlers later compare
        ' DraggingFromWhichForm with this same code, which is 0 for the customer field.
        If Not DontCallIt Then
            MyCustomersList = New Customers
            MyCustomersList.CalledFromForm = 0
            MyCustomersList.InitGrid()
            MyCustomersList.Show()
            MyCustomersList.Text = "Liste des clients"
        Else
            ' The existing window is returned from minimized or maximized to Normal, made visible
            ' again and given focus.
            MyCustomersList.WindowState = FormWindowState.Normal
            MyCustomersList.Visible = True
            MyCustomersList.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Applies the same reuse-or-create pattern to the users list, code 5, which is the only source
    ''' the group field accepts. This window is also narrowed when it is created.
    ''' </summary>
    Private Sub DisplayUsersWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        DontCallIt = True
        Try
            MyUsersList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        If Not DontCallIt Then
            MyUsersList = New Customers
            ' The width is divided by 2.5 and rounded by CInt, so an 800-pixel form becomes 320
            ' pixels wide.
            MyUsersList.Width = CInt(MyUsersList.Width / 2.5)
            MyUsersList.CalledFromForm = 5
            MyUsersList.InitGrid()
            MyUsersList.Show()
            MyUsersList.Text = "Groupes d'utilisateurs"
        Else
            MyUsersList.WindowState = FormWindowState.Normal
            MyUsersList.Visible = True
            MyUsersList.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Shows the foremen list with code 1. The foreman, architect and designer fields all accept
    ''' drops from this one window.
    ''' </summary>
    Friend Sub DisplayForemenWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        DontCallIt = True
        Try
            MyForemenList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        If Not DontCallIt Then
            MyForemenList = New Customers
            MyForemenList.CalledFromForm = 1
            MyForemenList.InitGrid()
            MyForemenList.Show()
            MyForemenList.Text = "Liste des intervenants"
        Else
            MyForemenList.WindowState = FormWindowState.Normal
            MyForemenList.Visible = True
            MyForemenList.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the costers list with code 6, the only source the cost field accepts.
    ''' </summary>
    Friend Sub DisplayCostersWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        DontCallIt = True
        Try
            MyCostersList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        If Not DontCallIt Then
            MyCostersList = New Customers
            MyCostersList.CalledFromForm = 6
            MyCostersList.InitGrid()
            MyCostersList.Show()
            MyCostersList.Text = "Liste des responsables d'études"
        Else
            MyCostersList.WindowState = FormWindowState.Normal
            MyCostersList.Visible = True
            MyCostersList.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the ciphers list with code 2, the only source the cipher field accepts.
    ''' </summary>
    Friend Sub DisplayCiphersWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        DontCallIt = True
        Try
            MyCiphersList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        If Not DontCallIt Then
            MyCiphersList = New Customers
            MyCiphersList.CalledFromForm = 2
            MyCiphersList.InitGrid()
            MyCiphersList.Show()
            MyCiphersList.Text = "Liste des responsables d'affaires"
        Else
            MyCiphersList.WindowState = FormWindowState.Normal
            MyCiphersList.Visible = True
            MyCiphersList.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the competitors list with code 3, the only source the WhoGotIt field accepts.
    ''' </summary>
    Friend Sub DisplayCompetitorsWindow()
        Dim DontCallIt As Boolean

        Me.Cursor = Cursors.Default

        DontCallIt = True
        Try
            MyCompetitorsList.Visible = True

        Catch lException As Exception
            DontCallIt = False
        End Try

        If Not DontCallIt Then
            MyCompetitorsList = New Customers
            MyCompetitorsList.CalledFromForm = 3
            MyCompetitorsList.InitGrid()
            MyCompetitorsList.Show()
            MyCompetitorsList.Text = "Liste des concurrents"
        Else
            MyCompetitorsList.WindowState = FormWindowState.Normal
            MyCompetitorsList.Visible = True
            MyCompetitorsList.Focus()
        End If
    End Sub

    Private Sub CustomerQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CustomerQuote.DragEnter
        ' A drop is accepted only when all three hold: DraggingFromWhichForm is 0 (the number
        ' DisplayCustomersWindow gives the customers list), a row is held (TheDraggedCustomerRow >
        ' -1), and the data offers the DataGrid format. The field then takes the Window colour; its
        ' border is left as it is, as in every drop field: under Mono a new border makes the field's
        ' window anew, and the drag then loses its drop.
        If DraggingFromWhichForm <> 0 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.CustomerQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the DragEnter checks while the pointer moves, but leaves the colour alone. When a
    ''' row is held but the DataGrid format is absent, Effect is not set here, unlike in DragEnter.
    ''' </summary>
    Private Sub CustomerQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CustomerQuote.DragOver
        If DraggingFromWhichForm <> 0 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the customer field from the values the drag left behind: the name from
    ''' CustomersExchangeString, the record number from TheExchangedRecordNumber, and then that
    ''' customer's contacts into ClientCTN.
    ''' </summary>
    Private Sub CustomerQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CustomerQuote.DragDrop
        ' A drop from another list exits before the reset at the end, so the shared drag values
        ' keep their contents.
        If DraggingFromWhichForm <> 0 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.CustomerQuote.Text = CustomersExchangeString
                    ' Format with "0" writes the number as a plain integer with no separators, so
                    ' 1532 becomes "1532".
                    Me.NumberCustomer.Text = Format(TheExchangedRecordNumber, "0")
                    FillContactsList(TheExchangedRecordNumber, ClientCTN)
                    ' The contact box is enabled only when FillContactsList leaves it more than
                    ' one item, and the first item is then selected. With a single item or none,
                    ' the box is disabled and no item is selected here.
                    If ClientCTN.Items.Count > 1 Then
                        ClientCTN.SelectedIndex = 0
                        ClientCTN.Enabled = True
                    Else
                        ClientCTN.Enabled = False
                    End If
                End If
            End If
        End If

        ' RestoreNodePosition(False) on the customers list runs after any drop from code 0, even
        ' when no row was held and no field changed.
        MyCustomersList.RestoreNodePosition(False)

        ' Setting the three shared values to -1 ends the drag. Later DragEnter and DragOver events
        ' on every field then refuse drops, because TheDraggedCustomerRow > -1 fails, until a new
        ' drag sets the values again.
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' Any key pressed in the cipher field, not only a printable one, opens or restores the ciphers
    ''' list; the key itself is not otherwise handled.
    ''' </summary>
    Private Sub CipherQuote_KeyDown( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
                ) Handles CipherQuote.KeyDown
        DisplayCiphersWindow()
    End Sub

    ''' <summary>
    ''' Any key pressed in the cost field opens or restores the costers list.
    ''' </summary>
    Private Sub CostQuote_KeyDown( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
                ) Handles CostQuote.KeyDown
        DisplayCostersWindow()
    End Sub

    ''' <summary>
    ''' Any key pressed in the group field opens or restores the users list.
    ''' </summary>
    Private Sub GroupQuote_KeyDown( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
                ) Handles GroupQuote.KeyDown
        DisplayUsersWindow()
    End Sub

    ''' <summary>
    ''' Any key pressed in the customer field opens or restores the customers list.
    ''' </summary>
    Private Sub CustomerQuote_KeyDown( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
                ) Handles CustomerQuote.KeyDown
        DisplayCustomersWindow()
    End Sub

    ''' <summary>
    ''' A click in the customer field also opens the customers list, so the field can be filled
    ''' without using the keyboard.
    ''' </summary>
    Private Sub CustomerQuote_Click( _
                ByVal sender As Object, ByVal e As System.EventArgs _
                ) Handles CustomerQuote.Click
        DisplayCustomersWindow()
    End Sub

    ''' <summary>
    ''' Label9, Label24 and Label23 each open the foremen list, which feeds the foreman, architect
    ''' and designer fields.
    ''' </summary>
    Private Sub Label9_Click( _
                ByVal sender As System.Object, ByVal e As System.EventArgs _
                ) Handles Label9.Click
        DisplayForemenWindow()
    End Sub

    Private Sub Label24_Click( _
                ByVal sender As System.Object, ByVal e As System.EventArgs _
                ) Handles Label24.Click
        DisplayForemenWindow()
    End Sub

    Private Sub Label23_Click( _
                ByVal sender As System.Object, ByVal e As System.EventArgs _
                ) Handles Label23.Click
        DisplayForemenWindow()
    End Sub

    ''' <summary>
    ''' Accepts a drag only from the foremen list (code 1), only while a row is held, and only when
    ''' DataGrid data is offered; the field then takes the Window colour.
    ''' </summary>
    Private Sub ForemanQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ForemanQuote.DragEnter
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.ForemanQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub ForemanQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ForemanQuote.DragOver
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The foreman drop follows the same steps as the customer drop, but uses NumberForeman and the
    ''' ForemanCTN contact box.
    ''' </summary>
    Private Sub ForemanQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ForemanQuote.DragDrop
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.ForemanQuote.Text = CustomersExchangeString
                    Me.NumberForeman.Text = Format(TheExchangedRecordNumber, "0")
                    FillContactsList(TheExchangedRecordNumber, ForemanCTN)
                    If ForemanCTN.Items.Count > 1 Then
                        ForemanCTN.SelectedIndex = 0
                        ForemanCTN.Enabled = True
                    Else
                        ForemanCTN.Enabled = False
                    End If
                End If
            End If
        End If

        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The architect field takes drops from the same foremen list (code 1) as the foreman field.
    ''' </summary>
    Private Sub ArchitectQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ArchitectQuote.DragEnter
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.ArchitectQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub ArchitectQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ArchitectQuote.DragOver
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The architect drop fills NumberArchitect and the IngeCTN contact box.
    ''' </summary>
    Private Sub ArchitectQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles ArchitectQuote.DragDrop
        If Not DraggingFromWhichForm = 1 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.ArchitectQuote.Text = CustomersExchangeString
                    Me.NumberArchitect.Text = Format(TheExchangedRecordNumber, "0")
                    FillContactsList(TheExchangedRecordNumber, IngeCTN)
                    If IngeCTN.Items.Count > 1 Then
                        IngeCTN.SelectedIndex = 0
                        IngeCTN.Enabled = True
                    Else
                        IngeCTN.Enabled = False
                    End If
                End If
            End If
        End If

        ' MyForemenList is restored here because code 1 means the drag came from the foremen
        ' window.
        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The designer field is also fed by the foremen list (code 1).
    ''' </summary>
    Private Sub DesignerQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles DesignerQuote.DragEnter
        If DraggingFromWhichForm <> 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.DesignerQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub DesignerQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles DesignerQuote.DragOver
        If Not DraggingFromWhichForm = 1 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The designer drop fills NumberDesigner and the BeCTN contact box, and then restores the
    ''' foremen list.
    ''' </summary>
    Private Sub DesignerQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles DesignerQuote.DragDrop
        If Not DraggingFromWhichForm = 1 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.DesignerQuote.Text = CustomersExchangeString
                    Me.NumberDesigner.Text = Format(TheExchangedRecordNumber, "0")
                    FillContactsList(TheExchangedRecordNumber, BeCTN)
                    If BeCTN.Items.Count > 1 Then
                        BeCTN.SelectedIndex = 0
                        BeCTN.Enabled = True
                    Else
                        BeCTN.Enabled = False
                    End If
                End If
            End If
        End If

        MyForemenList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The cipher field takes drags only from the ciphers list (code 2).
    ''' </summary>
    Private Sub CipherQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CipherQuote.DragEnter
        If DraggingFromWhichForm <> 2 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.CipherQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cost field takes drags only from the costers list (code 6).
    ''' </summary>
    Private Sub CostQuote_DragEnter( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CostQuote.DragEnter
        If DraggingFromWhichForm <> 6 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    CostQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the cipher DragEnter checks while the pointer moves, without changing the colour.
    ''' </summary>
    Private Sub CipherQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CipherQuote.DragOver
        If DraggingFromWhichForm <> 2 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the cost DragEnter checks while the pointer moves, without changing the colour.
    ''' </summary>
    Private Sub CostQuote_DragOver( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CostQuote.DragOver
        If DraggingFromWhichForm <> 6 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cost drop copies only the name and the number; no contact box is filled.
    ''' </summary>
    Private Sub CostQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CostQuote.DragDrop
        If DraggingFromWhichForm <> 6 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.CostQuote.Text = CustomersExchangeString
                    Me.NumberCost.Text = Format(TheExchangedRecordNumber, "0")
                End If
            End If
        End If

        MyCostersList.RestoreNodePosition(False)
        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The cipher drop also copies the name and the number without filling contacts, then restores
    ''' the ciphers list.
    ''' </summary>
    Private Sub CipherQuote_DragDrop( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles CipherQuote.DragDrop
        If DraggingFromWhichForm <> 2 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    Me.CipherQuote.Text = CustomersExchangeString
                    Me.NumberCipher.Text = Format(TheExchangedRecordNumber, "0")
                End If
            End If
        End If

        MyCiphersList.RestoreNodePosition(False)

        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The group field accepts only the users list (code 5) and expects TreeView data instead of
    ''' DataGrid data. When a row is held but TreeView data is absent, Effect is not set.
    ''' </summary>
    Private Sub GroupQuote_DragEnter( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles GroupQuote.DragEnter
        If DraggingFromWhichForm <> 5 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.TreeView", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.GroupQuote.BackColor = SystemColors.Window
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the group DragEnter checks while the pointer moves, again testing for TreeView data.
    ''' </summary>
    Private Sub GroupQuote_DragOver( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles GroupQuote.DragOver
        If DraggingFromWhichForm <> 5 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.TreeView", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The group drop copies nothing itself. With a row held, it enables Timer4 and then resets the
    ''' shared drag values like the other drops. No RestoreNodePosition call is made here.
    ''' </summary>
    Private Sub GroupQuote_DragDrop( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles GroupQuote.DragDrop

        If DraggingFromWhichForm <> 5 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            If TheDraggedCustomerRow > -1 Then
                Timer4.Enabled = True
            End If
        End If

        TheDraggedCustomerRow = -1
        DraggingFromWhichForm = -1
        TheExchangedRecordNumber = -1
        Outl.ResetDragBoxesColors()
    End Sub

    ''' <summary>
    ''' The WhoGotIt field accepts drags only from the competitors list (code 3), while a row is
    ''' held and DataGrid data is offered.
    ''' </summary>
    Private Sub WhoGotItQuote_DragEnter( _
                ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles WhoGotItQuote.DragEnter
        If DraggingFromWhichForm <> 3 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                    Me.WhoGotItQuote.BackColor = SystemColors.Window
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the WhoGotIt DragEnter checks while the pointer moves, without changing the colour.
    ''' </summary>
    Private Sub WhoGotItQuote_DragOver( _
                ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs _
                ) Handles WhoGotItQuote.DragOver
        If DraggingFromWhichForm <> 3 Then
            e.Effect = DragDropEffects.None
        Else
            If TheDraggedCustomerRow > -1 Then
                If e.Data.GetDataPresent("System.Windows.Forms.DataGrid", True) Then
                    e.Effect = DragDropEffects.Copy
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub


End Class
