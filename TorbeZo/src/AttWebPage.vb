' Base page that gives derived ASP.NET pages helpers for their markup and request data.
' BodyControl and HeaderControl depend on FindGenericControlByTagName, which scans only the page's
' direct children, so body or head must be a server control at the top level or Nothing comes
' back. AddScriptToOnLoad builds on BodyControl. IncludeJavaScriptFile uses the page's own Header
' instead of HeaderControl. The other members read request values: referrer, script name, URL
' folder and integer parameters.
Imports System.Web.UI

''' <summary>
''' Contains commonly used extension methods for webpages
''' </summary>
Public Class AttWebPage
    Inherits System.Web.UI.Page

#Region " BodyControl"

    Public ReadOnly Property BodyControl() As System.Web.UI.HTMLControls.HTMLGenericControl
        Get
            ' Each access scans the page's controls again; nothing is cached.
            Return FindGenericControlByTagName("body")
        End Get
    End Property

    Public ReadOnly Property HeaderControl() As System.Web.UI.HTMLControls.HTMLGenericControl
        Get
            Return FindGenericControlByTagName("head")
        End Get
    End Property

    Public ReadOnly Property Referrer() As String
        Get
            ' Nothing when the request carries no usable referrer. CheckReferrer relies on this.
            If (Request.UrlReferrer Is Nothing) Then Return Nothing
            Return Request.UrlReferrer.ToString()
        End Get
    End Property

    Public ReadOnly Property ScriptName() As String
        Get
            Return Request.ServerVariables("SCRIPT_NAME")
        End Get
    End Property

    Public ReadOnly Property ShortScriptName() As String
        Get
            Dim script As String
            script = Me.ScriptName
            ' For "/app/sub/page.aspx", the dot after the last slash sits at index 13, giving
            ' "/app/sub/page". The second step cuts after the last slash at index 8, giving
            ' "page". A name without a dot keeps its extension-free form.
            If (script.IndexOf(".", script.LastIndexOf("/") + 1) >= 0) Then
                script = script.Substring(0, script.IndexOf(".", script.LastIndexOf("/") + 1))
            End If
            If (script.IndexOf("/") >= 0) Then
                script = script.Substring(Me.ScriptName.LastIndexOf("/") + 1)
            End If
            Return script
        End Get
    End Property

    Public ReadOnly Property UrlPath() As String
        Get
            Dim url As String
            url = Request.Url.AbsoluteUri
            url = url.Substring(0, url.LastIndexOf("/") + 1)
            Return url
        End Get
    End Property

#End Region

    Public Sub AddScriptToOnLoad(ByVal script As String)
        If (Not Me.BodyControl Is Nothing) Then
            With Me.BodyControl.Attributes
                ' Script is appended with no separator, so each piece should end with ";". On the
                ' first call the missing attribute is treated as empty.
                .Item("onLoad") = .Item("onLoad") + script
            End With
        End If
    End Sub

    Public Sub IncludeJavaScriptFile(ByVal script As String)
        Dim importNode As New System.Web.UI.HTMLControls.HTMLGenericControl("script")
        importNode.Attributes.Add("language", "javascript")
        importNode.Attributes.Add("src", script)
        ' Header is the page's head server control. The new script element is added as its child.
        Header.Controls.Add(importNode)
    End Sub

    Public Function CheckReferrer(ByVal urlPart As String) As Boolean
        If (Referrer Is Nothing) Then Return False

        ' Case-sensitive substring test against the full referrer URL, query string included.
        Return Referrer.Contains(urlPart)
    End Function

    Public Function FindButton(ByVal id As String) As System.Web.UI.WebControls.Button
        Dim obj As System.Web.UI.Control

        obj = FindControl(id)
        If (obj Is Nothing) Then Return Nothing

        If (TypeOf (obj) Is System.Web.UI.WebControls.Button) Then
            Return CType(obj, System.Web.UI.WebControls.Button)
        Else
            Return Nothing
        End If
    End Function

    Public Function FindGenericControlByTagName(ByVal tagName As String) As System.Web.UI.HTMLControls.HTMLGenericControl
        For Each obj As System.Web.UI.Control In Me.Controls
            If (TypeOf obj Is HTMLControls.HTMLGenericControl) Then
                Dim genericControl As HTMLControls.HTMLGenericControl

                genericControl = DirectCast(obj, HTMLControls.HTMLGenericControl)
                ' Tag names are compared case-insensitively through ToUpper.
                If (genericControl.TagName.ToUpper() = tagName.ToUpper()) Then
                    Return genericControl
                End If
            End If
        Next

        Return Nothing
    End Function

    Public Function FindScriptManager() As System.Web.UI.ScriptManager
        ' Only direct children of the form are checked, so a nested ScriptManager is not found.
        For Each obj As System.Web.UI.Control In Form.Controls
            If (TypeOf obj Is System.Web.UI.ScriptManager) Then
                Return DirectCast(obj, System.Web.UI.ScriptManager)
            End If
        Next

        Return Nothing
    End Function

    Public Function GetNumericParameterValue(ByVal key As String) As Integer
        Dim result As Integer

        ' A missing or non-integer parameter yields -1. A real value of -1 cannot be told apart
        ' from that case.
        If (Integer.TryParse(Request.Params(key), result)) Then
            Return result
        Else
            Return -1
        End If
    End Function
End Class
