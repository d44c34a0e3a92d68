''' <summary>
''' Shared helpers that convert loosely typed values such as dates, numbers and colours with fixed
''' fallbacks, filter characters, split six-character letter and digit codes into dash-separated
''' groups, and build Dutch month and weekday lookup tables. EigenVal uses CCpIntern to turn commas
''' into periods before Val. ARGBStringToColor uses ConverteerString and EigenVal, and
''' FormatLicensePlate uses GetRangeLength to measure runs of letters or digits. No fields hold
''' state, so the methods can be called in any order.
''' </summary>
Public Class A_GlobalFunctions
    Public Function EigenCDate(ByVal pValue As Object, Optional ByVal AllowNothing As Boolean = False) As Date
        ' Any value CDate rejects, including Nothing-like or badly formatted input, is caught
        ' rather than thrown. The fallback string is parsed under the current culture.
        Try
            EigenCDate = CDate(pValue)
        Catch ex As Exception
            If AllowNothing Then
                EigenCDate = Nothing
            Else
                EigenCDate = CDate("01-01-1980 00:00")
            End If
        End Try
    End Function

    Public Function EigenVal(ByVal pValue As Object) As Double
        ' Non-numeric input, including an empty string, yields 0.
        If IsNumeric(pValue) Then
            If pValue IsNot DBNull.Value Then
                If Not IsNothing(pValue) Then
                    ' Val only accepts a period as the decimal separator, so commas are turned
                    ' into periods. Beside the decimal separator, the group separator only groups
                    ' thousands and is dropped first.
                    Dim s As String = CStr(pValue)
                    With Globalization.NumberFormatInfo.CurrentInfo
                        ' The group separator is removed only when a decimal separator is present.
                        ' Under a culture with ',' as decimal and '.' as group separator,
                        ' "1.234,5" becomes "1234,5", then "1234.5" after CCpIntern, and Val
                        ' returns 1234.5.
                        If s.Contains(.NumberDecimalSeparator) Then s = s.Replace(.NumberGroupSeparator, "")
                    End With
                    Return Val(CCpIntern(s))
                End If
            End If
        End If
        Return 0
    End Function
    Public Function CCpIntern(ByVal pValue As String, Optional ByVal pFormatString As String = "") As String
        ' The result is text meant for Val, which reads only a period as the decimal point.
        If pFormatString = "" Then
            CCpIntern = Replace(pValue, ",", ".")
        Else
            CCpIntern = Format(pValue, pFormatString).Replace(",", ".")
        End If
    End Function
    Public Function KeyIsValid(ByVal pChar As Char, ByVal pChars As String) As Boolean
        If pChars Is Nothing Then
            Return True
        Else
            ' Backspace and carriage return always pass, and an empty pChars allows every key.
            ' Otherwise the key must occur in pChars, compared case-sensitively.
            If pChar <> ControlChars.Back And pChar <> ControlChars.Cr And pChars.Length > 0 Then
                Return pChars.IndexOf(pChar) > -1
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Keeps only A-Z and 0-9 from the upper-cased input, which must give exactly six characters.
    ''' isValid reports success to the caller, and InvalidFormatString controls what is returned on
    ''' failure, cut to eight characters.
    ''' </summary>
    Public Function FormatLicensePlate(ByVal text As String, Optional ByRef isValid As Boolean = False, Optional ByVal InvalidFormatString As String = "") As String
        Dim i As Integer
        Dim c As Char
        Dim ascCode As Integer
        Dim result As String = ""
        Dim onlyRaw As String = ""
        Dim ValidResult As String
        Dim numOfGroups As Integer
        Dim rangeLength As Integer

        isValid = True
        text = text.Replace("-", "")

        For Each c In text
            ascCode = Asc(UCase(c))
            If ascCode >= 65 And ascCode <= 90 Or ascCode >= 48 And ascCode <= 57 Then
                onlyRaw &= UCase(c)
            End If
        Next

        If onlyRaw.Length <> 6 Then
            isValid = False
            If InvalidFormatString = "" Then
                ValidResult = ""
            Else
                ValidResult = Format(text, InvalidFormatString)
                If ValidResult.Length > 8 Then ValidResult = ValidResult.Substring(0, 8)
            End If
            Return ValidResult
        End If

        i = 0
        numOfGroups = 0

        ' Each pass takes one run of letters or digits. A run of four is split 2-2 and counts as a
        ' group, and a run over four fails. "AB12CD" becomes "AB-12-CD", "1234AB" becomes
        ' "12-34-AB", and "ABC12D" becomes "ABC-12-D".
        While i < onlyRaw.Length And numOfGroups < 2 And isValid
            rangeLength = GetRangeLength(onlyRaw, i)
            If rangeLength = 4 Then
                result &= onlyRaw.Substring(i, 2) & "-" & onlyRaw.Substring(i + 2, 2)
                numOfGroups += 1
            ElseIf rangeLength > 4 Then
                isValid = False
            Else
                result &= onlyRaw.Substring(i, rangeLength)
            End If
            i += rangeLength
            ' A dash is added only between runs, not after the sixth character.
            If numOfGroups < 2 And i < 6 Then result &= "-"
        End While

        ' A valid result is six characters plus two dashes.
        If result.Length <> 8 Or Not isValid Then
            isValid = False
            If InvalidFormatString = "" Then
                ' The input is returned with dashes removed but otherwise as given, keeping its
                ' case and other characters.
                result = text.Replace("-", "")
            Else
                result = Format(text, InvalidFormatString)
                If result.Length > 8 Then result = result.Substring(0, 8)
            End If
        Else
            isValid = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Counts the leading run, from Start, of characters that are all digits or all non-digits. For
    ''' "12CD" it returns 2. A remainder of zero or one character returns its own length.
    ''' </summary>
    Private Function GetRangeLength(ByVal text As String, Optional ByVal Start As Integer = 0) As Integer
        Dim inBunch As Boolean
        Dim i As Integer
        Dim groupLength As Integer = 0
        text = text.Substring(Start)
        Dim len As Integer = text.Length
        If len > 1 Then
            inBunch = IsNumeric(text.Substring(0, 1))
            groupLength = 1
            i = 1
            While (i < len) AndAlso (inBunch = IsNumeric(text.Substring(i, 1)))
                groupLength += 1
                i += 1
            End While
        Else
            groupLength = len
        End If
        Return groupLength
    End Function

    Public Function StripTableName(ByVal ObjectString As String) As String
        ' Returns the text after the last period, or the whole string if there is none.
        Return ObjectString.Split(".").Last
    End Function

    Public Sub AddStr(ByRef pString As String, ByVal pStringToAdd As String)
        pString = pString & pStringToAdd & vbNewLine
    End Sub
    Public Function FixDBNull(ByVal Item As Object) As Object
        If IsDBNull(Item) Then
            If TypeOf Item Is String Then
                Return ""
            Else
                If TypeOf Item Is Date Then
                    Return New Date(1980, 1, 1)
                Else
                    Return 0
                End If
            End If
        Else
            Return Item
        End If
    End Function

    ''' <summary>
    ''' Comparison ignores case, but kept characters keep their case. AllowedCharacters True keeps
    ''' only listed characters, and False removes them. ("a1,b2", ",0123456789") gives "1,2".
    ''' </summary>
    Public Function ConverteerString(ByVal Value As String, ByVal Characters As String, Optional ByVal AllowedCharacters As Boolean = True) As String
        Dim c As Char
        ConverteerString = ""
        Characters = Characters.ToUpper
        For Each c In Value.ToArray
            If (Characters.Contains(Char.ToUpper(c)) = AllowedCharacters) Then
                ConverteerString &= c
            End If
        Next
    End Function

    Public Function ARGBStringToColor(ByVal ColorString As String) As System.Drawing.Color
        ARGBStringToColor = Drawing.Color.Empty
        Dim ARGB(3) As Integer
        Dim max As Integer = 0
        ColorString = ConverteerString(ColorString, ",0123456789", True)
        ' Seven to fifteen characters fits "0,0,0,0" through "255,255,255,255". Parts past the
        ' fourth are ignored, fewer than four give Color.Empty, and FromArgb throws for a
        ' component above 255.
        If ColorString.Length >= 7 AndAlso ColorString.Length <= 15 Then
            For Each s As String In ColorString.Split(",")
                If max >= 4 Then Exit For
                ARGB(max) = EigenVal(s)
                max += 1
            Next
            If max = 4 Then
                ARGBStringToColor = Drawing.Color.FromArgb(ARGB(0), ARGB(1), ARGB(2), ARGB(3))
            End If
        End If
    End Function

    Public Function ARGBColorToString(ByVal Color As System.Drawing.Color) As String
        ' Writes the "A,R,G,B" form that ARGBStringToColor reads back.
        ARGBColorToString = Color.A.ToString + "," + Color.R.ToString + "," + Color.G.ToString + "," + Color.B.ToString
    End Function

    Public Sub GetXMLfromResource(ByRef Stream As System.IO.Stream, ByRef DS As DataSet)
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(Stream)
        ' XML is read from the underlying stream. Closing the reader also closes the caller's
        ' stream, and DS must already exist.
        DS.ReadXml(reader.BaseStream)
        reader.Close()
        reader = Nothing
    End Sub

    Public Sub FillMonths(ByRef dt As DataTable, ByVal year As Integer)
        ' dt is replaced by a new table, so the caller's previous table is not filled.
        dt = New DataTable("months")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))
        dt.Columns.Add("Description", Type.GetType("System.String"))
        dt.Columns.Add("MaxDays", Type.GetType("System.Int32"))
        Dim myDateTime As New DateTime
        Dim datarow As DataRow
        For ID As Integer = 1 To 12 Step 1
            datarow = dt.NewRow
            datarow("ID") = ID
            datarow("Description") = myDateTime.ToString("MMMM", New System.Globalization.CultureInfo("nl-NL"))
            ' The month name comes from a counter starting at January, but the day count uses the
            ' given year, so a leap year gives 29 for ID 2.
            datarow("MaxDays") = DateTime.DaysInMonth(year, myDateTime.Month)
            dt.Rows.Add(datarow)
            myDateTime = myDateTime.AddMonths(1)
        Next
    End Sub
    Public Sub FillDays(ByRef dt As DataTable)
        dt = New DataTable("days")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))
        dt.Columns.Add("Description", Type.GetType("System.String"))
        Dim myDateTime As New DateTime
        Dim datarow As DataRow
        For ID As Integer = 1 To 7 Step 1
            datarow = dt.NewRow
            datarow("ID") = ID
            ' The default DateTime falls on a Monday, so ID 1 is "maandag" and ID 7 is "zondag".
            datarow("Description") = myDateTime.ToString("dddd", New System.Globalization.CultureInfo("nl-NL"))
            dt.Rows.Add(datarow)
            myDateTime = myDateTime.AddDays(1)
        Next
    End Sub


End Class
