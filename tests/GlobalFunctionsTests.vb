Imports A_Controls_Net
Imports System.Data

Public Class GlobalFunctionsTests
    ''' <summary>
    ''' xUnit makes a new test instance, and so a new helper object, for each test.
    ''' </summary>
    Private ReadOnly gf As New A_GlobalFunctions()

    <Fact>
    Public Sub LicencePlatesAreGroupedByLettersAndDigits()
        Dim valid As Boolean
        ' Runs of digits and of letters become groups, and the letters are raised: 12, ABC, 3. The
        ' ByRef flag is expected to be set True.
        Assert.Equal("12-ABC-3", gf.FormatLicensePlate("12abc3", valid))
        Assert.True(valid)
        ' Dashes in the input are ignored, and a run of four digits is split into two groups of
        ' two.
        Assert.Equal("AB-12-34", gf.FormatLicensePlate("ab-1234"))
        Assert.Equal("AB-CD-12", gf.FormatLicensePlate("ABCD12"))
    End Sub

    <Fact>
    Public Sub WrongLicencePlatesAreMarkedInvalid()
        ' The flag is set True before each call, so the test can see each call set it False.
        Dim valid As Boolean = True
        ' A plate whose runs cannot be grouped is expected back without dashes, with its letters
        ' raised, and marked invalid.
        Assert.Equal("A1B2C3", gf.FormatLicensePlate("A1-B2C3", valid))
        Assert.False(valid)
        valid = True
        ' A plate that is too short gives an empty string.
        Assert.Equal("", gf.FormatLicensePlate("12-AB", valid))
        Assert.False(valid)
        valid = True
        Assert.Equal("12345A", gf.FormatLicensePlate("12-345A", valid))
        Assert.False(valid)
    End Sub

    <Fact>
    Public Sub ArgbStringsAndColoursConvertBothWays()
        ' The parts may have spaces after the commas. The string made from the colour is expected
        ' without them.
        Dim c = gf.ARGBStringToColor("255, 10, 20, 30")
        ' Compared through ToArgb, because Color equality also compares names and known-colour
        ' state, not only the channels.
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), c.ToArgb())
        Assert.Equal("255,10,20,30", gf.ARGBColorToString(c))
        ' Three parts, or text that is not numbers, give Color.Empty.
        Assert.Equal(Color.Empty, gf.ARGBStringToColor("10,20,30"))
        Assert.Equal(Color.Empty, gf.ARGBStringToColor("kleur"))
    End Sub

    <Fact>
    Public Sub EigenCDateAndEigenValFallBackOnBadInput()
        Assert.Equal(New Date(2024, 3, 1, 8, 30, 0), gf.EigenCDate(New Date(2024, 3, 1, 8, 30, 0)))
        ' Text that is not a date is expected to give 1 January 1980, or Date.MinValue when True
        ' is passed.
        Assert.Equal(New Date(1980, 1, 1), gf.EigenCDate("geen datum"))
        Assert.Equal(Date.MinValue, gf.EigenCDate("geen datum", True))
        ' This runs under the test runner's own culture, and a comma is still expected to act as
        ' the decimal separator.
        Assert.Equal(12.5, gf.EigenVal("12,5"))
        Assert.Equal(0.0, gf.EigenVal("abc"))
        Assert.Equal(0.0, gf.EigenVal(DBNull.Value))
        Assert.Equal(0.0, gf.EigenVal(Nothing))
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Try
            ' In nl-NL the point is a thousands separator, yet "12.5" is still expected to read as
            ' 12.5.
            Assert.Equal(1234.56, gf.EigenVal("1.234,56"))
            Assert.Equal(12.5, gf.EigenVal("12.5"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub MonthAndDayTablesAreDutchWithLeapYears()
        Dim months As DataTable = Nothing, days As DataTable = Nothing
        ' The tables go in as Nothing and are filled through ByRef. Row 1 is February, with 29
        ' days in 2024 and 28 after the same table is refilled for 2023.
        gf.FillMonths(months, 2024)
        gf.FillDays(days)
        Assert.Equal(12, months.Rows.Count)
        Assert.Equal("januari", months.Rows(0)("Description"))
        Assert.Equal(29, months.Rows(1)("MaxDays"))
        Assert.Equal(31, months.Rows(11)("MaxDays"))
        gf.FillMonths(months, 2023)
        Assert.Equal(28, months.Rows(1)("MaxDays"))
        ' Days are expected to run from Monday to Sunday in Dutch, with Sunday's ID being 7.
        Assert.Equal({"maandag", "zondag"}, {days.Rows(0)("Description"), days.Rows(6)("Description")})
        Assert.Equal(7, days.Rows(6)("ID"))
    End Sub

    <Fact>
    Public Sub XmlIsReadFromAResourceStream()
        Dim xml = "<Periodes><Periode><ID>1</ID><Naam>Week</Naam></Periode><Periode><ID>2</ID><Naam>Maand</Naam></Periode></Periodes>"
        Dim stream As IO.Stream = New IO.MemoryStream(Text.Encoding.UTF8.GetBytes(xml))
        Dim ds As New DataSet()
        ' Each repeated element becomes a row in a table named after it.
        gf.GetXMLfromResource(stream, ds)
        Assert.Equal(2, ds.Tables("Periode").Rows.Count)
        Assert.Equal("Maand", ds.Tables("Periode").Rows(1)("Naam"))
    End Sub

    <Fact>
    Public Sub TableNameIsTheLastPartOfAnEntityName()
        ' The last dot-separated part is taken, and a name without a dot comes back whole.
        Assert.Equal("PlanningAfspraak", gf.StripTableName("dbAutofin.Data.PlanningAfspraak"))
        Assert.Equal("CConstanten", gf.StripTableName("CConstanten"))
    End Sub
End Class
