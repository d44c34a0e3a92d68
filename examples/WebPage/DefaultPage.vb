' Example only: the class behind Default.aspx. It shows what the helpers of TorbeZo.AttWebPage give.
Public Class DefaultPage
    Inherits AttWebPage

    Protected litHelpers As Literal

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then AddScriptToOnLoad("showExample();") ' the body keeps its onLoad in the view state
        IncludeJavaScriptFile("example.js")
        ' The handler must be attached on every request, post backs included, because ASP.NET
        ' raises post-back events after Load; a click on btnPost therefore appends its item after
        ' the list that the next line builds.
        AddHandler FindButton("btnPost").Click, Sub() litHelpers.Text &= "<li>btnPost clicked (post back)</li>"
        ' Assigning Text replaces whatever the literal kept from the previous request, so the list
        ' reflects only the current request, plus the click item added later.
        litHelpers.Text = String.Concat(
            "<li>BodyControl: ", BodyControl.TagName, ", HeaderControl: ", HeaderControl.TagName, "</li>",
            "<li>AddScriptToOnLoad: body onLoad = ", BodyControl.Attributes("onLoad"), "</li>",
            "<li>IncludeJavaScriptFile: head controls = ", HeaderControl.Controls.Count, "</li>",
            "<li>FindButton(""btnPost""): ", FindButton("btnPost").Text, ", FindButton(""litHelpers"") Is Nothing: ", FindButton("litHelpers") Is Nothing, "</li>",
            "<li>FindScriptManager: ", FindScriptManager().ID, "</li>",
            "<li>GetNumericParameterValue(""id""): ", GetNumericParameterValue("id"), "</li>",
            "<li>Referrer: ", Server.HtmlEncode(Referrer), ", CheckReferrer(""Default.aspx""): ", CheckReferrer("Default.aspx"), "</li>",
            "<li>ScriptName: ", ScriptName, ", ShortScriptName: ", ShortScriptName, "</li>",
            "<li>UrlPath: ", UrlPath, "</li>")
    End Sub
End Class
