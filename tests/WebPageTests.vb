''' <summary>
''' Starts the example web page under xsp4host.exe run by Mono on a free loopback port, fetches it
''' over HTTP and checks the HTML that the page helpers produce. The solution root is found by
''' walking up from the test's base directory. A second request serves a copy of the page from a
''' folder whose name contains a dot and expects the short script name Default. The Finally kills
''' the host whatever the outcome.
''' </summary>
Public Class WebPageTests
    <Fact>
    Public Sub ExamplePageServedShowsTheHelpersAtWork()
        Dim root = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up until GarageSuite.sln is found; with no such file, root becomes Nothing and the
        ' loop throws.
        Do Until IO.File.Exists(IO.Path.Combine(root.FullName, "GarageSuite.sln")) : root = root.Parent : Loop
        Dim host = IO.Path.Combine(root.FullName, "stubs", "Xsp4Host", "bin")
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 makes the system pick a free port, which is released again for the host to bind.
        free.Start() : Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port : free.Stop()
        ' The command of the README: xsp4's options, run by the stand-in for Debian's broken xsp4.
        Dim psi As New ProcessStartInfo("mono", $"""{host}/xsp4host.exe"" --address 127.0.0.1 --port {port} --root ""{root.FullName}/examples/WebPage"" --nonstop") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' MONO_PATH lets Mono resolve the host's assemblies from its bin folder.
        psi.EnvironmentVariables("MONO_PATH") = host
        Dim xsp = Process.Start(psi)
        Try
            Dim html As String = Nothing
            ' Retries while the server starts, up to 100 tries 300 ms apart; the When filter lets
            ' the last failure propagate.
            For i = 1 To 100
                Try
                    html = New Net.WebClient().DownloadString($"http://127.0.0.1:{port}/Default.aspx?id=42")
                    Exit For
                Catch ex As Net.WebException When i < 100
                    Threading.Thread.Sleep(300)
                End Try
            Next
            Assert.Contains("<body onLoad=""showExample();"">", html)
            Assert.Matches("<head>(?s:.*)<script language=""javascript"" src=""example.js""></script></head>", html)
            Assert.Contains("GetNumericParameterValue(""id""): 42<", html)
            ' The same page in a folder with a dot in its name.
            Dim dotted = IO.Path.Combine(root.FullName, "examples", "WebPage", "v1.0")
            IO.Directory.CreateDirectory(dotted)
            IO.File.Copy(IO.Path.Combine(root.FullName, "examples", "WebPage", "Default.aspx"), IO.Path.Combine(dotted, "Default.aspx"), True)
            Try
                html = New Net.WebClient().DownloadString($"http://127.0.0.1:{port}/v1.0/Default.aspx")
            Finally
                ' Deleting in Finally leaves the examples folder unchanged even when the request
                ' fails.
                IO.Directory.Delete(dotted, True)
            End Try
            Assert.Contains("ShortScriptName: Default<", html)
        Finally
            xsp.Kill()
            xsp.WaitForExit()
        End Try
    End Sub
End Class
