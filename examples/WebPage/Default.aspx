<%-- Example only: a page on TorbeZo.AttWebPage; its class WebPage.DefaultPage (Visual Basic) is compiled into bin/WebPage.dll.
     The page holds no code: Language="C#" only picks the compiler for the markup class that ASP.NET generates
     (Mono has no VB page compiler unless vbnc is installed). --%>
<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebPage.DefaultPage" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>AttWebPage example</title>
</head>
<body runat="server">
    <form id="form1" runat="server">
        <asp:ScriptManager ID="smExample" runat="server" />
        <h1>AttWebPage example</h1>
        <p>Try <a href="Default.aspx?id=42">?id=42</a>, <a href="Default.aspx?id=abc">?id=abc</a>, or post back:
            <asp:Button ID="btnPost" runat="server" Text="Post back" /></p>
        <ul><asp:Literal ID="litHelpers" runat="server" /></ul>
        <p id="onload">The onLoad script has not run.</p>
    </form>
</body>
</html>
