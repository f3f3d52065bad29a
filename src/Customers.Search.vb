' Handles searching and inserting from the customer grid. Insert3 takes the selected row's record
' number from column 0 and copies that row into either the quote panel or the filter panel of the
' Outl form, then fills that panel's contact list. The shared variables TheDraggedCustomerRow,
' DraggingFromWhichForm and TheExchangedRecordNumber act as exchange state; most exit paths reset
' them to -1. The search button and the Enter key both run SearchInList, which redraws the grid
' through DisplayTheGrid. Closing the form saves its window positions.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports PM.MainModule
Imports PM.Module1
Imports System.Data.OleDb

Partial Public Class Customers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a name with a position index.
    ''' </summary>
    Public Structure CommonStructure
        Friend Name As String
        Friend PositionIndex As Integer
    End Structure

    Private Sub Insert3_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Insert3.Activate
        TheExchangedRecordNumber = 0
        Try
            ' If there is no usable row, or column 0 cannot be converted to an Integer, the Catch
            ' shows a message and resets the exchange state.
            TheDraggedCustomerRow = DataGrid1.CurrentRowIndex
            TheExchangedRecordNumber = CInt(DataGrid1.Item(TheDraggedCustomerRow, 0))
        Catch ex As Exception
            MsgBox("Le curseur doit être placé sur la ligne à partir de laquelle vous souhaitez insérer les données !", MsgBoxStyle.Exclamation, "Pas de ligne de données")
            TheDraggedCustomerRow = -1
            DraggingFromWhichForm = -1
            TheExchangedRecordNumber = -1
            Exit Sub
        End Try

        ' A negative row index means no row is selected, so the state is cleared silently.
        If TheDraggedCustomerRow <= -1 Then
            TheDraggedCustomerRow = -1
            DraggingFromWhichForm = -1
            TheExchangedRecordNumber = -1
            Exit Sub
        Else
            ' Only a CalledFromForm value of 1 is handled; any other value leaves the exchange
            ' state as it is.
            Select Case CalledFromForm
                Case 1
                    If Outl.Devis.Visible = True Then
                        ' Insertion is refused while the button's caption is exactly "Modifier".
                        If Outl.ButtonChange.Text <> "Modifier" Then
                            ' The label is column 2 followed by column 1 in brackets, so cells
                            ' "C07" and "Martin" give "Martin (C07)".
                            Outl.DesignerQuote.Text = Trim(CType(DataGrid1.Item(TheDraggedCustomerRow, 2), String)) & " (" & Trim(CType(DataGrid1.Item(TheDraggedCustomerRow, 1), String)) & ")"
                            Outl.NumberDesigner.Text = Format(TheExchangedRecordNumber, "0")
                            Outl.FillContactsList(TheExchangedRecordNumber, Outl.BeCTN)
                            ' The contact list is enabled only when it holds more than one entry,
                            ' and its first entry is selected; with one entry or none it is
                            ' disabled.
                            If Outl.BeCTN.Items.Count > 1 Then
                                Outl.BeCTN.SelectedIndex = 0
                                Outl.BeCTN.Enabled = True
                            Else
                                Outl.BeCTN.Enabled = False
                            End If
                        Else
                            MsgBox("Votre projet n'est pas en mode 'création' ni en mode 'modification' !", MsgBoxStyle.Exclamation, "Insertion impossible")
                            TheDraggedCustomerRow = -1
                            DraggingFromWhichForm = -1
                            TheExchangedRecordNumber = -1
                            Exit Sub
                        End If
                        ' The state is cleared only after a successful insert, so the next
                        ' activation has to read a row again.
                        TheDraggedCustomerRow = -1
                        DraggingFromWhichForm = -1
                        TheExchangedRecordNumber = -1
                        Outl.ResetDragBoxesColors()

                    ElseIf Outl.Filtres.Visible = True Then

                        Outl.CombofltBE.Text = Trim(CType(DataGrid1.Item(TheDraggedCustomerRow, 2), String)) & " (" & Trim(CType(DataGrid1.Item(TheDraggedCustomerRow, 1), String)) & ")"
                        Outl.XFltBE.Text = Format(TheExchangedRecordNumber, "0")
                        Outl.FillContactsList(TheExchangedRecordNumber, Outl.FltBe)
                        If Outl.FltBe.Items.Count > 1 Then
                            Outl.FltBe.SelectedIndex = 0
                            Outl.FltBe.Enabled = True
                        Else
                            Outl.FltBe.Enabled = False
                        End If

                        TheDraggedCustomerRow = -1
                        DraggingFromWhichForm = -1
                        TheExchangedRecordNumber = -1
                        Outl.ResetDragBoxesColors()

                    Else
                        ' This branch does not reset the exchange state.
                        MsgBox("L'insertion de données ne peut se faire qu'en vue 'Projets' ou 'Filtres' !", MsgBoxStyle.Exclamation, "Action impossible")
                    End If
            End Select
        End If
    End Sub

    Private Sub SearchButton_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.Activate
        SearchInList()
    End Sub

    Private Sub SearchInList()
        Dim LeftCharacters As String
        Dim DeuxiemeCounter As Integer
        LeftCharacters = TextBox1.Text
        ' An empty search text skips both checks and reaches DisplayTheGrid as an empty filter.
        If LeftCharacters <> "" Then
            ' A search is refused until the grid has a sort column.
            If Trim(DataV.Sort) = "" Then
                MsgBox("Sélectionnez la colonne sur laquelle vous souhaitez baser la recherche en cliquant sur son entête SVP !", MsgBoxStyle.Exclamation, "Pas de colonne de recherche")
                Exit Sub
            End If
            For DeuxiemeCounter = 1 To Len(LeftCharacters)
                If Mid(LeftCharacters, DeuxiemeCounter, 1) = "*" Or Mid(LeftCharacters, DeuxiemeCounter, 1) = "%" Then
                    MsgBox("Les caractères (*, %, #, &, $, "",') ne peuvent pas être utilisés dans les filtes de recherche !", MsgBoxStyle.Exclamation, "Caractères interdits")
                    Exit Sub
                End If
            Next
        End If
        Try
            ' If no tree node is selected, reading its Tag throws, and the grid is redrawn with an
            ' empty tag instead.
            DisplayTheGrid(CType(TreeView1.SelectedNode.Tag, String), False, LeftCharacters)
        Catch ex As Exception
            DisplayTheGrid("", False, LeftCharacters)
        End Try
        Try
            ' Any error while focusing the grid is ignored.
            DataGrid1.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then SearchInList()
    End Sub

    Private Sub Customers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saves the window positions before the form closes.
        StoreWindowPositions()
    End Sub

End Class
