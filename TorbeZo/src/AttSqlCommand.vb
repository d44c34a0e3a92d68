''' <summary>
''' Represents an SQL Command
''' </summary>
Public Class AttSqlCommand
    Implements IAttSqlCommand

    ''' <summary>
    ''' The fields hold the command's settings between calls. No connection is kept; each execution
    ''' builds its own.
    ''' </summary>
    Private m_command As String = Nothing
    Private m_storedProcedure As Boolean = False
    Private m_parameters As New Collections.ObjectModel.Collection(Of System.Data.SqlClient.SqlParameter)
    Private m_connectionString As String = ""
    ''' <summary>
    ''' A value of -1 means "keep SqlCommand's default timeout"; both execute methods test for it
    ''' before setting CommandTimeout.
    ''' </summary>
    Private m_commandTimeout As Integer = -1

    Public Property CommandText() As String Implements IAttSqlCommand.CommandText
        Get
            Return m_command
        End Get
        Set(ByVal value As String)
            m_command = value
        End Set
    End Property

    Public Property ConnectionString() As String Implements IAttSqlCommand.ConnectionString
        Get
            Return m_connectionString
        End Get
        Set(ByVal value As String)
            m_connectionString = value
        End Set
    End Property

    Public Property StoredProcedure() As Boolean Implements IAttSqlCommand.StoredProcedure
        Get
            Return m_storedProcedure
        End Get
        Set(ByVal value As Boolean)
            m_storedProcedure = value
        End Set
    End Property

    Public ReadOnly Property Parameters() As Collections.ObjectModel.Collection(Of System.Data.SqlClient.SqlParameter) Implements IAttSqlCommand.Parameters
        Get
            Return m_parameters
        End Get
    End Property

    ''' <summary>
    ''' The constructors without a connectionString leave it empty. It must be set through
    ''' ConnectionString, SetConnectionStringByName or the factory before executing.
    ''' </summary>
    Public Sub New(ByVal command As String)
        MyBase.New()
        m_command = command
    End Sub

    Public Sub New(ByVal command As String, ByVal storedProcedure As Boolean)
        MyBase.New()
        m_command = command
        m_storedProcedure = storedProcedure
    End Sub

    Public Sub New(ByVal command As String, ByVal storedProcedure As Boolean, ByVal connectionString As String)
        MyBase.New()
        m_command = command
        m_storedProcedure = storedProcedure
        Me.m_connectionString = connectionString
    End Sub

    Public Sub AddSqlParameter( _
     ByVal name As String, ByVal dbType As System.Data.SqlDbType, ByVal size As Integer, _
     ByVal value As Object) Implements IAttSqlCommand.AddSqlParameter
        Dim param As New System.Data.SqlClient.SqlParameter(name, dbType, size)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal name As String, ByVal value As Boolean) Implements IAttSqlCommand.AddSqlParameter
        ' A Boolean is passed in a TinyInt parameter of size 1.
        Dim param As New System.Data.SqlClient.SqlParameter(name, System.Data.SqlDbType.TinyInt, 1)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal name As String, ByVal value As Date) Implements IAttSqlCommand.AddSqlParameter
        Dim param As New System.Data.SqlClient.SqlParameter(name, System.Data.SqlDbType.DateTime, 8)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal name As String, ByVal value As Integer) Implements IAttSqlCommand.AddSqlParameter
        Dim param As New System.Data.SqlClient.SqlParameter(name, System.Data.SqlDbType.Int, 4)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal name As String, ByVal value As Single) Implements IAttSqlCommand.AddSqlParameter
        Dim param As New System.Data.SqlClient.SqlParameter(name, System.Data.SqlDbType.Real, 8)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal name As String, ByVal value As String) Implements IAttSqlCommand.AddSqlParameter
        ' The parameter size is taken from value.Length, so a Nothing value raises
        ' NullReferenceException before the parameter is created.
        Dim param As New System.Data.SqlClient.SqlParameter(name, System.Data.SqlDbType.VarChar, value.Length)
        param.Value = value
        m_parameters.Add(param)
    End Sub

    Public Sub AddSqlParameter(ByVal param As System.Data.SqlClient.SqlParameter) Implements IAttSqlCommand.AddSqlParameter
        ' The given SqlParameter object itself is stored, so later changes the caller makes to it
        ' are seen on execution.
        m_parameters.Add(param)
    End Sub

    Public Sub SetCommandTimeout(ByVal seconds As Integer) Implements IAttSqlCommand.SetCommandTimeout
        ' Passing -1 brings back the default timeout.
        m_commandTimeout = seconds
    End Sub

    Public Sub SetConnectionStringByName(ByVal name As String) Implements IAttSqlCommand.SetConnectionStringByName
        Dim setting As System.Configuration.ConnectionStringSettings
        ' An unknown name leaves the current connection string unchanged rather than clearing it.
        setting = System.Configuration.ConfigurationManager.ConnectionStrings.Item(name)
        If Not (setting Is Nothing) Then
            m_connectionString = setting.ConnectionString
        End If
    End Sub

    ''' <summary>
    ''' Opens a new connection on every call and returns the row count reported by
    ''' SqlCommand.ExecuteNonQuery.
    ''' </summary>
    Public Function ExecuteNonQuery() As Integer Implements IAttSqlCommand.ExecuteNonQuery
        Dim sqlCommand As New System.Data.SqlClient.SqlCommand
        Dim sqlConnection As New System.Data.SqlClient.SqlConnection

        Try
            sqlConnection.ConnectionString = m_connectionString
            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection
            sqlCommand.CommandText = m_command
            ' IIf returns Object, which is why the result is converted back to CommandType.
            sqlCommand.CommandType = CType(IIf(m_storedProcedure, CommandType.StoredProcedure, CommandType.Text), CommandType)

            If m_commandTimeout <> -1 Then
                sqlCommand.CommandTimeout = m_commandTimeout
            End If

            If Not (m_parameters Is Nothing) Then
                For Each param As System.Data.SqlClient.SqlParameter In m_parameters
                    ' The stored parameter objects themselves are added here. An SqlParameter may
                    ' belong to only one parameter collection at a time.
                    sqlCommand.Parameters.Add(param)
                Next
            End If

            Return sqlCommand.ExecuteNonQuery
        Finally
            ' Detaching the parameters lets the same AttSqlCommand run again, since the next call
            ' adds them to a fresh SqlCommand. The connection is closed and disposed even when
            ' execution throws.
            sqlCommand.Parameters.Clear()
            sqlConnection.Close()
            sqlConnection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The connection is not opened here: the adapter's Fill opens and closes it. The table is
    ''' returned even when it has no rows.
    ''' </summary>
    Public Function GetDataTable() As System.Data.DataTable Implements IAttSqlCommand.GetDataTable
        Dim sqlCommand As New System.Data.SqlClient.SqlCommand
        Dim sqlConnection As New System.Data.SqlClient.SqlConnection
        Dim sqlAdapter As System.Data.SqlClient.SqlDataAdapter = Nothing
        Dim dataTable As New System.Data.DataTable

        Try
            sqlConnection.ConnectionString = m_connectionString
            sqlCommand.Connection = sqlConnection
            sqlCommand.CommandText = m_command
            sqlCommand.CommandType = CType(IIf(m_storedProcedure, CommandType.StoredProcedure, CommandType.Text), CommandType)

            If m_commandTimeout <> -1 Then
                sqlCommand.CommandTimeout = m_commandTimeout
            End If

            If Not (m_parameters Is Nothing) Then
                For Each param As System.Data.SqlClient.SqlParameter In m_parameters
                    sqlCommand.Parameters.Add(param)
                Next
            End If

            sqlAdapter = New System.Data.SqlClient.SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dataTable)
            Return dataTable
        Finally
            sqlCommand.Parameters.Clear()
            sqlConnection.Close()
            sqlConnection.Dispose()
        End Try
    End Function

    Public Function GetFirstDataRow() As System.Data.DataRow Implements IAttSqlCommand.GetFirstDataRow
        Dim dataTable As System.Data.DataTable

        ' Runs the full query through GetDataTable and keeps only row 0. An empty result gives
        ' Nothing.
        dataTable = GetDataTable()
        If (dataTable.Rows.Count = 0) Then
            Return Nothing
        End If

        Return dataTable.Rows(0)
    End Function
End Class
