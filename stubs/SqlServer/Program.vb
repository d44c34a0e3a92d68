' Stands in for Microsoft SQL Server: command line of the stand-in (see README.md).
'   mono SqlServer.exe --port 14330 --db autofin.db --schema AutoFin.sql [--verbose] [data.sql ...]
Module Program
    Function Main(args As String()) As Integer
        Dim port = 14330, db = "autofin.db", schema As String = Nothing, verbose = False, scripts As New List(Of String)
        Dim i = 0
        While i < args.Length
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--db" : i += 1 : db = args(i)
                Case "--schema" : i += 1 : schema = args(i)
                Case "--verbose", "-v" : verbose = True
                Case Else : scripts.Add(args(i))
            End Select
            i += 1
        End While
        Try
            Dim server As New SqlServerStandIn(db, schema) With {.Verbose = verbose}
            Dim isNew = Not IO.File.Exists(db)
            ' Start creates a new file from the schema; the data scripts run before the port opens.
            If isNew AndAlso schema IsNot Nothing Then server.RunScript(schema)
            For Each s In scripts : server.RunScript(s) : Next
            Dim p = server.Start(port)
            Console.WriteLine("SQL Server stand-in on 127.0.0.1," & p & " with " & server.DbFile & (If(isNew, " (new)", "")))
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
    End Function
End Module
