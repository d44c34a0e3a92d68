Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

Namespace ALDETOR
''' <summary>
''' Wraps one DataSet and the SqlDataAdapter of the latest adapter-backed open, and exposes table 0
''' through a 1-based record pointer with BOF and EOF positions. The AtlDsState value decides which
''' members may be used: the pointer, row and count members refuse only MultiTable and NoTables,
''' while Update accepts only the two single-table states and MultiTableHierarchical.
''' </summary>
Public Class ALDETOR_DataSet : Implements IDisposable
    ''' <summary>
    ''' Within this class the Readonly values are set only by AddTable and AddDataSqlDataReader,
    ''' which attach no adapter to the table they add.
    ''' </summary>
    Public Enum AtlDsState
        NoTables = 0
        SingleTableNoRecords = 1
        SingleTable = 2
        MultiTable = 3
        MultiTableHierarchical = 4
        ReadonlySingleTable = 5
        ReadonlyMultiTable = 6
    End Enum
    Private m_ReadOnly As Boolean = False
    ''' <summary>
    ''' Created by Prepare, replaceable through Ds, and cleared and disposed by Dispose.
    ''' </summary>
    Private WithEvents m_Ds As DataSet
    Private m_Connection As ALDETOR_DBConnection
    ''' <summary>
    ''' Rebuilt on every adapter-backed OpenTableCore pass, so Update and AddToInsertCommand use the
    ''' adapter of the table opened last; Nothing until the first such pass or an assignment to Sd.
    ''' </summary>
    Private WithEvents m_Sd As SqlDataAdapter
    ''' <summary>
    ''' Written through the State property everywhere except Prepare and Dispose, which set the
    ''' field directly and so raise no StateChange.
    ''' </summary>
    Private m_State As AtlDsState
    Private m_Disposed As Boolean
    ''' <summary>
    ''' 1-based position in table 0: 0 means BOF, Rows.Count + 1 means EOF, and 1 to Rows.Count
    ''' address a row. E.g. with 3 rows, 1 maps to Rows(0) and 4 is EOF.
    ''' </summary>
    Private iRowPointer As Integer
    ''' <summary>
    ''' Raised by the State setter only when the value actually changes, after the pointer has been
    ''' repositioned.
    ''' </summary>
    Public Event StateChange(ByVal DsState As AtlDsState)

#Region "Properties"
    ''' <summary>
    ''' Without a connection, the short OpenTable overload throws until Connection is set; the
    ''' overload that takes a connection adopts it.
    ''' </summary>
    Public Sub New()
        Me.Prepare()
    End Sub
    Public Sub New(ByVal pConnection As ALDETOR_DBConnection)
        m_Connection = pConnection
        Me.Prepare()
    End Sub

    ''' <summary>
    ''' Replaces the dataset with an empty one and clears the disposed flag, so a disposed instance
    ''' can be reused after calling this again; the state is set on the field, so no StateChange is
    ''' raised.
    ''' </summary>
    Public Sub Prepare()
        'Start Dataset
        m_Ds = New DataSet

        m_State = AtlDsState.NoTables
        m_Disposed = False
    End Sub
    ''' <summary>
    ''' A second call does nothing because of m_Disposed. The connection is not disposed here; it
    ''' stays with whoever supplied it.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If m_Disposed Then Exit Sub
        m_Ds.Tables.Clear()
        m_Ds.Dispose()

        If m_Sd IsNot Nothing Then
            m_Sd.Dispose()
        End If

        m_State = AtlDsState.NoTables
        m_Disposed = True
    End Sub
    Public Function Row() As DataRow
        ' Only MultiTable and NoTables are refused; every other state, including
        ' MultiTableHierarchical and ReadonlyMultiTable, reads from table 0.
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: Row is not accessible. There are multi or no tables existing in the dataset.")
        Else
            ' Pointer 0 (BOF) and Count + 1 (EOF) address no row, so both throw; otherwise the
            ' 1-based pointer is shifted to the 0-based row index.
            If Me.iRowPointer = 0 Then
                Throw New Exception("Error: Recordpointer is set on non-existing row or eof or bof is True")
            End If
            If Me.iRowPointer = Me.m_Ds.Tables(0).Rows.Count + 1 Then
                Throw New Exception("Error: Recordpointer is set on non-existing row or eof or bof is True")
            End If
            Row = Me.m_Ds.Tables(0).Rows(Me.iRowPointer - 1)
        End If
    End Function
    Public Function NewRow() As DataRow
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: NewRow is not accessible. There are multi or no tables existing in the dataset.")
        Else
            ' The row only gets table 0's schema; it is not in Rows until the caller adds it, so
            ' Update ignores it before then.
            NewRow = Me.m_Ds.Tables(0).NewRow
        End If
    End Function
    Public Sub MoveNext()
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: Row is not setable. There are multi or no tables existing in the dataset.")
        Else
            ' Stops at Count + 1, so repeated calls at the end stay on EOF. E.g. with 2 rows the
            ' pointer goes 1, 2, 3 and then stays 3.
            If Me.iRowPointer < Me.m_Ds.Tables(0).Rows.Count + 1 Then
                Me.iRowPointer += 1
            End If
        End If

    End Sub
    Public Sub MovePrevious()
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: Row is not setable. There are multi or no tables existing in the dataset.")
        Else
            ' Stops at 0 (BOF); calling again there leaves the pointer unchanged.
            If Me.iRowPointer > 0 Then
                Me.iRowPointer -= 1
            End If
        End If
    End Sub
    Public Sub MoveLast()
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: Row is not setable. There are multi or no tables existing in the dataset.")
        Else
            ' With an empty table this sets the pointer to 0, which is BOF.
            Me.iRowPointer = Me.m_Ds.Tables(0).Rows.Count
        End If
    End Sub
    Public Sub MoveFirst()
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: Row is not setable. There are multi or no tables existing in the dataset.")
        Else
            ' Sets 1 even when the table is empty, where 1 equals Count + 1 and thus EOF.
            Me.iRowPointer = 1
        End If
    End Sub
    Public Function EOF() As Boolean
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: No EOF information available. There are multi or no tables existing in the dataset.")
        Else
            ' An empty table reports both EOF and BOF as True regardless of the pointer.
            If Me.m_Ds.Tables(0).Rows.Count = 0 Then
                EOF = True
            Else
                EOF = (Me.iRowPointer = Me.m_Ds.Tables(0).Rows.Count + 1)
            End If
        End If
    End Function
    Public Function BOF() As Boolean
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: No EOF information available. There are multi or no tables existing in the dataset.")
        Else
            If Me.m_Ds.Tables(0).Rows.Count = 0 Then
                BOF = True
            Else
                BOF = (Me.iRowPointer = 0)
            End If
        End If
    End Function
    Public Function Count() As Integer
        If Me.State = AtlDsState.MultiTable Or Me.State = AtlDsState.NoTables Then
            Throw New Exception("Error: No Count information available. There are multi or no tables existing in the dataset.")
        Else
            Count = Me.m_Ds.Tables(0).Rows.Count
        End If
    End Function
    Public Property RowPointer() As Integer
        Get
            RowPointer = Me.iRowPointer
        End Get
        Set(ByVal value As Integer)
            ' Values outside 1 to Count are ignored silently, so BOF and EOF can be reached only
            ' through the Move methods. E.g. with 5 rows, setting 6 or 0 leaves the pointer as it
            ' was. Count() also throws in the MultiTable and NoTables states.
            If value <= Me.Count() And value >= 1 Then Me.iRowPointer = value
        End Set
    End Property


    ''' <summary>
    ''' Uses the stored connection and defaults the table name to "A".
    ''' </summary>
    Public Function OpenTable(ByVal pSql As String, Optional ByVal pTableName As String = "A", Optional ByVal pClearAll As Boolean = False, Optional ByVal Hierarchical As Boolean = False) As Boolean
        If m_Connection Is Nothing Then
            Throw New Exception("Error in ALDETOR_Dataset. Not instantiated with a valid connection.")
        Else
            OpenTable = Me.OpenTable(pSql, Me.m_Connection, pTableName, pClearAll, Hierarchical)
        End If

    End Function
    Public Function OpenTable(ByVal pSql As String, ByVal pCon As ALDETOR_DBConnection, ByVal pTableName As String, Optional ByVal pClearAll As Boolean = False, Optional ByVal Hierarchical As Boolean = False) As Boolean
        ' Then hands over to OpenTableCore, which may replace the stored connection with pCon.
        m_ReadOnly = False
        OpenTable = OpenTableCore(pSql, pCon, pTableName, pClearAll, Hierarchical)
    End Function

    Public Function Update(Optional ByVal pNoRefill As Boolean = False) As Boolean
        'The Update method calls.
        'a single table update uses the DataAdapter.Update method to update the data in the 
        'underlying data base.
        '
        '
        'For a update of multiple tables (hierarchical relations used)
        'you have to explicit detect which rows have to be updated
        'This results in building a new insert update or delete sql command
        'This result in overriding the insert, update and delete sql
        'for every command in external classes or in the database class is recommended
        Dim sErrorMsg As String = "ERROR"

        ' Readonly tables have no adapter of their own, and in MultiTable the adapter belongs to
        ' the table opened last rather than table 0, so those states are refused.
        If State = AtlDsState.SingleTable Or State = AtlDsState.SingleTableNoRecords Or _
            State = AtlDsState.MultiTableHierarchical Then
            Try
                ' Sends the inserted, changed and deleted rows of table 0 through the commands
                ' generated by OpenTableCore.
                m_Sd.Update(Ds, Ds.Tables(0).TableName)

                ' When the table got a primary key from AddWithKey, the refill updates matching
                ' rows instead of appending duplicates.
                If Not pNoRefill Then m_Sd.Fill(Ds.Tables.Item(0))
                Update = True
            Catch ex As System.Data.DBConcurrencyException
                Throw New Exception("c_RECORD_GEWIJZIGD")

            Catch ex As System.Data.SqlClient.SqlException
                ' Collects each column error of table 0's rows, then the update command text and
                ' every parameter value, into sErrorMsg; the thrown exception carries the text
                ' SqlException with the original as inner exception.
                Dim columnErrors As String = ""
                For Each aRow As DataRow In Ds.Tables(0).Rows
                    Dim col As DataColumn
                    For Each col In aRow.GetColumnsInError()
                        ALDETOR_Algemeen.AddStr(columnErrors, col.ColumnName & ": " & aRow.GetColumnError(col))
                        ALDETOR_Algemeen.AddStr(columnErrors, "")
                    Next
                Next
                ALDETOR_Algemeen.AddStr(sErrorMsg, columnErrors)
                If m_Sd.UpdateCommand IsNot Nothing Then
                    ALDETOR_Algemeen.AddStr(sErrorMsg, m_Sd.UpdateCommand.CommandText)
                    ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                    For Each par As SqlParameter In m_Sd.UpdateCommand.Parameters
                        ALDETOR_Algemeen.AddStr(sErrorMsg, par.ParameterName & ": " & par.Value.ToString)
                    Next
                End If
                ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                Throw New Exception("SqlException", ex)
            Catch ex As System.Data.DataException
                Dim columnErrors As String = ""
                For Each aRow As DataRow In Ds.Tables(0).Rows
                    Dim col As DataColumn
                    For Each col In aRow.GetColumnsInError()
                        ALDETOR_Algemeen.AddStr(columnErrors, col.ColumnName & ": " & aRow.GetColumnError(col))
                        ALDETOR_Algemeen.AddStr(columnErrors, "")
                    Next
                Next
                ALDETOR_Algemeen.AddStr(sErrorMsg, columnErrors)
                If m_Sd.UpdateCommand IsNot Nothing Then
                    ALDETOR_Algemeen.AddStr(sErrorMsg, m_Sd.UpdateCommand.CommandText)
                    ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                    For Each par As SqlParameter In m_Sd.UpdateCommand.Parameters
                        ALDETOR_Algemeen.AddStr(sErrorMsg, par.ParameterName & ": " & par.Value.ToString)
                    Next
                End If
                ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                Throw New Exception(ex.Message, ex)
            Catch ex As System.Data.SqlTypes.SqlTypeException
                Dim columnErrors As String = ""
                For Each aRow As DataRow In Ds.Tables(0).Rows
                    Dim col As DataColumn
                    For Each col In aRow.GetColumnsInError()
                        ALDETOR_Algemeen.AddStr(columnErrors, col.ColumnName & ": " & aRow.GetColumnError(col))
                        ALDETOR_Algemeen.AddStr(columnErrors, "")
                    Next
                Next
                ALDETOR_Algemeen.AddStr(sErrorMsg, columnErrors)
                If m_Sd.UpdateCommand IsNot Nothing Then
                    ALDETOR_Algemeen.AddStr(sErrorMsg, m_Sd.UpdateCommand.CommandText)
                    ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                    For Each par As SqlParameter In m_Sd.UpdateCommand.Parameters
                        ALDETOR_Algemeen.AddStr(sErrorMsg, par.ParameterName & ": " & par.Value.ToString)
                    Next
                End If
                ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                Throw New Exception(ex.Message, ex)
            Catch ex As Exception
                Dim columnErrors As String = ""
                For Each aRow As DataRow In Ds.Tables(0).Rows

                    Dim col As DataColumn
                    For Each col In aRow.GetColumnsInError()
                        ALDETOR_Algemeen.AddStr(columnErrors, col.ColumnName & ": " & aRow.GetColumnError(col))
                        ALDETOR_Algemeen.AddStr(columnErrors, "")
                    Next
                Next
                If m_Sd.UpdateCommand IsNot Nothing Then

                    ALDETOR_Algemeen.AddStr(sErrorMsg, columnErrors)
                    ALDETOR_Algemeen.AddStr(sErrorMsg, m_Sd.UpdateCommand.CommandText.ToString)
                    ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                    For Each par As SqlParameter In m_Sd.UpdateCommand.Parameters
                        ALDETOR_Algemeen.AddStr(sErrorMsg, par.ParameterName & ": " & par.Value.ToString)
                    Next
                End If
                ALDETOR_Algemeen.AddStr(sErrorMsg, "")
                Throw New Exception(ex.Message, ex)
            End Try
        Else
            Throw New Exception("No updates possible with multiple DataTables in ALDETOR_Dataset")
        End If
    End Function

    ''' <summary>
    ''' Removes one table by name and recomputes the state only for 0 or 1 remaining tables; with 2
    ''' or more left the state is kept. Dropping to one table sets SingleTable, which puts the
    ''' pointer on that table's last row if the state changed.
    ''' </summary>
    Public Sub CloseTable(ByVal pTablename As String)
        'deleted or not?
        If Ds.Tables.Contains(pTablename) Then
            ' CanRemove is False for a table that takes part in a relation or constraint with
            ' another table, e.g. the parent of a hierarchical pair.
            If Ds.Tables.CanRemove(Ds.Tables(pTablename)) Then
                Ds.Tables.Remove(pTablename)
                If Ds.Tables.Count = 0 Then
                    State = AtlDsState.NoTables
                ElseIf Ds.Tables.Count = 1 Then
                    State = AtlDsState.SingleTable
                End If
            Else
                Throw New Exception("Table " & pTablename & " can't be removed")
            End If
        Else
            Throw New Exception("Table " & pTablename & " does not exist")
        End If

    End Sub

    Public Sub CloseDataset()
        ' Relations go first so no table is still referenced by a relation when the tables are
        ' removed. The adapter and connection are kept.
        m_Ds.Relations.Clear()
        m_Ds.Tables.Clear()
        State = AtlDsState.NoTables
    End Sub


    Public Property Connection() As ALDETOR_DBConnection
        Get
            Connection = Me.m_Connection
        End Get
        Set(ByVal value As ALDETOR_DBConnection)
            Me.m_Connection = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new dataset changes neither State nor the pointer, so the caller must keep them
    ''' consistent with the new content.
    ''' </summary>
    Public Property Ds() As DataSet
        Get
            Ds = Me.m_Ds
        End Get
        Set(ByVal value As DataSet)
            Me.m_Ds = value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the adapter changes which commands Update and AddToInsertCommand use.
    ''' </summary>
    Public Property Sd() As SqlDataAdapter
        Get
            Sd = Me.m_Sd
        End Get
        Set(ByVal value As SqlDataAdapter)
            Me.m_Sd = value
        End Set
    End Property

    Default Public ReadOnly Property Tables(ByVal Index As Integer) As DataTable
        Get
            ' Returns Nothing for an empty dataset instead of throwing; an out-of-range index with
            ' tables present still throws from the collection.
            If Me.m_Ds.Tables.Count > 0 Then
                Tables = Me.m_Ds.Tables(Index)
            Else
                Tables = Nothing
            End If
        End Get
    End Property
    Default Public ReadOnly Property Tables(ByVal Name As String) As DataTable
        Get
            ' The DataTableCollection name indexer yields Nothing for an unknown name.
            Tables = Me.m_Ds.Tables(Name)
        End Get
    End Property


    ''' <summary>
    ''' Renames the given table before adding it; Add throws if that name is already present or the
    ''' table belongs to another DataSet. No adapter is attached, hence the Readonly states; e.g.
    ''' adding to a dataset with one table gives ReadonlyMultiTable.
    ''' </summary>
    Public Function AddTable(ByVal pTable As DataTable, Optional ByVal pTableName As String = "A") As Boolean
        'A Readonly table is created.
        pTable.TableName = pTableName
        Me.m_Ds.Tables.Add(pTable)
        If Me.m_Ds.Tables.Count = 1 Then
            Me.State = AtlDsState.ReadonlySingleTable
        ElseIf Me.m_Ds.Tables.Count > 1 Then
            Me.State = AtlDsState.ReadonlyMultiTable
        Else
            Me.State = AtlDsState.NoTables

        End If
        AddTable = True
    End Function

    Public Sub AddDataSqlDataReader(ByVal pDr As SqlDataReader, ByVal pTableName As String)
        'Create a datatable from an open datareader and put it in the dataset
        'The datatable is readonly
        'a valid connection is only needed for updates.
        'Clone a datareader into a datatable
        Dim rsData As DataTable = New DataTable
        Dim icol As Integer

        ' Columns are created without a DataType, so they default to String and each value read is
        ' stored in its string form, with DBNull kept as DBNull.
        For icol = 0 To pDr.FieldCount - 1
            Dim col As DataColumn = New DataColumn
            col.ColumnName = pDr.GetName(icol)
            rsData.Columns.Add(col)
        Next

        ' Reads the reader to its end; it is left open for the caller to close.
        While pDr.Read
            Dim row As DataRow = rsData.NewRow
            For icol = 0 To pDr.FieldCount - 1
                row.Item(icol) = pDr.Item(icol)
            Next
            rsData.Rows.Add(row)
        End While

        'Empty the dataset and add the datatable
        If m_Ds.Tables.Contains(pTableName) Then
            m_Ds.Tables(pTableName).Clear()
        End If
        rsData.TableName = pTableName
        ' All existing tables are dropped, not only one with the same name, so the dataset ends
        ' with exactly this table; when the state changes, the pointer lands on its last row.
        m_Ds.Tables.Clear()
        m_Ds.Tables.Add(rsData)
        State = AtlDsState.ReadonlySingleTable
    End Sub

    Public Property State() As AtlDsState
        Get
            State = m_State
        End Get
        Set(ByVal Value As AtlDsState)
            ' Setting the current value again is a no-op: the pointer is not moved and no event
            ' fires.
            If m_State <> Value Then
                m_State = Value
                If m_State = AtlDsState.SingleTable Or _
                    m_State = AtlDsState.SingleTableNoRecords Or _
                         m_State = AtlDsState.ReadonlySingleTable Then
                    ' Entering a single-table state parks the pointer on the last row, e.g. 4 with
                    ' 4 rows, or 0 (BOF) with none, so callers reading from the start must call
                    ' MoveFirst. Table 0 must exist at that moment.
                    Me.iRowPointer = m_Ds.Tables(0).Rows.Count
                End If
                RaiseEvent StateChange(m_State)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs an adapter whose InsertCommand was generated, which OpenTableCore does only for the
    ''' first table of an empty dataset; the text is appended through AddStr.
    ''' </summary>
    Public Sub AddToInsertCommand(ByVal Sql As String)
        'For easy addition of iden(tity) fields to the insert command
        Dim insertSql As String = ""

        insertSql = m_Sd.InsertCommand.CommandText
        ALDETOR_Algemeen.AddStr(insertSql, Sql)
        m_Sd.InsertCommand.CommandText = insertSql
    End Sub

    Public Function GetNewIdent(ByVal pTableName As String, ByVal pIdentityField As String, ByVal pField As String, ByVal pValue As String) As Integer
        Dim cmd As New SqlCommand
        Try
            Dim Sql As String = ""
            ALDETOR_Algemeen.AddStr(Sql, "Begin Transaction")
            ' Table and field names are concatenated into the SQL, while the value goes in as the
            ' @Value parameter.
            ALDETOR_Algemeen.AddStr(Sql, "INSERT INTO " & pTableName & " (" & pField & ") VALUES (@Value)")
            ALDETOR_Algemeen.AddStr(Sql, "SET @Identity = SCOPE_IDENTITY()")
            ALDETOR_Algemeen.AddStr(Sql, "Commit")

            cmd.CommandText = Sql
            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or execution fails.
            If m_Connection.Transaction IsNot Nothing Then
                cmd.Transaction = m_Connection.Transaction
            End If
            cmd.CommandType = CommandType.Text
            cmd.Connection = m_Connection.SqlConnection
            ' AddWithValue with a String makes @Value an NVarChar parameter; the server converts
            ' it to the column type.
            cmd.Parameters.AddWithValue("@Value", pValue)
            Dim par As SqlParameter = cmd.Parameters.Add("@Identity", SqlDbType.Int, 0, pIdentityField)
            par.Direction = ParameterDirection.Output
            cmd.ExecuteNonQuery()

            ' If the insert produced no identity the output is NULL, the cast fails, and the error
            ' surfaces through the wrapping exception below.
            GetNewIdent = CInt(par.Value)

        Catch ex As Exception
            Throw New Exception("Er is een fout opgetreden bij het ophalen van een Identity column. Tabel: " & pTableName & ", Veld: " & pIdentityField, ex)
        End Try
    End Function


    ''' <summary>
    ''' Runs a non-query on the stored connection, which must already be open.
    ''' </summary>
    Public Function Execute(ByVal pSql As String) As Boolean
        Try
            If Me.m_Connection IsNot Nothing Then
                If Me.m_Connection.SqlConnection.State = ConnectionState.Open Then
                    Dim iReturn As Integer
                    Dim cmd As New SqlCommand(pSql, Me.m_Connection.SqlConnection)
                    If Me.m_Connection.Transaction IsNot Nothing Then
                        cmd.Transaction = Me.m_Connection.Transaction
                    End If
                    iReturn = cmd.ExecuteNonQuery

                    ' Parses as (iReturn = 0) = False, so the result is True whenever the
                    ' affected-row count is not zero. E.g. 3 rows gives True, 0 gives False, and
                    ' -1, returned for statements that report no row count, gives True.
                    Execute = (iReturn = 0 = False)
                Else
                    Throw New Exception("Connection not instantiated or not valid to execute query.")
                End If
            Else
                Throw New Exception("Connection not instantiated or not valid to execute query.")
            End If
        Catch ex As InvalidOperationException
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex)
        Catch ex As SqlException
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex)
        Catch ex As Exception
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex)
        End Try
    End Function
    Public Function LoadFromFile(ByVal pFileNameInclPath As String) As Boolean
        Dim settings As New XmlReaderSettings
        ' DTDs are refused and no resolver is set, so the reader does not load external entities
        ' or schemas referenced by the file.
        settings.DtdProcessing = DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(pFileNameInclPath, settings)
            ' Reads into the current dataset alongside whatever it holds; State and the pointer
            ' are not updated, and no adapter is attached.
            Me.m_Ds.ReadXml(reader, XmlReadMode.Auto)
        End Using
        LoadFromFile = True
    End Function

    Public Function SaveToFile(ByVal pFileNameInclPath As String) As Boolean
        ' The inline schema lets LoadFromFile restore the column types and keys instead of
        ' inferring them.
        Me.m_Ds.WriteXml(pFileNameInclPath, XmlWriteMode.WriteSchema)
        SaveToFile = True
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' A table filled through a new adapter goes through the first branch; the second table of a
    ''' hierarchical pair is loaded without an adapter in the last branch. The result is True only
    ''' when the new table has rows; the early exit returns False.
    ''' </summary>
    Private Function OpenTableCore(ByVal pSql As String, ByVal pCon As ALDETOR_DBConnection, ByVal pTableName As String, Optional ByVal pClearAll As Boolean = False, Optional ByVal Hierarchical As Boolean = False) As Boolean
        'Prepare sqlDataAdapter

        If pClearAll Or (Me.Ds.Tables.Count >= 1 And Me.Ds.Tables.Contains(pTableName)) Then  'Dataset must be empty
            ' Opening a name that already exists, or passing pClearAll, drops every table, not
            ' only the one with that name.
            Me.Ds.Tables.Clear()
            State = AtlDsState.NoTables
        End If
        If Hierarchical Then
            ' At most two tables: a hierarchical request against two or more tables shows a
            ' message box and returns False without loading.
            If Me.Ds.Tables.Count >= 2 Then
                'Niet meer dan 2 tabellen aan dit dataset toevoegen.
                MsgBox("Hierarchical datasets cannot contain more then 2 tables", MsgBoxStyle.Exclamation)
                Exit Function
            Else
                ' Setting the state before the fill is what routes the second table of a pair into
                ' the last branch; for a first table the fill below overwrites it with a
                ' single-table state.
                State = AtlDsState.MultiTableHierarchical
            End If
        End If
        If pCon IsNot Me.m_Connection Then
            Me.m_Connection = pCon
        End If
        If Me.Ds.Tables.Contains(pTableName) Then
            Me.Ds.Tables.Remove(pTableName)
            If Me.Ds.Tables.Count = 0 Then
                State = AtlDsState.NoTables
            Else
                State = AtlDsState.MultiTable
            End If
        End If
        ' The test reads the stored State, so a dataset still marked MultiTableHierarchical with
        ' one table takes the last branch even when Hierarchical is False.
        If Not Me.Ds.Tables.Contains(pTableName) And Not (State = AtlDsState.MultiTableHierarchical And Me.Ds.Tables.Count >= 1) Then

            ' A new adapter and command builder are created on every pass, so m_Sd always belongs
            ' to the table opened last.
            Me.m_Sd = New SqlDataAdapter(pSql, pCon.SqlConnection)
            Dim cb As New SqlCommandBuilder(Me.m_Sd)
            ' AddWithKey makes Fill copy the primary key from the result, which lets the refill in
            ' Update match existing rows.
            Me.m_Sd.MissingSchemaAction = MissingSchemaAction.AddWithKey

            ' Update, insert and delete commands are generated only for the first table; when the
            ' builder cannot derive them, e.g. for a select without a key, they stay Nothing.
            If Me.Ds.Tables.Count = 0 Then

                Try
                    Me.m_Sd.UpdateCommand = cb.GetUpdateCommand
                    Me.m_Sd.InsertCommand = cb.GetInsertCommand
                    Me.m_Sd.DeleteCommand = cb.GetDeleteCommand
                Catch
                End Try

                'remark in case of a second or more table only the first is updatable!!
                If Me.m_Connection.Transaction IsNot Nothing Then
                    ' The select is always enlisted in the pending transaction; the other commands
                    ' only if they were generated.
                    Me.m_Sd.SelectCommand.Transaction = Me.m_Connection.Transaction
                    Try
                        Me.m_Sd.UpdateCommand.Transaction = Me.m_Connection.Transaction
                        Me.m_Sd.InsertCommand.Transaction = Me.m_Connection.Transaction
                        Me.m_Sd.DeleteCommand.Transaction = Me.m_Connection.Transaction
                    Catch
                    End Try
                End If
            Else
                If Me.m_Connection.Transaction IsNot Nothing Then
                    Me.m_Sd.SelectCommand.Transaction = Me.m_Connection.Transaction
                End If
            End If

            Try
                Me.m_Sd.Fill(Me.Ds, pTableName)
                ' With rows, one table gives SingleTable and more give MultiTable; with no rows
                ' the function stays False and the state becomes SingleTableNoRecords or
                ' MultiTable.
                If Me.Ds.Tables(pTableName).Rows.Count > 0 Then
                    OpenTableCore = True
                    If Me.Ds.Tables.Count = 1 Then
                        State = AtlDsState.SingleTable
                    Else
                        If Hierarchical Then
                            State = AtlDsState.MultiTableHierarchical
                        Else
                            State = AtlDsState.MultiTable
                        End If
                    End If
                Else
                    If Me.Ds.Tables.Count = 1 Then
                        State = AtlDsState.SingleTableNoRecords
                    Else
                        State = AtlDsState.MultiTable
                    End If
                End If

            Catch ex As InvalidOperationException
                Throw New Exception("Error in ALDETOR_DataSet during fill." & vbCrLf & vbCrLf & ex.Message, ex)
            Catch ex As SqlException
                ' The SqlException variant adds the server error number to the message.
                Throw New Exception("Error in ALDETOR_DataSet during fill." & vbCrLf & vbCrLf & ex.Number & ", " & ex.Message, ex)
            Catch ex As Exception
                Throw New Exception("Error in ALDETOR_DataSet during fill." & vbCrLf & vbCrLf & ex.Message, ex)
            End Try
        ElseIf Me.State = AtlDsState.MultiTableHierarchical And Me.Ds.Tables.Count = 1 Then

            'Add a second table a relation will be added external af external by adding externally to the dataset.relations collection.
            'The datatable will NOT be added to the dataadapter.
            Dim dt As DataTable = ALDETOR_Algemeen.BuildDataTable(pSql, m_Connection, True)
            ' The state stays MultiTableHierarchical as set above, and m_Sd still belongs to the
            ' first table.
            dt.TableName = pTableName
            Me.Ds.Tables.Add(dt)
            OpenTableCore = dt.Rows.Count > 0
        End If
    End Function
#End Region

End Class
End Namespace
