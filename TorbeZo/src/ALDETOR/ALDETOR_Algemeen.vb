' Runs a SELECT through an SqlDataAdapter on the SqlConnection held by an ALDETOR_DBConnection,
' and returns either the first row or the whole table. When the wrapper has a pending transaction,
' the query is enlisted in it. Both query helpers wrap any failure during the fill in a new
' Exception with the same message, keeping the original error as its inner exception. A separate
' string helper appends one line, ended by CRLF, to a caller's string.
Imports System.Data.SqlClient

Namespace ALDETOR
Public Class ALDETOR_Algemeen

#Region "Strings"
    ''' <summary>
    ''' Voegt String toe aan bestaande string, er wordt een CRLF achtergezet
    ''' </summary>
    ''' <param name="pString">Bestaande string, waar pStringToAdd aan wordt toegevoegd</param>
    ''' <param name="pStringToAdd">De toegevoegde string</param>
    Public Shared Sub AddStr(ByRef pString As String, ByVal pStringToAdd As String)

        ' Because pString is ByRef, the caller's variable is replaced. For example, "a" plus "b"
        ' becomes "a" & "b" & CRLF. A Nothing pString is treated as empty by the & operator.
        pString = pString & pStringToAdd & vbCrLf

    End Sub
#End Region

#Region "BuildDataTable"

    ''' <summary>
    ''' Bouwt een datarow op basis van pSql
    ''' </summary>
    ''' <param name="pSql">String, die de Select-statement bevat</param>
    ''' <param name="pConnection">ALDETOR_DBConnection</param>
    ''' <returns> Datarow</returns>
    Public Overloads Shared Function BuildDataRow(ByVal pSql As String, ByVal pConnection As ALDETOR_DBConnection) As DataRow

        Dim ds As New System.Data.DataSet()

        Try
            Dim oConnection As SqlConnection
            If (pConnection Is Nothing) Then
            Else
                oConnection = pConnection.SqlConnection
            End If
            Dim da As System.Data.SqlClient.SqlDataAdapter = _
                New System.Data.SqlClient.SqlDataAdapter(pSql, oConnection)
            If Not (pConnection Is Nothing) Then
                If Not (pConnection.Transaction Is Nothing) Then
                    ' SqlClient requires a command on a connection with a pending local
                    ' transaction to carry that transaction. Without this assignment the fill
                    ' would throw.
                    da.SelectCommand.Transaction = pConnection.Transaction
                End If
            End If
            ' Fill opens the connection itself if it is closed and closes it again afterwards; a
            ' connection that was already open stays open. Results go into a table named "ff"
            ' inside the local DataSet.
            da.Fill(ds, "ff")

            ' An empty result yields Nothing rather than an empty row, so callers must test for
            ' Nothing before reading columns.
            If (ds.Tables("ff").Rows.Count > 0) Then
                Return ds.Tables("ff").Rows(0)
            Else
                Return Nothing
            End If

        Catch ex1 As InvalidOperationException
            ' All three handlers produce the same wrapper message. The only way to tell the causes
            ' apart is the inner exception.
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex1)

        Catch ex2 As SqlException
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex2)

        Catch ex As Exception
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex)

        End Try

    End Function

    ''' <summary>
    ''' Bouwt een datatable op basis van pSql
    ''' </summary>
    ''' <param name="pSql">String, die de Select-statement bevat</param>
    ''' <param name="pConnection">ALDETOR_DBConnection</param>
    ''' <param name="pGiveEmptyDataTable">Wanneer true wordt een lege datatable gegeven</param>
    ''' <returns>DataTable</returns>
    Public Overloads Shared Function BuildDataTable(ByVal pSql As String, ByVal pConnection As ALDETOR_DBConnection, Optional ByVal pGiveEmptyDataTable As Boolean = False) As DataTable

        Dim dt As New System.Data.DataTable

        Try
            Dim oConnection As SqlConnection
            If (pConnection Is Nothing) Then
            Else
                oConnection = pConnection.SqlConnection
            End If
            Dim da As System.Data.SqlClient.SqlDataAdapter = _
                New System.Data.SqlClient.SqlDataAdapter(pSql, oConnection)
            If Not (pConnection Is Nothing) Then
                If Not (pConnection.Transaction Is Nothing) Then
                    da.SelectCommand.Transaction = pConnection.Transaction
                End If
            End If
            da.Fill(dt)

            ' With zero rows the caller gets Nothing, unless pGiveEmptyDataTable is True; in that
            ' case the empty table filled by the adapter is returned.
            If (dt.Rows.Count > 0) Then
                Return dt
            Else
                If (pGiveEmptyDataTable) Then
                    Return dt
                Else
                    Return Nothing
                End If
            End If


        Catch ex1 As InvalidOperationException
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex1)

        Catch ex2 As SqlException
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex2)

        Catch ex As Exception
            Throw New Exception("Error in ALDETOR_DataSet during fill.", ex)

        End Try

    End Function

#End Region

End Class
End Namespace
