' Keeps the set of constant tables, each stored in a Collection under its upper-cased name and
' also listed in a parallel name array used for existence checks. Add returns the existing table
' when the name is already present, so callers can use it as get-or-create, while Item returns
' Nothing instead of raising when a name is unknown.
Namespace ALDETOR
Public Class ALDETOR_Constants

    Public Function Add(ByVal TableName As String) As ALDETOR_ConstantTable
        Dim oTblNew As ALDETOR_ConstantTable

        TableName = TableName.ToUpper
        oTblNew = Nothing

        ' Names are upper-cased first, so Add("cust") followed by Add("Cust") both look up "CUST"
        ' and return the same table.
        If m_Col.Count > 0 Then oTblNew = Me.Item(TableName)

        If oTblNew Is Nothing Then
            oTblNew = New ALDETOR_ConstantTable
            If TableName <> "" Then
                oTblNew.TableName = TableName
                m_Col.Add(oTblNew, TableName, Nothing, Nothing) 'keyvalue = tablename
                ' Slot 0 of the array stays unused, so TableExists scans from 1. After the third
                ' table, Count is 3, the array is resized to 0..3 and the name goes into slot 3.
                ReDim Preserve m_Array(m_Col.Count)
                m_Array(UBound(m_Array)) = TableName
            Else
                Throw New Exception("Fout: geen tabelnaam meegegeven....")
            End If
        End If

        Return oTblNew
    End Function

    Friend Function TableExists(ByVal pTablename As String) As Boolean
        Dim i As Integer
        pTablename = pTablename.ToUpper

        For i = 1 To UBound(m_Array)
            If m_Array(i) = pTablename Then
                TableExists = True
                Exit For
            End If
        Next

    End Function

    Default Public ReadOnly Property Item(ByVal TableName As String) As ALDETOR_ConstantTable
        Get
            Try
                TableName = TableName.ToUpper
                ' Checking the name array first avoids a Collection lookup that would raise an
                ' error for a missing key.
                If m_Col.Count > 0 AndAlso TableExists(TableName) Then Return m_Col.Item(TableName)
                Return Nothing
            Catch
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Col.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return m_Col.GetEnumerator
    End Function

    Public Sub Clear()
        m_Col = Nothing
        m_Col = New Collection
    End Sub

#Region "Private:"

    Public Sub New()
        m_Col = New Collection
    End Sub

    Private m_Col As Collection
    Private m_Array(0) As String

#End Region

End Class
End Namespace
