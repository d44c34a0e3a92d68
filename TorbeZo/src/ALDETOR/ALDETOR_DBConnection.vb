' Wraps one SQL Server connection and an optional current transaction for running non-query
' statements. Callers either pass a ready connection string to OpenConnection or first set
' ServerName, UserName, Password and DatabaseName so the string is built from them. Once the
' connection is open, BeginTransaction stores the transaction it starts. Execute, Commit and
' RollBack then use that stored transaction, although Execute can be given another one explicitly.
Namespace ALDETOR
Public Class ALDETOR_DBConnection
    Implements IDisposable


  'Sql connection
  Private m_SqlConnection As SqlClient.SqlConnection
  Private m_ConnectionString As String
  'Transaction.
  Private m_Transaction As SqlClient.SqlTransaction

  Public Sub Dispose() Implements IDisposable.Dispose

  End Sub

  ''' <summary>
  ''' The result defaults to False, so any path that never reaches the state check after Open
  ''' reports failure.
  ''' </summary>
  Public Function OpenConnection(Optional ByVal pConnectionString As String = "") As Boolean
    ' A non-empty argument wins and is stored. Otherwise the string is built from the four
    ' properties, which throws when user, database or server name is blank.
    If pConnectionString <> "" Then
      m_ConnectionString = pConnectionString
    ElseIf Not BuildConnectionString() Then
      Exit Function
    End If

    'If connection already exist and is not closed then close it.
    If Not m_SqlConnection Is Nothing AndAlso m_SqlConnection.State <> ConnectionState.Closed Then
      ' Closing first lets the same SqlConnection object be reused, because ADO.NET only allows
      ' ConnectionString to change while the connection is closed.
      m_SqlConnection.Close()
    End If

    'If the connection didn't exist create it.
    If m_SqlConnection Is Nothing Then m_SqlConnection = New SqlClient.SqlConnection

    'set the connectionstring and try to open the connection.
    m_SqlConnection.ConnectionString = ConnectionString
    Try
      m_SqlConnection.Open()

      'If succesfull return true
      If m_SqlConnection.State = ConnectionState.Open Then OpenConnection = True
    Catch objSqlEx As SqlClient.SqlException
      'If there are errors thrown that means that there where errors when 
      'opening the connection. display ther error message(s).
      If objSqlEx.Errors.Count > 0 Then
        ' A SqlException that carries errors reaches the caller. Only one with an empty Errors
        ' collection becomes a False result.
        Throw objSqlEx
      End If
      OpenConnection = False
    End Try
  End Function

  Public Sub CloseConnection()
    ' Returns quietly when there is no connection or it is not Open, so calling it before
    ' OpenConnection or twice does nothing.
    If m_SqlConnection Is Nothing OrElse m_SqlConnection.State <> ConnectionState.Open Then Exit Sub
    m_SqlConnection.Close()
  End Sub

  ''' <summary>
  ''' Needs an open connection. The new transaction is kept so that Commit, RollBack and any Execute
  ''' call without an explicit transaction all use it.
  ''' </summary>
  Public Function BeginTransaction() As SqlClient.SqlTransaction
    m_Transaction = m_SqlConnection.BeginTransaction()
    Return m_Transaction
  End Function

  ''' <summary>
  ''' Acts on the stored transaction, so BeginTransaction or the Transaction setter must run first.
  ''' </summary>
  Public Sub RollBack()
    m_Transaction.Rollback()
  End Sub

  Public Sub Commit()
    m_Transaction.Commit()
  End Sub

  ''' <summary>
  ''' Setting this lets a transaction started elsewhere on the same connection drive Execute, Commit
  ''' and RollBack.
  ''' </summary>
  Public Property Transaction() As SqlClient.SqlTransaction
    Get
      Return m_Transaction
    End Get
    Set(ByVal Value As SqlClient.SqlTransaction)
      m_Transaction = Value
    End Set
  End Property

  Public Property SqlConnection() As SqlClient.SqlConnection
    Get
      Return m_SqlConnection
    End Get
    Set(ByVal Value As SqlClient.SqlConnection)
      m_SqlConnection = Value
    End Set
  End Property

  Private m_ServerName As String
  Public Property ServerName() As String
    Get
      Return m_ServerName
    End Get
    Set(ByVal Value As String)
      m_ServerName = Value
    End Set
  End Property

  Private m_Password As String
  Public Property Password() As String
    Get
      Return m_Password
    End Get
    Set(ByVal Value As String)
      m_Password = Value
    End Set
  End Property

  Private m_UserName As String
  Public Property UserName() As String
    Get
      Return m_UserName
    End Get
    Set(ByVal Value As String)
      m_UserName = Value
    End Set
  End Property

  Private m_DatabaseName As String
  Public Property DatabaseName() As String
    Get
      Return m_DatabaseName
    End Get
    Set(ByVal Value As String)
      m_DatabaseName = Value
    End Set
  End Property

  ''' <summary>
  ''' Holds whatever OpenConnection last stored, whether passed in or built, and is Nothing before
  ''' the first OpenConnection.
  ''' </summary>
  Public ReadOnly Property ConnectionString() As String
    Get
      Return m_ConnectionString
    End Get
  End Property

  ''' <summary>
  ''' Trim treats Nothing or whitespace-only values as missing, and Password is not checked. For
  ''' example, srv, u, p and db give Data Source=srv;User ID=u;Password=p;Initial Catalog=db, with
  ''' the values concatenated as they are.
  ''' </summary>
  Private Function BuildConnectionString() As Boolean
    If Trim(UserName) = "" Then Throw New Exception("The username is not filled in.")
    If Trim(DatabaseName) = "" Then Throw New Exception("The databasename is not filled in.")
    If Trim(ServerName) = "" Then Throw New Exception("The servername is not filled in.")
    m_ConnectionString = "Data Source=" + ServerName + ";User ID=" + UserName + ";Password=" + Password + ";Initial Catalog=" + DatabaseName
    Return True
  End Function

  ''' <summary>
  ''' Runs pSql as a non-query and returns True once it completes, while failures surface as
  ''' exceptions rather than False. An explicit pTransaction takes precedence over the stored
  ''' Transaction, and with neither set the command runs outside any transaction.
  ''' </summary>
  Public Function Execute(ByVal pSql As String, Optional ByVal pTransaction As SqlClient.SqlTransaction = Nothing) As Boolean

    Try
      If Not pTransaction Is Nothing Then
        'Initiate a transaction object with the current connectionstring
        If Not m_SqlConnection Is Nothing AndAlso m_SqlConnection.State = ConnectionState.Open Then
          'Initiate a command object with the current transaction.
          Dim cmdChange As New SqlClient.SqlCommand(pSql, m_SqlConnection, pTransaction)
          cmdChange.ExecuteNonQuery()
          Execute = True
        Else
          ' This is thrown inside the Try, so the final Catch wraps it again under the generic
          ' message.
          Throw New Exception("Connection not instantiated or not valid to execute query.")
        End If
      Else
        If Not m_SqlConnection Is Nothing AndAlso m_SqlConnection.State = ConnectionState.Open Then
          Dim cmdChange As SqlClient.SqlCommand
          If Not Transaction Is Nothing Then
            cmdChange = New SqlClient.SqlCommand(pSql, m_SqlConnection, Transaction)
          Else
            cmdChange = New SqlClient.SqlCommand(pSql, m_SqlConnection)
          End If
          cmdChange.ExecuteNonQuery()
          Execute = True
        Else
          Throw New Exception("Connection not instantiated or not valid to execute query.")
        End If
      End If
    Catch objInvalidOP As InvalidOperationException
      'Connection not open/valid.
      Throw New Exception("InvalidOperationException in ALDETOR_DBConnection during execute.", objInvalidOP)
    Catch objSQLEx As SqlClient.SqlException
      ' Each failure is rethrown with a type-specific message and the original as InnerException,
      ' which holds the SQL error details.
      Throw New Exception("SqlException in ALDETOR_DBConnection during execute.", objSQLEx)
    Catch ex As Exception
      Throw New Exception("Exception in ALDETOR_DBConnection during execute.", ex)
    End Try
  End Function

End Class
End Namespace
