' Stands in for Microsoft SQL Server (part of the SQL Server stand-in, see README.md):
' runs T-SQL batches on SQLite (Mono.Data.Sqlite) after translating the T-SQL this project sends.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>What one statement of a batch gave: a result set, a row count, a transaction change or an error.</summary>
Friend Class StmtResult
    Public Names As String(), Types As TdsType(), Identity As Boolean(), Rows As New List(Of Object())
    Public BaseTable As String(), BaseColumn As String(), IsKey As Boolean(), NotNull As Boolean()
    Public Count As Integer = -1, CurCmd As UShort
    Public Tran As Byte      ' 8 begin, 9 commit, 10 rollback (ENVCHANGE types)
    Public [Error] As String
End Class

''' <summary>One client session on the SQLite file: its connection, open transaction, SET options.</summary>
Friend Class SqlEngine
    Implements IDisposable

    Private ReadOnly conn As SqliteConnection
    Private ReadOnly server As SqlServerStandIn
    Private tranCount As Integer
    Public FmtOnly, KeyInfo, NoCount As Boolean
    Private Const RX As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    Public Sub New(server As SqlServerStandIn)
        Me.server = server
        conn = New SqliteConnection("Data Source=" & server.DbFile & ";Version=3;")
        conn.Open()
        ' A session waits at most 10 seconds for another connection's lock on the file and then
        ' fails, unlike SQL Server, which by default waits without limit.
        Using c = New SqliteCommand("PRAGMA busy_timeout = 10000", conn) : c.ExecuteNonQuery() : End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        conn.Dispose()
    End Sub

    ''' <summary>Pooled connection handed out again: no transaction and no options survive.</summary>
    Public Sub Reset()
        If tranCount > 0 Then RollbackTran()
        FmtOnly = False : KeyInfo = False : NoCount = False
    End Sub

    Public Function BeginTran() As Boolean
        tranCount += 1
        If tranCount > 1 Then Return False
        Exec("BEGIN") : Return True
    End Function

    Public Function CommitTran() As Boolean
        If tranCount = 0 Then Throw New Exception("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount -= 1
        If tranCount > 0 Then Return False
        Exec("COMMIT") : Return True
    End Function

    Public Sub RollbackTran()
        If tranCount = 0 Then Throw New Exception("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount = 0
        Exec("ROLLBACK")
    End Sub

    Private Sub Exec(sql As String)
        Using c = New SqliteCommand(sql, conn) : c.ExecuteNonQuery() : End Using
    End Sub

    ''' <summary>Runs each statement of a batch; stops after the first error.</summary>
    Public Function RunBatch(sql As String, params As Dictionary(Of String, Object)) As List(Of StmtResult)
        Dim list As New List(Of StmtResult)
        For Each stmt In SplitStatements(sql)
            Dim res As New StmtResult
            Try
                RunStatement(stmt, params, res)
            Catch ex As Exception
                res.Error = ex.Message
                server.Trace("  error: " & ex.Message)
            End Try
            list.Add(res)
            ' The batch ends at the first failing statement, whereas SQL Server goes on after most
            ' statement-level errors.
            If res.Error IsNot Nothing Then Exit For
        Next
        Return list
    End Function

    Private Sub RunStatement(stmt As String, params As Dictionary(Of String, Object), res As StmtResult)
        Dim m As Match
        If Regex.IsMatch(stmt, "^BEGIN\s+TRAN(SACTION)?\b", RX) Then
            If BeginTran() Then res.Tran = 8
        ElseIf Regex.IsMatch(stmt, "^COMMIT(\s+(TRAN|TRANSACTION|WORK)\b.*)?$", RX) Then
            If CommitTran() Then res.Tran = 9
        ElseIf Regex.IsMatch(stmt, "^ROLLBACK(\s+(TRAN|TRANSACTION|WORK)\b.*)?$", RX) Then
            RollbackTran() : res.Tran = 10
        ElseIf Regex.IsMatch(stmt, "^SET\s+@\w+\s*=", RX) Then
            m = Regex.Match(stmt, "^SET\s+(@\w+)\s*=\s*(.*)$", RX)
            If Not FmtOnly Then params(m.Groups(1).Value) = Scalar("SELECT " & Translate(m.Groups(2).Value), params)
        ElseIf Regex.IsMatch(stmt, "^SET\s+\w+", RX) Then
            m = Regex.Match(stmt, "^SET\s+(\w+)\s*(\w*)", RX)
            Dim isOn = m.Groups(2).Value.ToUpperInvariant() = "ON"
            ' Any other SET option, such as DATEFORMAT or XACT_ABORT, is accepted and has no
            ' effect here, unlike SQL Server, which applies it.
            Select Case m.Groups(1).Value.ToUpperInvariant()
                Case "FMTONLY" : FmtOnly = isOn
                Case "NO_BROWSETABLE" : KeyInfo = isOn
                Case "NOCOUNT" : NoCount = isOn
            End Select
        ElseIf Regex.IsMatch(stmt, "^(EXEC(UTE)?\s+)?(\[?dbo\]?\.)?\[?sp_tables\]?$", RX) Then
            SpTables(params, res)
        Else
            Dim sql = Translate(stmt)
            Dim isQuery = Regex.IsMatch(sql, "^\s*(SELECT|WITH|VALUES|PRAGMA)\b", RX)
            If FmtOnly AndAlso Not isQuery Then Return
            Using cmd = New SqliteCommand(sql, conn)
                Bind(cmd, sql, params)
                If isQuery Then
                    ReadResult(cmd, res)
                Else
                    res.Count = cmd.ExecuteNonQuery()
                    Select Case Regex.Match(sql, "^\s*(\w+)").Groups(1).Value.ToUpperInvariant()
                        Case "INSERT" : res.CurCmd = &HC3
                        Case "DELETE" : res.CurCmd = &HC4
                        Case "UPDATE" : res.CurCmd = &HC5
                        Case Else : res.Count = -1
                    End Select
                End If
            End Using
        End If
    End Sub

    ''' <summary>Binds every @name the statement uses; dates as 'yyyy-MM-dd HH:mm:ss.fff', booleans as 0/1.</summary>
    Private Shared Sub Bind(cmd As SqliteCommand, sql As String, params As Dictionary(Of String, Object))
        If params Is Nothing Then Return
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Regex.Matches(sql, "(?<![@\w])@\w+")
            Dim key = params.Keys.FirstOrDefault(Function(k) String.Equals(k, m.Value, StringComparison.OrdinalIgnoreCase))
            If key Is Nothing OrElse Not seen.Add(key) Then Continue For
            Dim v = params(key)
            If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
            ' Decimals are bound as Double, so an exact SQL Server decimal value may come back
            ' rounded.
            If TypeOf v Is Decimal Then v = CDbl(v)
            If TypeOf v Is Guid OrElse TypeOf v Is TimeSpan Then v = v.ToString()
            cmd.Parameters.Add(New SqliteParameter(m.Value, If(v, DBNull.Value)))
        Next
    End Sub

    Private Function Scalar(sql As String, params As Dictionary(Of String, Object)) As Object
        Using cmd = New SqliteCommand(sql, conn)
            Bind(cmd, sql, params)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Reads a result set; column types come from the schema's declared types, else from the values.</summary>
    Private Sub ReadResult(cmd As SqliteCommand, res As StmtResult)
        Using r = cmd.ExecuteReader()
            Dim n = r.FieldCount
            res.Names = New String(n - 1) {} : res.Types = New TdsType(n - 1) {} : res.Identity = New Boolean(n - 1) {}
            Dim decl(n - 1) As String
            For i = 0 To n - 1
                res.Names(i) = r.GetName(i)
                ' SQL Server names a column as the query writes it (SELECT pact_naam gives pact_naam); SQLite gives the declared spelling.
                Dim written = Regex.Match(cmd.CommandText, "(?<![\w@])" & Regex.Escape(res.Names(i)) & "(?!\w)", RegexOptions.IgnoreCase)
                If written.Success Then res.Names(i) = written.Value
                decl(i) = r.GetDataTypeName(i)
                ' Every column declared INTEGER is flagged as identity, where SQL Server flags
                ' only the IDENTITY column.
                res.Identity(i) = decl(i) = "INTEGER"
            Next
            If KeyInfo Then
                res.BaseTable = New String(n - 1) {} : res.BaseColumn = New String(n - 1) {} : res.IsKey = New Boolean(n - 1) {} : res.NotNull = New Boolean(n - 1) {}
                Dim schema = r.GetSchemaTable()
                For i = 0 To n - 1
                    Dim row = schema.Rows(i)
                    res.BaseTable(i) = TryCast(row("BaseTableName"), String)
                    res.BaseColumn(i) = TryCast(row("BaseColumnName"), String)
                Next
                For i = 0 To n - 1
                    If res.BaseTable(i) Is Nothing Then Continue For
                    Dim info = ColumnInfo(res.BaseTable(i))
                    res.IsKey(i) = info.ContainsKey(res.BaseColumn(i)) AndAlso info(res.BaseColumn(i)) = 2
                    res.NotNull(i) = info.ContainsKey(res.BaseColumn(i)) AndAlso info(res.BaseColumn(i)) >= 1
                Next
            End If
            If Not FmtOnly Then
                While r.Read()
                    Dim vals(n - 1) As Object
                    For i = 0 To n - 1 : vals(i) = ValueOf(r, i) : Next
                    res.Rows.Add(vals)
                End While
            End If
            For i = 0 To n - 1
                Dim t As TdsType = TdsType.FromSqlName(decl(i))
                If t Is Nothing AndAlso server.CastTypes.ContainsKey(res.Names(i)) Then t = TdsType.FromSqlName(server.CastTypes(res.Names(i)))
                If t Is Nothing Then
                    Dim first = res.Rows.Select(Function(row) row(i)).FirstOrDefault(Function(v) Not IsDBNull(v))
                    t = TdsType.FromValue(first)
                    If t.Code = TdsType.NVARCHAR AndAlso res.Rows.Any(Function(row) TypeOf row(i) Is String AndAlso CStr(row(i)).Length > 4000) Then t.Size = &HFFFF
                End If
                If res.NotNull IsNot Nothing AndAlso res.NotNull(i) Then t.Fixed = t.FixedCode <> 0
                res.Types(i) = t
            Next
            res.Count = res.Rows.Count : res.CurCmd = &HC1
        End Using
    End Sub

    ''' <summary>Per column of a table: 2 key (an identity column alone when the table has one), 1 NOT NULL, 0 nullable.</summary>
    Private Function ColumnInfo(table As String) As Dictionary(Of String, Integer)
        Dim cols As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Using cmd = New SqliteCommand("PRAGMA table_info([" & table.Replace("]", "]]") & "])", conn), r = cmd.ExecuteReader()
            While r.Read()
                cols(CStr(r("name"))) = If(Convert.ToInt64(r("pk")) > 0, 2, If(Convert.ToInt64(r("notnull")) > 0, 1, 0))
            End While
        End Using
        Return cols
    End Function

    Private Shared Function ValueOf(r As SqliteDataReader, i As Integer) As Object
        Try
            Return r.GetValue(i)
        Catch
            Try
                Return r.GetString(i)
            Catch
                Return DBNull.Value
            End Try
        End Try
    End Function

    ''' <summary>sp_tables: every table and view, filtered by @table_name (LIKE) and @table_type.</summary>
    Private Sub SpTables(params As Dictionary(Of String, Object), res As StmtResult)
        Dim p = Function(name As String) As String
                    Dim k = params?.Keys.FirstOrDefault(Function(x) String.Equals(x, name, StringComparison.OrdinalIgnoreCase))
                    Return If(k Is Nothing OrElse IsDBNull(params(k)), Nothing, CStr(params(k)))
                End Function
        Dim sql = "SELECT @db AS TABLE_QUALIFIER, 'dbo' AS TABLE_OWNER, name AS TABLE_NAME, " &
                  "CASE type WHEN 'view' THEN 'VIEW' ELSE 'TABLE' END AS TABLE_TYPE, '' AS REMARKS FROM sqlite_master " &
                  "WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name LIKE @name ESCAPE '\'"
        Dim types = p("@table_type")
        If types IsNot Nothing Then
            sql &= " AND ((type = 'table' AND @types LIKE '%''TABLE''%') OR (type = 'view' AND @types LIKE '%''VIEW''%'))"
        End If
        Dim args As New Dictionary(Of String, Object) From {{"@db", server.DatabaseName}, {"@name", If(p("@table_name"), "%")}, {"@types", If(types, "")}}
        Using cmd = New SqliteCommand(sql & " ORDER BY TABLE_TYPE, TABLE_NAME", conn)
            Bind(cmd, cmd.CommandText, args)
            ReadResult(cmd, res)
        End Using
        For i = 0 To res.Types.Length - 1 : res.Types(i) = TdsType.FromSqlName(If(i = 3, "varchar(32)", If(i = 4, "varchar(254)", "nvarchar(128)"))) : Next
    End Sub

    ' ---- T-SQL to SQLite -------------------------------------------------------------------

    ''' <summary>Splits a batch into statements: at ';' and where a new statement keyword starts (T-SQL needs no ';').</summary>
    Public Shared Function SplitStatements(sql As String) As List(Of String)
        Dim list As New List(Of String), cur As New StringBuilder
        Dim depth = 0, i = 0, prev = "", first = "", hasValues = False
        Dim flush = Sub()
                        Dim s = cur.ToString().Trim()
                        If s.Length > 0 Then list.Add(s)
                        cur.Clear() : first = "" : prev = "" : hasValues = False
                    End Sub
        While i < sql.Length
            Dim c = sql(i)
            If c = "'"c OrElse c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, c), j = i + 1
                While j < sql.Length
                    If sql(j) = close Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = close Then j += 1 Else Exit While
                    End If
                    j += 1
                End While
                j = Math.Min(j + 1, sql.Length)
                cur.Append(sql, i, j - i) : prev = c : i = j : Continue While
            End If
            If c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf : i += 1 : End While
                cur.Append(" "c) : Continue While
            End If
            If c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, sql.Length, e + 2) : cur.Append(" "c) : Continue While
            End If
            If c = ";"c AndAlso depth = 0 Then flush() : i += 1 : Continue While
            If Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Dim j = i
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".IndexOf(sql(j)) >= 0) : j += 1 : End While
                Dim w = sql.Substring(i, j - i).ToUpperInvariant()
                If depth = 0 AndAlso first <> "" AndAlso StartsStatement(w, prev, first, hasValues) Then flush()
                If first = "" Then first = w
                If depth = 0 AndAlso w = "VALUES" Then hasValues = True
                cur.Append(sql, i, j - i) : prev = w : i = j : Continue While
            End If
            If c = "("c Then depth += 1
            If c = ")"c Then depth -= 1
            If Not Char.IsWhiteSpace(c) Then prev = c
            cur.Append(c) : i += 1
        End While
        flush()
        Return list
    End Function

    Private Shared Function StartsStatement(w As String, prev As String, first As String, hasValues As Boolean) As Boolean
        If first = "CREATE" OrElse first = "ALTER" Then Return False
        Select Case w
            Case "SELECT"
                If {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS", "("}.Contains(prev) Then Return False
                Return Not (first = "INSERT" AndAlso Not hasValues)
            Case "INSERT", "UPDATE", "DELETE" : Return prev <> "ON" AndAlso prev <> "FOR"
            Case "SET" : Return first <> "UPDATE"
            Case "BEGIN", "COMMIT", "ROLLBACK", "EXEC", "EXECUTE", "DECLARE", "CREATE", "DROP", "ALTER", "TRUNCATE" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>Translates one T-SQL statement into SQLite's dialect.</summary>
    Public Shared Function Translate(sql As String) As String
        ' String literals are set aside so that nothing inside them is rewritten.
        Dim lits As New List(Of String)
        Dim s = Regex.Replace(sql, "(?:(?<![\w\]])N)?'(?:[^']|'')*'", Function(m)
                                                                     lits.Add(If(m.Value.StartsWith("N"), m.Value.Substring(1), m.Value))
                                                                     Return ChrW(1) & (lits.Count - 1) & ChrW(1)
                                                                 End Function)
        s = Regex.Replace(s, "\[dbo\]\.|\bdbo\.", "", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bLEN\s*\(", "LENGTH(", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bGETDATE\s*\(\s*\)", "strftime('%Y-%m-%d %H:%M:%f','now','localtime')", RegexOptions.IgnoreCase)
        ' Both become last_insert_rowid(), which after a statement no longer reflects rows a
        ' trigger inserted, so @@IDENTITY acts like SCOPE_IDENTITY here, unlike SQL Server, where
        ' it gives the trigger's last identity.
        s = Regex.Replace(s, "\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
        s = RewriteCalls(s, "CONVERT", AddressOf ConvertCall)
        s = RewriteCalls(s, "DATEADD", AddressOf DateAddCall)
        s = RewriteTop(s)
        If Regex.IsMatch(s, "^\s*CREATE\s+TABLE\b", RegexOptions.IgnoreCase) Then s = CreateTable(s)
        If Regex.IsMatch(s, "^\s*CREATE\s+TRIGGER\b", RegexOptions.IgnoreCase) Then s = CreateTrigger(s)
        Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(1), Function(m) lits(CInt(m.Groups(1).Value)))
    End Function

    ''' <summary>CREATE TRIGGER t ON tbl AFTER event AS BEGIN ... END: SQLite's row trigger, a column
    ''' selected from "deleted" read as the OLD row's, SET NOCOUNT dropped.</summary>
    Private Shared Function CreateTrigger(s As String) As String
        Dim m = Regex.Match(s, "^\s*CREATE\s+TRIGGER\s+(\S+)\s+ON\s+(\S+)\s+(?:AFTER|FOR)\s+(\w+)\s+AS\s+BEGIN\b(.*)\bEND\s*$", RX)
        Dim body = Regex.Replace(m.Groups(4).Value, "\bSET\s+NOCOUNT\s+\w+", "", RX)
        ' The trigger fires once for each row here, whereas SQL Server fires it once per
        ' statement.
        body = Regex.Replace(body, "\bSELECT\s+(\w+)\s+FROM\s+deleted\b", "SELECT OLD.$1", RX)
        Return "CREATE TRIGGER " & m.Groups(1).Value & " AFTER " & m.Groups(3).Value & " ON " & m.Groups(2).Value &
            " FOR EACH ROW BEGIN " & String.Join("; ", SplitStatements(body)) & "; END"
    End Function

    Private Shared Function ConvertCall(a As List(Of String)) As String
        Dim type = a(0).Trim().ToLowerInvariant(), x = a(1)
        ' Date and datetime conversions keep text, and a third, style argument is ignored, unlike
        ' SQL Server, where CONVERT(varchar, d, 103) formats by that style.
        If type = "date" Then Return "(substr(" & x & ",1,10) || ' 00:00:00.000')"
        If type.StartsWith("datetime") Then Return "(" & x & ")"
        ' SQLite's CAST reads the leading number of a text, so CONVERT(int, '12abc') gives 12,
        ' where SQL Server raises a conversion error.
        If Regex.IsMatch(type, "^(int|integer|smallint|tinyint|bigint|bit)$") Then Return "CAST(" & x & " AS INTEGER)"
        If Regex.IsMatch(type, "^n?(var)?char") Then Return "CAST(" & x & " AS TEXT)"
        ' Every other type, decimal and money included, becomes floating-point REAL rather than an
        ' exact number.
        Return "CAST(" & x & " AS REAL)"
    End Function

    Private Shared Function DateAddCall(a As List(Of String)) As String
        Dim n = "(" & a(1) & ")", unit As String
        Select Case a(0).Trim().ToLowerInvariant()
            Case "minute", "mi", "n" : unit = "minutes"
            Case "hour", "hh" : unit = "hours"
            Case "second", "ss", "s" : unit = "seconds"
            Case "millisecond", "ms" : n = "(" & n & "/1000.0)" : unit = "seconds"
            Case "week", "wk", "ww" : n = "(" & n & "*7)" : unit = "days"
            ' SQLite adds months by letting the day overflow: DATEADD(month, 1, '2001-01-31')
            ' gives 2001-03-03 here, but 2001-02-28 in SQL Server.
            Case "month", "mm", "m" : unit = "months"
            Case "year", "yy", "yyyy" : unit = "years"
            ' Units not listed, such as quarter, count as days here.
            Case Else : unit = "days"
        End Select
        Return "strftime('%Y-%m-%d %H:%M:%f'," & a(2) & "," & n & " || ' " & unit & "')"
    End Function

    ''' <summary>Replaces every call NAME(args) by what make returns for its top-level arguments.</summary>
    Private Shared Function RewriteCalls(s As String, name As String, make As Func(Of List(Of String), String)) As String
        Do
            Dim m = Regex.Match(s, "\b" & name & "\s*\(", RegexOptions.IgnoreCase)
            If Not m.Success Then Return s
            Dim args As New List(Of String), depth = 0, start = m.Index + m.Length, i = start
            While i < s.Length
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then
                    If depth = 0 Then Exit While
                    depth -= 1
                End If
                If s(i) = ","c AndAlso depth = 0 Then args.Add(s.Substring(start, i - start)) : start = i + 1
                i += 1
            End While
            args.Add(s.Substring(start, Math.Min(i, s.Length) - start))
            s = s.Substring(0, m.Index) & make(args) & If(i < s.Length, s.Substring(i + 1), "")
        Loop
    End Function

    ''' <summary>SELECT [DISTINCT] TOP (n) ... becomes SELECT ... LIMIT n at the end of that SELECT's scope.</summary>
    Private Shared Function RewriteTop(s As String) As String
        Do
            ' Only a literal count is matched, so TOP (@n) is left as written and SQLite rejects
            ' it.
            Dim ms = Regex.Matches(s, "\bSELECT(\s+DISTINCT)?\s+TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))", RegexOptions.IgnoreCase)
            If ms.Count = 0 Then Return s
            Dim m = ms(ms.Count - 1), depth = 0, i = m.Index + m.Length
            While i < s.Length
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then
                    If depth = 0 Then Exit While
                    depth -= 1
                End If
                i += 1
            End While
            Dim n = m.Groups(2).Value & m.Groups(3).Value
            s = s.Substring(0, m.Index) & "SELECT" & m.Groups(1).Value & s.Substring(m.Index + m.Length, i - m.Index - m.Length) & " LIMIT " & n & s.Substring(i)
        Loop
    End Function

    ''' <summary>CREATE TABLE: IDENTITY becomes SQLite's INTEGER PRIMARY KEY AUTOINCREMENT (the table key
    ''' then a UNIQUE constraint); text columns compare case-insensitively like SQL Server's default collation.</summary>
    Private Shared Function CreateTable(s As String) As String
        Dim m = Regex.Match(s, "^\s*CREATE\s+TABLE\s+(.+?)\s*\((.*)\)\s*$", RX)
        If Not m.Success Then Return s
        Dim items As New List(Of String), depth = 0, start = 0, body = m.Groups(2).Value
        For i = 0 To body.Length - 1
            If body(i) = "("c Then depth += 1
            If body(i) = ")"c Then depth -= 1
            If body(i) = ","c AndAlso depth = 0 Then items.Add(body.Substring(start, i - start)) : start = i + 1
        Next
        items.Add(body.Substring(start))
        Dim hasIdentity = False, outItems As New List(Of String)
        For Each item In items
            Dim it = Regex.Replace(item, "\b(NON)?CLUSTERED\b", "", RegexOptions.IgnoreCase).Trim()
            Dim c = Regex.Match(it, "^(\[[^\]]+\]|\w+)\s+(\w+(?:\s*\([^)]*\))?)(.*)$", RX)
            If Regex.IsMatch(it, "^(CONSTRAINT|PRIMARY|UNIQUE|FOREIGN|CHECK)\b", RegexOptions.IgnoreCase) OrElse Not c.Success Then
                outItems.Add(it)
            ElseIf Regex.IsMatch(c.Groups(3).Value, "\bIDENTITY\b", RegexOptions.IgnoreCase) Then
                ' Seed and increment are dropped: IDENTITY(100,5) numbers rows 1, 2, 3 here
                ' instead of 100, 105, 110.
                outItems.Add(c.Groups(1).Value & " INTEGER PRIMARY KEY AUTOINCREMENT") : hasIdentity = True
            ElseIf Regex.IsMatch(c.Groups(2).Value, "^n?(var)?char|^n?text", RegexOptions.IgnoreCase) Then
                ' NOCASE folds only ASCII letters, so 'É' and 'é' differ here, while SQL Server's
                ' case-insensitive collations treat them as equal.
                outItems.Add(c.Groups(1).Value & " " & c.Groups(2).Value & " COLLATE NOCASE" & c.Groups(3).Value)
            Else
                outItems.Add(it)
            End If
        Next
        If hasIdentity Then outItems = outItems.Select(Function(x) Regex.Replace(x, "^((CONSTRAINT\s+\S+\s+)?)PRIMARY\s+KEY\b", "$1UNIQUE", RegexOptions.IgnoreCase)).ToList()
        Return "CREATE TABLE " & m.Groups(1).Value & " (" & String.Join(", ", outItems) & ")"
    End Function
End Class
