Imports TorbeZo

Public Class TorbeZoTests
    <Fact>
    Public Sub WebResponseJoinsReturnValueAndItemsWithCarets()
        Dim r As New AttWebResponse() With {.ReturnValue = 7}
        Assert.Equal("7", r.ToString())
        ' Each item follows a caret after the return value, so Nothing still adds an empty last
        ' field and a trailing caret.
        Assert.Equal("7^Opgeslagen^42^", r.ToString("Opgeslagen", 42, Nothing))
    End Sub

    <Fact>
    Public Sub WebResponseErrorKeepsItsCode()
        Dim r As New AttWebResponse()
        Assert.Equal("-1^Geen verbinding", r.ToError("Geen verbinding"))
        ' ToError with only a message stores -1 as ReturnValue, which ToString then reports.
        Assert.Equal("-1", r.ToString())
        Assert.Equal("3^Fout", r.ToError(3, "Fout"))
    End Sub

    <Fact>
    Public Sub WebResponseExIsRepliedAsJson()
        Dim r As New AttWebResponseEx() With {.Success = True, .Message = "ok", .ReturnValue = 12}
        Dim json = New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(r)
        ' The expected text fixes the property order Success, Message, ReturnValue.
        Assert.Equal("{""Success"":true,""Message"":""ok"",""ReturnValue"":12}", json)
    End Sub

    <Fact>
    Public Sub TestDataTableHoldsSevenFruitsInOrder()
        Dim t As New Testing.TestDataTable()
        ' ItemID runs 1 to 7 in row order.
        Assert.Equal(Enumerable.Range(1, 7), t.Rows.Cast(Of Data.DataRow)().Select(Function(r) CInt(r("ItemID"))))
        Assert.Equal("Banana", t.Select("ItemID = 4")(0)("Description"))
        ' Row index 6 is the seventh and last row.
        Assert.Equal("Kiwi", t.Rows(6)("Description"))
    End Sub
End Class
