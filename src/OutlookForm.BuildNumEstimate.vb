' Composes a project estimate number from up to three configurable text segments plus a
' zero-padded counter, and writes it into the NumEstimate box. GLB_Prefix, GLB_Next and GLB_Suffix
' pick each segment's source: a form field, the login or the current date. Matching length
' settings size each segment, and segments are uppercased, cleaned and joined with hyphens. The
' counter comes from the estimates table, either through GetGreatestName over numbers sharing a
' stem or from the highest quo_index. When an edited estimate's number no longer starts with the
' current stem, GLB_StatusModify decides whether the user is asked before the number is replaced.
Imports MySql.Data.MySqlClient

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only while the customer field is editable and NumEstimate is locked, so the number is
    ''' generated rather than typed. Results land in NumEstimate.Text and in CurrentEstimNum, which
    ''' this method overwrites on its counting paths.
    ''' </summary>
    Private Sub BuildNumEstimate()
        If CustomerQuote.Enabled = True And NumEstimate.Enabled = False Then
            ' A numbering mode of Manuel, compared trimmed and case-insensitively, leaves the
            ' number to the user, so nothing is built or queried.
            If Trim(UCase(GLB_Number)) = Trim(UCase("Manuel")) Then Exit Sub
            Dim Stocked As String
            Dim StockedNext As String
            Dim StockedSuffix As String
            Dim StockedPrefix As String
            Dim Prefix As String
            Dim Suffix As String
            Dim i As Integer


            ' Filler of 22 question marks. Each segment is padded with it and then cut to its
            ' configured length, so a short or empty source still gives a fixed-width segment:
            ' group "ab" with length 4 becomes "ab??". A length larger than the source plus 22
            ' characters yields a shorter segment.
            Suffix = "??????????????????????"

            ' First segment, sized by GLB_LongPrefix. The same case list is repeated below for the
            ' middle and last segments, with only the selector and length setting changed, so a
            ' new source option must be added to all three blocks.
            Select Case GLB_Prefix
                Case Is = "Aucun"
                    Prefix = "" 'Option Aucun
                Case Is = "Nom du resp. études"
                    ' Name-based options take the trimmed field text, append the filler and
                    ' truncate to the configured length.
                    Prefix = Microsoft.VisualBasic.Left(Trim(CostQuote.Text) & Suffix, GLB_LongPrefix) 'Option nom du resp. etudes
                Case Is = "Nom du R.A."
                    Prefix = Microsoft.VisualBasic.Left(Trim(CipherQuote.Text) & Suffix, GLB_LongPrefix) 'Option nom du resp. R.A.
                Case Is = "Nom du groupe"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GroupQuote.Text) & Suffix, GLB_LongPrefix) 'Option nom du groupe
                Case Is = "Numéro de client"
                    Prefix = Trim(CustomerQuote.Text)
                    ' Code-bearing fields are expected as "Name (CODE)", and only a '(' after the
                    ' first character counts. The code runs from after the first '(' up to but
                    ' excluding the last character, taken as ')': "ACME (C042)" has '(' at 6 and
                    ' length 11, so Mid starts at 7 for 11-6-1 = 4 characters, giving "C042".
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No client
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongPrefix)
                    Else
                        ' With no parenthesised code the segment is pure filler of the configured
                        ' length, so the number keeps its layout.
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongPrefix)
                    End If
                Case Is = "Numéro de maître d'oeuvre"
                    Prefix = Trim(ForemanQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No maitre d'oeuvre
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongPrefix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongPrefix)
                    End If

                Case Is = "Numéro de bureau d'études"
                    Prefix = Trim(DesignerQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No bureau d'etudes
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongPrefix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongPrefix)
                    End If

                Case Is = "Numéro d'ingénierie"
                    Prefix = Trim(ArchitectQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No d'ingenierie
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongPrefix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongPrefix)
                    End If

                Case Is = "Type de projet"
                    Prefix = Microsoft.VisualBasic.Left(Trim(ComboProjectKind.Text) & Suffix, GLB_LongPrefix) 'Option Type de projet
                Case Is = "Login de l'utilisateur"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GLB_LOGIN) & Suffix, GLB_LongPrefix) 'Option Login de l'utilisateur
                Case Is = "MM.AA"
                    ' Date options read the clock at build time, so rebuilding on another day or
                    ' month can change the stem and lead to the rename prompt further down.
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yy") & Suffix, GLB_LongPrefix) 'Option Date MM.AA
                Case Is = "MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yyyy") & Suffix, GLB_LongPrefix) 'Option Date MM.AAAA
                Case Is = "JJ.MM.AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yy") & Suffix, GLB_LongPrefix) 'Option Date JJ.MM.AA
                Case Is = "JJ.MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yyyy") & Suffix, GLB_LongPrefix) 'Option Date JJ.MM.AAAA 
                Case Is = "MMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyy") & Suffix, GLB_LongPrefix) 'Option Date MMAA
                Case Is = "MMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyyyy") & Suffix, GLB_LongPrefix) 'Option Date MMAAAA
                Case Is = "JJMMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyy") & Suffix, GLB_LongPrefix) 'Option Date JJMMAA
                Case Is = "JJMMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyyyy") & Suffix, GLB_LongPrefix) 'Option Date JJMMAAAA
                Case Is = "JJ"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd") & Suffix, GLB_LongPrefix) 'Option Date JJ
                Case Is = "MM"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM") & Suffix, GLB_LongPrefix) 'Option Date MM
                Case Is = "AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yy") & Suffix, GLB_LongPrefix) 'Option Date AA
                Case Is = "AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yyyy") & Suffix, GLB_LongPrefix) 'Option Date AAAA
            End Select

            ' Uppercasing happens after truncation, so the configured length counts characters of
            ' the raw text.
            Prefix = UCase(Prefix)

            ' Replaces spaces, slashes, backslashes, quotes, !, ~, @ and hyphens with underscores
            ' in place. Hyphen is the separator added between segments, so removing it from
            ' segment text keeps the joined number splittable; '?' filler and '.' from date
            ' formats are kept.
            For i = 1 To Len(Prefix)
                If Mid(Prefix, i, 1) = " " Or Mid(Prefix, i, 1) = "/" Or Mid(Prefix, i, 1) = "\" Or Mid(Prefix, i, 1) = "'" Or Mid(Prefix, i, 1) = """" Or Mid(Prefix, i, 1) = "!" Or Mid(Prefix, i, 1) = "~" Or Mid(Prefix, i, 1) = "@" Or Mid(Prefix, i, 1) = "-" Then
                    Mid(Prefix, i, 1) = "_"
                End If
            Next i

            ' StockedPrefix accumulates the joined stem; it grows through the next two blocks and
            ' finally gets the counter appended.
            StockedPrefix = Prefix

            ' Snapshot of the first segment alone, used as the LIKE stem for the "Relatif au
            ' préfixe" mode.
            Stocked = StockedPrefix

            ' Middle segment, sized by GLB_LongNext; Prefix is reused as the working variable for
            ' each segment.
            Select Case GLB_Next
                Case Is = "Aucun"
                    Prefix = "" 'Option Aucun
                Case Is = "Nom du resp. études"
                    Prefix = Microsoft.VisualBasic.Left(Trim(CostQuote.Text) & Suffix, GLB_LongNext) 'Option nom du resp. etudes
                Case Is = "Nom du R.A."
                    Prefix = Microsoft.VisualBasic.Left(Trim(CipherQuote.Text) & Suffix, GLB_LongNext) 'Option nom du resp. R.A.
                Case Is = "Nom du groupe"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GroupQuote.Text) & Suffix, GLB_LongNext) 'Option nom du groupe
                Case Is = "Numéro de client"
                    Prefix = Trim(CustomerQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No client
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongNext)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongNext)
                    End If
                Case Is = "Numéro de maître d'oeuvre"
                    Prefix = Trim(ForemanQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No maitre d'oeuvre
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongNext)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongNext)
                    End If
                Case Is = "Numéro de bureau d'études"
                    Prefix = Trim(DesignerQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No bureau d'etudes
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongNext)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongNext)
                    End If
                Case Is = "Numéro d'ingénierie"
                    Prefix = Trim(ArchitectQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No d'ingenierie
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongNext)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongNext)
                    End If


                Case Is = "Type de projet"
                    Prefix = Microsoft.VisualBasic.Left(Trim(ComboProjectKind.Text) & Suffix, GLB_LongNext) 'Option Type de projet
                Case Is = "Login de l'utilisateur"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GLB_LOGIN) & Suffix, GLB_LongNext) 'Option Login de l'utilisateur
                Case Is = "MM.AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yy") & Suffix, GLB_LongNext) 'Option Date MM.AA
                Case Is = "MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yyyy") & Suffix, GLB_LongNext) 'Option Date MM.AAAA
                Case Is = "JJ.MM.AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yy") & Suffix, GLB_LongNext) 'Option Date JJ.MM.AA
                Case Is = "JJ.MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yyyy") & Suffix, GLB_LongNext) 'Option Date JJ.MM.AAAA 
                Case Is = "MMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyy") & Suffix, GLB_LongNext) 'Option Date MMAA
                Case Is = "MMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyyyy") & Suffix, GLB_LongNext) 'Option Date MMAAAA
                Case Is = "JJMMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyy") & Suffix, GLB_LongNext) 'Option Date JJMMAA
                Case Is = "JJMMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyyyy") & Suffix, GLB_LongNext) 'Option Date JJMMAAAA
                Case Is = "JJ"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd") & Suffix, GLB_LongNext) 'Option Date JJ
                Case Is = "MM"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM") & Suffix, GLB_LongNext) 'Option Date MM
                Case Is = "AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yy") & Suffix, GLB_LongNext) 'Option Date AA
                Case Is = "AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yyyy") & Suffix, GLB_LongNext) 'Option Date AAAA
            End Select


            ' A hyphen is added only when both sides are non-empty, so an Aucun segment leaves no
            ' leading or doubled separator: "AB??" followed by an empty middle stays "AB??".
            If Len(Prefix) > 0 And Len(StockedPrefix) > 0 Then StockedPrefix = StockedPrefix & "-"


            Prefix = UCase(Prefix)

            ' Same character cleanup as for the first segment.
            For i = 1 To Len(Prefix)
                If Mid(Prefix, i, 1) = " " Or Mid(Prefix, i, 1) = "/" Or Mid(Prefix, i, 1) = "\" Or Mid(Prefix, i, 1) = "'" Or Mid(Prefix, i, 1) = """" Or Mid(Prefix, i, 1) = "!" Or Mid(Prefix, i, 1) = "~" Or Mid(Prefix, i, 1) = "@" Or Mid(Prefix, i, 1) = "-" Then
                    Mid(Prefix, i, 1) = "_"
                End If
            Next i



            StockedPrefix = StockedPrefix & Prefix

            ' Snapshot of the first and middle segments, the LIKE stem for the "Relatif à la
            ' suite" mode.
            StockedNext = StockedPrefix


            ' Last segment, sized by GLB_LongSuffix.
            Select Case GLB_Suffix
                Case Is = "Aucun"
                    Prefix = "" 'Option Aucun
                Case Is = "Nom du resp. études"
                    Prefix = Microsoft.VisualBasic.Left(Trim(CostQuote.Text) & Suffix, GLB_LongSuffix) 'Option nom du resp. etudes
                Case Is = "Nom du R.A."
                    Prefix = Microsoft.VisualBasic.Left(Trim(CipherQuote.Text) & Suffix, GLB_LongSuffix) 'Option nom du resp. R.A.
                Case Is = "Nom du groupe"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GroupQuote.Text) & Suffix, GLB_LongSuffix) 'Option nom du groupe
                Case Is = "Numéro de client"
                    Prefix = Trim(CustomerQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No client
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongSuffix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongSuffix)
                    End If
                Case Is = "Numéro de maître d'oeuvre"
                    Prefix = Trim(ForemanQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No maitre d'oeuvre
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongSuffix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongSuffix)
                    End If
                Case Is = "Numéro de bureau d'études"
                    Prefix = Trim(DesignerQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No bureau d'etudes
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongSuffix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongSuffix)
                    End If
                Case Is = "Numéro d'ingénierie"
                    Prefix = Trim(ArchitectQuote.Text)
                    If InStr(Prefix, "(") > 1 Then
                        Prefix = Mid(Prefix, InStr(Prefix, "(") + 1, Len(Prefix) - InStr(Prefix, "(") - 1) 'Option No d'ingenierie
                        Prefix = Microsoft.VisualBasic.Left(Prefix & Suffix, GLB_LongSuffix)
                    Else
                        Prefix = Microsoft.VisualBasic.Left(Suffix, GLB_LongSuffix)
                    End If


                Case Is = "Type de projet"
                    Prefix = Microsoft.VisualBasic.Left(Trim(ComboProjectKind.Text) & Suffix, GLB_LongSuffix) 'Option Type de projet
                Case Is = "Login de l'utilisateur"
                    Prefix = Microsoft.VisualBasic.Left(Trim(GLB_LOGIN) & Suffix, GLB_LongSuffix) 'Option Login de l'utilisateur
                Case Is = "MM.AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yy") & Suffix, GLB_LongSuffix) 'Option Date MM.AA
                Case Is = "MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM.yyyy") & Suffix, GLB_LongSuffix) 'Option Date MM.AAAA
                Case Is = "JJ.MM.AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yy") & Suffix, GLB_LongSuffix) 'Option Date JJ.MM.AA
                Case Is = "JJ.MM.AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd.MM.yyyy") & Suffix, GLB_LongSuffix) 'Option Date JJ.MM.AAAA 
                Case Is = "MMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyy") & Suffix, GLB_LongSuffix) 'Option Date MMAA
                Case Is = "MMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MMyyyy") & Suffix, GLB_LongSuffix) 'Option Date MMAAAA
                Case Is = "JJMMAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyy") & Suffix, GLB_LongSuffix) 'Option Date JJMMAA
                Case Is = "JJMMAAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "ddMMyyyy") & Suffix, GLB_LongSuffix) 'Option Date JJMMAAAA
                Case Is = "JJ"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "dd") & Suffix, GLB_LongSuffix) 'Option Date JJ
                Case Is = "MM"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "MM") & Suffix, GLB_LongSuffix) 'Option Date MM
                Case Is = "AA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yy") & Suffix, GLB_LongSuffix) 'Option Date AA
                Case Is = "AAAA"
                    Prefix = Microsoft.VisualBasic.Left(Format(Now, "yyyy") & Suffix, GLB_LongSuffix) 'Option Date AAAA
            End Select

            ' Same joining rule; afterwards StockedPrefix holds all three segments.
            If Len(Prefix) > 0 And Len(StockedPrefix) > 0 Then StockedPrefix = StockedPrefix & "-"

            Prefix = UCase(Prefix)

            For i = 1 To Len(Prefix)
                If Mid(Prefix, i, 1) = " " Or Mid(Prefix, i, 1) = "/" Or Mid(Prefix, i, 1) = "\" Or Mid(Prefix, i, 1) = "'" Or Mid(Prefix, i, 1) = """" Or Mid(Prefix, i, 1) = "!" Or Mid(Prefix, i, 1) = "~" Or Mid(Prefix, i, 1) = "@" Or Mid(Prefix, i, 1) = "-" Then
                    Mid(Prefix, i, 1) = "_"
                End If
            Next i

            StockedPrefix = StockedPrefix & Prefix

            ' StockedSuffix keeps the full three-segment stem without counter, and the edit check
            ' below compares the current number against it. Example: "AB??", an empty middle and
            ' "C042" give "AB??-C042".
            StockedSuffix = StockedPrefix

            'trouver le resultat le plus grand

            Dim DtMySQL As New MySqlCommand
            Dim DaMySQL As New MySqlDataAdapter
            Dim TbMySQL As New DataTable
            ' The connection comes from Master(); the command itself is only executed on the
            ' MAX(quo_index) path and in the edit check.
            DtMySQL.Connection = Master()
            ' Numbering modes are compared trimmed and case-insensitively; each relative mode
            ' searches existing apparent numbers that start with its own stem.
            If Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au préfixe")) Then
                ' Counter relative to the first segment only. For all three relative modes the
                ' length passed is that of the full stem, not of the LIKE pattern.
                CurrentEstimNum = GetGreatestName("SELECT quo_apparentnumber FROM estimates WHERE quo_apparentnumber LIKE '" & Stocked & "%'", Len(StockedPrefix))
            ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif à la suite")) Then
                ' Counter relative to the first and middle segments.
                CurrentEstimNum = GetGreatestName("SELECT quo_apparentnumber FROM estimates WHERE quo_apparentnumber LIKE '" & StockedNext & "%'", Len(StockedPrefix))
            ElseIf Trim(UCase(GLB_Number)) = Trim(UCase("Relatif au suffixe")) Then
                ' Counter relative to the complete stem.
                CurrentEstimNum = GetGreatestName("SELECT quo_apparentnumber FROM estimates WHERE quo_apparentnumber LIKE '" & StockedPrefix & "%'", Len(StockedPrefix))
            Else
                ' Any other mode counts globally from the highest quo_index in estimates, whatever
                ' the stem.
                DtMySQL.CommandText = "SELECT MAX(quo_index) FROM estimates"
                DaMySQL.SelectCommand = DtMySQL
                DaMySQL.Fill(TbMySQL)
                Dim dvListEstimat As New DataView(TbMySQL)
                ' On an empty table MAX returns NULL, which Convert.ToInt32 rejects; the exception
                ' is swallowed and CurrentEstimNum keeps the value it already had.
                Try
                    CurrentEstimNum = Convert.ToInt32(dvListEstimat(0).Row(0))
                Catch ex As Exception

                End Try
            End If
            DaMySQL.Dispose()


            Prefix = "00000000000000"
            ' Next counter is CurrentEstimNum + 1 formatted with GLB_LongNumber zeros as a mask:
            ' 41 with length 4 gives "0042". A value with more digits than the mask is printed in
            ' full, and the mask is at most 14 zeros.
            Prefix = Format(CurrentEstimNum + 1, Microsoft.VisualBasic.Left(Prefix, GLB_LongNumber)) 'Option Nomber 

            Dim num As String
            num = Prefix

            ' Appends the counter to the stem: "AB??-C042" and "0042" give "AB??-C042-0042". With
            ' every segment set to Aucun the number is the counter alone.
            If Len(Prefix) > 0 And Len(StockedPrefix) > 0 Then StockedPrefix = StockedPrefix & "-"

            StockedPrefix = StockedPrefix & Prefix

            ' For a new estimate the generated number is written without any check.
            If CreatingAnEstimate = True Then
                NumEstimate.Text = StockedPrefix
            ElseIf Trim(NumEstimate.Text) <> "" And Trim(StockedSuffix) <> "" Then
                ' The stem counts as changed when the current number no longer starts with it,
                ' compared case-insensitively. SharedNumIndexEditingEstim must hold the edited
                ' estimate's counter part, otherwise nothing happens.
                If UCase(Microsoft.VisualBasic.Left(NumEstimate.Text, Len(StockedSuffix))) <> UCase(StockedSuffix) And SharedNumIndexEditingEstim <> "" Then
                    Dim checkNum As String

                    ' checkNum keeps the estimate's existing counter under the new stem:
                    ' "AB??-C042" and "0007" give "AB??-C042-0007".
                    checkNum = StockedSuffix

                    If Len(checkNum) > 0 Then
                        checkNum = checkNum & "-"
                    End If

                    checkNum = checkNum & SharedNumIndexEditingEstim
                    Dim ok As Boolean

                    DtMySQL.Connection = Master()
                    ' Looks for estimates already using that candidate number, with the value
                    ' bound as a parameter.
                    DtMySQL.CommandText = "SELECT * FROM estimates WHERE quo_apparentnumber = @num"
                    DtMySQL.Parameters.AddWithValue("@num", checkNum)
                    DaMySQL.SelectCommand = DtMySQL
                    ' Rows from the earlier MAX query may still be in the table, so it is emptied
                    ' before filling.
                    TbMySQL.Rows.Clear()
                    DaMySQL.Fill(TbMySQL)

                    If TbMySQL.Rows.Count > 0 Then

                        ok = False
                        Dim dvListEstimat As New DataView(TbMySQL)

                        ' ok becomes True when one of the matching rows is the estimate being
                        ' edited (SharedEditedIndex). Then the candidate is already its own number
                        ' and is offered; otherwise another estimate owns it, and the freshly
                        ' counted StockedPrefix is offered instead.
                        For i = 0 To dvListEstimat.Count - 1
                            If Convert.ToInt32(dvListEstimat(i).Row("quo_index")) = SharedEditedIndex Then
                                ok = True
                                Exit For
                            End If
                        Next
                        Dim s As Integer

                        s = 0
                        ' GLB_StatusModify 0 asks the user, 1 applies the change silently, and any
                        ' other value leaves the number unchanged.
                        If GLB_StatusModify = 0 Then
                            ' The cursor is reset first so the dialog appears with the normal
                            ' pointer.
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            ' DefaultButton2 makes No the default, so pressing Enter keeps the
                            ' current number.
                            s = MsgBox("Les données composant le numéro de projet ont été modifiées." & vbCrLf & vbCrLf & "Voulez vous changer le numéro de projet : " & Trim(NumEstimate.Text) & " en fonction des modifications. Il deviendra alors : " & IIf(ok, checkNum, StockedPrefix) & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Modifier le numéro de projet ?")
                            If s = MsgBoxResult.Yes Then
                                If ok Then NumEstimate.Text = checkNum Else NumEstimate.Text = StockedPrefix
                            End If
                        ElseIf GLB_StatusModify = 1 Then
                            If ok Then NumEstimate.Text = checkNum Else NumEstimate.Text = StockedPrefix
                        End If

                    Else
                        ' No estimate uses checkNum, so it is offered as is, keeping the existing
                        ' counter.
                        Dim r As Integer

                        r = 0
                        If GLB_StatusModify = 0 Then
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            r = MsgBox("Les données composant le numéro de projet ont été modifiées." & vbCrLf & vbCrLf & "Voulez vous changer le numéro de projet : " & Trim(NumEstimate.Text) & " en fonction des modifications. Il deviendra alors : " & checkNum & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Modifier le numéro de projet ?")
                            If r = MsgBoxResult.Yes Then NumEstimate.Text = checkNum
                        ElseIf GLB_StatusModify = 1 Then
                            NumEstimate.Text = checkNum
                        End If

                    End If

                End If
            End If
        End If
    End Sub

End Class
