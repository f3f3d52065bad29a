' Partial form code that switches a quote record between viewing and editing and cleans star and
' apostrophe characters from control text. ButtonChange works as a two-step toggle: the click
' while it reads "Modifier" prepares the edit and relabels it "Appliquer", and the next click
' saves through RecordAnEstimate. The edit step leaves its context in shared fields that later
' code reads: SharedNumIndexEditingEstim, SharedEditedIndex, CurrentEstimNum, LastQUONumber and
' EditingQUO. Timer3 defers one FireCellChanged call.
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Net.Mail

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#End Region

    ''' <summary>
    ''' ObjectPassed is untyped and late-bound, so any object with a Text property is accepted.
    ''' Chr(42) is "*", Chr(39) an apostrophe, Chr(40) and Chr(41) the parentheses.
    ''' </summary>
    Private Sub RemoveStars(ByVal ObjectPassed)
        Dim TextPassed As String
        Dim ItChanged As Boolean
        Dim ToRight As Boolean, ToLeft As Boolean
        Dim I As Integer
        ToRight = False : ToLeft = False

        TextPassed = ObjectPassed.text
        ItChanged = False
        'REMOVE UNWANTED STARS
        If InStr(Trim(TextPassed), Chr(41)) > InStr(Trim(TextPassed), Chr(40)) And InStr(Trim(TextPassed), Chr(40)) > 1 Then
            For I = 1 To Len(TextPassed)
                If Mid(TextPassed, I, 1) = Chr(42) Or Mid(TextPassed, I, 1) = Chr(39) Then
                    Mid(TextPassed, I, 1) = Chr(32)
                    ItChanged = True
                End If
            Next
        Else
            ' Leading and trailing stars are remembered so that they can be put back after inner
            ' spaces are trimmed.
            If Strings.Left(Trim(TextPassed), 1) = Chr(42) Then ToLeft = True : ItChanged = True
            If Strings.Right(Trim(TextPassed), 1) = Chr(42) Then ToRight = True : ItChanged = True
            TextPassed = Trim(TextPassed)
            For I = 1 To Len(TextPassed)
                ' For example "* abc'" has its first and last characters blanked to "  abc ", is
                ' trimmed to "abc", and then gets its star back as "*abc".
                If (Mid(TextPassed, I, 1) = Chr(42) Or Mid(TextPassed, I, 1) = Chr(39)) AndAlso (I = 1 Or I = Len(TextPassed)) Then
                    Mid(TextPassed, I, 1) = Chr(32)
                    ItChanged = True
                End If
            Next
        End If
        If TextPassed <> Trim(TextPassed) Then
            TextPassed = Trim(TextPassed) : ItChanged = True
        End If
        ' An empty result gets no star back, so text made only of stars ends up empty.
        If TextPassed <> "" Then
            If ToLeft = True Then TextPassed = Chr(42) + TextPassed
            If ToRight = True Then TextPassed = TextPassed + Chr(42)
        End If
        ' Text is assigned only when a replacement or trim actually happened.
        If ItChanged = True Then ObjectPassed.Text = TextPassed

    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' The timer disables itself before doing any work, so each Enable yields exactly one
        ' FireCellChanged call.
        Timer3.Enabled = False
        FireCellChanged()
    End Sub

    Private Sub Buttonchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonChange.Click
        Dim PreviousId As String, I As Integer
        Dim mySqlCommand As New MySqlCommand
        Dim mySqlDA As New MySqlDataAdapter
        Dim DT As New DataTable
        Dim line As Integer = 0, Start As Integer = 0, Fin As Integer = 0, NameFound As String
        PreviousId = Space(255) 'peut aller  jusque 255 caract
        ' The button's caption is the state: "Modifier" starts editing, "Appliquer" saves, and any
        ' other caption saves with True.
        If ButtonChange.Text = "Modifier" Then GoTo aModify
        If ButtonChange.Text = "Appliquer" Then GoTo aApply
        GoTo aExit

aModify:
        'Test if any number is input

        If Trim(Me.NumEstimate.Text) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox("Un projet doit impérativement avoir un numéro !", vbInformation, "Pas de numéro de projet")
            Exit Sub
        End If
        If Trim(Me.AmountEstimate.Text) = "" Then Me.AmountEstimate.Text = "0"

        ' The index is the part after the last dash, for example "Q-2008-15" gives "15". Without a
        ' dash the whole number is used, and any "?" clears it.
        I = InStrRev(Trim(Me.NumEstimate.Text), "-")
        If I > 0 Then 'une suite existe dans NumEstimate >> 22/09/08
            SharedNumIndexEditingEstim = Trim(Mid(Trim(Me.NumEstimate.Text), I + 1, 255))
        Else
            SharedNumIndexEditingEstim = Trim(Me.NumEstimate.Text) 'ou simple préfixe
        End If
        If InStr(SharedNumIndexEditingEstim, "?") > 0 Then SharedNumIndexEditingEstim = ""

        SharedEditedIndex = 0
        Try
            ' Column 0 of the current grid row holds the record id. If it cannot be converted, the
            ' value stays 0.
            SharedEditedIndex = System.Convert.ToInt32(DataGrid1.Item(DataGrid1.CurrentRowIndex, 0))
        Catch ex As Exception
        End Try
        CurrentEstimNum = 0 '28/01/09, c'est diff de SharedEditedIndex

        Me.ButtonChange.Text = "Appliquer"
        Me.ButtonNew.Text = "Annuler"
        ButtonDelete.Enabled = False

        'CHECK IF CAN MODIFY NUMBERS, NOT WHEN THEY ARE RELATIVE
        If Trim(UCase(GLB_Number)) = Trim(UCase("Manuel")) Then
            Me.NumEstimate.Enabled = True
        ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au préfixe")) Then
            Me.NumEstimate.Enabled = False
        ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif à la suite")) Then
            Me.NumEstimate.Enabled = False
        ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au suffixe")) Then
            Me.NumEstimate.Enabled = False
        Else
            Me.NumEstimate.Enabled = False
        End If
        Me.CustomerQuote.Enabled = True
        Me.ForemanQuote.Enabled = True
        Me.DesignerQuote.Enabled = True
        Me.ArchitectQuote.Enabled = True
        Me.CipherQuote.Enabled = True
        Me.CostQuote.Enabled = True
        Me.GroupQuote.Enabled = True

        Me.CustomerQuote.BackColor = SystemColors.Window
        Me.ForemanQuote.BackColor = SystemColors.Window
        Me.DesignerQuote.BackColor = SystemColors.Window
        Me.ArchitectQuote.BackColor = SystemColors.Window
        Me.CipherQuote.BackColor = SystemColors.Window
        Me.CostQuote.BackColor = SystemColors.Window
        Me.GroupQuote.BackColor = SystemColors.Window

        ' The expected margin becomes editable only when extended fields are shown.
        If GLB_ShowExtendedFields = True Then
            Me.ExpectedMargin.Enabled = True
            Me.ExpectedMargin.BackColor = SystemColors.Window
        End If

        Me.ClientCTN.Enabled = True
        Me.ForemanCTN.Enabled = True
        Me.BeCTN.Enabled = True
        Me.IngeCTN.Enabled = True
        Me.ComboProjectKind.Enabled = True
        LockLabels(True)

        Me.LabelEstimate.Enabled = True
        Me.ShownListBox.Enabled = True
        Me.ShownListBox.BackColor = SystemColors.Window

        Me.CommentEstimate.Enabled = True
        Me.DateTimeAnswer.Enabled = True
        Me.DateTimeReceived.Enabled = True
        Me.AmountEstimate.Enabled = True
        Me.CurrencyEstimate.Enabled = True
        Me.ComboKindAO.Enabled = True
        Me.ComboStudy.Enabled = True
        Me.ComboRevision.Enabled = True
        Me.ComboResult.Enabled = True
        Me.ComboReasonWon.Enabled = True
        Me.Comboreasonlost.Enabled = True
        Me.ComboReasonNoFuture.Enabled = True
        Me.ComboReasonNotStudied.Enabled = True

        ' The number as it was before editing is kept upper-cased and trimmed.
        LastQUONumber = Trim(UCase(Me.NumEstimate.Text))
        CheckEnableContactLists()

        EditingQUO = True
        CheckStudy()

        ' Focus goes to the number when it is editable, otherwise to the first quote field.
        If NumEstimate.Enabled = True Then
            NumEstimate.Focus() '16/12/08
        Else
            CustomerQuote.Focus()
        End If
        Exit Sub

aApply:
        ' This second click commits the edit.
        RecordAnEstimate(False)
        Exit Sub

aExit:
        RecordAnEstimate(True)
    End Sub

    '------------------------------------------End sub Button change----------------------------------




End Class
