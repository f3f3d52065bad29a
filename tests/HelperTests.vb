' The rules of the first commit's own helpers.
Public Class HelperTests

    <Fact>
    Public Sub SpreadSheetLettersFollowExcelColumns()
        Assert.Equal("A", XLRoutines.GetSpreadSheetLetters(1))
        Assert.Equal("Z", XLRoutines.GetSpreadSheetLetters(26))
        ' After Z the letters take a second place: 27 is the first column of the A run, AA, and
        ' 52, twice 26, is its last, AZ.
        Assert.Equal("AA", XLRoutines.GetSpreadSheetLetters(27))
        Assert.Equal("AZ", XLRoutines.GetSpreadSheetLetters(52))
    End Sub

    <Fact>
    Public Sub Chars4SQLTurnsQuotesIntoBackquotes()
        Assert.Equal("l`été `A`", Module1.Chars4SQL("l'été ""A"""))
    End Sub

    ''' <summary>
    ''' Gives the filter a box holding the text and cursor as its sender, then returns the box so
    ''' the text and cursor left by the filter can be checked.
    ''' </summary>
    Private Function Filtered(ByVal Filter As Action(Of Object), ByVal Text As String, ByVal Cursor As Integer) As TextBox
        Dim Box As New TextBox
        Box.Text = Text
        Box.SelectionStart = Cursor
        Filter(Box)
        Return Box
    End Function

    <Fact>
    Public Sub KeyFiltersDropOrReplaceCharactersAndKeepTheCursor()
        Dim Box As TextBox = Filtered(AddressOf Module1.AllowEverythingButPhone, "12a3 (+)", 4)
        Assert.Equal("123 (+)", Box.Text)
        Assert.Equal(3, Box.SelectionStart)
        Assert.Equal("1230", Filtered(AddressOf Module1.AllowOnlyIntegers, "12,30", 5).Text)
        ' Lower case is raised, the hyphen and digit are dropped; two characters go before the
        ' cursor at 5, so it ends at 3.
        Box = Filtered(AddressOf Module1.AllowOnlyAZ, "ab-1c", 5)
        Assert.Equal("ABC", Box.Text)
        Assert.Equal(3, Box.SelectionStart)
        Assert.Equal("l`a `b`", Filtered(AddressOf Module1.AllowEverythingButSQL, "l'a ""b""", 0).Text)
        Assert.Equal("a b c", Filtered(AddressOf Module1.AllowEverythingButFile, "a\b/c", 0).Text)
    End Sub

End Class
