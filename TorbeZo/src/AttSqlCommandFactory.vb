''' <summary>
''' Holds one connection string and copies it onto each AttSqlCommand it creates, so every command
''' from CreateCommand targets the same database. Changing ConnectionString later affects only
''' commands created afterwards. The shared Create method returns a factory already set to the given
''' connection string, typed as IAttSqlCommandFactory.
''' </summary>
Public Class AttSqlCommandFactory
    Implements IAttSqlCommandFactory

    Private m_connectionString As String

    Public Property ConnectionString() As String Implements IAttSqlCommandFactory.ConnectionString
        Get
            Return m_connectionString
        End Get
        Set(ByVal value As String)
            m_connectionString = value
        End Set
    End Property

    Public Function CreateCommand(ByVal commandText As String) As IAttSqlCommand Implements IAttSqlCommandFactory.CreateCommand
        Dim command As AttSqlCommand
        command = New AttSqlCommand(commandText)
        command.ConnectionString = m_connectionString
        Return command
    End Function

    Public Function CreateCommand(ByVal commandText As String, ByVal storedProcedure As Boolean) As IAttSqlCommand Implements IAttSqlCommandFactory.CreateCommand
        Dim command As AttSqlCommand
        command = New AttSqlCommand(commandText, storedProcedure)
        command.ConnectionString = m_connectionString
        Return command
    End Function

    Public Shared Function Create(ByVal connectionString As String) As IAttSqlCommandFactory
        Dim factory As New AttSqlCommandFactory
        factory.ConnectionString = connectionString
        Return factory
    End Function
End Class
