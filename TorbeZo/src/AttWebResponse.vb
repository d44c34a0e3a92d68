''' <summary>
''' Represents the response of a webservice
''' </summary>
''' <remarks>Response contains any information
''' and a return value</remarks>
Public Class AttWebResponse
    Private m_returnValue As Integer

    Public Property ReturnValue() As Integer
        Get
            Return m_returnValue
        End Get
        Set(ByVal value As Integer)
            m_returnValue = value
        End Set
    End Property

    Public Function ToError(ByVal message As String) As String
        ' -1 is the default error code.
        Return ToError(-1, message)
    End Function

    Public Function ToError(ByVal returnValue As Integer, ByVal message As String) As String
        ' The stored return value is overwritten, so later ToString calls report the error code.
        m_returnValue = returnValue
        Return ToString(message)
    End Function

    Public Overrides Function ToString() As String
        Return m_returnValue.ToString()
    End Function

    Public Overloads Function ToString(ByVal ParamArray items() As Object) As String
        ' Output is the return value, then "^", then whatever AttShared.GetDelimitedString builds
        ' from items using "^".
        Return String.Format("{0}^{1}", m_returnValue.ToString(), TorbeZo.AttShared.GetDelimitedString("^", items))
    End Function
End Class
