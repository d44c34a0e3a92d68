''' <summary>
''' Groups the enumerations shared by the controls (filter modes, input styles, invalid-date actions
''' and message icons), each with alias members that reuse another member's value.
''' </summary>
Public Module Enums
    Public Enum FilterStringModes As Integer
        ''' <summary>
        ''' No_Filtering stands apart at 100, while every other member resolves to either -1 or 0.
        ''' </summary>
        No_Filtering = 100
        Characters_Allowed = -1
        Characters_Forbidden = 0
        Text_Custom = Characters_Allowed
        ClearNone = Characters_Allowed
        ' Combined with Or by their callers: Custom Or UseNumberBlock = Characters_Allowed.
        Custom = Characters_Allowed
        UseNumberBlock = Characters_Forbidden
    End Enum
    Public Enum ControlStyles As Integer
        Standard = 0
        Chars_Only = 1
        Chars_Only_To_CAPS = 2
        Numeric = 3
        Chars_Numeric = 4
        DateField = 5
        Custom_FilterString = 6
        License_Plate = 7
        TimeField = 8
        ''' <summary>
        ''' Aliases share values, so Lookup_ButtonFind_But_Add compares equal to Numeric and
        ''' Integer, and DefaultControl equals Standard.
        ''' </summary>
        DefaultControl = Standard
        [Integer] = Numeric
        Time = TimeField
        Lookup_ButtonFind_But_Add = Numeric
    End Enum
    Public Enum InvalidDateActions As Integer
        Set_To_Zero = 0
        Set_Current_Date = 1
        Raise_Event = 2
        TextShowError_ValueSetNull = Set_To_Zero
        ReplaceAndShowError = Set_To_Zero
    End Enum
    ''' <summary>
    ''' These are the standard messageboxicons.
    ''' (Do not alter the order or numbers)
    ''' </summary>
    Public Enum IconTypes As Integer
        None = 0
        Blank = 1
        Question = 2
        Exclamation = 3
        OK = 4
        [Error] = 5
        Normal = Blank
        Mandatory = Exclamation
        Empty = Blank
    End Enum
End Module
