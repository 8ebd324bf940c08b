' CommonClass rules that the jobs rest on: key filters of the input fields, "^"-separated
' words of the INI files, Excel column names, the combo tables and the licence key's length.
Public Class CommonClassTests

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so every test here gets its own
    ''' CommonClass.
    ''' </summary>
    Private ReadOnly clsTarget As New CommonClass

    <Fact>
    Public Sub CheckInputKey_FiltersByInputType()
        ' A single quote is refused even under InputType.All, while the Number filter lets the
        ' control character with code 22 through along with digits.
        Assert.False(clsTarget.CheckInputKey("'"c, CommonClass.InputType.All))
        Assert.True(clsTarget.CheckInputKey(ChrW(22), CommonClass.InputType.Number))
        Assert.True(clsTarget.CheckInputKey("7"c, CommonClass.InputType.Number))
        ' The minus sign is kept out of Number but passes under NumericPointMinus, and a letter
        ' passes only the AlphaNum case of the two tried.
        Assert.False(clsTarget.CheckInputKey("-"c, CommonClass.InputType.Number))
        Assert.True(clsTarget.CheckInputKey("-"c, CommonClass.InputType.NumericPointMinus))
        Assert.False(clsTarget.CheckInputKey("a"c, CommonClass.InputType.NumericPoint))
        Assert.True(clsTarget.CheckInputKey("a"c, CommonClass.InputType.AlphaNum))
    End Sub

    <Fact>
    Public Sub GetWord_SplitsOnTheSeparator()
        ' Words are counted from 1, asking past the last word gives an empty string, and text
        ' without the separator is its own first word.
        Assert.Equal("3", clsTarget.GetWord("3^売上", "^", 1))
        Assert.Equal("売上", clsTarget.GetWord("3^売上", "^", 2))
        Assert.Equal("", clsTarget.GetWord("3^売上", "^", 3))
        Assert.Equal("売上", clsTarget.GetWord("売上", "^", 1))
        Assert.Equal("", clsTarget.GetWord("売上", "^", 2))
    End Sub

    <Fact>
    Public Sub GetExcelColumn_NamesColumns()
        ' Columns are 1-based in bijective base 26: 27 is 1×26+1, giving AA, and 53 is 2×26+1,
        ' giving BA.
        Assert.Equal("A", clsTarget.GetExcelColumn(1))
        Assert.Equal("Z", clsTarget.GetExcelColumn(26))
        Assert.Equal("AA", clsTarget.GetExcelColumn(27))
        Assert.Equal("BA", clsTarget.GetExcelColumn(53))
    End Sub

    <Fact>
    Public Sub GetKbnTable_AddsBlankRowOnlyWhenAsked()
        ' With True, a blank CODE row comes first, so [RH] sits at index 2 and [RF] is still the
        ' last row.
        Dim tblRowSetup As DataTable = clsTarget.GetKbnTable("ROWSETUP", True)
        Assert.Equal("", tblRowSetup.Rows(0)("CODE"))
        Assert.Equal("[RH]", tblRowSetup.Rows(2)("CODE"))
        Assert.Equal("[RF]", tblRowSetup.Rows(tblRowSetup.Rows.Count - 1)("CODE"))
        ' With False, no blank row is added, so SORT's table has just its two own rows.
        Assert.Equal(2, clsTarget.GetKbnTable("SORT", False).Rows.Count)
    End Sub

    <Fact>
    Public Sub CheckLicense_RefusesWrongLength()
        ' Keys of 0, 13, 16 and 19 characters are all refused by CheckLicense, whatever letters
        ' they hold.
        Assert.False(clsTarget.CheckLicense(""))
        Assert.False(clsTarget.CheckLicense("ABCDEFGHIJKLM"))
        Assert.False(clsTarget.CheckLicense("ABCDEFGHIJKLMNOP"))
        Assert.False(clsTarget.CheckLicense("ABCDEFGHIJKLMNUSER1"))
        Assert.True(clsTarget.CheckLicenseAdmin(""))
    End Sub

End Class
