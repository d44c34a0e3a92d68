' Holds the rows of one constant table in a Collection keyed by field name. Rows are added once
' through Add and then fetched by name through the default Item property. TableName is a plain
' label set by the owner, and Clear drops every row by replacing the collection.
Namespace ALDETOR
Public Class ALDETOR_ConstantTable

    Public Function Add(ByVal FieldName As String) As ALDETOR_ConstantRow
        Dim oFieldNew As ALDETOR_ConstantRow
        oFieldNew = Nothing
        If oFieldNew Is Nothing Then
            oFieldNew = New ALDETOR_ConstantRow
            ' An empty name is refused before anything is stored, and a name already present makes
            ' Collection.Add raise an error, so each field name is stored once.
            If FieldName <> "" Then
                oFieldNew.VeldNaam = FieldName
                m_Col.Add(oFieldNew, FieldName, Nothing, Nothing)
            Else
                Throw New Exception("Fout: geen fieldname meegegeven")
            End If
        End If

        Return oFieldNew
    End Function

    Default Public ReadOnly Property Item(ByVal pFieldname As String) As ALDETOR_ConstantRow
        Get
            Try
                Return m_Col.Item(pFieldname)
            Catch
                Throw New Exception("Field not found in constants: " & pFieldname & vbCrLf & "Check the name and the constant-table...")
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

    Public Property TableName() As String
        Get
            Return m_TableName
        End Get
        Set(ByVal Value As String)
            m_TableName = Value
        End Set
    End Property
    Private m_TableName As String

#Region "Private:"

    Public Sub New()
        m_Col = New Collection
    End Sub
    Private m_Col As Collection

#End Region

End Class
End Namespace
