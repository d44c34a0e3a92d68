Imports A_Controls_Net

Public Class FormatProviderTests
    <Fact>
    Public Sub AtPlaceholdersTakeTheValuesCharacters()
        Assert.Equal("12-AB-34", String.Format(New ATT_FormatProvider(), "{0:@@-@@-@@}", "12AB34"))
    End Sub
End Class
