' Resets the form's filter controls to their widest defaults, and formats amounts with a label
' placed on the side where the current culture puts its currency symbol. SetDefaultValuesInFilter
' blanks the text filters, widens the amount and date ranges, and empties and disables the four
' detail lists. Button3 then runs ApplyFilter on whatever the controls hold. EhanceFormat uses
' only its arguments.
Option Explicit On
Imports MySql.Data.MySqlClient
Imports System.IO.File
Imports System.Data.SqlTypes
Imports Microsoft.VisualBasic
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    Friend Sub SetDefaultValuesInFilter()
        ' With no branch set, the owner filter stays blank. Otherwise it starts at the current
        ' user's group, label and key.
        If GLB_MyBranch = "" Then
            ComboFltOwner.Text = ""
        Else
            ComboFltOwner.Text = GLB_MyBranchName
        End If
        XFltOwner.Text = GLB_MyBranch

        FltNumEstimate.Text = ""
        Combofltcustomer.Text = ""
        Combofltforeman.Text = ""
        CombofltBE.Text = ""
        Combofltinge.Text = ""
        ComboFltZipCode.Text = ""
        ComboFltCity.Text = ""
        ComboFltProjectKind.Text = ""
        RefreshComboFltProjectKind()
        combofltcipher.Text = ""
        CombofltCostEng.Text = ""
        ComboFltAOKind.Text = ""
        RefreshComboFltAOKind()
        AvoidOverflow = False
        ComboFltStudy.Text = ""

        ' The range from -999,999,999,999 to 999,999,999,999 keeps any amount from being excluded
        ' by default, and "#,##0" adds the culture's group separators.
        FltLowAmount.Text = Format(-999999999999, "#,##0")
        FltUpAmount.Text = Format(999999999999, "#,##0")

        FltCurrency.Text = ""
        DateTimeLowAnswer.Value = "January 1, 2000"
        DateTimeUpAnswer.Value = "December 31, 2059"
        DateTimeLowDeclare.Value = "January 1, 2000"
        DateTimeUpDeclare.Value = "December 31, 2059"
        DateTimeLowReceive.Value = "January 1, 2000"
        DateTimeUpReceive.Value = "December 31, 2059"
        ComboFltResult.Text = ""
        RefreshComboFltResult()

        Combofltwhogotit.Text = ""

        FltCus.Items.Clear()
        FltFor.Items.Clear()
        FltBe.Items.Clear()
        FltInge.Items.Clear()

        FltCus.Enabled = False
        FltFor.Enabled = False
        FltBe.Enabled = False
        FltInge.Enabled = False

        fltLowAmountOrder.Text = Format(-999999999999, "#,##0")
        fltUpAmountOrder.Text = Format(999999999999, "#,##0")
        fltOrder.Text = ""
        fltlowdateorder.Value = "January 1, 2000"
        fltupdateorder.Value = "December 31, 2059"
        fltcodeTic.Text = ""
        fltNumberOrder.Text = ""
        fltNumberBusiness.Text = ""
        fltsensitive.Checked = False
        fltcurrent.Checked = False
        fltreceipt.Checked = False
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ApplyFilter()
    End Sub
    Private Function EhanceFormat(ByVal ValuePassed As Double, ByVal TextToPostpone As String)

        ' Both strings drop the sign, which is added back later, so only the currency layout is
        ' compared.
        Dim ValueNumbers As String = Format(Math.Abs(ValuePassed), "0.00")
        Dim ValueCurrency As String = Format(Math.Abs(ValuePassed), "Currency")

        Dim VCi As Integer
        Dim GroupFoundAtBegin As Boolean
        Dim GroupFoundAtEnd As Boolean

        ' Any character before the first digit of the plain number is a leading symbol. For
        ' example, 1234.5 shown as "$1,234.50" matches '1' at position 2, so the text is cut to
        ' "1,234.50".
        For VCi = 1 To Len(ValueCurrency)
            If Mid(ValueCurrency, VCi, 1) = Mid(ValueNumbers, 1, 1) Then
                If VCi > 1 Then GroupFoundAtBegin = True
                ValueCurrency = Mid$(ValueCurrency, VCi, 40)
                Exit For
            End If
        Next VCi

        ' With no prefix found, characters after the last digit mark a trailing symbol, so
        ' "1.234,50 €" is cut to "1.234,50".
        If Not GroupFoundAtBegin Then
            For VCi = Len(ValueCurrency) To 1 Step -1
                If Mid(ValueCurrency, VCi, 1) = Mid$(ValueNumbers, Len(ValueNumbers), 1) Then
                    If VCi < Len(ValueCurrency) Then GroupFoundAtEnd = True
                    ValueCurrency = Mid$(ValueCurrency, 1, VCi)
                    Exit For
                End If
            Next VCi
        End If

        If ValuePassed < 0 Then ValueCurrency = "-" & ValueCurrency

        ' The label takes the symbol's side, giving "EUR 1,234.50" or "1,234.50 EUR". If neither
        ' side had a symbol, nothing is assigned and the function returns Nothing.
        If GroupFoundAtBegin Then
            EhanceFormat = TextToPostpone & " " & ValueCurrency
        ElseIf GroupFoundAtEnd Then
            EhanceFormat = ValueCurrency & " " & TextToPostpone
        End If

    End Function
End Class
