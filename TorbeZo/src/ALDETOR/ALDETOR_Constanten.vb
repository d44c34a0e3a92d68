' Keeps the CConstanten settings table, which holds display and validation settings per table and
' field, and an in-memory cache of it in m_Constanten. The default property ConstantTable loads a
' table's settings into the cache on first use through PrepareTable. PrepareTable copies each
' column onto the property of the same name on a row object, after dropping the "cs_" prefix, and
' follows "table,field" alias references back through ConstantTable. VulTabelConstanten asks for
' confirmation, then walks the database's tables or views and adds default settings rows, through
' CheckRecConstanten, for columns that have none. SaveToFile and LoadFromFile export every
' settings row to XML and replace every row from such a file.
Imports System.Data.SqlClient


Namespace ALDETOR

Public Class ALDETOR_Constanten
    Private m_rowToShow As DataRow
    Private m_Connection As ALDETOR_DBConnection
    ''' <summary>
    ''' Cache of loaded settings tables, keyed by table name. The default property ConstantTable
    ''' reads it first and fills it through PrepareTable on a miss.
    ''' </summary>
    Private m_Constanten As ALDETOR_Constants ' object who contains all tables and fields
    Private DsFields As ALDETOR_DataSet ' gevuld met informatie uit de CconstantenTabel voor een bepaalde table
    Private DsTables As ALDETOR_DataSet ' gevuld met alle tables
    Private m_TabelNaam As String

    Public Enum ItemKind
        View
        Table
    End Enum

    Sub New(ByVal pConnection As ALDETOR_DBConnection)
        m_Connection = pConnection

        ' instantiation of global constantobject
        m_Constanten = New ALDETOR_Constants

        ' instantiation of dataset for fields and tables
        DsFields = New ALDETOR_DataSet
        DsTables = New ALDETOR_DataSet

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button and the product name as the title.
    ''' Filling starts only on Yes.
    ''' </summary>
    Public Sub VulTabelConstanten(ByVal pItem As ItemKind, ByVal productName As String)
        If MsgBox("Weet u zeker dat u wilt starten met het vullen van de constanten?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, productName) = MsgBoxResult.Yes Then
            Call StartVullenConstanten(pItem)
        End If
    End Sub

    ' vult tabel constanten met alle constanten die worden opgehaald
    Public Sub Prepare()
        m_Constanten.Clear()
        PrepareTable("Relaties")
        PrepareTable("RelClusters")
        PrepareTable("RelKlanten")
        PrepareTable("RelLeveranciers")
        PrepareTable("ArtikelStam")
        PrepareTable("ArtikelgroepStam")
        PrepareTable("OrderHeader")
        PrepareTable("OrderDetail")
        PrepareTable("BestelOrderHeader")
        PrepareTable("BestelOrderDetail")
        PrepareTable("GoedOntHeader")
        PrepareTable("GoedOntDetail")
    End Sub

    ''' <summary>
    ''' Replaces the cache object, so later ConstantTable lookups read from and add to the given
    ''' instance.
    ''' </summary>
    Public WriteOnly Property Constanten() As ALDETOR_Constants
        Set(ByVal value As ALDETOR_Constants)
            m_Constanten = value
        End Set
    End Property

    ''' <summary>
    ''' Finds the table that owns a settings row by field name. Quotes in the name are doubled so it
    ''' stays one SQL literal, and "" is returned when BuildDataRow gives no row.
    ''' </summary>
    Public Function GetTablename(ByVal pVeldnaam As String) As String
        Dim Sql As String
        Dim dr As DataRow

        AddStr(Sql, "Select cs_Tabelnaam from Cconstanten")
        AddStr(Sql, "Where cs_Veldnaam = '" & Replace(pVeldnaam.Trim, "'", "''") & "'")
        dr = BuildDataRow(Sql, m_Connection)

        If Not dr Is Nothing Then
            GetTablename = dr.Item("cs_Tabelnaam").ToString
        Else
            GetTablename = ""
        End If
    End Function

    ''' <summary>
    ''' Lazy lookup. The trimmed name is tried in the cache first, and on a miss PrepareTable loads
    ''' it. The result is Nothing when the table has no settings rows, because PrepareTable then
    ''' returns False and no message is shown. It is also Nothing when loading succeeded but the
    ''' cache still lacks the name, in which case a message is shown first.
    ''' </summary>
    Default Public ReadOnly Property ConstantTable(ByVal pTablename As String) As ALDETOR_ConstantTable
        Get
            Dim FoundTable As ALDETOR_ConstantTable = Nothing
            Dim ConstantTablename As String

            ConstantTablename = pTablename.Trim

            ' set recordpointer if not present and exit function
            FoundTable = m_Constanten.Item(ConstantTablename)
            If FoundTable Is Nothing Then
                If PrepareTable(ConstantTablename) = True Then
                    FoundTable = m_Constanten.Item(ConstantTablename)
                    If FoundTable Is Nothing Then
                        MsgBox("Table " & ConstantTablename & " niet gevonden in constanten tabel", MsgBoxStyle.Critical)
                        ' Exit Property leaves ConstantTable at its default of Nothing, so callers
                        ' must test for Nothing.
                        Exit Property
                    End If
                End If
            End If

            ' return value
            ConstantTable = FoundTable
        End Get
    End Property

    ''' <summary>
    ''' Without a path the user is prompted, and an empty answer cancels. An existing file is
    ''' deleted only after confirmation, which defaults to No. The schema is written with the data
    ''' so that LoadFromFile's ReadXml can rebuild the column types.
    ''' </summary>
    Public Sub SaveToFile(Optional ByVal pPathAndFilename As String = "")
        Dim Dset As New ALDETOR_DataSet
        Dim destFile As String

        If pPathAndFilename = "" Then
            destFile = InputBox("Geef het path incl naam voor de constantenfile")
        Else
            destFile = pPathAndFilename
        End If

        If destFile = "" Then Exit Sub
        Dset.OpenTable("Select * From CConstanten", m_Connection, "CConstanten", False, False)

        ' Dir returns the file name when the file exists and "" otherwise, so a non-empty result
        ' means the target is already there.
        If Len(Trim(Dir(destFile))) > 0 Then
            If MsgBox("Let op: de file bestaat al!" & vbCrLf & "Deleten?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Kill(destFile)
            Else
                MsgBox("Saven gestopt!")
                Exit Sub
            End If
        End If
        Dset.Ds.WriteXml(destFile, XmlWriteMode.WriteSchema)

        If Err.Number <> 0 Then
            MsgBox("Er is een fout opgetreden:" & vbCrLf & "Error nummer: " & CStr(Err.Number) & vbCrLf & "Error beschrijving: " & Err.Description, MsgBoxStyle.Critical)
        Else
            MsgBox("File " & destFile & " gesaved..." & vbCrLf & "Aantal records: " & Dset.Tables("CConstanten").Rows.Count)
        End If

        Dset = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the whole CConstanten table with the rows of an XML file written by SaveToFile. An
    ''' empty file or a cancelled prompt leaves the table untouched.
    ''' </summary>
    Public Sub LoadFromFile()
        Dim Dset As New ALDETOR_DataSet
        Dim destFile As String
        Dim da As SqlClient.SqlDataAdapter
        Dim cb As SqlClient.SqlCommandBuilder


        destFile = InputBox("Geef het path incl naam voor de constantenfile")

        If destFile = "" Then Exit Sub

        ' Rows read from plain XML, not a DiffGram, come in as Added, which is what makes the
        ' adapter's Update below issue one INSERT per row.
        Dset.Ds.ReadXml(destFile)

        If Dset.Tables(0).Rows.Count > 0 Then

            ' All existing settings are deleted before the file rows are inserted, in one
            ' transaction, so a failing Update leaves the settings as they were.
            m_Connection.BeginTransaction()
            Try
                m_Connection.Execute("delete from CCOnstanten", Nothing)

                ' The command builder derives INSERT commands from this SELECT. The select command
                ' needs the open transaction because SQL Server refuses commands on a connection
                ' with a pending local transaction unless the command is enlisted in it.
                da = New SqlClient.SqlDataAdapter("Select * From CConstanten", m_Connection.SqlConnection)
                da.SelectCommand.Transaction = m_Connection.Transaction
                cb = New SqlClient.SqlCommandBuilder(da)
                da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                da.Update(Dset.Ds, Dset.Tables(0).TableName)
                m_Connection.Commit()
            Catch
                m_Connection.RollBack()
                ' Rethrowing after rollback means the message below is reached only when the
                ' replacement succeeded.
                Throw
            End Try
        End If

        If Err.Number <> 0 Then
            MsgBox("Er is een fout opgetreden:" & vbCrLf & "Error nummer: " & CStr(Err.Number) & vbCrLf & "Error beschrijving: " & Err.Description, MsgBoxStyle.Critical)
        Else
            MsgBox("File " & destFile & " gesaved..." & vbCrLf & "Aantal records: " & Dset.Tables("CConstanten").Rows.Count)
        End If
    End Sub

    ' current datarow given by the outside world
    Public Property RowToShow() As DataRow
        Get
            RowToShow = m_rowToShow
        End Get
        Set(ByVal Value As DataRow)
            m_rowToShow = Value
        End Set
    End Property

    Public ReadOnly Property DatabaseNaam() As String
        Get
            DatabaseNaam = m_Connection.DatabaseName
        End Get
    End Property

    Public ReadOnly Property TabelNaam() As String
        Get
            TabelNaam = m_TabelNaam
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the cache from scratch. Tables loaded lazily before this call are dropped unless
    ''' they are in Prepare's fixed list.
    ''' </summary>
    Public Sub ResetConstantenMemory()
        m_Constanten.Clear()
        Prepare()
    End Sub

    ''' <summary>
    ''' Lees constanten uit tabel CConstanten voor de angegeven tabel
    ''' </summary>
    ''' <param name="pTableName">naam van de tabel</param>
    ''' <remarks>verterkte constantindication 'permitNulls' wordt niet uitgelezen</remarks>
    Private Function PrepareTable(ByVal pTableName As String) As Boolean
        Dim Sql As String
        Dim reader As SqlDataReader
        Dim ds As ALDETOR_DataSet
        Dim constRow As ALDETOR_ConstantRow
        Dim GroupItem(1) As String
        Dim ConstantTable As ALDETOR_ConstantTable
        Dim cmd As SqlClient.SqlCommand
        '--------------------------------------------------
        ' parameters types in constanten tabel
        '--------------------------------------------------
        Dim Col As DataColumn
        Dim dr As DataRow
        Dim [Type] As Integer
        Dim AlsVeldnaam As String
        Dim CategorieName As String
        Dim Omschrijving As String
        Dim Tooltip As String
        Dim LinkTable As String
        Dim LinkField As String
        Dim LinkKeyField As String
        Dim LinkNotFoundText As String
        Dim AtlSearchWindow As String

        ' check aanwezigheid parameters
        If pTableName = "" Then Return False

        '--------------------------------------------------
        'Vullen van de constanten
        '--------------------------------------------------
        'Bepaal datatypes van de velden
        Sql = ""
        AddStr(Sql, "SELECT     cs_DatabaseNaam, cs_TabelNaam, cs_AlsVeldnaam, cs_VeldNaam, cs_ConstanteType, cs_Alignment, cs_Categorie, cs_VeldNummer, cs_VeldSoort, cs_Omschrijving, ")
        AddStr(Sql, "                      cs_FormatString, cs_CustomFilterString, cs_DataType, cs_A_TextStyle, cs_AllowNegative, ")
        AddStr(Sql, "                      cs_DefaultValue, cs_UseMinMaxValues, cs_MaxValue, cs_MinValue, cs_MaxLength, cs_NrOfDecimals,  cs_AllowSpace, ")
        AddStr(Sql, "     cs_A_TextSelectTextOnFocus, cs_ToolTip, cs_MagTotaliseren,")
        AddStr(Sql, "  cs_LinkTable, cs_LinkField, cs_LinkKeyField,cs_LinkUseForValidate,cs_LinkNotFoundText, cs_AtlSearchWindow")
        AddStr(Sql, "    FROM CConstanten")
        AddStr(Sql, "WHERE     (NOT (cs_TabelNaam LIKE 'STND%'))")
        ' The table name is embedded as a literal with quotes doubled. For example, O'Hara becomes
        ' 'O''Hara'.
        AddStr(Sql, "And cs_TabelNaam = '" & Replace(pTableName, "'", "''") & "'")
        ds = New ALDETOR_DataSet(m_Connection)
        cmd = New SqlClient.SqlCommand

        Try
            cmd.CommandType = CommandType.Text
            cmd.CommandText = Sql
            cmd.Connection = m_Connection.SqlConnection

            reader = cmd.ExecuteReader()
            ds.AddDataSqlDataReader(reader, "Constanten")
        Catch ex As SqlClient.SqlException
            ' SQL errors are rewrapped with the server error number in the message, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("Error in ALDETOR_DataSet during fill." & vbCrLf & ex.Number & ", " & ex.Message, ex)
        Finally
            ' The reader is closed even when the query fails, which frees the shared connection
            ' for the nested ConstantTable calls made during the loop below.
            If reader IsNot Nothing Then reader.Close()
        End Try

        If ds("Constanten").Rows.Count > 0 Then
            'Vullen van de constanten
            ConstantTable = m_Constanten.Add(pTableName)
            For Each dr In ds("Constanten").Rows
                constRow = ConstantTable.Add(CStr(dr.Item("cs_VeldNaam")))

                With dr

                    ' Check if special constantindication
                    AlsVeldnaam = Trim(CStr(.Item("cs_AlsVeldnaam")))

                    ' An empty cs_AlsVeldnaam, or one naming a table without settings, means the row
                    ' carries its own settings. Otherwise it names another entry as "table,field",
                    ' and that entry's settings are copied.
                    If AlsVeldnaam = "" OrElse Me.ConstantTable(Split(AlsVeldnaam, ",")(0)) Is Nothing Then
                        ' no special constantindication so move data
                        'constant row
                        For Each Col In ds("Constanten").Columns
                            ' Reflection sets each property by name. For example, column
                            ' "cs_FormatString" drops its first 3 characters and sets property
                            ' FormatString to that column's value. Every column in the SELECT list
                            ' must therefore have a matching settable property on the row object,
                            ' or CallByName fails.
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, dr(Col.ColumnName))
                        Next

                    Else
                        ' special constantindication found
                        ' in message it can be specified which table in which database has the data
                        ' but for the time beeing we always take the databaseName from the constantSet.

                        GroupItem = Split(AlsVeldnaam, ",")

                        ' we store this info in the settings set
                        CategorieName = .Item("cs_Categorie").ToString
                        Omschrijving = .Item("cs_Omschrijving").ToString
                        Tooltip = .Item("cs_Tooltip").ToString
                        ' These values are read from the alias row before copying, so that they
                        ' can be laid back over the values copied from the referenced entry.
                        [Type] = CInt(dr.Item("cs_ConstanteType"))
                        LinkTable = .Item("cs_LinkTable").ToString
                        LinkField = .Item("cs_LinkField").ToString
                        LinkKeyField = .Item("cs_LinkKeyField").ToString
                        LinkNotFoundText = .Item("cs_LinkNotFoundText").ToString
                        AtlSearchWindow = .Item("cs_AtlSearchWindow").ToString

                        'beschikbare velden ophalen
                        Dim constTable As ALDETOR_ConstantTable
                        Dim constItem As ALDETOR_ConstantRow

                        constTable = Me.ConstantTable(GroupItem(0))
                        constItem = constTable.Item(GroupItem(1))

                        ' fields uit de stamtabel ophalen
                        For Each Col In ds("Constanten").Columns
                            ' The identity columns are skipped so the row keeps its own database,
                            ' table and field names. Everything else is copied from the referenced
                            ' entry's properties.
                            If Col.ColumnName <> "cs_DatabaseNaam" And _
                                Col.ColumnName <> "cs_TabelNaam" And _
                                Col.ColumnName <> "cs_VeldNaam" And _
                                Col.ColumnName <> "cs_AlsVeldnaam" Then

                                CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, CallByName(constItem, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Get))
                            End If
                        Next

                        'save type
                        Col = ds("constanten").Columns("cs_ConstanteType")
                        ' The row's own ConstanteType always wins over the copied one.
                        CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, [Type])

                        ' check if categoryname,omschrijving or tooltip present, correct just to make sure
                        If Trim(CategorieName) <> "" Then
                            Col = ds("constanten").Columns("cs_Categorie")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, CategorieName)
                        End If

                        If Trim(Omschrijving) <> "" Then
                            Col = ds("constanten").Columns("cs_Omschrijving")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, Omschrijving)
                        End If

                        If Trim(Tooltip) <> "" Then
                            Col = ds("constanten").Columns("cs_Tooltip")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, Tooltip)
                        End If

                        If Trim(LinkTable) <> "" Then
                            Col = ds("constanten").Columns("cs_LinkTable")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, LinkTable)
                        End If

                        If Trim(LinkField) <> "" Then
                            Col = ds("constanten").Columns("cs_LinkField")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, LinkField)
                        End If

                        If Trim(LinkKeyField) <> "" Then
                            Col = ds("constanten").Columns("cs_LinkKeyField")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, LinkKeyField)
                        End If

                        If Trim(LinkNotFoundText) <> "" Then
                            Col = ds("constanten").Columns("cs_LinkNotFoundText")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, LinkNotFoundText)
                        End If

                        If Trim(AtlSearchWindow) <> "" Then
                            Col = ds("constanten").Columns("cs_AtlSearchWindow")
                            CallByName(constRow, Right(Col.ColumnName, Col.ColumnName.Length - 3), CallType.Let, AtlSearchWindow)
                        End If

                    End If


                End With
            Next
            ConstantTable = Nothing
            Return True

        End If

        ' cleaning up
        cmd = Nothing
        reader = Nothing
    End Function

    ''' <summary>
    ''' Eerste aanzet om een tabel met constanten te vullen
    ''' </summary>
    ''' <param name="pItem">deze constante kan nog gebruikt worden voor de toekomst omdat hij nog niet (volledig) werkende is
    ''' pItem = constantgroep in enumeratie wat gevuld moet worden. In dit geval view of table of ook store of function.
    ''' Tevens is ook mogelijk dat de enumeratie gesplitst moet worden in store en function.
    ''' </param>
    ''' <remarks></remarks>
    Private Sub StartVullenConstanten(ByVal pItem As ItemKind)
        ' Uses sp_tables to list every table and view in the connected database. For each table of
        ' the requested kind it ensures a settings row exists per qualifying column. It also
        ' gathers into NotSaveMsg the settings rows of ConstanteType 0 whose field or table no
        ' longer exists.
        Dim dr As SqlClient.SqlDataReader
        Dim Dset As ALDETOR_DataSet
        Dim DsetConst As ALDETOR_DataSet
        Dim SqlTables As String
        Dim SqlCheck As String
        Dim dr2 As DataRow
        Dim drCheck As DataRow
        Dim SearchNotFound As String
        Dim dt As DataTable
        Dim Col As DataColumn
        Dim cmd As SqlClient.SqlCommand
        ' Stored as cs_DatabaseNaam in rows that CheckRecConstanten creates, and used in its
        ' existence check. PrepareTable does not filter on this column.
        Dim DatabaseName As String = "ATLEp_Development"


        cmd = New SqlClient.SqlCommand

        '--------------------------------------------------
        ' get tables en views 
        '--------------------------------------------------
        Dset = New ALDETOR_DataSet(m_Connection) ' check actual data in tables
        DsetConst = New ALDETOR_DataSet(m_Connection) ' constanten dataset

        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.CommandText = "sp_tables"
        cmd.Connection = m_Connection.SqlConnection

        dr = cmd.ExecuteReader
        Dset.AddDataSqlDataReader(dr, "Tables")
        dr.Close()
        cmd = Nothing
        dr = Nothing

        ' Dset(0) is the "Tables" result from sp_tables. Finding none usually means the connection
        ' points at the wrong database.
        If Dset(0).Rows.Count < 1 Then
            MsgBox("CConstanten:VulTabelConstanten: Er zijn geen tabellen gevonden in de opgegeven database!" & vbCrLf & "Controleer de connectionstring!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim SoortTabel As String = ""

        ' Every value other than ItemKind.Table, including View, selects views.
        Select Case pItem
            Case ItemKind.Table
                SoortTabel = "TABLE"
            Case Else
                SoortTabel = "VIEW"
        End Select

        SqlTables = ""
        SearchNotFound = ""


        '--------------------------------------------------
        ' get tables within the database
        '--------------------------------------------------
        Dim NotSaveMsg As String = ""

        For Each dr2 In Dset(0).Rows

            '--------------------------------------------------
            ' Tabel vullen obv een databasetabel
            '--------------------------------------------------
            If CStr(dr2.Item("TABLE_TYPE")).ToUpper = SoortTabel And _
                CStr(dr2.Item("Table_Name")).ToLower <> "dtproperties" Then
                ' TOP 0 returns no rows but gives the column schema. The name is wrapped in
                ' brackets with any "]" doubled, so names with spaces or brackets stay one
                ' identifier.
                DsetConst.OpenTable("Select top 0 * From [" & Replace(CStr(dr2.Item("Table_Name")), "]", "]]") & "]", "A", False, False)
                For Each Col In DsetConst(0).Columns
                    With Col
                        ' Columns whose upper-cased name contains TMS or UID, and identity
                        ' (auto-increment) columns, get no settings row. They are also left out of
                        ' the known-column list, so existing settings for them are reported as
                        ' stale.
                        If InStr(1, UCase(.ColumnName), "TMS") = 0 And _
                            InStr(1, UCase(.ColumnName), "UID") = 0 And _
                            Not .AutoIncrement Then
                            CheckRecConstanten(DatabaseName, CStr(dr2.Item("Table_Name")), Col)
                            SqlTables = SqlTables + "'" + Replace(Col.ColumnName, "'", "''") + "',"
                        End If
                    End With
                Next

                ' An empty name closes the list, so "'a','b'," becomes "('a','b','')", and a table
                ' without a qualifying column gives "('')".
                SqlTables = "(" + SqlTables + "'')"
                SqlCheck = "Select cs_TabelNaam, cs_Veldnaam from CConstanten "
                ' Finds this table's settings rows of ConstanteType 0 whose field is not among the
                ' qualifying columns just read, meaning fields that were dropped or excluded.
                AddStr(SqlCheck, "Where cs_Tabelnaam = '" & Replace(CStr(dr2.Item("Table_Name")), "'", "''") & "' and cs_Veldnaam not in " & SqlTables)
                AddStr(SqlCheck, "and cs_ConstanteType = 0")

                dt = BuildDataTable(SqlCheck, m_Connection, False)
                If Not dt Is Nothing Then
                    For Each drCheck In dt.Rows
                        ' betm_Volgnr is never reported, even when it is absent from the table.
                        If drCheck.Item("cs_Veldnaam").ToString <> "betm_Volgnr" Then
                            NotSaveMsg = NotSaveMsg + drCheck.Item("cs_Tabelnaam").ToString + ", " + drCheck.Item("cs_Veldnaam").ToString + vbNewLine
                        End If
                    Next
                End If
                DsetConst.CloseDataset()
                ' SqlTables is reset so the next table's column list starts empty.
                SqlTables = ""
            End If


            ' Both tables and views go into this list whatever kind was requested, so the later
            ' check reports only settings for names that exist as neither.
            If CStr(dr2.Item("TABLE_TYPE")).ToUpper = "TABLE" Or CStr(dr2.Item("TABLE_TYPE")).ToUpper = "VIEW" Then
                SearchNotFound = SearchNotFound + "'" + Replace(CStr(dr2.Item("Table_Name")), "'", "''") + "',"
            End If
        Next

        ' Drops the trailing comma. For example, "'A','B'," becomes "('A','B')". This relies on
        ' sp_tables having returned at least one table or view, since the list is otherwise empty
        ' and Substring fails.
        SearchNotFound = "(" + SearchNotFound.Substring(0, SearchNotFound.Length - 1) + ")"
        NotSaveMsg = NotSaveMsg + vbNewLine
        ' Lists tables that have type-0 settings but no longer exist in the database. They are
        ' added to NotSaveMsg after a blank line.
        SqlCheck = "Select distinct cs_TabelNaam from CConstanten "
        AddStr(SqlCheck, "Where cs_Tabelnaam not in " & SearchNotFound)
        AddStr(SqlCheck, "and cs_ConstanteType = 0")
        dt = BuildDataTable(SqlCheck, m_Connection, False)
        If Not dt Is Nothing Then
            For Each drCheck In dt.Rows
                NotSaveMsg = NotSaveMsg + drCheck.Item("cs_Tabelnaam").ToString + vbNewLine
            Next
        End If

        DsetConst.Dispose()

        Dset.Dispose()
        MsgBox("Gereed!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Inserts one default settings row for a column when none exists for this database, table and
    ''' field. The defaults depend on the column's .NET type, and an existing row is never changed.
    ''' </summary>
    Private Sub CheckRecConstanten(ByVal DatabaseName As String, _
                                    ByVal TableName As String, _
                                    ByVal pCol As DataColumn)
        Dim DsetConst As ALDETOR_DataSet
        Dim Sql As String
        Dim drConst As DataRow
        Dim typeString As String
        Dim typeTypeCode As TypeCode

        DsetConst = New ALDETOR_DataSet(m_Connection) ' constanten dataset


        Sql = ""
        Sql = Sql + "Select "
        AddStr(Sql, " cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam, cs_A_TextStyle, cs_DataType, cs_NrOfDecimals, cs_MaxLength, cs_DefaultValue")

        Sql = Sql + " From CConstanten" + vbNewLine
        Sql = Sql + "Where cs_DatabaseNaam = '" + Replace(DatabaseName, "'", "''") + "'" + vbNewLine
        Sql = Sql + "  and cs_TabelNaam = '" + Replace(TableName, "'", "''") + "'" + vbNewLine
        Sql = Sql + "  and cs_VeldNaam = '" + Replace(pCol.ColumnName, "'", "''") + "'" + vbNewLine

        DsetConst.OpenTable(Sql, "A", False, False)

        ' Only a missing row leads to an insert. Running the fill again is therefore harmless for
        ' columns that already have settings.
        If DsetConst(0).Rows.Count < 1 Then
            ' ohh_PDF never gets a settings row, nor does a column whose type has no TypeCode of its
            ' own (binary, guid, time).
            If pCol.ColumnName <> "ohh_PDF" And Type.GetTypeCode(pCol.DataType) <> TypeCode.Object Then
                drConst = DsetConst(0).NewRow
                drConst.Item("cs_DatabaseNaam") = DatabaseName
                drConst.Item("cs_Tabelnaam") = TableName
                drConst.Item("cs_VeldNaam") = pCol.ColumnName

                ' convert the type name to a typecode
                typeString = pCol.DataType.ToString
                ' Keeps the text after the last dot. For "System.Decimal", InStrRev gives 7, so
                ' Substring(7, 14 - 7) yields "Decimal", which parses to TypeCode.Decimal (15).
                typeString = typeString.Substring(InStrRev(typeString, ".", -1, CompareMethod.Binary), typeString.Length - InStrRev(typeString, ".", -1, CompareMethod.Binary))
                ' The short name is a TypeCode member name: types such as Guid or Byte[] are
                ' skipped above.
                drConst.Item("cs_DataType") = CInt(System.Enum.Parse(typeTypeCode.GetType, typeString))

                ' Floating and decimal columns get 2 decimals, a default of 0 when the column has
                ' none, and text style 1. DataColumn reports MaxLength -1 when no limit is known,
                ' and that case is stored as 11.
                If System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Double.ToString _
                    OrElse System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Single.ToString _
                    OrElse System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Decimal.ToString Then
                    drConst.Item("cs_MaxLength") = pCol.MaxLength
                    If pCol.MaxLength = -1 Then
                        drConst.Item("cs_maxLength") = 11
                    End If
                    drConst.Item("cs_NrOfDecimals") = 2
                    drConst.Item("cs_DefaultValue") = IIf(pCol.DefaultValue Is DBNull.Value, 0, pCol.DefaultValue)
                    drConst.Item("cs_A_TextStyle") = 1
                Else

                    ' String columns keep the column's MaxLength and use "" as the empty default.
                    ' Boolean, integer and date columns get fixed lengths and text styles 3, 1 and
                    ' 2.
                    If System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.String.ToString Then
                        drConst.Item("cs_MaxLength") = pCol.MaxLength
                        drConst.Item("cs_NrOfDecimals") = 0
                        drConst.Item("cs_DefaultValue") = IIf(pCol.DefaultValue Is DBNull.Value, "", pCol.DefaultValue)
                        drConst.Item("cs_A_TextStyle") = 0

                    ElseIf System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Boolean.ToString Then
                        drConst.Item("cs_MaxLength") = 0
                        drConst.Item("cs_DefaultValue") = IIf(pCol.DefaultValue Is DBNull.Value, 0, pCol.DefaultValue)
                        drConst.Item("cs_NrOfDecimals") = 0
                        drConst.Item("cs_A_TextStyle") = 3

                    ElseIf System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Int16.ToString OrElse _
                        System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Int32.ToString OrElse _
                        System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Int64.ToString OrElse _
                        System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.Byte.ToString Then

                        ' The length is the digit count of the type's range: Int16 up to 32767
                        ' needs 5, and Byte up to 255 needs 3. Int32 gets 11, ten digits plus a
                        ' sign, and Int64 gets 20, nineteen digits plus a sign.
                        If pCol.DataType.ToString = "System.Int16" Then
                            drConst.Item("cs_MaxLength") = 5
                        ElseIf pCol.DataType.ToString = "System.Int32" Then
                            drConst.Item("cs_MaxLength") = 11
                        ElseIf pCol.DataType.ToString = "System.Int64" Then
                            drConst.Item("cs_MaxLength") = 20
                        ElseIf pCol.DataType.ToString = "System.Byte" Then
                            drConst.Item("cs_MaxLength") = 3
                        End If

                        drConst.Item("cs_nrOfDecimals") = 0
                        drConst.Item("cs_DefaultValue") = IIf(pCol.DefaultValue Is DBNull.Value, 0, pCol.DefaultValue)
                        drConst.Item("cs_A_TextStyle") = 1

                    ElseIf System.Enum.GetName(typeTypeCode.GetType, drConst.Item("cs_DataType")) = typeTypeCode.DateTime.ToString Then
                        ' A length of 10 fits a date written as dd-mm-yyyy or a similar form.
                        drConst.Item("cs_MaxLength") = 10
                        drConst.Item("cs_nrOfDecimals") = 0
                        drConst.Item("cs_DefaultValue") = IIf(pCol.DefaultValue Is DBNull.Value, 0, pCol.DefaultValue)
                        drConst.Item("cs_A_TextStyle") = 2
                    End If
                End If

                ' Reached when no branch above matched, for example a Char or UInt16 column.
                ' Execution pauses here under a debugger before the row is saved with its decimals
                ' unset.
                If DBNull.Value Is drConst.Item("cs_nrOfDecimals") Then
                    Diagnostics.Debugger.Break()
                End If

                DsetConst(0).Rows.Add(drConst)
                ' The new row is written to CConstanten at once, and the dataset is closed and
                ' disposed afterwards.
                DsetConst.Update(False)
            End If
        End If
        DsetConst.CloseDataset()
        DsetConst.Dispose()
    End Sub

End Class

End Namespace
