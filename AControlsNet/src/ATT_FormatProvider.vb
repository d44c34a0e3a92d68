''' <summary>
''' Formats values for the controls. An '@' in a format is a character placeholder: "{0:@@-@@-@@}"
''' puts the characters of the value in the '@' places with the literal characters between them; the
''' format's literals are first dropped from the value, so a formatted value formats the same again.
''' The format stops at the first '@' that has no character left, so an empty value gives "".
''' Nothing and DBNull give "". Any other format goes to the value's own ToString(format, culture).
''' </summary>
Public Class ATT_FormatProvider
    Implements IFormatProvider, ICustomFormatter

    Public Function GetFormat(ByVal formatType As Type) As Object Implements IFormatProvider.GetFormat
        If formatType Is GetType(ICustomFormatter) Then Return Me
        Return Nothing
    End Function

    Public Function Format(ByVal formatString As String, ByVal arg As Object, ByVal formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format
        If arg Is Nothing OrElse IsDBNull(arg) Then Return ""
        If formatString IsNot Nothing AndAlso formatString.Contains("@") Then
            Dim chars As String = String.Concat(arg.ToString().Where(Function(ch) ch = "@"c OrElse Not formatString.Contains(ch)))
            Dim result As New System.Text.StringBuilder()
            Dim index As Integer = 0
            For Each c As Char In formatString
                If c <> "@"c Then
                    result.Append(c)
                ElseIf index >= chars.Length Then
                    Exit For
                Else
                    result.Append(chars(index))
                    index += 1
                End If
            Next
            Return result.ToString()
        End If
        If TypeOf arg Is IFormattable Then
            Return DirectCast(arg, IFormattable).ToString(formatString, Globalization.CultureInfo.CurrentCulture)
        End If
        Return If(arg.ToString(), "")
    End Function
End Class

''' <summary>
''' The same format provider under the name that A_LabelV3 and the planning module use.
''' </summary>
Public Class IXNOTIA_FormatProvider
    Inherits ATT_FormatProvider
End Class
