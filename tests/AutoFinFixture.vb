Imports SqlServer

''' <summary>
''' One SQL Server stand-in with one AutoFin database for the JalvoVio, frmSearch and
''' frmOnderhoudActiviteiten tests: JalvoVio keeps one Shared DataContext for all its instances, so
''' these tests share the server too. Branch 1 is the current branch.
''' </summary>
Public Class AutoFinFixture
    Implements IDisposable

    Private ReadOnly dbFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "autofin-" & Guid.NewGuid().ToString("N") & ".db")
    Private ReadOnly server As New SqlServerStandIn(dbFile, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoFin.sql"))
    Public ReadOnly Port As Integer
    Public ReadOnly DC As JalvoVio.JalvoVio

    Public Sub New()
        Port = server.Start()
        Exec("INSERT INTO WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Klantnaam) VALUES (1, 1001, 'AB-12-CD', 'Jansen')
INSERT INTO WerkOrderHeader (woh_Filiaalnr, woh_Ordernr) VALUES (2, 1002)
INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar, gebr_Monteur) VALUES (1, 'Piet', 1, 1)
INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar) VALUES (2, 'Klaas', 0)
INSERT INTO Gebruikers (gebr_UserId, gebr_Naam, gebr_Planbaar) VALUES (3, 'Anna', 1)
INSERT INTO PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('APK', 'Periodieke keuring', 0)
INSERT INTO PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('Ziek', 'Afwezig wegens ziekte', 1)
INSERT INTO CConstanten (cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam, cs_Omschrijving, cs_Alignment, cs_FormatString, cs_MaxLength) VALUES ('AutoFin', 'PlanningActiviteit', 'pact_ActiviteitID', 'Nummer', 1, '000000', 6)
INSERT INTO CConstanten (cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam, cs_Omschrijving, cs_Alignment, cs_MaxLength) VALUES ('AutoFin', 'PlanningActiviteit', 'pact_Naam', 'Activiteit', 0, 25)
INSERT INTO CConstanten (cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam, cs_Omschrijving, cs_Alignment, cs_FormatString) VALUES ('AutoFin', 'View_PlanningAfspraak', 'vpa_Kenteken', 'Kenteken', 2, '@@-@@-@@')")
        FreshProgram()
        DC = New JalvoVio.JalvoVio("127.0.0.1," & Port, "AutoFin", "sa", "x", 1)
    End Sub

    ''' <summary>
    ''' Called when a database-backed test class starts and when it ends. What a new start of the
    ''' program gives: JalvoVio's Shared DataContext as it is at start-up (no
    ''' entities cached from another test class's database), no pooled connections to stand-ins
    ''' that other test classes have stopped, and no F-key message filters of their forms (a closed
    ''' frmSearch that nobody disposed would still refresh itself on F6 from a stopped stand-in).
    ''' </summary>
    Public Shared Sub FreshProgram()
        Data.SqlClient.SqlConnection.ClearAllPools()
        CType(GetType(Application).GetField("message_filters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), ArrayList).Clear()
        GetType(JalvoVio.JalvoVio).GetField("g_DataContext", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static) _
            .SetValue(Nothing, New JalvoVio.dbAutofin.dcAutofinDataContext())
    End Sub

    Public ReadOnly Property ConnectionString As String
        Get
            Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=AutoFin;User ID=sa;Password=x;Pooling=false"
        End Get
    End Property

    Public Function Exec(sql As String) As Integer
        Return New TorbeZo.AttSqlCommand(sql, False, ConnectionString).ExecuteNonQuery()
    End Function

    Public Function Scalar(sql As String) As Object
        Return New TorbeZo.AttSqlCommand(sql, False, ConnectionString).GetFirstDataRow()(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        FreshProgram()
        IO.File.Delete(dbFile)
    End Sub
End Class

<CollectionDefinition("AutoFin")>
Public Class AutoFinCollection
    Implements ICollectionFixture(Of AutoFinFixture)
End Class
