' Stands in for Microsoft SQL Server (part of the SQL Server stand-in, see README.md):
' a TDS data type and how its values are read from and written to the wire.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Friend Class TdsType
    Public Code As Byte, Size As Integer, Prec As Byte, Scale As Byte
    Public SqlName As String = "nvarchar"

    Public Const INTN As Byte = &H26, BITN As Byte = &H68, DECIMALN As Byte = &H6A, FLTN As Byte = &H6D,
        MONEYN As Byte = &H6E, DATETIMN As Byte = &H6F, GUIDTYPE As Byte = &H24,
        VARCHAR As Byte = &HA7, NVARCHAR As Byte = &HE7, VARBINARY As Byte = &HA5
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Shared ReadOnly Ansi As Encoding = GetAnsi()
    Public Shared ReadOnly DateTimeText As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d+)?$")
    Private Shared ReadOnly Base1900 As New Date(1900, 1, 1)

    Private Shared Function GetAnsi() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    Public Sub New(code As Byte, size As Integer, Optional prec As Byte = 0, Optional scale As Byte = 0)
        Me.Code = code : Me.Size = size : Me.Prec = prec : Me.Scale = scale
    End Sub

    Public ReadOnly Property IsPlp As Boolean
        Get
            Return Size = &HFFFF AndAlso (Code = VARCHAR OrElse Code = NVARCHAR OrElse Code = VARBINARY)
        End Get
    End Property

    ''' <summary>The wire type for a SQL Server type name as the schema declares it, e.g. "decimal(9,2)".</summary>
    Public Shared Function FromSqlName(decl As String) As TdsType
        Dim m = Regex.Match(If(decl, "").ToLowerInvariant(), "^\s*(\w+)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?")
        If Not m.Success Then Return Nothing
        Dim arg = m.Groups(2).Value, n As Integer = If(Integer.TryParse(arg, n), n, Integer.MaxValue)
        Dim t As TdsType
        Select Case m.Groups(1).Value
            Case "int", "integer" : t = New TdsType(INTN, 4)
            Case "smallint" : t = New TdsType(INTN, 2)
            Case "tinyint" : t = New TdsType(INTN, 1)
            Case "bigint" : t = New TdsType(INTN, 8)
            Case "bit" : t = New TdsType(BITN, 1)
            Case "datetime", "smalldatetime", "date", "datetime2" : t = New TdsType(DATETIMN, 8)
            Case "decimal", "numeric"
                Dim p = If(arg = "", 18, n), s = If(m.Groups(3).Value = "", 0, CInt(m.Groups(3).Value))
                t = New TdsType(DECIMALN, If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17))), CByte(p), CByte(s))
            Case "money", "smallmoney" : t = New TdsType(MONEYN, 8)
            Case "float", "double" : t = New TdsType(FLTN, 8)
            Case "real" : t = New TdsType(FLTN, 4)
            Case "varchar", "char" : t = New TdsType(VARCHAR, If(n > 8000, &HFFFF, n))
            Case "text" : t = New TdsType(VARCHAR, &HFFFF)
            Case "nvarchar", "nchar" : t = New TdsType(NVARCHAR, If(n > 4000, &HFFFF, n * 2))
            Case "ntext" : t = New TdsType(NVARCHAR, &HFFFF)
            Case "varbinary", "binary", "image", "blob" : t = New TdsType(VARBINARY, If(n > 8000, &HFFFF, n))
            Case "uniqueidentifier" : t = New TdsType(GUIDTYPE, 16)
            Case Else : Return Nothing
        End Select
        t.SqlName = m.Groups(1).Value
        Return t
    End Function

    ''' <summary>The wire type for a value that no declared type describes (an expression).</summary>
    Public Shared Function FromValue(v As Object) As TdsType
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
            Dim l = Convert.ToInt64(v)
            Return If(l >= Integer.MinValue AndAlso l <= Integer.MaxValue, New TdsType(INTN, 4), New TdsType(INTN, 8))
        End If
        If TypeOf v Is Boolean Then Return New TdsType(BITN, 1)
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return New TdsType(FLTN, 8)
        If TypeOf v Is Decimal Then Return New TdsType(DECIMALN, 17, 38, 10)
        If TypeOf v Is Date Then Return New TdsType(DATETIMN, 8)
        If TypeOf v Is Byte() Then Return New TdsType(VARBINARY, &HFFFF)
        If TypeOf v Is String AndAlso DateTimeText.IsMatch(CStr(v)) Then Return New TdsType(DATETIMN, 8)
        Return New TdsType(NVARCHAR, 8000)
    End Function

    ''' <summary>Reads a TYPE_INFO as the client sends it with an RPC parameter.</summary>
    Public Shared Function Read(r As BinaryReader) As TdsType
        Dim code = r.ReadByte(), t = New TdsType(code, 0)
        Select Case code
            Case &H1F : t.Size = 0
            Case &H30, &H32 : t.Size = 1
            Case &H34 : t.Size = 2
            Case &H38, &H3A, &H3B, &H7A : t.Size = 4
            Case &H3C, &H3D, &H3E, &H7F : t.Size = 8
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F : t.Size = r.ReadByte()
            Case &H6A, &H6C : t.Size = r.ReadByte() : t.Prec = r.ReadByte() : t.Scale = r.ReadByte()
            Case &H29, &H2A, &H2B : t.Scale = r.ReadByte()
            Case &H28
            Case &HA5, &HAD : t.Size = r.ReadUInt16()
            Case &HA7, &HAF, &HE7, &HEF : t.Size = r.ReadUInt16() : r.ReadBytes(5)
            Case &H22 : t.Size = r.ReadInt32()
            Case &H23, &H63 : t.Size = r.ReadInt32() : r.ReadBytes(5)
            Case Else : Throw New NotSupportedException("TDS type 0x" & code.ToString("X2") & " is not supported by the stand-in.")
        End Select
        Return t
    End Function

    Private ReadOnly Property IsFixed As Boolean
        Get
            Return Array.IndexOf(New Byte() {&H1F, &H30, &H32, &H34, &H38, &H3A, &H3B, &H7A, &H3C, &H3D, &H3E, &H7F}, Code) >= 0
        End Get
    End Property

    ''' <summary>Reads one value of this type (an RPC parameter value).</summary>
    Public Function ReadValue(r As BinaryReader) As Object
        Dim len As Integer
        If IsFixed Then
            len = Size
        ElseIf Code = &HA5 OrElse Code = &HAD OrElse Code = &HA7 OrElse Code = &HAF OrElse Code = &HE7 OrElse Code = &HEF Then
            If Size = &HFFFF Then Return ReadPlp(r)
            len = r.ReadUInt16() : If len = &HFFFF Then Return DBNull.Value
        ElseIf Code = &H22 OrElse Code = &H23 OrElse Code = &H63 Then
            len = r.ReadInt32() : If len = -1 Then Return DBNull.Value
        Else
            len = r.ReadByte() : If len = 0 Then Return DBNull.Value
        End If
        Return Decode(r.ReadBytes(len))
    End Function

    Private Function ReadPlp(r As BinaryReader) As Object
        If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
        Dim ms As New MemoryStream
        Do
            Dim n = r.ReadInt32()
            If n = 0 Then Exit Do
            ms.Write(r.ReadBytes(n), 0, n)
        Loop
        Return Decode(ms.ToArray())
    End Function

    Private Function Decode(b As Byte()) As Object
        Select Case Code
            Case &H30, &H34, &H38, &H7F, INTN
                Select Case b.Length
                    Case 1 : Return b(0)
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H32, BITN : Return b(0) <> 0
            Case &H3B, &H3E, FLTN : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H3C, &H7A, MONEYN
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H3A, &H3D, DATETIMN
                If b.Length = 4 Then Return Base1900.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return Base1900.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToInt32(b, 4) * 10 / 3.0))
            Case DECIMALN, &H6C
                Dim m(15) As Byte : Array.Copy(b, 1, m, 0, b.Length - 1)
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), b(0) = 0, Scale)
            Case &H28 : Return New Date(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H29, &H2A, &H2B
                Dim tl = If(Scale <= 2, 3, If(Scale <= 4, 4, 5)), ticks As Long = 0
                For i = tl - 1 To 0 Step -1 : ticks = (ticks << 8) Or b(i) : Next
                Dim time = TimeSpan.FromTicks(ticks * CLng(10 ^ (7 - Scale)))
                If Code = &H29 Then Return time
                Return New Date(1, 1, 1).AddDays(b(tl) Or (CInt(b(tl + 1)) << 8) Or (CInt(b(tl + 2)) << 16)).Add(time)
            Case GUIDTYPE : Return New Guid(b)
            Case &HA7, &HAF, &H23 : Return Ansi.GetString(b)
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case Else : Return b
        End Select
    End Function

    ''' <summary>The type that answers for a client's parameter type in a RETURNVALUE.</summary>
    Public Function Normalized() As TdsType
        Select Case Code
            Case &H30 : Return New TdsType(INTN, 1)
            Case &H34 : Return New TdsType(INTN, 2)
            Case &H38 : Return New TdsType(INTN, 4)
            Case &H7F : Return New TdsType(INTN, 8)
            Case &H32 : Return New TdsType(BITN, 1)
            Case &H3B, &H3E : Return New TdsType(FLTN, 8)
            Case &H3C, &H7A : Return New TdsType(MONEYN, 8)
            Case &H3A, &H3D, &H28, &H2A, &H2B, &H29 : Return New TdsType(DATETIMN, 8)
            Case &H6C : Return New TdsType(DECIMALN, Size, Prec, Scale)
            Case &HAF, &H23 : Return New TdsType(VARCHAR, If(Code = &H23, &HFFFF, Size))
            Case &HEF, &H63 : Return New TdsType(NVARCHAR, If(Code = &H63, &HFFFF, Size))
            Case &HAD, &H22 : Return New TdsType(VARBINARY, If(Code = &H22, &HFFFF, Size))
            Case Else : Return New TdsType(Code, Size, Prec, Scale)
        End Select
    End Function

    ''' <summary>Writes the TYPE_INFO (COLMETADATA, RETURNVALUE).</summary>
    Public Sub WriteInfo(w As BinaryWriter)
        w.Write(Code)
        Select Case Code
            Case DECIMALN, &H6C : w.Write(CByte(Size)) : w.Write(Prec) : w.Write(Scale)
            Case VARCHAR, NVARCHAR : w.Write(CUShort(Size)) : w.Write(Collation)
            Case VARBINARY : w.Write(CUShort(Size))
            Case Else : w.Write(CByte(Size))
        End Select
    End Sub

    ''' <summary>Writes one value of this type (ROW, RETURNVALUE).</summary>
    Public Sub WriteValue(w As BinaryWriter, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        If Code = VARCHAR OrElse Code = NVARCHAR OrElse Code = VARBINARY Then
            Dim b As Byte() = Nothing
            If Not isNull Then
                If TypeOf v Is Byte() Then
                    b = CType(v, Byte())
                Else
                    Dim s = If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff"), Convert.ToString(v, CultureInfo.InvariantCulture))
                    b = If(Code = NVARCHAR, Encoding.Unicode.GetBytes(s), Ansi.GetBytes(s))
                End If
            End If
            If IsPlp Then
                If isNull Then w.Write(&HFFFFFFFFFFFFFFFFUL) : Return
                w.Write(CULng(b.Length))
                If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                w.Write(0)
            ElseIf isNull Then
                w.Write(CUShort(&HFFFF))
            Else
                If b.Length > Size Then ReDim Preserve b(Size - 1)
                w.Write(CUShort(b.Length)) : w.Write(b)
            End If
            Return
        End If
        If isNull Then w.Write(CByte(0)) : Return
        w.Write(CByte(Size))
        Select Case Code
            Case INTN
                Dim l = Convert.ToInt64(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), v), CultureInfo.InvariantCulture)
                w.Write(BitConverter.GetBytes(l), 0, Size)
            Case BITN : w.Write(CByte(If(TypeOf v Is String, If(CStr(v) = "0" OrElse CStr(v) = "", 0, 1), If(Convert.ToBoolean(v), 1, 0))))
            Case FLTN
                Dim d = Convert.ToDouble(v, CultureInfo.InvariantCulture)
                If Size = 4 Then w.Write(CSng(d)) Else w.Write(d)
            Case MONEYN
                Dim l = CLng(Math.Round(Convert.ToDecimal(v, CultureInfo.InvariantCulture) * 10000D))
                w.Write(CInt(l >> 32)) : w.Write(CUInt(l And &HFFFFFFFFL))
            Case DECIMALN, &H6C
                Dim d = Math.Round(Convert.ToDecimal(v, CultureInfo.InvariantCulture), Scale)
                w.Write(CByte(If(d < 0, 0, 1)))
                Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(10 ^ Scale)))
                Dim m(15) As Byte
                For i = 0 To 2 : Array.Copy(BitConverter.GetBytes(bits(i)), 0, m, i * 4, 4) : Next
                w.Write(m, 0, Size - 1)
            Case DATETIMN
                Dim d = If(TypeOf v Is Date, CDate(v), Date.Parse(CStr(v), CultureInfo.InvariantCulture))
                Dim ticks = CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                w.Write(CInt((d.Date - Base1900).TotalDays)) : w.Write(ticks)
            Case GUIDTYPE : w.Write(If(TypeOf v Is Guid, CType(v, Guid), New Guid(CStr(v))).ToByteArray())
        End Select
    End Sub
End Class
