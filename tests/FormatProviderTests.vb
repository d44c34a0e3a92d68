Imports A_Controls_Net
Imports System.Globalization

Public Class FormatProviderTests
    <Fact>
    Public Sub AtPlaceholdersTakeTheValuesCharacters()
        ' Each @ takes the next character of the value, and the other characters of the format are
        ' copied.
        Assert.Equal("12-AB-34", String.Format(New ATT_FormatProvider(), "{0:@@-@@-@@}", "12AB34"))
        ' A value that already holds the dashes is expected to give the same grouped text, without
        ' doubled dashes.
        Assert.Equal("12-AB-34", String.Format(New IXNOTIA_FormatProvider(), "{0:@@-@@-@@}", "12-AB-34"))
        ' An empty value gives ""; a short one stops at the first '@' with no character left.
        Assert.Equal("", String.Format(New IXNOTIA_FormatProvider(), "{0:@@-@@-@@}", ""))
        Assert.Equal("AB-1", String.Format(New IXNOTIA_FormatProvider(), "{0:@@-@@-@@}", "AB1"))
    End Sub

    <Fact>
    Public Sub NothingAndDBNullGiveEmptyTextAndOtherFormatsGoToTheValue()
        Dim old = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched to nl-NL and put back in Finally, so a failed assertion cannot
        ' leave it changed for other tests.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("nl-NL")
        Try
            Dim fp As New IXNOTIA_FormatProvider()
            Assert.Equal("[]", String.Format(fp, "[{0:@@}]", New Object() {Nothing}))
            Assert.Equal("[]", String.Format(fp, "[{0:0.00}]", DBNull.Value))
            ' Ordinary formats go to the value itself, so nl-NL gives a decimal comma.
            Assert.Equal("12,50", String.Format(fp, "{0:0.00}", 12.5))
            Assert.Equal("25-12-2024", String.Format(fp, "{0:dd-MM-yyyy}", New Date(2024, 12, 25)))
            ' A date format applied to a string is expected to give the string unchanged.
            Assert.Equal("abc", String.Format(fp, "{0:dd-MM-yyyy}", "abc"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = old
        End Try
    End Sub
End Class
