' Pins the exact output of the SQLFormat, DataFormat, DataTableHelper and Document helpers, so a
' change in quoting, NULL handling, number parsing or path splitting shows up as a string
' mismatch.
Imports System.IO
Imports Xunit
Imports FenriLio.Functions
Imports FenriLio.Functions.SQLFormat

Public Class SQLFormatTests
    <Fact>
    Public Sub SingleValuesBecomeClausesJoinedByTheirOperator()
        ' The first clause gets no operator and later ones are joined by the given one;
        ' apostrophes are doubled inside the literal, and Front matching puts % only after the
        ' value.
        Dim where = AddToW("", "City", "O'Hare", eDataType.eText)
        Assert.Equal("(City='O''Hare')", where)
        where = AddToW(where, "Name", "Smi", eDataType.eText, eTextMatchType.Front, eConjuctionOperator.OrOP)
        Assert.Equal("(City='O''Hare') OR (Name LIKE 'Smi%')", where)
        ' A number field keeps the value's leading digits, so "12abc" is expected as 12 unquoted;
        ' an unparsable date or a blank text leaves the existing where text as it was.
        Assert.Equal("(Units=12)", AddToW("", "Units", "12abc", eDataType.eNumber))
        Assert.Equal("x", AddToW("x", "Closed", "not a date", eDataType.eDate))
        Assert.Equal("x", AddToW("x", "Closed", "   ", eDataType.eText))
    End Sub

    <Fact>
    Public Sub CommaListsBecomeInListsOrLikeTerms()
        ' Comma lists are trimmed into IN lists; in a number list the non-numeric "x" is dropped
        ' and the rest stay quoted, and with a match type each entry becomes its own LIKE term
        ' joined by OR.
        Assert.Equal("(State IN ('CA','NY'))", AddToW("", "State", "CA ,  NY", eDataType.eText))
        Assert.Equal("(Units IN ('1','3'))", AddToW("", "Units", "1, x, 3", eDataType.eNumber))
        Assert.Equal("(Name LIKE '%a%' OR Name LIKE '%b%')", AddToW("", "Name", "a,b", eDataType.eText, eTextMatchType.Middle))
    End Sub

    <Fact>
    Public Sub ListsWithNoValidEntryLeaveTheWhereUnchanged()
        ' When every entry in a list is invalid, no clause is added at all, not even an empty IN
        ' ().
        Assert.Equal("x", AddToW("x", "Units", "a, b", eDataType.eNumber))
        Assert.Equal("x", AddToW("x", "Closed", "a, b", eDataType.eDate))
    End Sub
End Class

Public Class DataFormatTests
    <Fact>
    Public Sub SqlLiteralsTurnEmptyValuesIntoNull()
        ' A blank text and an unparsable number or date become NULL, and "0" becomes NULL unless
        ' the second argument allows zero; a blank boolean becomes 0.
        Assert.Equal("'O''Brien'", DataFormat.SqlFormatCharValue("O'Brien"))
        Assert.Equal("NULL", DataFormat.SqlFormatCharValue(""))
        Assert.Equal("NULL", DataFormat.SqlFormatNumberValue("0"))
        Assert.Equal("0", DataFormat.SqlFormatNumberValue("0", True))
        Assert.Equal("NULL", DataFormat.SqlFormatNumberValue("abc"))
        Assert.Equal("NULL", DataFormat.SqlFormatDateValue("someday"))
        Assert.Equal("0", DataFormat.SqlFormatBooleanValue(""))
    End Sub

    <Fact>
    Public Sub NumbersDigitsAndBooleansAreTakenFromText()
        ' Parentheses mean negative, the dollar sign and comma are dropped, and only the first
        ' decimal point counts, so "($1,234.5.6)" gives -1234.56.
        Assert.Equal("-1234.56", DataFormat.GetOnlyNumbersAndDecimal("($1,234.5.6)"))
        Assert.Equal("5551234567", DataFormat.GetOnlyDigits("(555) 123-4567"))
        Assert.Equal("ab12", DataFormat.GetOnlyAlphaNumeric(" a-b 1.2 "))
        Assert.True(DataFormat.GetBooleanFromString("True"))
        ' "-1" counts as true just as "True" does, while "yes" does not.
        Assert.True(DataFormat.GetBooleanFromString("-1"))
        Assert.False(DataFormat.GetBooleanFromString("yes"))
    End Sub
End Class

Public Class DataTableHelperTests
    <Fact>
    Public Sub ColumnTotalReadsNumbersOutOfFormattedCells()
        Dim dt As New DataTable
        dt.Columns.Add("Price", GetType(String))
        dt.Rows.Add("$1,000.50")
        dt.Rows.Add(DBNull.Value)
        ' 1000.50 plus -200 from the parenthesized cell gives 800.5; the DBNull row adds nothing.
        dt.Rows.Add("(200)")
        Assert.Equal(800.5, DataTableHelper.GetDataTableColumnTotal(dt, "Price"))
    End Sub
End Class

Public Class DocumentTests
    <Fact>
    Public Sub NameWithoutExtensionIgnoresADotInTheFolder()
        ' The dot in "my.docs" lies before the last backslash, so it is ignored and the name runs
        ' to the end of the string.
        Assert.Equal("readme", Document.GetDocumentNameWOExtFromPath("C:\my.docs\readme"))
        Assert.Equal("b", Document.GetDocumentNameWOExtFromPath("C:\a\b.txt"))
    End Sub

    <Fact>
    Public Sub RenameWithOverwriteReplacesTheDestination()
        ' A GUID-named folder keeps each run apart, and the recursive delete removes it after the
        ' asserts.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "new.log"), "new")
        File.WriteAllText(Path.Combine(dir, "old.log"), "old")
        ' With overwrite True the existing old.log is deleted first, because File.Move alone will
        ' not replace an existing file.
        Assert.True(Document.RenameFile(Path.Combine(dir, "new.log"), Path.Combine(dir, "old.log"), True))
        Assert.Equal("new", File.ReadAllText(Path.Combine(dir, "old.log")))
        Directory.Delete(dir, True)
    End Sub
End Class
