''' <summary>
''' Helpers shared by the Att classes.
''' </summary>
Public Class AttShared
    ''' <summary>
    ''' Joins the items with the delimiter between them.
    ''' </summary>
    Public Shared Function GetDelimitedString(ByVal delimiter As String, ByVal ParamArray items() As Object) As String
        Return String.Join(delimiter, items)
    End Function
End Class
