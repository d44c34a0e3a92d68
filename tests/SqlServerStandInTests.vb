Imports System.Data.SqlClient
Imports SqlServer
Imports TorbeZo

''' <summary>TorbeZo's AttSqlCommand against the SQL Server stand-in, started on a free port with a new AutoFin database.</summary>
Public Class SqlServerStandInTests
    Implements IDisposable

    Private ReadOnly dbFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "autofin-" & Guid.NewGuid().ToString("N") & ".db")
    Private ReadOnly server As New SqlServerStandIn(dbFile, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoFin.sql"))
    Private ReadOnly conn As String

    Public Sub New()
        conn = "Data Source=127.0.0.1," & server.Start() & ";Initial Catalog=AutoFin;User ID=sa;Password=x;Pooling=false"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        IO.File.Delete(dbFile)
    End Sub

    <Fact>
    Public Sub InsertReturnsTheIdentityAndTheRowReadsBackByParameter()
        Dim insert As New AttSqlCommand("INSERT INTO dbo.PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES (@naam, @oms, @abs)" & vbCrLf & "SET @id = SCOPE_IDENTITY()", False, conn)
        insert.AddSqlParameter("@naam", "APK")
        insert.AddSqlParameter("@oms", "Periodieke keuring")
        insert.AddSqlParameter("@abs", True)
        Dim id As New SqlParameter("@id", SqlDbType.Int) With {.Direction = ParameterDirection.Output}
        insert.AddSqlParameter(id)
        Assert.Equal(1, insert.ExecuteNonQuery())

        Dim read As New AttSqlCommand("SELECT TOP 1 pact_ActiviteitID, pact_Omschrijving, pact_Absentie FROM [dbo].[PlanningActiviteit] WHERE pact_Naam = @naam", False, conn)
        read.AddSqlParameter("@naam", "apk")
        Dim row = read.GetFirstDataRow()
        Assert.Equal(CInt(id.Value), row("pact_ActiviteitID"))
        Assert.Equal("Periodieke keuring", row("pact_Omschrijving"))
        Assert.Equal(True, row("pact_Absentie"))
    End Sub

    <Fact>
    Public Sub SettingsRowMatchesItsStartTimeAsADate()
        Dim cmd As New AttSqlCommand("SELECT cfg_PlanningEindTijd, cfg_PlanningDuur FROM AVastGeg WHERE cfg_PlanningStartTijd = @start", False, conn)
        cmd.AddSqlParameter("@start", New Date(1900, 1, 1, 8, 0, 0))
        Dim row = cmd.GetFirstDataRow()
        Assert.Equal(New Date(1900, 1, 1, 17, 0, 0), row("cfg_PlanningEindTijd"))
        Assert.Equal(60, row("cfg_PlanningDuur"))
    End Sub

    <Fact>
    Public Sub SpTablesListsTheTablesAndTheView()
        Dim types = New AttSqlCommand("sp_tables", True, conn).GetDataTable().Rows.Cast(Of DataRow)().
            ToDictionary(Function(r) CStr(r("TABLE_NAME")), Function(r) CStr(r("TABLE_TYPE")))
        Assert.Equal("TABLE", types("PlanningGebruiker"))
        Assert.Equal("VIEW", types("View_PlanningAfspraak"))
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoRow()
        Call New AttSqlCommand("BEGIN TRAN" & vbCrLf & "INSERT INTO PlanningGebruiker (pg_AfspraakID, pg_UserID) VALUES (1, 2)" & vbCrLf & "ROLLBACK", False, conn).ExecuteNonQuery()
        Assert.Equal(0, New AttSqlCommand("SELECT COUNT(*) FROM PlanningGebruiker", False, conn).GetFirstDataRow()(0))
    End Sub

    <Fact>
    Public Sub BadStatementRaisesSqlExceptionWithSqlitesMessage()
        Dim ex = Assert.Throws(Of SqlException)(Function() New AttSqlCommand("SELECT * FROM Onbekend", False, conn).GetDataTable())
        Assert.Contains("no such table", ex.Message)
    End Sub
End Class
