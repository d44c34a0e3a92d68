' Declares the contract for a SQL command wrapper and for a factory that creates commands from
' text, optionally flagged as a stored procedure. A caller sets connection and text, adds
' parameters through the overloads, and then runs the command either as a non-query returning an
' Integer or to fetch a DataTable or its first DataRow.
Imports System.Data.SqlClient

Public Interface IAttSqlCommand
  Property CommandText() As String
  Property ConnectionString() As String

  ' e.g.: command.AddSqlParameter("@FirstName", SqlDbType.NVarChar, 50, myPerson.FirstName)
  Sub AddSqlParameter(ByVal name As String, ByVal dbType As SqlDbType, ByVal size As Integer, ByVal value As Object)
  ''' <summary>
  ''' Read-only as a property, so parameters are added through the AddSqlParameter overloads or by
  ''' changing the returned collection.
  ''' </summary>
  ReadOnly Property Parameters() As Collections.ObjectModel.Collection(Of SqlParameter)
  Property StoredProcedure() As Boolean

  Sub AddSqlParameter(ByVal name As String, ByVal value As Boolean)
  Sub AddSqlParameter(ByVal name As String, ByVal value As Date)
  Sub AddSqlParameter(ByVal name As String, ByVal value As Integer)
  Sub AddSqlParameter(ByVal name As String, ByVal value As Single)
  Sub AddSqlParameter(ByVal name As String, ByVal value As String)

  Sub AddSqlParameter(ByVal param As SqlParameter)

  Sub SetCommandTimeout(ByVal seconds As Integer)

  Sub SetConnectionStringByName(ByVal name As String)

  Function ExecuteNonQuery() As Integer
  Function GetDataTable() As DataTable
  Function GetFirstDataRow() As DataRow
End Interface

''' <summary>
''' The factory has its own ConnectionString, separate from the settable one on each created
''' command.
''' </summary>
Public Interface IAttSqlCommandFactory
  Property ConnectionString() As String

  Function CreateCommand(ByVal commandText As String) As IAttSqlCommand
  Function CreateCommand(ByVal commandText As String, ByVal storedProcedure As Boolean) As IAttSqlCommand
End Interface
