''' <summary>
''' Field settings (caption, format, alignment, limits...) of one database, read from its
''' constants table (CConstanten: one row per table and field, columns cs_...) through TorbeZo's
''' AttSqlCommand. The rows are read once, on the first GetConstant.
''' </summary>
Public Class Constants

    ''' <summary>
    ''' The stored cs_Alignment number is cast straight to this enum, so these values must match the
    ''' numbers in that column.
    ''' </summary>
    Public Enum enuAlignmentMode
        AlignLeft = 0
        AlignRight = 1
        AlignCentre = 2
    End Enum

    ''' <summary>
    ''' The settings of one field, as its callers read them.
    ''' </summary>
    Public Structure Constant
        Public Omschrijving As String
        Public Alignment As enuAlignmentMode
        Public FormatString As String
        Public CustomFilterString As String
        Public DataType As Integer
        Public TextStyle As Short
        Public AllowNegative As Boolean
        Public AllowSpace As Boolean
        Public DefaultValue As String
        Public LinkTabel As String
        Public LinkKeyField As String
        Public LinkField As String
        Public UseMinMaxValues As Boolean
        Public MaxValue As Decimal
        Public MinValue As Decimal
        Public MaxLength As Integer
        Public NrOfDecimals As Integer
        Public TextSelectTextOnFocus As Boolean
        Public ToolTip As String
    End Structure

    ''' <summary>
    ''' Holds every constants row of m_Database once the first GetConstant has run; Nothing before
    ''' that.
    ''' </summary>
    Private m_Database As String
    Private m_ConstantsTable As String
    Private m_ConnectionString As String
    Private m_Rows As DataTable = Nothing

    ''' <summary>
    ''' Only stores the settings, so the database is not read until the first GetConstant.
    ''' </summary>
    Public Sub New(ByVal Database As String, ByVal ConstantsTable As String, ByVal ConnectionString As String)
        m_Database = Database
        m_ConstantsTable = ConstantsTable
        m_ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' Fills Constant with the settings of Table.Field (case-insensitive); False when the
    ''' constants table has no row for it.
    ''' </summary>
    Public Function GetConstant(ByVal Table As String, ByVal Field As String, ByRef Constant As Constant) As Boolean
        ' The rows are loaded once and then reused, so rows changed later in the table are not
        ' seen by this instance.
        If m_Rows Is Nothing Then
            ' The table name is built into the SQL text because a table name cannot be a
            ' parameter, while the database name goes in as @Database.
            Dim SqlCmd As New TorbeZo.AttSqlCommand("SELECT * FROM " & m_ConstantsTable & " WHERE cs_DatabaseNaam = @Database", False, m_ConnectionString)
            SqlCmd.AddSqlParameter("@Database", m_Database)
            m_Rows = SqlCmd.GetDataTable()
        End If

        ' A plain scan over the cached rows, comparing table and field names case-insensitively;
        ' the first matching row wins, so a later row with the same names is never read.
        For Each dr As DataRow In m_Rows.Rows
            If String.Equals(CStr(dr("cs_TabelNaam")), Table, StringComparison.OrdinalIgnoreCase) AndAlso _
               String.Equals(CStr(dr("cs_VeldNaam")), Field, StringComparison.OrdinalIgnoreCase) Then
                With Constant
                    .Omschrijving = CStr(dr("cs_Omschrijving"))
                    .Alignment = CType(dr("cs_Alignment"), enuAlignmentMode)
                    .FormatString = CStr(dr("cs_FormatString"))
                    .CustomFilterString = CStr(dr("cs_CustomFilterString"))
                    ' Only cs_DataType and cs_DefaultValue are checked for DBNull, turning NULL
                    ' into 0 and ""; the other columns are converted directly, and a NULL in one
                    ' of them makes its conversion throw.
                    .DataType = If(IsDBNull(dr("cs_DataType")), 0, CInt(dr("cs_DataType")))
                    .TextStyle = CShort(dr("cs_A_TextStyle"))
                    .AllowNegative = CBool(dr("cs_AllowNegative"))
                    .AllowSpace = CBool(dr("cs_AllowSpace"))
                    .DefaultValue = If(IsDBNull(dr("cs_DefaultValue")), "", CStr(dr("cs_DefaultValue")))
                    .LinkTabel = CStr(dr("cs_LinkTabel"))
                    .LinkKeyField = CStr(dr("cs_LinkKeyField"))
                    .LinkField = CStr(dr("cs_LinkField"))
                    .UseMinMaxValues = CBool(dr("cs_UseMinMaxValues"))
                    .MaxValue = CDec(dr("cs_MaxValue"))
                    .MinValue = CDec(dr("cs_MinValue"))
                    .MaxLength = CInt(dr("cs_MaxLength"))
                    .NrOfDecimals = CInt(dr("cs_NrOfDecimals"))
                    .TextSelectTextOnFocus = CBool(dr("cs_A_TextSelectTextOnFocus"))
                    .ToolTip = CStr(dr("cs_ToolTip"))
                End With
                Return True
            End If
        Next
        ' No row matched, so Constant is left as the caller passed it.
        Return False
    End Function

End Class
