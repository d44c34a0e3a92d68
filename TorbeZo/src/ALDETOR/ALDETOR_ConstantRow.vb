'********************************************************************************************************
'* ALDETOR_ConstantRow                                                                                     *
'********************************************************************************************************
Namespace ALDETOR
''' <summary>
''' Plain settings holder for one field. Setters store values as given, with no range, consistency
''' or null checks. Unset members keep type defaults: Nothing for strings, 0 for numbers, False for
''' flags.
''' </summary>
Public Class ALDETOR_ConstantRow

#Region "Interface"

    ''' <summary>
    ''' ALDETOR_ConstantTable.Add stores and returns the same row instance, so values set on the
    ''' returned row are the ones later lookups through the table's Item see. Neither Add method
    ''' assigns this property, so it stays Nothing unless set directly.
    ''' </summary>
    Public Property DatabaseNaam() As String
        Get
            Return m_DatabaseNaam
        End Get
        Set(ByVal Value As String)
            m_DatabaseNaam = Value
        End Set
    End Property
    Private m_DatabaseNaam As String

    ''' <summary>
    ''' ALDETOR_ConstantTable.Add does not fill this in. The table name lives on
    ''' ALDETOR_ConstantTable.TableName, so this stays Nothing unless set directly.
    ''' </summary>
    Public Property TabelNaam() As String
        Get
            Return m_TabelNaam
        End Get
        Set(ByVal Value As String)
            m_TabelNaam = Value
        End Set
    End Property
    Private m_TabelNaam As String

    ''' <summary>
    ''' ALDETOR_ConstantTable.Add sets this and uses it as the collection key at that moment.
    ''' Changing it later does not re-key the entry, so lookups still need the old name.
    ''' </summary>
    Public Property VeldNaam() As String
        Get
            Return m_VeldNaam
        End Get
        Set(ByVal Value As String)
            m_VeldNaam = Value
        End Set
    End Property
    Private m_VeldNaam As String

    ''' <summary>
    ''' Kept apart from VeldNaam: Add leaves it Nothing, and setting it adds no second collection
    ''' key. The row can still be found only under the name that was passed to Add.
    ''' </summary>
    Public Property AlsVeldNaam() As String
        Get
            Return m_AlsVeldNaam
        End Get
        Set(ByVal Value As String)
            m_AlsVeldNaam = Value
        End Set
    End Property
    Private m_AlsVeldNaam As String


    ''' <summary>
    ''' Stays TypeCode.Empty (0) if never assigned.
    ''' </summary>
    Public Property DataType() As TypeCode
        Get
            Return m_DataType
        End Get
        Set(ByVal Value As TypeCode)
            m_DataType = Value
        End Set
    End Property
    Private m_DataType As TypeCode

    ''' <summary>
    ''' Held as text whatever DataType says, so a numeric default of 5 is stored as "5". Nothing
    ''' here converts it or checks it against DataType, NrOfDecimals or MaxLength.
    ''' </summary>
    Public Property DefaultValue() As String
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As String)
            m_DefaultValue = Value
        End Set
    End Property
    Private m_DefaultValue As String

    ''' <summary>
    ''' Any Integer is accepted here, including negative values.
    ''' </summary>
    Public Property NrOfDecimals() As Integer
        Get
            Return m_NrOfDecimals
        End Get
        Set(ByVal Value As Integer)
            m_NrOfDecimals = Value
        End Set
    End Property
    Private m_NrOfDecimals As Integer

    ''' <summary>
    ''' Starts at 0 like the other numeric settings. Negative lengths are stored unchanged, and
    ''' nothing here compares this with the length of DefaultValue.
    ''' </summary>
    Public Property MaxLength() As Integer
        Get
            Return m_MaxLength
        End Get
        Set(ByVal Value As Integer)
            m_MaxLength = Value
        End Set
    End Property
    Private m_MaxLength As Integer

    ''' <summary>
    ''' MinValue and MaxValue both start at 0, and nothing here checks that MinValue is not above
    ''' MaxValue.
    ''' </summary>
    Public Property MinValue() As Double
        Get
            Return m_MinValue
        End Get
        Set(ByVal Value As Double)
            m_MinValue = Value
        End Set
    End Property
    Private m_MinValue As Double

    Public Property MaxValue() As Double
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Double)
            m_MaxValue = Value
        End Set
    End Property
    Private m_MaxValue As Double

    ''' <summary>
    ''' An independent flag that starts False. Setting MinValue or MaxValue does not turn it on, and
    ''' turning it on does not check that the two bounds were set or ordered.
    ''' </summary>
    Public Property UseMinMaxValues() As Boolean
        Get
            Return m_UseMinMaxValues
        End Get
        Set(ByVal Value As Boolean)
            m_UseMinMaxValues = Value
        End Set
    End Property
    Private m_UseMinMaxValues As Boolean

    ''' <summary>
    ''' Not tied to MinValue, since each setter stores its value alone. A row can hold AllowNegative
    ''' False together with a MinValue of -10.
    ''' </summary>
    Public Property AllowNegative() As Boolean
        Get
            Return m_AllowNegative
        End Get
        Set(ByVal Value As Boolean)
            m_AllowNegative = Value
        End Set
    End Property
    Private m_AllowNegative As Boolean

    Private m_A_TextPrefixZeroos As Boolean

    ''' <summary>
    ''' Any Integer is stored, and no enum or range limits it here.
    ''' </summary>
    Public Property A_TextStyle() As Integer
        Get
            Return m_A_TextStyle
        End Get
        Set(ByVal Value As Integer)
            m_A_TextStyle = Value
        End Set
    End Property
    Private m_A_TextStyle As Integer

    Public Property AllowSpace() As Boolean
        Get
            Return m_AllowSpace
        End Get
        Set(ByVal Value As Boolean)
            m_AllowSpace = Value
        End Set
    End Property
    Private m_AllowSpace As Boolean

    ''' <summary>
    ''' Like the other flags, this is stored alone, so nothing links it to DataType. A row typed as
    ''' text can still have this set True.
    ''' </summary>
    Public Property MagTotaliseren() As Boolean
        Get
            Return m_MagTotaliseren
        End Get
        Set(ByVal Value As Boolean)
            m_MagTotaliseren = Value
        End Set
    End Property
    Private m_MagTotaliseren As Boolean

    Public Property A_TextSelectTextOnFocus() As Boolean
        Get
            Return m_A_TextSelectTextOnFocus
        End Get
        Set(ByVal Value As Boolean)
            m_A_TextSelectTextOnFocus = Value
        End Set
    End Property
    Private m_A_TextSelectTextOnFocus As Boolean

    ''' <summary>
    ''' Held as text, so comparing or sorting orders values as strings, e.g. "10" before "9".
    ''' </summary>
    Public Property Veldnummer() As String
        Get
            Return m_Veldnummer
        End Get
        Set(ByVal Value As String)
            m_Veldnummer = Value
        End Set
    End Property
    Private m_Veldnummer As String

    Public Property Omschrijving() As String
        Get
            Return m_Omschrijving
        End Get
        Set(ByVal Value As String)
            m_Omschrijving = Value
        End Set
    End Property
    Private m_Omschrijving As String

    ''' <summary>
    ''' Stored as given and not applied or checked here, so an invalid format pattern is kept
    ''' without complaint.
    ''' </summary>
    Public Property FormatString() As String
        Get
            Return Me.m_FormatString
        End Get
        Set(ByVal Value As String)
            Me.m_FormatString = Value
        End Set
    End Property
    Private m_FormatString As String

    ''' <summary>
    ''' Kept as free text, and nothing here parses it or combines it with the Link settings.
    ''' </summary>
    Public Property CustomFilterString() As String
        Get
            Return Me.m_CustomFilterString
        End Get
        Set(ByVal Value As String)
            Me.m_CustomFilterString = Value
        End Set
    End Property
    Private m_CustomFilterString As String

    ''' <summary>
    ''' A plain Integer that starts at 0. No enum names its values here, so any number is kept.
    ''' </summary>
    Public Property ConstanteType() As Integer
        Get
            Return m_ConstanteType
        End Get
        Set(ByVal Value As Integer)
            m_ConstanteType = Value
        End Set
    End Property
    Private m_ConstanteType As Integer

    ''' <summary>
    ''' Stays HorizontalAlignment.Left, the enum's zero value, if never assigned.
    ''' </summary>
    Public Property Alignment() As System.Windows.Forms.HorizontalAlignment
        Get
            Return m_Alignment
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            m_Alignment = Value
        End Set
    End Property
    Private m_Alignment As System.Windows.Forms.HorizontalAlignment

    ''' <summary>
    ''' Free text kept apart from DataType. Nothing here keeps the two consistent, so a row may hold
    ''' a VeldSoort that does not match its TypeCode.
    ''' </summary>
    Public Property VeldSoort() As String
        Get
            Return m_VeldSoort
        End Get
        Set(ByVal Value As String)
            m_VeldSoort = Value
        End Set
    End Property
    Private m_VeldSoort As String

    ''' <summary>
    ''' Free text with no fixed set of values. Rows are grouped only by the table that holds them,
    ''' not by this setting.
    ''' </summary>
    Public Property Categorie() As String
        Get
            Return m_Categorie
        End Get
        Set(ByVal Value As String)
            m_Categorie = Value
        End Set
    End Property
    Private m_Categorie As String

    Public Property ToolTip() As String
        Get
            Return m_ToolTip
        End Get
        Set(ByVal Value As String)
            m_ToolTip = Value
        End Set
    End Property
    Private m_ToolTip As String

    ''' <summary>
    ''' The three link names are stored as given. Nothing here checks that LinkTable exists in
    ''' ALDETOR_Constants or that the named fields exist in it.
    ''' </summary>
    Public Property LinkTable() As String
        Get
            Return m_LinkTable
        End Get
        Set(ByVal Value As String)
            m_LinkTable = Value
        End Set
    End Property
    Private m_LinkTable As String

    Public Property LinkField() As String
        Get
            Return m_LinkField
        End Get
        Set(ByVal Value As String)
            m_LinkField = Value
        End Set
    End Property
    Private m_LinkField As String

    Public Property LinkKeyField() As String
        Get
            Return m_LinkKeyField
        End Get
        Set(ByVal Value As String)
            m_LinkKeyField = Value
        End Set
    End Property
    Private m_LinkKeyField As String


    ''' <summary>
    ''' Starts False. Setting it True does not require LinkTable, LinkField or LinkKeyField to be
    ''' filled, so they may still be Nothing.
    ''' </summary>
    Public Property LinkUseForValidate() As Boolean
        Get
            Return m_LinkUseForValidate
        End Get
        Set(ByVal Value As Boolean)
            m_LinkUseForValidate = Value
        End Set
    End Property
    Private m_LinkUseForValidate As Boolean


    ''' <summary>
    ''' Stays Nothing until set, and nothing here supplies a fallback text when it is empty.
    ''' </summary>
    Public Property LinkNotFoundText() As String
        Get
            Return m_LinkNotFoundText
        End Get
        Set(ByVal Value As String)
            m_LinkNotFoundText = Value
        End Set
    End Property
    Private m_LinkNotFoundText As String

    ''' <summary>
    ''' Held as a name string rather than a reference to any window, and nothing here resolves or
    ''' checks that name.
    ''' </summary>
    Public Property AtlSearchWindow() As String
        Get
            Return m_AtlSearchWindow
        End Get
        Set(ByVal Value As String)
            m_AtlSearchWindow = Value
        End Set
    End Property
    Private m_AtlSearchWindow As String

#End Region

End Class
End Namespace
