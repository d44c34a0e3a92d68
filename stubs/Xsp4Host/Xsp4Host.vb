' Stands in for the xsp4 command of Debian's mono-xsp4. That xsp4.exe (4.2) stops at start under Mono 6.8
' (TypeLoadException: its server classes name Mono.Security's old TLS types, which Mono 6 dropped).
' Like xsp4 it hosts Mono's own ASP.NET (System.Web) for a folder; plain HTTP through HttpListener.
' It takes xsp4's options: --address, --port, --root, --nonstop.
Module Xsp4Host
    Function Main(args As String()) As Integer
        Dim address = "0.0.0.0", port = "9000", root = Environment.CurrentDirectory, nonstop = False
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--address" : i += 1 : address = args(i)
                Case "--port" : i += 1 : port = args(i)
                Case "--root" : i += 1 : root = IO.Path.GetFullPath(args(i))
                Case "--nonstop" : nonstop = True
            End Select
        Next
        Dim host = CType(ApplicationHost.CreateApplicationHost(GetType(AspNetHost), "/", root), AspNetHost)
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add($"http://{If(address = "0.0.0.0", "*", address)}:{port}/")
        listener.Start()
        Console.WriteLine("Listening on address: {0}, port: {1}, root directory: {2}", address, port, root)
        If Not nonstop Then
            Console.WriteLine("Hit Return to stop the server.")
            Call New Threading.Thread(Sub()
                                          Console.ReadLine()
                                          Environment.Exit(0)
                                      End Sub).Start()
        End If
        ' Requests are served one at a time on this thread, so a slow page holds up every later
        ' request. The command this stands in for serves requests concurrently.
        Do
            Dim ctx = listener.GetContext()
            Try
                Dim body As New IO.MemoryStream()
                ctx.Request.InputStream.CopyTo(body)
                Dim headers = ctx.Request.Headers.AllKeys.Select(Function(k) k & ":" & ctx.Request.Headers(k)).ToArray()
                Dim reply = host.Process(ctx.Request.HttpMethod, ctx.Request.Url.AbsolutePath, ctx.Request.Url.Query.TrimStart("?"c),
                                         headers, body.ToArray(), ctx.Request.LocalEndPoint.Port)
                ctx.Response.StatusCode = reply.Status
                For Each h In reply.Headers
                    Dim colon = h.IndexOf(":"c)
                    If Not h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then ctx.Response.Headers.Add(h.Substring(0, colon), h.Substring(colon + 1).Trim())
                Next
                ctx.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        Loop
    End Function
End Module

<Serializable>
Public Class Reply
    Public Status As Integer = 200
    Public Headers As New List(Of String)
    Public Body As Byte()
End Class

''' <summary>Lives in the ASP.NET application domain and runs one request there.</summary>
Public Class AspNetHost
    Inherits MarshalByRefObject

    Public Function Process(verb As String, path As String, query As String, headers As String(), body As Byte(), port As Integer) As Reply
        Dim wr As New WorkerRequest(verb, path, query, headers, body, port)
        HttpRuntime.ProcessRequest(wr)
        wr.Done.WaitOne()
        wr.Reply.Body = wr.Output.ToArray()
        Return wr.Reply
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class

Friend Class WorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly verb, path As String, headers As String(), body As Byte(), port As Integer
    Public ReadOnly Reply As New Reply(), Output As New IO.MemoryStream(), Done As New Threading.ManualResetEvent(False)

    Sub New(verb As String, path As String, query As String, headers As String(), body As Byte(), port As Integer)
        MyBase.New(path.TrimStart("/"c), query, IO.TextWriter.Null)
        Me.verb = verb : Me.path = path : Me.headers = headers : Me.body = body : Me.port = port
    End Sub

    Private Function Header(name As String) As String
        Dim h = headers.FirstOrDefault(Function(x) x.StartsWith(name & ":", StringComparison.OrdinalIgnoreCase))
        Return h?.Substring(name.Length + 1)
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return verb
    End Function
    ' The whole path names the page, as in xsp4 (SimpleWorkerRequest would take all after its first
    ' folder as path info, so pages in folders were not found).
    Public Overrides Function GetUriPath() As String
        Return path
    End Function
    Public Overrides Function GetFilePath() As String
        Return path
    End Function
    Public Overrides Function GetPathInfo() As String
        Return ""
    End Function
    Public Overrides Function GetFilePathTranslated() As String
        Return IO.Path.Combine(HttpRuntime.AppDomainAppPath, path.TrimStart("/"c))
    End Function
    Public Overrides Function GetLocalPort() As Integer
        Return port
    End Function
    Public Overrides Function GetKnownRequestHeader(index As Integer) As String
        Return Header(GetKnownRequestHeaderName(index))
    End Function
    Public Overrides Function GetUnknownRequestHeader(name As String) As String
        Return Header(name)
    End Function
    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body
    End Function
    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function
    Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
        Reply.Status = statusCode
    End Sub
    Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
        Reply.Headers.Add(GetKnownResponseHeaderName(index) & ":" & value)
    End Sub
    Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
        Reply.Headers.Add(name & ":" & value)
    End Sub
    Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
        Output.Write(data, 0, length)
    End Sub
    Public Overrides Sub SendResponseFromFile(filename As String, offset As Long, length As Long)
        Dim bytes = IO.File.ReadAllBytes(filename)
        Output.Write(bytes, CInt(offset), CInt(If(length < 0, bytes.Length - offset, length)))
    End Sub
    ''' <summary>
    ''' Nothing is sent on a flush. The whole response is sent only after EndOfRequest, so a page
    ''' that flushes early is not streamed to the client.
    ''' </summary>
    Public Overrides Sub FlushResponse(finalFlush As Boolean)
    End Sub
    Public Overrides Sub EndOfRequest()
        Done.Set()
    End Sub
End Class
