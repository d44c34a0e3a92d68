Imports System.Configuration
Imports System.Data.SqlClient
Imports TorbeZo
Imports TorbeZo.ALDETOR
Imports TorbeZo.ALDETOR.ALDETOR_Algemeen

''' <summary>
''' Jobs 6-8: TorbeZo's data classes as a caller uses them, against the SQL Server stand-in started in
''' this process with a new AutoFin database for every test. MsgBox/InputBox questions are answered
''' under Xvfb by a background thread that finds the dialog window and types into it with xdotool.
''' </summary>
Public Class TorbeZoDataTests
    Implements IDisposable

    ''' <summary>
    ''' A Guid in the "N" format keeps the database file of each instance apart; xUnit makes one
    ''' instance per test, so each test starts from AutoFin.sql.
    ''' </summary>
    Private ReadOnly dbFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "autofin-" & Guid.NewGuid().ToString("N") & ".db")
    Private ReadOnly server As New SqlServer.SqlServerStandIn(dbFile, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoFin.sql"))
    Private ReadOnly port As Integer
    Private ReadOnly cs As String

    Public Sub New()
        ' Without an argument Start chooses the port itself and returns it; the connection string
        ' below is built from that port.
        port = server.Start()
        cs = "Data Source=127.0.0.1," & port & ";Initial Catalog=AutoFin;User ID=sa;Password=sa"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server stops first, pooled connections to its port are then discarded so no later
        ' test picks one up, and the file goes last, once nothing uses it.
        server.Stop()
        Data.SqlClient.SqlConnection.ClearAllPools()
        IO.File.Delete(dbFile)
    End Sub

    ''' <summary>
    ''' A new factory per call, bound to this test's server, for setup and checks that bypass the
    ''' connection under test.
    ''' </summary>
    Private Function Sql(text As String) As IAttSqlCommand
        Return AttSqlCommandFactory.Create(cs).CreateCommand(text)
    End Function

    Private Function Open() As ALDETOR_DBConnection
        Dim con As New ALDETOR_DBConnection()
        con.OpenConnection(cs)
        Return con
    End Function

    ''' <summary>
    ''' Precondition: the query returns at least one row, as GetFirstDataRow gives Nothing on an
    ''' empty result.
    ''' </summary>
    Private Function Cell(text As String) As Object
        Return Sql(text).GetFirstDataRow()(0)
    End Function

    ''' <summary>Answers the coming dialogs in turn: for each, waits for a visible window whose title
    ''' matches the pattern (top-level only), activates it, runs the xdotool commands (split by ";")
    ''' and waits for it to close.</summary>
    Private Shared Function Answer(ParamArray dialogs() As String) As Threading.Thread
        ' Runs xdotool with the given arguments and returns its trimmed output; stdout is read to
        ' the end before WaitForExit so a full pipe cannot stall the child process.
        Dim run = Function(args As String) As String
                      Dim p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
                      Dim o = p.StandardOutput.ReadToEnd().Trim()
                      p.WaitForExit()
                      Return o
                  End Function
        ' Arguments come in pairs, a title pattern and then its keys: Answer(".", "key Left
        ' Return", ".", "key Return") answers two dialogs with any title, the first with Left then
        ' Return and the second with Return.
        Dim t As New Threading.Thread(
            Sub()
                For i = 0 To dialogs.Length - 1 Step 2
                    Dim id = ""
                    ' Polls every 200 ms for up to two minutes and keeps the first window id that
                    ' xdotool prints.
                    Dim until = Date.Now.AddMinutes(2)
                    While Date.Now < until
                        id = run("search --onlyvisible --maxdepth 2 --name """ & dialogs(i) & """").Split(CChar(vbLf))(0)
                        If id <> "" Then Exit While
                        Threading.Thread.Sleep(200)
                    End While
                    ' If no window appears in time, the thread ends, leaving this dialog and all
                    ' later ones unanswered.
                    If id = "" Then Return
                    Threading.Thread.Sleep(300)
                    run("windowactivate --sync " & id)
                    ' Each ";"-separated part is a whole xdotool command, so "type --delay 20
                    ' path;key Return" types the path and then presses Return.
                    For Each keys In dialogs(i + 1).Split(";"c)
                        run(keys)
                    Next
                    ' Waits up to 100 × 100 ms for that window id to disappear, so the next pair
                    ' cannot match the dialog that is still closing.
                    For n = 1 To 100
                        If Not run("search --onlyvisible --maxdepth 2 --name """ & dialogs(i) & """").Contains(id) Then Exit For
                        Threading.Thread.Sleep(100)
                    Next
                Next
            End Sub)
        ' A background thread does not keep the process alive if a dialog never comes and the loop
        ' is still waiting.
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub AttSqlCommandRunsParameterisedSqlAndAStoredProcedure()
        Dim factory = AttSqlCommandFactory.Create(cs)
        ' Parameters are bound by name; @o gets an explicit VarChar(50), and the others take their
        ' type from the value.
        Dim ins = factory.CreateCommand("INSERT INTO PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES (@n, @o, @a)")
        ins.AddSqlParameter("@n", "APK")
        ins.AddSqlParameter("@o", SqlDbType.VarChar, 50, "Keuring")
        ins.AddSqlParameter("@a", True)
        ins.SetCommandTimeout(5)
        Assert.Equal(1, ins.ExecuteNonQuery())
        ' The second run inserts a second identical row, which is why the later select by
        ' pact_Absentie finds two rows.
        Assert.Equal(1, ins.ExecuteNonQuery()) ' a command runs again with the same parameters

        ins = factory.CreateCommand("INSERT INTO WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Orderdatum, woh_Faktuurkorting, woh_Kenteken) VALUES (@f, 7, @d, @k, @p)")
        ins.AddSqlParameter("@f", 2)
        ins.AddSqlParameter("@d", #3/14/2024 10:30:00 AM#)
        ' A Single 12.5 goes in and is compared back as a Decimal once read.
        ins.AddSqlParameter("@k", 12.5!)
        ins.AddSqlParameter(New SqlParameter("@p", "12-AB-34"))
        ins.ExecuteNonQuery()

        Dim sel = factory.CreateCommand("SELECT pact_Naam, pact_Omschrijving, pact_Absentie FROM PlanningActiviteit WHERE pact_Absentie = @a")
        sel.AddSqlParameter("@a", True)
        Dim dt = sel.GetDataTable()
        Assert.Equal("APK|Keuring|True", String.Join("|", dt.Rows(0).ItemArray))
        Assert.Equal(2, sel.GetDataTable().Rows.Count)

        sel = factory.CreateCommand("SELECT woh_Ordernr, woh_Faktuurkorting, woh_Kenteken FROM WerkOrderHeader WHERE woh_Filiaalnr = @f AND woh_Orderdatum = @d")
        sel.AddSqlParameter("@f", 2)
        sel.AddSqlParameter("@d", #3/14/2024 10:30:00 AM#)
        Dim row = sel.GetFirstDataRow()
        Assert.Equal(7, row("woh_Ordernr"))
        Assert.Equal(12.5D, CDec(row("woh_Faktuurkorting")))
        Assert.Equal("12-AB-34", row("woh_Kenteken"))
        sel = factory.CreateCommand("SELECT woh_Ordernr FROM WerkOrderHeader WHERE woh_Filiaalnr = @f")
        sel.AddSqlParameter("@f", 3)
        ' No matching row gives Nothing instead of an exception.
        Assert.Null(sel.GetFirstDataRow())

        ' True makes the text a stored procedure name; sp_tables lists both tables and views and
        ' tells them apart in TABLE_TYPE.
        Dim tables = factory.CreateCommand("sp_tables", True).GetDataTable()
        Assert.Contains(tables.Rows.Cast(Of DataRow), Function(r) r("TABLE_NAME").ToString() = "CConstanten" AndAlso r("TABLE_TYPE").ToString() = "TABLE")
        Assert.Contains(tables.Rows.Cast(Of DataRow), Function(r) r("TABLE_NAME").ToString() = "View_PlanningAfspraak" AndAlso r("TABLE_TYPE").ToString() = "VIEW")

        Dim bad = factory.CreateCommand("SELECT * FROM GeenTabel")
        ' Errors from this command surface as SqlException itself, whereas ALDETOR_DBConnection
        ' wraps them in a plain Exception.
        Assert.Throws(Of SqlException)(Sub() bad.GetDataTable())
    End Sub

    <Fact>
    Public Sub AttSqlCommandTakesItsConnectionStringFromTheConfigByName()
        ' app.config names the stand-in at 127.0.0.1,14333 (outside the range the system hands out as
        ' free ports); a second stand-in is started there, as Mono's ConfigurationManager does not
        ' reread a rewritten file.
        Dim named = ConfigurationManager.ConnectionStrings("AutoFin").ConnectionString
        Dim file2 = dbFile & "2"
        Dim configured As New SqlServer.SqlServerStandIn(file2, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoFin.sql"))
        configured.Start(CInt(Text.RegularExpressions.Regex.Match(named, "127\.0\.0\.1,(\d+)").Groups(1).Value))
        Try
            Dim cmd As New AttSqlCommand("SELECT COUNT(*) FROM AVastGeg")
            ' An unknown name leaves the connection string empty rather than throwing.
            cmd.SetConnectionStringByName("Onbekend")
            Assert.Equal("", cmd.ConnectionString)
            cmd.SetConnectionStringByName("AutoFin")
            Assert.Equal(named, cmd.ConnectionString)
            Assert.Equal(1, CInt(cmd.GetFirstDataRow()(0)))
        Finally
            configured.Stop()
            IO.File.Delete(file2)
        End Try
    End Sub

    <Fact>
    Public Sub DBConnectionOpensExecutesAndKeepsOrDropsTransactions()
        Dim con As New ALDETOR_DBConnection() With {.ServerName = "127.0.0.1," & port, .DatabaseName = "AutoFin"}
        ' OpenConnection refuses with this message while UserName is empty.
        Assert.Equal("The username is not filled in.", Assert.Throws(Of Exception)(Function() con.OpenConnection()).Message)
        con.UserName = "sa"
        Assert.True(con.OpenConnection())
        Assert.Equal(ConnectionState.Open, con.SqlConnection.State)

        ' The transaction returned here is not kept, yet Execute without one still runs inside it:
        ' the count on the same connection is 1, and RollBack removes the row.
        con.BeginTransaction()
        Assert.True(con.Execute("INSERT INTO PlanningActiviteit (pact_Naam) VALUES ('Weg')"))
        Assert.Equal(1, CInt(BuildDataRow("SELECT COUNT(*) FROM PlanningActiviteit", con)(0)))
        con.RollBack()
        ' Here the transaction is stored in the Transaction property and passed to Execute
        ' explicitly, then cleared after Commit so the UPDATE runs outside it.
        con.Transaction = con.BeginTransaction()
        con.Execute("INSERT INTO PlanningActiviteit (pact_Naam) VALUES ('Blijft')", con.Transaction)
        con.Commit()
        con.Transaction = Nothing
        con.Execute("UPDATE PlanningActiviteit SET pact_Omschrijving = 'ok'")
        Assert.Equal("Blijft|ok", String.Join("|", Sql("SELECT pact_Naam, pact_Omschrijving FROM PlanningActiviteit").GetFirstDataRow().ItemArray))
        ' Cell uses its own connection, so it sees only committed data: one row, 'Blijft', which
        ' confirms the rolled-back insert is gone.
        Assert.Equal(1, CInt(Cell("SELECT COUNT(*) FROM PlanningActiviteit")))

        con.CloseConnection()
        ' After closing, Execute throws a plain Exception whose inner exception carries the
        ' reason.
        Dim ex = Assert.Throws(Of Exception)(Function() con.Execute("DELETE FROM PlanningActiviteit"))
        Assert.Equal("Connection not instantiated or not valid to execute query.", ex.InnerException.Message)
        Assert.True(con.OpenConnection(cs))
        ' Server errors arrive the same way, wrapped, with the SqlException as the inner
        ' exception.
        Assert.IsType(Of SqlException)(Assert.Throws(Of Exception)(Function() con.Execute("DELETE FROM GeenTabel")).InnerException)
        con.CloseConnection()
    End Sub

    <Fact>
    Public Sub BuildDataRowAndBuildDataTableGiveRowsOrNothing()
        Dim con = Open()
        con.Execute("INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar) VALUES (1, 'Jan', 1)")
        con.Execute("INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar) VALUES (2, 'Piet', 0)")
        Assert.Equal("Jan", BuildDataRow("SELECT gebr_Naam FROM Gebruikers WHERE gebr_Planbaar = 1", con)("gebr_Naam"))
        ' An empty result gives Nothing, not an empty row.
        Assert.Null(BuildDataRow("SELECT gebr_Naam FROM Gebruikers WHERE gebr_UserId = 9", con))
        Assert.Equal(2, BuildDataTable("SELECT * FROM Gebruikers", con).Rows.Count)
        ' BuildDataTable also gives Nothing when no row matches, unless the third argument is
        ' True, which yields an empty table.
        Assert.Null(BuildDataTable("SELECT * FROM Gebruikers WHERE gebr_UserId = 9", con))
        Assert.Equal(0, BuildDataTable("SELECT * FROM Gebruikers WHERE gebr_UserId = 9", con, True).Rows.Count)
        ' Invalid SQL raises an exception instead of returning Nothing.
        Assert.Throws(Of Exception)(Function() BuildDataTable("SELECT * FROM GeenTabel", con))
        con.CloseConnection()
    End Sub

    <Fact>
    Public Sub DataSetNavigatesAndWritesBackThroughTheCommandBuilder()
        Dim con = Open()
        For Each naam In {"A", "B", "C"}
            con.Execute("INSERT INTO PlanningActiviteit (pact_Naam, pact_Omschrijving) VALUES ('" & naam & "', '')")
        Next
        Dim ds As New ALDETOR_DataSet(con)
        ' After OpenTable the current row is the last one, C.
        Assert.True(ds.OpenTable("SELECT * FROM PlanningActiviteit ORDER BY pact_ActiviteitID"))
        Assert.Equal(ALDETOR_DataSet.AtlDsState.SingleTable, ds.State)
        Assert.Equal("C", ds.Row()("pact_Naam"))
        ds.MoveFirst()
        Assert.Equal("A", ds.Row()("pact_Naam"))
        ' Moving before the first row sets BOF, and Row() then throws.
        ds.MovePrevious()
        Assert.True(ds.BOF())
        Assert.Throws(Of Exception)(Function() ds.Row())
        ' From BOF the first MoveNext lands on A and the second on B.
        ds.MoveNext() : ds.MoveNext()
        Assert.Equal("B", ds.Row()("pact_Naam"))
        ' Moving past the last row sets EOF and clears BOF.
        ds.MoveLast() : ds.MoveNext()
        Assert.True(ds.EOF())
        Assert.False(ds.BOF())

        ' An edit and a new row go in with one Update.
        ds.MoveFirst()
        ds.Row()("pact_Omschrijving") = "Eerste"
        Dim nieuw = ds.NewRow()
        nieuw("pact_Naam") = "D"
        nieuw("pact_Omschrijving") = "Nieuw"
        nieuw("pact_Absentie") = True
        ' ds(0) is the first table; the row made by NewRow is added to it by hand before Update.
        ds(0).Rows.Add(nieuw)
        Assert.True(ds.Update())
        Assert.Equal("A:Eerste|B:|C:|D:Nieuw", String.Join("|", BuildDataTable("SELECT pact_Naam, pact_Omschrijving FROM PlanningActiviteit ORDER BY pact_Naam", con).Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
        Assert.Equal(True, Cell("SELECT pact_Absentie FROM PlanningActiviteit WHERE pact_Naam = 'D'"))

        ' A row changed by someone else since it was read is reported, not overwritten.
        ds.OpenTable("SELECT * FROM PlanningActiviteit WHERE pact_Naam = 'C'")
        ' Changed through a separate connection after the row was read, so the row's original
        ' values no longer match the database.
        Sql("UPDATE PlanningActiviteit SET pact_Omschrijving = 'Ander' WHERE pact_Naam = 'C'").ExecuteNonQuery()
        ds.Row()("pact_Omschrijving") = "Mijn"
        Assert.Equal("c_RECORD_GEWIJZIGD", Assert.Throws(Of Exception)(Function() ds.Update()).Message)
        Assert.Equal("Ander", Cell("SELECT pact_Omschrijving FROM PlanningActiviteit WHERE pact_Naam = 'C'"))

        ' Inserts a row with pact_Naam E's and returns its identity: A, B, C and D took 1 to 4, so
        ' this is 5, and the lookup with a doubled quote finds the apostrophe stored as given.
        Dim id = ds.GetNewIdent("PlanningActiviteit", "pact_ActiviteitID", "pact_Naam", "E's")
        Assert.Equal(id, CInt(Cell("SELECT pact_ActiviteitID FROM PlanningActiviteit WHERE pact_Naam = 'E''s'")))
        Assert.Equal(5, id)
        ' Execute reports whether rows were affected: the first delete removes one row, while the
        ' repeat finds none and gives False.
        Assert.True(ds.Execute("DELETE FROM PlanningActiviteit WHERE pact_Naam = 'E''s'"))
        Assert.False(ds.Execute("DELETE FROM PlanningActiviteit WHERE pact_Naam = 'E''s'"))

        ds.OpenTable("SELECT pact_Naam, pact_Omschrijving FROM PlanningActiviteit ORDER BY pact_Naam", "Act", True)
        Dim file = IO.Path.GetTempFileName()
        ' The file is read into a new ALDETOR_DataSet made without a connection; the C row shows
        ' 'Ander', because the refused update left the database unchanged.
        ds.SaveToFile(file)
        Dim geladen As New ALDETOR_DataSet()
        geladen.LoadFromFile(file)
        IO.File.Delete(file)
        Assert.Equal("A:Eerste|B:|C:Ander|D:Nieuw", String.Join("|", geladen.Ds.Tables("Act").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))

        ' The reader is disposed before the table is checked, so AddDataSqlDataReader must already
        ' have copied its rows; only D has pact_Absentie set.
        Using cmd As New SqlCommand("SELECT pact_Naam FROM PlanningActiviteit WHERE pact_Absentie = 1", con.SqlConnection)
            Using reader = cmd.ExecuteReader()
                geladen.AddDataSqlDataReader(reader, "Lezer")
            End Using
        End Using
        Assert.Equal("D", geladen("Lezer").Rows(0)(0))
        ' After the reader's table is added, the dataset holds only that one table, and Count()
        ' agrees.
        Assert.Equal(1, geladen.Ds.Tables.Count)
        Assert.Equal(1, geladen.Count())

        ' A table opened hierarchically beside the first leaves Update to the first one's adapter, and
        ' closing it leaves a single table again; a further table without rows leaves several.
        con.Execute("INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar) VALUES (1, 'Jan', 1)")
        ds.OpenTable("SELECT * FROM PlanningActiviteit WHERE pact_Naam = 'A'", "A", True)
        ' The fourth argument True adds this table hierarchically beside A and changes the state.
        Assert.True(ds.OpenTable("SELECT * FROM Gebruikers", "B", False, True))
        Assert.Equal(ALDETOR_DataSet.AtlDsState.MultiTableHierarchical, ds.State)
        ds("A").Rows(0)("pact_Omschrijving") = "Hoofd"
        ' Update writes the edit in table A even with B open beside it.
        Assert.True(ds.Update())
        Assert.Equal("Hoofd", Cell("SELECT pact_Omschrijving FROM PlanningActiviteit WHERE pact_Naam = 'A'"))
        ds.CloseTable("B")
        Assert.Equal("A", ds.Row()("pact_Naam"))
        ds.OpenTable("SELECT * FROM Gebruikers WHERE gebr_UserId = 9", "C")
        Assert.Equal(ALDETOR_DataSet.AtlDsState.MultiTable, ds.State)
        ' Reopening C with True over an empty result leaves the position at both EOF and BOF.
        ds.OpenTable("SELECT * FROM Gebruikers WHERE gebr_UserId = 9", "C", True)
        Assert.True(ds.EOF() And ds.BOF())
        con.CloseConnection()
    End Sub

    ''' <summary>
    ''' Inserts one CConstanten row for database ATLEp_Development, always with data type 18 and an
    ''' empty default; als holds "Table,field", naming the setting this one refers to.
    ''' </summary>
    Private Sub AddSetting(tabel As String, veld As String, Optional als As String = "", Optional omschrijving As String = "", Optional lengte As Integer = 0, Optional stijl As Integer = 0, Optional tooltip As String = "", Optional uitlijning As Integer = 0)
        Dim cmd = Sql("INSERT INTO CConstanten (cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam, cs_AlsVeldnaam, cs_Omschrijving, cs_MaxLength, cs_A_TextStyle, cs_ToolTip, cs_Alignment, cs_DataType, cs_DefaultValue) VALUES ('ATLEp_Development', @t, @v, @als, @o, @l, @s, @tt, @u, 18, '')")
        cmd.AddSqlParameter("@t", tabel)
        cmd.AddSqlParameter("@v", veld)
        cmd.AddSqlParameter("@als", als)
        cmd.AddSqlParameter("@o", omschrijving)
        cmd.AddSqlParameter("@l", lengte)
        cmd.AddSqlParameter("@s", stijl)
        cmd.AddSqlParameter("@tt", tooltip)
        cmd.AddSqlParameter("@u", uitlijning)
        cmd.ExecuteNonQuery()
    End Sub

    <Fact>
    Public Sub ConstantenGivesTheSettingsOfATableAndCopiesReferredOnes()
        AddSetting("Relaties", "rel_Naam", omschrijving:="Naam", lengte:=30, stijl:=4, tooltip:="Naam van de relatie", uitlijning:=1)
        AddSetting("OrderHeader", "ohh_Klantnaam", als:="Relaties,rel_Naam", omschrijving:="Klant")
        AddSetting("WerkOrderHeader", "woh_Kenteken", als:="Relaties,rel_Naam")
        AddSetting("STNDLijst", "lst_Naam")
        AddSetting("WerkOrderHeader", "woh_Ordernr", als:="Leeg,leeg_Veld", omschrijving:="Order")
        Dim con = Open()
        Dim c As New ALDETOR_Constanten(con)
        c.Prepare()

        ' Lookups ignore case in both table and field name; alignment 1 reads back as Right and
        ' data type 18 as String.
        Dim naam = c("relaties")("REL_NAAM")
        Assert.Equal("Naam|30|4|Naam van de relatie|Right|String", String.Join("|", naam.Omschrijving, naam.MaxLength, naam.A_TextStyle, naam.ToolTip, naam.Alignment, naam.DataType))
        Dim klant = c("OrderHeader")("ohh_Klantnaam")
        ' The referring field keeps its own name and its non-empty Omschrijving, while its empty
        ' or zero length, style and tooltip are taken from Relaties.rel_Naam.
        Assert.Equal("ohh_Klantnaam|Klant|30|4|Naam van de relatie", String.Join("|", klant.VeldNaam, klant.Omschrijving, klant.MaxLength, klant.A_TextStyle, klant.ToolTip))
        ' A table outside Prepare's list is read on first use.
        Assert.Equal("Naam", c("WerkOrderHeader")("woh_Kenteken").Omschrijving)
        ' Referring to a table with no settings leaves the field's own values.
        Assert.Equal("Order", c("WerkOrderHeader")("woh_Ordernr").Omschrijving) ' Leeg has no settings
        ' Both give Nothing: STNDLijst despite having a row, and PlanningActiviteit having none.
        Assert.Null(c("STNDLijst"))
        Assert.Null(c("PlanningActiviteit"))

        ' The field name is trimmed and the table owning it is returned; an unknown field gives an
        ' empty string.
        Assert.Equal("OrderHeader", c.GetTablename(" ohh_Klantnaam "))
        Assert.Equal("", c.GetTablename("geen_Veld"))
        con.CloseConnection()
    End Sub

    <Fact>
    Public Sub ConstantenSavesAndLoadsTheSettingsTableAsXml()
        AddSetting("Relaties", "rel_Naam", omschrijving:="Naam", lengte:=30)
        AddSetting("OrderHeader", "ohh_Klantnaam", als:="Relaties,rel_Naam")
        Dim con = Open()
        Dim c As New ALDETOR_Constanten(con)
        ' The port makes the file name differ between tests running at the same time.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "cconstanten-" & port & ".xml")
        IO.File.WriteAllText(file, "oud")
        ' The file exists: its deletion is confirmed, then the report is closed.
        Dim user = Answer(".", "key Left Return", ".", "key Return")
        c.SaveToFile(file)
        user.Join()
        Assert.Contains("ohh_Klantnaam", IO.File.ReadAllText(file))

        ' Both changes come after saving, so a load from the file must undo them.
        AddSetting("Relaties", "rel_Plaats")
        Sql("UPDATE CConstanten SET cs_Omschrijving = 'Gewijzigd'").ExecuteNonQuery()
        ' LoadFromFile asks for the path in a dialog: the path is typed and confirmed, and then
        ' the report is closed.
        user = Answer(".", "type --delay 20 " & file & ";key Return", ".", "key Return")
        c.LoadFromFile()
        user.Join()
        Dim rows = BuildDataTable("SELECT cs_VeldNaam, cs_Omschrijving, cs_MaxLength, cs_AlsVeldnaam FROM CConstanten ORDER BY cs_VeldNaam", con)
        ' Rows are joined as field:description:length:refers-to; rel_Plaats is gone and neither
        ' description reads Gewijzigd.
        Assert.Equal("ohh_Klantnaam::0:Relaties,rel_Naam|rel_Naam:Naam:30:", String.Join("|", rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray))))

        ' A file whose rows lack columns of the table is not loaded, and the settings stay.
        IO.File.WriteAllText(file, "<NewDataSet><CConstanten><cs_DatabaseNaam>ATLEp_Development</cs_DatabaseNaam><cs_TabelNaam>Relaties</cs_TabelNaam><cs_VeldNaam>rel_Plaats</cs_VeldNaam></CConstanten></NewDataSet>")
        ' Only the path dialog is answered, as this load ends in an exception.
        user = Answer(".", "type --delay 20 " & file & ";key Return")
        Assert.ThrowsAny(Of Exception)(Sub() c.LoadFromFile())
        user.Join()
        IO.File.Delete(file)
        Assert.Equal(2, CInt(Cell("SELECT COUNT(*) FROM CConstanten")))
        con.CloseConnection()
    End Sub

    <Fact>
    Public Sub VulTabelConstantenAddsARowForEveryColumnWithoutOne()
        AddSetting("PlanningActiviteit", "pact_Naam", omschrijving:="Eigen")
        ' Bijlage has a binary column, and Teller only an identity and a TmsUpdate column; both
        ' are checked at the end.
        Sql("CREATE TABLE Bijlage (bijl_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, bijl_Naam varchar(40) NOT NULL, bijl_Inhoud varbinary(4000) NULL)").ExecuteNonQuery()
        Sql("CREATE TABLE Teller (tel_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, TmsUpdate datetime NULL)").ExecuteNonQuery()
        Dim con = Open()
        Dim c As New ALDETOR_Constanten(con)
        ' "No" (the default button) leaves the settings as they are.
        Dim user = Answer("GarageSuite", "key Return")
        c.VulTabelConstanten(ALDETOR_Constanten.ItemKind.Table, "GarageSuite")
        user.Join()
        Assert.Equal(1, CInt(Cell("SELECT COUNT(*) FROM CConstanten")))

        ' Left then Return answers Yes, and the second dialog, the report, is closed.
        user = Answer("GarageSuite", "key Left Return", ".", "key Return")
        c.VulTabelConstanten(ALDETOR_Constanten.ItemKind.Table, "GarageSuite")
        user.Join()
        Dim rows = BuildDataTable("SELECT cs_VeldNaam, cs_DataType, cs_MaxLength, cs_NrOfDecimals, cs_A_TextStyle, cs_Omschrijving FROM CConstanten WHERE cs_TabelNaam = 'PlanningActiviteit' ORDER BY cs_VeldNaam", con)
        ' pact_Naam keeps its own row unchanged, the two other columns get new rows with length 50
        ' taken from varchar(50), and the identity pact_ActiviteitID gets none.
        Assert.Equal("pact_Absentie:3:0:0:3:|pact_Naam:18:0:0:0:Eigen|pact_Omschrijving:18:50:0:0:",
                     String.Join("|", rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray))))
        ' TmsUpdate and Uid are asked for but absent from the result, so those columns get no row.
        rows = BuildDataTable("SELECT cs_VeldNaam, cs_DataType, cs_MaxLength, cs_NrOfDecimals, cs_A_TextStyle FROM CConstanten WHERE cs_TabelNaam = 'WerkOrderHeader' AND cs_VeldNaam IN ('woh_Faktuurkorting', 'woh_Orderdatum', 'woh_GeplandeTijd', 'TmsUpdate', 'Uid')", con)
        Assert.Equal("woh_Faktuurkorting:15:11:2:1|woh_GeplandeTijd:7:5:0:1|woh_Orderdatum:16:10:0:2",
                     String.Join("|", rows.Rows.Cast(Of DataRow).OrderBy(Function(r) r(0)).Select(Function(r) String.Join(":", r.ItemArray))))
        ' Views get no rows.
        Assert.Equal(0, CInt(Cell("SELECT COUNT(*) FROM CConstanten WHERE cs_TabelNaam = 'View_PlanningAfspraak'")))
        ' A binary column gets no row, nor does a table with only an identity and a TMS column.
        Assert.Equal("bijl_Naam", Cell("SELECT cs_VeldNaam FROM CConstanten WHERE cs_TabelNaam IN ('Bijlage', 'Teller')"))
        Assert.Equal(1, CInt(Cell("SELECT COUNT(*) FROM CConstanten WHERE cs_TabelNaam IN ('Bijlage', 'Teller')")))
        con.CloseConnection()
    End Sub
End Class
