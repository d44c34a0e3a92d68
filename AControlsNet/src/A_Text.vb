''' <summary>
''' A user control that wraps the inner text box txt and reshapes what is typed, pasted or assigned
''' according to Style: numbers with fixed decimals and optional limits, dd-MM-yyyy dates, hh:mm
''' times, a two-valued boolean, or free text with character filters. Keystrokes pass through
''' txt_KeyDown and txt_KeyPress, where the per-style Validate_ routines often write txt.Text
''' themselves and swallow the key. Pasted or assigned text is cleaned as a whole by Final_Check.
''' The shared flag blnRaiseChangeEvent is cleared while the code rewrites txt.Text and set again
''' afterwards, and txt_TextChanged only forwards a change while it is set. Leaving the control, or
''' calling DoSetText, repairs dates and times, pads decimals and applies FormatString, while Waarde
''' converts between the text and a typed value chosen by DataType.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(A_Text), "A_Text.bmp")> _
Public Class A_Text

#Region "Events"

#Region "Declaration"
    ' Eigen Events:
    Public Shadows Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ''' <summary>
    ''' The Shadows events hide the base UserControl events of the same name; the txt handlers below
    ''' raise them with the control itself as sender, so subscribers see A_Text rather than the
    ''' inner text box.
    ''' </summary>
    Public Shadows Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Shadows Event KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Shadows Event Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Shadows Event Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Raised from txt_TextChanged only while blnRaiseChangeEvent is set, and also explicitly at
    ''' the end of the Text setter and when A_Text_Leave pulls a value back to MinValue or MaxValue.
    ''' </summary>
    Public Shadows Event TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Shadows Event DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Shadows Event ControlAdded(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Eigen INFO-events:
    Public Event LinkDataChanged(ByVal Sender As Object, ByVal pData As String)
    ''' <summary>
    ''' Raised on leaving a DateField when InvalidDateActions is Raise_Event; a handler sets
    ''' pbKeepFocus to True to send focus back to txt, which raises error 5054 instead if txt is
    ''' disabled.
    ''' </summary>
    Public Event InvalidDate(ByRef pbKeepFocus As Boolean)
#End Region

#End Region

    Public Enum at_A_TextLines
        Verplicht = 1
        Fout = 2
        Normaal = 3
    End Enum

    ''' <summary>
    ''' Chooses what A_Text_Leave does with a date it rejects: zero it to 00-00-0000, replace it
    ''' with today, or ask the owner through InvalidDate. Set_To_Zero has value 0, so it is what
    ''' m_InvalidDateActions starts as.
    ''' </summary>
    Public Enum at_Enum_InvalidDateActions
        Set_To_Zero = 0
        Set_Current_Date = 1
        Raise_Event = 2
    End Enum

    Private Const DECIMAL_SIGN As String = "."
    Private Const TIME_SIGN As String = ":"

#Region "Methods"

    ''' <summary>
    ''' Empties txt and Msg with the change flag cleared so txt_TextChanged does not forward the
    ''' change; the flag is left set afterwards whatever it was before, which is why the Text setter
    ''' clears it again after calling Clear.
    ''' </summary>
    Public Sub Clear()
        blnRaiseChangeEvent = False
        txt.Clear()
        Me.Msg = ""
        blnRaiseChangeEvent = True

    End Sub
    ''' <summary>
    ''' Shadows the base Focus so focus goes straight to the inner box; the select-all repeats what
    ''' A_Text_Enter does when SelectAllOnEnter is set.
    ''' </summary>
    Public Shadows Sub Focus()
        txt.Focus()
        If SelectAllOnEnter Then
            SelectAll()
        End If
    End Sub

#End Region

#Region "Properties"

    Dim m_IndicatorFout As Boolean
    ''' <summary>
    ''' Highest-priority state of the left strip: while True, DrawLine uses IndicatorColorFout
    ''' whatever IndicatorVerplicht says. Within this class it is only ever set, by txt_Validating
    ''' when a subscriber cancels validation.
    ''' </summary>
    Public Property IndicatorFout() As Boolean
        Get
            Return m_IndicatorFout
        End Get
        Set(ByVal Value As Boolean)
            m_IndicatorFout = Value
            DrawLine()
        End Set
    End Property

    Dim m_IndicatorVerplichtBeforeFout As Boolean
    Dim m_IndicatorVerplicht As Boolean
    ''' <summary>
    ''' Shown by DrawLine only while IndicatorFout is False; otherwise the normal colour is used.
    ''' </summary>
    Public Property IndicatorVerplicht() As Boolean
        Get
            Return m_IndicatorVerplicht
        End Get
        Set(ByVal Value As Boolean)
            m_IndicatorVerplicht = Value
            DrawLine()
        End Set
    End Property

    ''' <summary>
    ''' The Enter and Leave colour pairs are applied by A_Text_Enter and A_Text_Leave through
    ''' BackColor and ForeColor, which write straight to txt; these setters only redraw the strip
    ''' and do not recolour txt immediately.
    ''' </summary>
    Dim m_EnterBackColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.Info)
    Public Property EnterBackColor() As Color
        Get
            Return m_EnterBackColor
        End Get
        Set(ByVal Value As Color)
            m_EnterBackColor = Value
            DrawLine()
        End Set
    End Property

    Dim m_EnterForeColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.InfoText)
    Public Property EnterForeColor() As Color
        Get
            Return m_EnterForeColor
        End Get
        Set(ByVal Value As Color)
            m_EnterForeColor = Value
            DrawLine()
        End Set
    End Property

    Dim m_LeaveBackColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.Window)
    Public Property LeaveBackColor() As Color
        Get
            Return m_LeaveBackColor
        End Get
        Set(ByVal Value As Color)
            m_LeaveBackColor = Value
            DrawLine()
        End Set
    End Property

    Dim m_LeaveForeColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.WindowText)
    Public Property LeaveForeColor() As Color
        Get
            Return m_LeaveForeColor
        End Get
        Set(ByVal Value As Color)
            m_LeaveForeColor = Value
            DrawLine()
        End Set
    End Property

    ''' <summary>
    ''' The disabled and enabled back colours are applied by A_Text_EnabledChanged when Enabled
    ''' toggles, not when these properties are set.
    ''' </summary>
    Dim m_DisabledBackColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.ControlLight)
    Public Property DisabledBackColor() As Color
        Get
            Return m_DisabledBackColor
        End Get
        Set(ByVal Value As Color)
            m_DisabledBackColor = Value
            DrawLine()
        End Set
    End Property

    Dim m_EnabledBackColor As Color = System.Drawing.Color.FromKnownColor(KnownColor.Window)
    Public Property EnabledBackColor() As Color
        Get
            Return m_EnabledBackColor
        End Get
        Set(ByVal Value As Color)
            m_EnabledBackColor = Value
            DrawLine()
        End Set
    End Property

    ''' <summary>
    ''' The three indicator colours feed DrawLine; setting any of them redraws the strip at once.
    ''' </summary>
    Private m_IndicatorColorFout As Color = Drawing.Color.Red
    Public Property IndicatorColorFout() As Color
        Get
            Return m_IndicatorColorFout
        End Get
        Set(ByVal Value As Color)
            m_IndicatorColorFout = Value
            DrawLine()
        End Set
    End Property

    Private m_IndicatorColorVerplicht As Color = Drawing.Color.Blue
    Public Property IndicatorColorVerplicht() As Color
        Get
            Return m_IndicatorColorVerplicht
        End Get
        Set(ByVal Value As Color)
            m_IndicatorColorVerplicht = Value
            DrawLine()
        End Set
    End Property

    ''' <summary>
    ''' Read by Focus and A_Text_Enter; when False, entering only moves the caret to the start.
    ''' </summary>
    Dim m_SelectAllOnEnter As Boolean
    Public Property SelectAllOnEnter() As Boolean
        Get
            Return m_SelectAllOnEnter
        End Get
        Set(ByVal Value As Boolean)
            m_SelectAllOnEnter = Value
        End Set
    End Property

    Dim m_InvalidDateActions As at_Enum_InvalidDateActions
    Public Property InvalidDateActions() As at_Enum_InvalidDateActions
        Get
            Return m_InvalidDateActions
        End Get
        Set(ByVal Value As at_Enum_InvalidDateActions)
            m_InvalidDateActions = Value
        End Set
    End Property

    Private m_IndicatorColorNormaal As Color = System.Drawing.Color.FromKnownColor(KnownColor.Control)
    Public Property IndicatorColorNormaal() As Color
        Get
            Return m_IndicatorColorNormaal
        End Get
        Set(ByVal Value As Color)
            m_IndicatorColorNormaal = Value
            DrawLine()
        End Set
    End Property

    ''' <summary>
    ''' UseMinMaxValues, MinValue and MaxValue only act for the Numeric style, in the Text setter
    ''' and in A_Text_Leave, through CompareWithMinMax.
    ''' </summary>
    Private m_UseMinMaxValues As Boolean
    Public Property UseMinMaxValues() As Boolean
        Get
            Return m_UseMinMaxValues
        End Get
        Set(ByVal Value As Boolean)
            m_UseMinMaxValues = Value
        End Set
    End Property

    Private m_MinValue As Double
    Public Property MinValue() As Double
        Get
            Return m_MinValue
        End Get
        Set(ByVal Value As Double)
            m_MinValue = Value
        End Set
    End Property

    Private m_MaxValue As Double
    Public Property MaxValue() As Double
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Double)
            m_MaxValue = Value
        End Set
    End Property

    Public Property PasswordChar() As Char
        Get
            Return txt.PasswordChar
        End Get
        Set(ByVal Value As Char)
            txt.PasswordChar = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts True; when False, Validate_Numeric refuses a typed minus and Final_Check strips every
    ''' minus from pasted or assigned text.
    ''' </summary>
    Private m_AllowNegative As Boolean = True
    Public Property AllowNegative() As Boolean
        Get
            Return m_AllowNegative
        End Get
        Set(ByVal Value As Boolean)
            m_AllowNegative = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts True; when False, Final_Check removes every space from a DateField value.
    ''' </summary>
    Private m_AllowSpace As Boolean = True
    Public Property AllowSpace() As Boolean
        Get
            Return m_AllowSpace
        End Get
        Set(ByVal Value As Boolean)
            m_AllowSpace = Value
        End Set
    End Property

    Public Property TextAlign() As System.Windows.Forms.HorizontalAlignment
        Get
            Return txt.TextAlign
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            txt.TextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes and can replace the inner box; because txt is used in Handles clauses, assigning a
    ''' new box moves all the event handlers here to it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property TxtBox() As System.Windows.Forms.TextBox
        Get
            Return txt
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            txt = value
        End Set
    End Property

    Private m_Text As String

    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            'Die property mag niet default worden gebruikt,
            'want verkeerde waarden worden uit elkaar gehaald
            ' solange niet de waarde is opgevraagd, anders wordt
            ' waarde verandert bij datumvelden bij het inlezen
            Return txt.Text
        End Get
        Set(ByVal Value As String)
            ' The setter normalises the value before it reaches txt: date repair for DateField,
            ' Final_Check cleaning, decimal padding and min/max clamping for Numeric, then
            ' FormatString. Forwarding is held back throughout and TextChanged is raised once at
            ' the end.
            Dim NewPos As Integer
            blnRaiseChangeEvent = False
            ' For DateField the empty date 00-00-0000 passes unchanged, anything IsDate accepts is
            ' reformatted to dd-MM-yyyy, and the rest is repaired below.
            If m_Style = at_A_TextStyles.DateField Then
                If Value = "00-00-0000" Then
                    'Leave Unchanged
                ElseIf IsDate(Value) Then
                    Value = CDate(Value).ToString("dd-MM-yyyy")
                Else
                    Dim bValidNumericDate As Boolean
                    ' Six or eight digits are read as a day, a month and the remaining digits as
                    ' year, so 25122023 becomes 25-12-2023. If IsDate rejects the result, today's
                    ' date replaces it; the repair loop below is skipped only when the digits gave
                    ' an accepted date.
                    If IsNumeric(Value) And (Len(Value) = 6 Or Len(Value) = 8) Then
                        ' liefst altijd met ddmmjj:
                        Value = Value.Substring(0, 2) & "-" & Value.Substring(2, 2) & "-" & Value.Substring(4)
                        If IsDate(Value) Then
                            bValidNumericDate = True
                        Else
                            Value = Now.ToString("dd-MM-yyyy")
                        End If
                    End If
                    If Not bValidNumericDate Then
                        ' The repair works on at most ten characters, the length of dd-MM-yyyy.
                        If Len(Value) > 10 Then
                            Value = Value.Substring(0, 10)
                        End If
                        Dim Len_Value As Integer = IIf(Len(Value) <= 10, Len(Value), 10)
                        ' Position by position: a character that is neither digit nor dash becomes
                        ' a dash at positions 3 and 6 and a 0 elsewhere; the first day digit is
                        ' capped at 3, the second at 1 after a 3, the first month digit at 1 and
                        ' the second at 2 after a 1; positions 3 and 6 are forced to a dash.
                        ' Example: 4x-13-20 becomes 30-12-20, and the padding below makes it
                        ' 30-12-2000.
                        For NewPos = 1 To Len_Value
                            If Not IsNumeric(Value.Substring(NewPos - 1, 1)) And Not Value.Substring(NewPos - 1, 1) = "-" Then
                                ' Streepje op de scheidingsplek, anders overige op nul
                                If NewPos = 3 Or NewPos = 6 Then
                                    Mid(Value, NewPos, 1) = "-"
                                Else
                                    Mid(Value, NewPos, 1) = "0"
                                End If
                            Else
                                If NewPos = 1 Then
                                    If Val(Mid(Value, NewPos, 1)) > 3 Then
                                        Mid(Value, NewPos, 1) = "3"
                                    End If
                                ElseIf NewPos = 2 Then
                                    If Val(Mid(Value, NewPos - 1, 1)) = 3 Then
                                        If Val(Mid(Value, NewPos, 1)) > 1 Then
                                            Mid(Value, NewPos, 1) = "1"
                                        End If
                                    End If
                                ElseIf NewPos = 4 Then
                                    If Val(Mid(Value, NewPos, 1)) > 1 Then
                                        Mid(Value, NewPos, 1) = "1"
                                    End If
                                ElseIf NewPos = 5 Then
                                    If Val(Mid(Value, NewPos - 1, 1)) = 1 Then
                                        If Val(Mid(Value, NewPos, 1)) > 2 Then
                                            Mid(Value, NewPos, 1) = "2"
                                        End If
                                    End If
                                End If
                                If NewPos = 3 Or NewPos = 6 Then
                                    Mid(Value, NewPos, 1) = "-"
                                End If
                            End If
                        Next
                        ' Short input is padded to ten characters with dashes at positions 3 and 6
                        ' and zeros elsewhere, so this branch always yields the full dd-MM-yyyy
                        ' length.
                        If Len(Value) < 10 Then
                            For NewPos = Len(Value) + 1 To 10
                                If NewPos = 3 Or NewPos = 6 Then
                                    Value = Value & "-"
                                Else
                                    Value = Value & "0"
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' Writing txt.Text fires txt_TextChanged, which does not forward the change while the
            ' flag is cleared.
            txt.Text = Value

            ' Blank input goes through Clear, which sets the flag again, so it is cleared once
            ' more to keep the rest of the setter silent.
            If Trim(Value) = "" Then Clear() : blnRaiseChangeEvent = False

            ' Final_Check finds the flag already cleared and therefore leaves it cleared on exit.
            If txt.Text <> "" Then Final_Check()

            ' With decimals the value is padded to NrOfDecimals places, e.g. 5 becomes 5.00 with
            ' two decimals.
            If m_Style = at_A_TextStyles.Numeric And m_AllowDecimals Then
                txt.Text = Add_LOCALE_To_String(txt.Text)
            End If
            ' Wil minst. vanwege de juiste usering van de punt, evt. met locale...

            Dim CMP As Integer
            ' CompareWithMinMax already writes the broken limit into txt; these branches then
            ' write it again from the raw MinValue or MaxValue. Empty or non-numeric text also
            ' yields -1 and so becomes MinValue.
            If m_Style = at_A_TextStyles.Numeric And m_UseMinMaxValues Then
                CMP = CompareWithMinMax(txt.Text)
                If CMP = -1 Then
                    txt.Text = m_GF.CCpIntern(CStr(m_MinValue), "")
                ElseIf CMP = 1 Then
                    txt.Text = m_GF.CCpIntern(CStr(m_MaxValue), "")
                End If
            End If

            '--------------------------------------------------------------------
            ' Apply Formatstring:
            '--------------------------------------------------------------------
            If Me.Style <> at_A_TextStyles.DateField And Me.Style <> at_A_TextStyles.Boolean Then
                ' Applied to every style except DateField and Boolean. The mask @@-@@-@@ is cut to
                ' the trimmed text length and fed the text without dashes, so AB-12-CD keeps its
                ' shape; numeric text is formatted as a number with any comma in the output turned
                ' into a dot; other text is formatted as a string.
                If Len(Trim(Me.FormatString)) > 0 Then
                    If Me.FormatString = "@@-@@-@@" Then
                        txt.Text = Format(txt.Text.Replace("-", ""), Me.FormatString.Substring(0, Len(Trim(txt.Text))))
                    ElseIf IsNumeric(txt.Text) Then
                        txt.Text = Format(Val(txt.Text), Me.FormatString).Replace(",", ".")
                    Else
                        txt.Text = Format(txt.Text, Me.FormatString)
                    End If
                End If
            End If
            '--------------------------------------------------------------------
            blnRaiseChangeEvent = True
            ' Raised on every assignment, even when the resulting text equals the previous one.
            RaiseEvent TextChanged(Me, New System.EventArgs)
        End Set

    End Property

    Dim m_Msg As String = ""
    Public Property Msg() As String
        Get
            Return m_Msg
        End Get
        Set(ByVal Value As String)
            m_Msg = Value
        End Set
    End Property

    Dim m_ToolTip As String = ""
    ''' <summary>
    ''' The setter reconfigures the control's ToolTip on each assignment, with a 20-second display
    ''' time, half-second initial and reshow delays and display even when the form is inactive, and
    ''' attaches it to txt rather than to the control.
    ''' </summary>
    Private m_DalrarixTooltip As New System.Windows.Forms.ToolTip
    Public Property ToolTip() As String
        Get
            Return m_ToolTip
        End Get
        Set(ByVal Value As String)
            m_ToolTip = Value
            m_DalrarixTooltip.AutoPopDelay = 20000
            m_DalrarixTooltip.InitialDelay = 500
            m_DalrarixTooltip.ReshowDelay = 500
            m_DalrarixTooltip.ShowAlways = True
            m_DalrarixTooltip.SetToolTip(Me.txt, m_ToolTip)
        End Set
    End Property


    ' FieldInfo Properties:
    Dim m_Waarde As Object
    ''' <summary>
    ''' Helper instance whose EigenCDate turns text into dates, EigenVal into numbers, KeyIsValid
    ''' tests typed keys and CCpIntern converts limit values.
    ''' </summary>
    Dim m_GF As New A_GlobalFunctions

    ''' <summary>
    ''' Typed view of the text: reading re-runs SetValue on the current Text, so the result follows
    ''' txt; writing goes through the Text setter, except that Nothing clears txt directly.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Waarde() As Object
        Get
            'Gevraagde waarde type zetten: 
            SetValue(Me.Text)
            Return m_Waarde
        End Get
        Set(ByVal Value As Object)
            If Value Is Nothing Then
                Me.txt.Clear()
            Else
                ' For DateTime, DBNull and the date equal to EigenCDate of 30-12-1899 both show as
                ' the empty date 00-00-0000; a Date shows as dd-MM-yyyy, and a value of any other
                ' type ends in an exception.
                If Me.DataType = TypeCode.DateTime Then
                    If Not Value Is DBNull.Value Then
                        If Value Is Nothing OrElse CDate(Value) = m_GF.EigenCDate("30-12-1899", False) Then
                            Me.Text = "00-00-0000"
                        Else
                            If TypeOf Value Is Date Then
                                Me.Text = CDate(Value).ToString("dd-MM-yyyy")
                            Else
                                Throw New Exception("Fout: u zet property waarde met een ander type variabele dan Date")
                            End If
                        End If
                    Else
                        Me.Text = "00-00-0000"
                    End If
                Else
                    ' Other data types use ToString, so in the Boolean style a True value arrives
                    ' as True and Final_Check turns it into BooleanTrueText.
                    Me.Text = Value.ToString
                End If
            End If
        End Set
    End Property

    Dim m_DataField As String
    Public Property DataField() As String
        Get
            Return m_DataField
        End Get
        Set(ByVal Value As String)
            m_DataField = Value
        End Set
    End Property

    Private m_DataTable As String
    Public Property DataTable() As String
        Get
            Return m_DataTable
        End Get
        Set(ByVal Value As String)
            m_DataTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Selects the conversion in SetValue; a TypeCode with no case there leaves the previous Waarde
    ''' in place.
    ''' </summary>
    Private m_DataType As TypeCode
    Public Property DataType() As TypeCode
        Get
            Return m_DataType
        End Get
        Set(ByVal Value As TypeCode)
            m_DataType = Value
        End Set
    End Property

    Private m_LinkTable As String = ""
    Private m_LinkKeyField As String = ""
    Private m_LinkField As String = ""
    Private m_LinkNotFoundText As String = ""
    Private m_LinkUseForValidate As Boolean = False

    ''' <summary>
    ''' The Link getters turn a Nothing field into an empty string and return the value trimmed; the
    ''' setters store it untouched.
    ''' </summary>
    Public Property LinkField() As String
        Get
            If m_LinkField Is Nothing Then
                m_LinkField = ""
            End If
            Return m_LinkField.Trim

        End Get
        Set(ByVal Value As String)
            m_LinkField = Value
        End Set
    End Property

    Public Property LinkKeyField() As String
        Get
            If m_LinkKeyField Is Nothing Then
                m_LinkKeyField = ""
            End If
            Return m_LinkKeyField.Trim
        End Get
        Set(ByVal Value As String)
            m_LinkKeyField = Value
        End Set
    End Property

    Public Property LinkTable() As String
        Get
            If m_LinkTable Is Nothing Then
                m_LinkTable = ""
            End If
            Return m_LinkTable.Trim
        End Get

        Set(ByVal Value As String)
            m_LinkTable = Value
        End Set
    End Property

    Public Property LinkNotFoundText() As String
        Get
            If m_LinkNotFoundText Is Nothing Then
                m_LinkNotFoundText = ""
            End If
            Return m_LinkNotFoundText.Trim
        End Get

        Set(ByVal Value As String)
            m_LinkNotFoundText = Value
        End Set
    End Property

    Public Property LinkUseForValidate() As Boolean
        Get
            Return m_LinkUseForValidate
        End Get
        Set(ByVal Value As Boolean)
            m_LinkUseForValidate = Value
        End Set
    End Property

    ''' <summary>
    ''' When not blank, txt_KeyPress passes each key and this string to m_GF.KeyIsValid and swallows
    ''' the key on a False result; the Boolean style does not consult it.
    ''' </summary>
    Dim m_FilterString As String
    Public Property FilterString() As String
        Get
            Return m_FilterString
        End Get

        Set(ByVal Value As String)
            m_FilterString = Value
        End Set
    End Property

    ''' <summary>
    ''' Applied by the Text setter and by A_Text_Leave; Leave also formats the Boolean style, the
    ''' setter does not.
    ''' </summary>
    Dim m_FormatString As String
    Public Property FormatString() As String
        Get
            Return m_FormatString
        End Get
        Set(ByVal Value As String)
            m_FormatString = Value
        End Set
    End Property

    Dim m_NrOfDecimals As Integer

    Dim m_Style As at_A_TextStyles
    ''' <summary>
    ''' Only Numeric, DateField, Time and Boolean get style-specific handling in this class; the
    ''' other values share the FilterString and quote and bracket rules with Standard.
    ''' </summary>
    Public Enum at_A_TextStyles
        Standard = 0
        Chars_Only = 1
        Chars_Only_To_CAPS = 2
        Numeric = 3
        Chars_AND_Numeric = 4
        DateField = 5
        Custom_FilterString = 6
        License_Plate = 7
        [Boolean] = 8
        Time = 9
    End Enum
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Style() As at_A_TextStyles
        Get
            Return m_Style
        End Get
        Set(ByVal Value As at_A_TextStyles)
            m_Style = Value
        End Set
    End Property

    ''' <summary>
    ''' BackColor and ForeColor are redirected to txt, so the Enter and Leave colours change the
    ''' text box while the control's own surface shows only in the strip left of txt.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return txt.BackColor
        End Get

        Set(ByVal Value As Color)
            txt.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' txt_TextChanged also uses it while typing numbers, holding back NrOfDecimals + 1 characters
    ''' for as long as no dot is present.
    ''' </summary>
    Public Property MaxLength() As Integer
        Get
            Return txt.MaxLength
        End Get
        Set(ByVal Value As Integer)
            txt.MaxLength = Value
        End Set
    End Property

    Dim m_DefaultValue As String = ""
    <System.ComponentModel.Browsable(False)> _
    Public Property DefaultValue() As String
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As String)
            m_DefaultValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Also sets m_AllowDecimals, which every decimal path checks; zero or a negative count turns
    ''' decimals off and makes Final_Check strip dots and commas.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property NrOfDecimals() As Integer
        Get
            Return m_NrOfDecimals
        End Get

        Set(ByVal Value As Integer)
            m_NrOfDecimals = Value
            If m_NrOfDecimals > 0 Then
                m_AllowDecimals = True
            Else
                m_AllowDecimals = False
            End If
        End Set
    End Property

    Private m_AllowDecimals As Boolean = False

    Public Property CharacterCasing() As System.Windows.Forms.CharacterCasing
        Get
            Return txt.CharacterCasing
        End Get
        Set(ByVal Value As System.Windows.Forms.CharacterCasing)
            txt.CharacterCasing = Value
        End Set
    End Property

    Public Property HideSelection() As Boolean
        Get
            Return txt.HideSelection
        End Get
        Set(ByVal Value As Boolean)
            txt.HideSelection = Value
        End Set
    End Property

    Public Property TxtReadOnly() As Boolean
        Get
            Return txt.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            txt.ReadOnly = Value
        End Set
    End Property

    Public Overrides Property ForeColor() As Color
        Get
            Return txt.ForeColor
        End Get
        Set(ByVal Value As Color)
            txt.ForeColor = Value
        End Set
    End Property


    ''' <summary>
    ''' Selects all text unless txt is read-only, in which case the selection is left as it is.
    ''' </summary>
    Public Sub SelectAll()
        If Not TxtReadOnly Then
            txt.SelectionStart = 0
            txt.SelectionLength = txt.TextLength
        End If
    End Sub

    ''' <summary>
    ''' Property bag for link settings, two labels and a parameter name, reached through
    ''' LijstLaySel. Dispose does nothing, so disposing an instance leaves its labels untouched.
    ''' </summary>
    Public Class ALDETOR_ATextLinkGeg
        ' No events needed, just data storage
        Implements IDisposable

        Dim m_LinkField As String
        Public Property LinkField() As String
            Get
                Return m_LinkField
            End Get
            Set(ByVal Value As String)
                m_LinkField = Value
            End Set
        End Property

        Dim m_LinkKeyField As String
        Public Property LinkKeyField() As String
            Get
                Return m_LinkKeyField
            End Get
            Set(ByVal Value As String)
                m_LinkKeyField = Value
            End Set
        End Property

        Dim m_LinkTable As String
        Public Property LinkTable() As String
            Get
                Return m_LinkTable
            End Get
            Set(ByVal Value As String)
                m_LinkTable = Value
            End Set
        End Property

        Dim m_SelString As String
        Public Property SelString() As String
            Get
                Return m_SelString
            End Get
            Set(ByVal Value As String)
                m_SelString = Value
            End Set
        End Property

        Dim m_Lbl As System.Windows.Forms.Label
        Public Property Lbl() As System.Windows.Forms.Label
            Get
                Return m_Lbl
            End Get
            Set(ByVal Value As System.Windows.Forms.Label)
                m_Lbl = Value
            End Set
        End Property

        Dim m_LblOmschrijving As System.Windows.Forms.Label
        Public Property LblOmschrijving() As System.Windows.Forms.Label
            Get
                Return m_LblOmschrijving
            End Get
            Set(ByVal Value As System.Windows.Forms.Label)
                m_LblOmschrijving = Value
            End Set
        End Property

        Dim m_ParameterName As String
        Public Property ParameterName() As String
            Get
                Return m_ParameterName
            End Get
            Set(ByVal Value As String)
                m_ParameterName = Value
            End Set
        End Property

        Public Sub Dispose() Implements System.IDisposable.Dispose
            'This place here is for apps, who make use
            'of this class directly.
        End Sub

    End Class

    ''' <summary>
    ''' Starts as a new instance, so the property is not Nothing until something assigns Nothing.
    ''' </summary>
    Dim m_LijstLaySel As New ALDETOR_ATextLinkGeg
    Public Property LijstLaySel() As ALDETOR_ATextLinkGeg
        Get
            Return m_LijstLaySel
        End Get
        Set(ByVal Value As ALDETOR_ATextLinkGeg)
            m_LijstLaySel = Value
        End Set
    End Property


    ''' <summary>
    ''' BooleanTrue and BooleanFalse are the one-letter keys accepted in the Boolean style;
    ''' BooleanTrueText and BooleanFalseText are what the box shows and what SetValue compares.
    ''' Typing j stores J through Text and Final_Check turns it into Ja.
    ''' </summary>
    Private m_BooleanTrue As String = "J"
    Public Property BooleanTrue() As String
        Get
            Return m_BooleanTrue
        End Get
        Set(ByVal Value As String)
            m_BooleanTrue = Value
        End Set
    End Property

    Private m_BooleanFalse As String = "N"
    Public Property BooleanFalse() As String
        Get
            Return m_BooleanFalse
        End Get
        Set(ByVal Value As String)
            m_BooleanFalse = Value
        End Set
    End Property

    Private m_BooleanTrueText As String = "Ja"
    Public Property BooleanTrueText() As String
        Get
            Return m_BooleanTrueText
        End Get
        Set(ByVal Value As String)
            m_BooleanTrueText = Value
        End Set
    End Property

    Private m_BooleanFalseText As String = "Nee"
    Public Property BooleanFalseText() As String
        Get
            Return m_BooleanFalseText
        End Get
        Set(ByVal Value As String)
            m_BooleanFalseText = Value
        End Set
    End Property

#End Region

    Private m_sOldValue As String
    Private m_OldValueForPastingThruMouse As String
    ''' <summary>
    ''' Draws a three-pixel vertical line down the left edge in the colour of the current state,
    ''' testing Fout before Verplicht. Lines drawn through CreateGraphics are wiped by the next
    ''' repaint, so A_Text_Paint calls this again on every paint and each colour or indicator setter
    ''' calls it to show a change at once.
    ''' </summary>
    Private Sub DrawLine()
        Dim C As Color
        If IndicatorFout Then
            C = IndicatorColorFout
        ElseIf IndicatorVerplicht Then
            C = IndicatorColorVerplicht
        Else
            C = IndicatorColorNormaal
        End If

        Dim linePen As New Pen(C, 3)
        ' Draw lines to screen.
        Dim formGraphics As Graphics = Me.CreateGraphics()
        ' Draw line to screen.
        formGraphics.DrawLine(linePen, 0, 0, 0, Me.Height)
        formGraphics.Dispose()
        linePen.Dispose()
    End Sub

    ''' <summary>
    ''' Lays txt over the whole control except the two pixels on the left kept for the strip, then
    ''' adopts txt's height so the control matches whatever height the text box accepts.
    ''' </summary>
    Private Sub A_Text_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txt.Height = Me.Height
        txt.Top = 0
        txt.Left = 2
        txt.Width = Me.Width - 2
        Me.Height = txt.Height

    End Sub

    ''' <summary>
    ''' Runs the leave-time repair, padding and formatting without a focus change, e.g. after code
    ''' has filled txt directly.
    ''' </summary>
    Public Sub DoSetText()
        A_Text_Leave(Me, New System.EventArgs)
    End Sub

    Private Sub A_Text_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DrawLine()
    End Sub

    ''' <summary>
    ''' Numeric text is reduced to the plain number for editing: Val reads 12.50 as 12.5 and any
    ''' comma in its string form becomes a dot, so the padding added on leave disappears while
    ''' typing. Val stops at the first character it cannot read as part of a number.
    ''' </summary>
    Private Sub A_Text_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        If Me.Style = at_A_TextStyles.Numeric AndAlso Len(txt.Text) > 0 Then
            txt.Text = Replace(Val(txt.Text), ",", ".")
        End If
        ' Saved so that Escape in txt_KeyDown can bring back the value the control was entered
        ' with.
        m_sOldValue = txt.Text
        m_OldValueForPastingThruMouse = txt.Text
        ' An empty date field gets the template 00-00-0000 so Validate_Date has ten positions to
        ' overwrite.
        If txt.Text = "" And m_Style = at_A_TextStyles.DateField Then
            txt.Text = "00-00-0000"
            txt.SelectionStart = 0
        End If
        If Me.Enabled Then
            BackColor = EnterBackColor
            ForeColor = EnterForeColor
            If SelectAllOnEnter Then
                SelectAll()
            Else
                txt.SelectionStart = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repairs and formats the text when focus leaves: Final_Check first, then time and date
    ''' repair, then numeric tidying, padding and limits, then FormatString. The change flag stays
    ''' cleared throughout, so only the explicit TextChanged raises for out-of-range values reach
    ''' subscribers.
    ''' </summary>
    Private Sub A_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Me.Enabled Then
            BackColor = LeaveBackColor
            ForeColor = LeaveForeColor
        End If
        blnRaiseChangeEvent = False
        Final_Check()
        Dim fixedHours As Boolean
        ' Hours above 23 become 23 and, for a five-character value, minutes above 59 become 59, so
        ' 27:75 ends as 23:59. A bare 10 is completed to 10:00.
        If m_Style = at_A_TextStyles.Time Then
            Dim strTime As String = txt.Text
            If Len(strTime) >= 2 Then
                If CInt(Microsoft.VisualBasic.Left(strTime, 2)) > 23 Then
                    strTime = "23" & Microsoft.VisualBasic.Mid(strTime, 3)
                    fixedHours = True
                End If
            End If
            If Len(strTime) = 5 Then
                If CInt(Microsoft.VisualBasic.Mid(strTime, 4, 2)) > 59 Then
                    strTime = Replace(strTime, Microsoft.VisualBasic.Mid(strTime, 4, 2), "59")
                    fixedHours = True
                End If
            End If
            If txt.Text = "10" Then
                txt.Text = "10:00"
            End If
            If fixedHours Then
                txt.Text = strTime
            End If
        End If
        ' The year is compared as text, which orders four-digit years correctly, against the range
        ' 1900 to 2099.
        If m_Style = at_A_TextStyles.DateField Then
            ' The empty date is kept unless Set_Current_Date is chosen, which replaces it with
            ' today.
            If txt.Text = "00-00-0000" Then
                If m_InvalidDateActions = at_Enum_InvalidDateActions.Set_Current_Date Then
                    txt.Text = Now.ToString("dd-MM-yyyy")
                End If
            ElseIf txt.Text <> "00-00-0000" Then
                ' A year outside 1900 to 2099 with day and month not both 00 is handled here.
                ' Under Set_To_Zero a year of 0000 or above 2099 with both day and month filled
                ' takes the current year, so 15-06-0000 becomes 15-06 of this year; any other
                ' case, such as 15-06-1850, is zeroed.
                If Strings.Left(txt.Text, 5) <> "00-00" And (Strings.Right(txt.Text, 4) < "1900" Or Strings.Right(txt.Text, 4) > "2099") Then
                    If m_InvalidDateActions = at_Enum_InvalidDateActions.Set_To_Zero Then
                        If (Strings.Right(txt.Text, 4) = "0000" Or Val(Strings.Right(txt.Text, 4)) > 2099) And Strings.Left(txt.Text, 2) <> "00" And Mid(txt.Text, 4, 2) <> "00" Then
                            Mid$(txt.Text, 7, 4) = Year(Now())
                        Else
                            txt.Text = "00-00-0000"
                        End If
                    ElseIf m_InvalidDateActions = at_Enum_InvalidDateActions.Set_Current_Date Then
                        txt.Text = Now.ToString("dd-MM-yyyy")
                    Else
                        Dim bKeepFocus As Boolean

                        ' The handler can set bKeepFocus to pull focus back; a disabled txt cannot
                        ' take focus, so error 5054 is raised instead.
                        RaiseEvent InvalidDate(bKeepFocus)

                        If bKeepFocus Then
                            If txt.Enabled Then
                                txt.Focus()
                            Else
                                Err.Raise(5054, "A_Text::InvalidDate", "A_Text:InvalidDate: Can't keep-focus when i'am disabled. Thank you")
                            End If
                        End If

                    End If
                Else
                    ' Years in range, and values whose day and month are both 00, go through
                    ' m_GF.EigenCDate; a result of Date.MinValue counts as invalid and triggers
                    ' the chosen action.
                    If m_GF.EigenCDate(txt.Text, True) = Date.MinValue Then
                        Select Case m_InvalidDateActions
                            Case at_Enum_InvalidDateActions.Set_To_Zero
                                txt.Text = "00-00-0000"
                            Case at_Enum_InvalidDateActions.Set_Current_Date
                                txt.Text = Now.ToString("dd-MM-yyyy")
                            Case at_Enum_InvalidDateActions.Raise_Event
                                Dim bKeepFocus As Boolean

                                RaiseEvent InvalidDate(bKeepFocus)

                                If bKeepFocus Then
                                    If txt.Enabled Then
                                        txt.Focus()
                                    Else
                                        Err.Raise(5054, "A_Text::InvalidDate", "A_Text:InvalidDate: Can't keep-focus when i'am disabled. Thank you")
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
        ElseIf txt.Text <> "" Then
            ' .5 becomes 0.5, 5. becomes 5 and -0 becomes 0 before padding.
            If m_Style = at_A_TextStyles.Numeric Then
                If Strings.Left(txt.Text, 1) = "." Then
                    txt.Text = "0" + txt.Text
                End If
                If Strings.Right(txt.Text, 1) = "." Then
                    txt.Text = Strings.Left(txt.Text, Len(txt.Text) - 1)
                End If
                If txt.Text = "-0" Then
                    txt.Text = "0"
                End If
            End If
            ' Padding only changes Numeric text, since Add_LOCALE_To_String returns other text
            ' unchanged.
            If m_AllowDecimals Then
                txt.Text = Add_LOCALE_To_String(txt.Text)
            End If
            Dim CMP As Integer
            ' CompareWithMinMax has already written the broken limit into txt when it returns -1
            ' or 1; the owner hears of it through TextChanged, the user through a message box, and
            ' focus is then put back on txt.
            If m_Style = at_A_TextStyles.Numeric And m_UseMinMaxValues Then
                Dim blnHasFocus As Boolean = True
                CMP = CompareWithMinMax(txt.Text)
                If CMP = -1 Then
                    RaiseEvent TextChanged(Me, e)
                    MsgBox("Minimum waarde overschreden. Waarde is aangepast.", MsgBoxStyle.Exclamation)

                    If blnHasFocus Then
                        txt.Focus()
                    End If
                ElseIf CMP = 1 Then
                    RaiseEvent TextChanged(Me, e)
                    MsgBox("Maximum waarde overschreden. Waarde is aangepast.", MsgBoxStyle.Exclamation)

                    If blnHasFocus Then
                        txt.Focus()
                    End If
                End If
                ' Padding is repeated so that a limit written by CompareWithMinMax also shows
                ' NrOfDecimals places.
                If m_AllowDecimals Then
                    txt.Text = Add_LOCALE_To_String(txt.Text)
                End If
            End If
        End If

        '--------------------------------------------------------------------
        ' Apply Formatstring:
        '--------------------------------------------------------------------
        If Me.Style <> at_A_TextStyles.DateField Then
            ' Same FormatString rules as the Text setter, except that the Boolean style is
            ' formatted here too and a Nothing FormatString is skipped.
            If Not Me.FormatString Is Nothing AndAlso Me.FormatString.Length > 0 Then
                If Me.FormatString = "@@-@@-@@" Then
                    txt.Text = Format(txt.Text.Replace("-", ""), _
                        Me.FormatString.Substring(0, txt.Text.Trim.Length))
                ElseIf IsNumeric(txt.Text) Then
                    txt.Text = Format(Val(txt.Text), Me.FormatString).Replace(",", ".")
                Else
                    txt.Text = Format(txt.Text, Me.FormatString)
                End If
            End If
        End If
        '--------------------------------------------------------------------


        txt.SelectionStart = 1
        blnRaiseChangeEvent = True
    End Sub
    ''' <summary>
    ''' Converts text into m_Waarde by DataType. Numeric types go through m_GF.EigenVal and the VB
    ''' conversion, which throws when the number does not fit, e.g. 40000 for Int16. Dates map an
    ''' empty text or 00-00-0000 to DBNull; Boolean is True only when the text equals
    ''' BooleanTrueText exactly, and Byte converts the raw text with CByte.
    ''' </summary>
    Private Sub SetValue(ByVal pValue As String)
        Select Case Me.DataType
            Case TypeCode.Int16
                m_Waarde = CShort(m_GF.EigenVal(pValue))
            Case TypeCode.Int32
                m_Waarde = CInt(m_GF.EigenVal(pValue))
            Case TypeCode.Single
                m_Waarde = CSng(m_GF.EigenVal(pValue))
            Case TypeCode.Double
                m_Waarde = CDbl(m_GF.EigenVal(pValue))
            Case TypeCode.Decimal
                m_Waarde = CDec(m_GF.EigenVal(pValue))
            Case TypeCode.DateTime
                If pValue = "" Or pValue = "00-00-0000" Then
                    m_Waarde = DBNull.Value
                Else
                    m_Waarde = m_GF.EigenCDate(pValue, False)
                End If
            Case TypeCode.String
                m_Waarde = pValue
            Case TypeCode.Boolean
                If pValue.Length > 0 Then
                    If pValue = m_BooleanTrueText Then
                        m_Waarde = True
                    Else
                        m_Waarde = False
                    End If
                Else
                    m_Waarde = False
                End If
            Case TypeCode.Byte
                m_Waarde = CByte(pValue)
            Case TypeCode.Object
                m_Waarde = pValue
        End Select

    End Sub

    Private m_MouseDown As Boolean

    Dim m_Locked As String
    Dim m_sBackup As String
    Private blnKeyPressed As Boolean

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.Enter
    End Sub
    Private Sub txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.Leave
    End Sub
    ''' <summary>
    ''' Marks the coming change as not typed and keeps a copy of the text; while the right button is
    ''' down, txt_TextChanged restores that copy in a date field.
    ''' </summary>
    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt.MouseDown

        blnKeyPressed = False
        m_MouseDown = e.Button = MouseButtons.Right
        m_sBackup = txt.Text
        RaiseEvent MouseDown(Me, e)
    End Sub

    ''' <summary>
    ''' Releasing any button ends the right-button state that txt_TextChanged checks.
    ''' </summary>
    Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt.MouseUp
        blnKeyPressed = False
        m_MouseDown = False
        RaiseEvent MouseUp(Me, e)
    End Sub

    ''' <summary>
    ''' In the Boolean style a double-click toggles between the two display texts through Text, so
    ''' Final_Check and TextChanged run as for any assignment.
    ''' </summary>
    Private Sub txt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.DoubleClick
        If Me.Style = at_A_TextStyles.Boolean Then
            If Me.Text = Me.BooleanTrueText Then
                Me.Text = Me.BooleanFalseText
            Else
                Me.Text = Me.BooleanTrueText
            End If
        End If

        RaiseEvent DoubleClick(Me, e)
    End Sub

    ''' <summary>
    ''' Paste shortcuts clear blnKeyPressed so the following TextChanged cleans the whole text with
    ''' Final_Check; any other key sets it so typed changes get only the numeric length check.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt.KeyDown
        If (e.Control And e.KeyCode = Keys.V) Or _
           (e.Shift And e.KeyCode = Keys.Insert) Then
            blnKeyPressed = False
        Else
            blnKeyPressed = True
        End If

        If m_Style = at_A_TextStyles.Time Then
            If e.KeyCode = Keys.Enter Then
                ' Enter on a two-character time completes the minutes, so 08 becomes 08:00.
                If Len(txt.Text) = 2 Then
                    txt.Text = txt.Text & ":00"
                End If
            End If
        End If

        ' Delete is blocked when the character right of the caret is the decimal point, and for
        ' dates and times it resets the whole value to its template instead of removing one
        ' character.
        If e.KeyCode = Keys.Delete Then
            If m_Style = at_A_TextStyles.DateField Or m_Style = at_A_TextStyles.Numeric Or m_Style = at_A_TextStyles.Time Then
                If m_Style = at_A_TextStyles.Numeric Then
                    If Mid(txt.Text, txt.SelectionStart + 1, 1) = "." Then
                        e.Handled = True
                    End If
                ElseIf m_Style = at_A_TextStyles.DateField Then
                    txt.Text = "00-00-0000"
                    e.Handled = True
                ElseIf m_Style = at_A_TextStyles.Time Then
                    txt.Text = "00:00"
                    e.Handled = True
                Else
                    e.Handled = True
                End If
            End If
        End If
        If e.KeyCode = Keys.Insert Then
            e.Handled = True
        End If
        'ESCape:
        If e.KeyCode = Keys.Escape Then
            ' Escape restores the text saved in A_Text_Enter and selects all of it.
            txt.Text = m_sOldValue
            txt.SelectionStart = 0
            txt.SelectionLength = Len(txt.Text)
        End If
        ' Keys marked handled above, such as Insert, are not passed on to the owner's KeyDown.
        If Not e.Handled Then
            RaiseEvent KeyDown(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Filters each typed character. The Boolean style tests the key against the true and false
    ''' letters in both cases; other styles apply FilterString, then the quote and bracket switches,
    ''' then the style's Validate_ routine, which rejects a key by setting its code to 0.
    ''' Validate_Date and Validate_Time always return 0, having written txt themselves.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
        Dim iKey As Integer

        If m_Style = at_A_TextStyles.Boolean Then
            'Alleen waar waarde uit J/N lijst:
            If Not (m_GF.KeyIsValid(e.KeyChar, m_BooleanTrue.ToUpper & m_BooleanTrue.ToLower _
                                              & m_BooleanFalse.ToUpper & m_BooleanFalse.ToLower)) Then
                e.Handled = True
            End If

        Else
            If Trim(m_FilterString) <> "" Then
                If Not m_GF.KeyIsValid(e.KeyChar, m_FilterString) Then
                    e.Handled = True
                End If
            End If

            ' Enter skips the quote, bracket and style checks.
            If e.KeyChar <> ControlChars.Cr Then
                If m_AllowDoubleQuote = False And e.KeyChar = Chr(34) Then
                    e.Handled = True
                ElseIf m_AllowQuote = False And e.KeyChar = Chr(39) Then
                    e.Handled = True
                ElseIf m_AllowBrackets = False And (e.KeyChar = "[" Or e.KeyChar = "]") Then
                    e.Handled = True
                Else
                    iKey = Asc(e.KeyChar)
                    Select Case m_Style
                        Case at_A_TextStyles.Numeric
                            Validate_Numeric(iKey)
                        Case at_A_TextStyles.DateField
                            Validate_Date(iKey)
                        Case at_A_TextStyles.Time
                            Validate_Time(iKey)
                    End Select
                    If iKey = 0 Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
        If Not e.Handled Then
            RaiseEvent KeyPress(Me, e)
        End If

        ' An accepted letter is stored through Text and the keystroke itself is swallowed; any
        ' letter that is not the true key sets BooleanFalse.
        If Me.Style = at_A_TextStyles.Boolean Then
            If Not e.Handled Then
                If Char.IsLetter(e.KeyChar) Then
                    If e.KeyChar.ToString.ToLower = m_BooleanTrue.ToLower Then
                        Me.Text = m_BooleanTrue
                    Else
                        Me.Text = m_BooleanFalse
                    End If
                    e.Handled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the paste check from KeyDown so blnKeyPressed is False once the paste keys are
    ''' released.
    ''' </summary>
    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt.KeyUp
        If (e.Control And e.KeyCode = Keys.V) Or _
           (e.Shift And e.KeyCode = Keys.Insert) Then
            blnKeyPressed = False
        End If
        RaiseEvent KeyUp(Me, e)
    End Sub

    ''' <summary>
    ''' Colours txt from EnabledBackColor or DisabledBackColor whenever Enabled toggles.
    ''' </summary>
    Private Sub A_Text_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            txt.BackColor = EnabledBackColor
        Else
            txt.BackColor = DisabledBackColor
        End If
    End Sub

    Dim blnRaiseChangeEvent As Boolean
    ''' <summary>
    ''' Central change hook. A right-button change in a date field is undone first. With the flag
    ''' set, changes not typed get a full Final_Check; typed numeric changes are cut to MaxLength,
    ''' minus NrOfDecimals + 1 while no dot is present, so with MaxLength 8 and two decimals the
    ''' integer part stops at five digits. The change is then forwarded as TextChanged.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.TextChanged
        If m_MouseDown And m_Style = at_A_TextStyles.DateField Then
            m_MouseDown = False
            txt.Text = m_sBackup
            Exit Sub
        End If
        If blnRaiseChangeEvent Then
            If Not blnKeyPressed Then
                blnRaiseChangeEvent = False
                Final_Check()
                blnRaiseChangeEvent = True
            Else
                If m_Style = at_A_TextStyles.Numeric Then
                    Dim bHasDecDigits, bHasNegative As Boolean
                    Dim iMaxLen As Integer
                    bHasDecDigits = (InStr(1, txt.Text, ".") > 0)
                    bHasNegative = (InStr(1, txt.Text, "-") > 0)
                    iMaxLen = Me.MaxLength
                    If m_AllowDecimals Then
                        If Not bHasDecDigits Then
                            iMaxLen = iMaxLen - (Me.NrOfDecimals + 1)
                        End If
                    End If
                    If Len(txt.Text) >= iMaxLen Then
                        blnRaiseChangeEvent = False
                        txt.Text = Strings.Left(txt.Text, iMaxLen)
                        txt.SelectionStart = Len(txt.Text)
                        blnRaiseChangeEvent = True
                    End If
                End If
            End If
            RaiseEvent TextChanged(Me, e)
        End If
        CheckLinkData()
    End Sub

    ''' <summary>
    ''' Forwards validation; if a subscriber cancels, the strip switches to the Fout colour.
    ''' </summary>
    Private Sub txt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt.Validating
        RaiseEvent Validating(Me, e)
        If e.Cancel Then
            IndicatorFout = True
        End If
    End Sub

    Private Sub txt_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt.Validated

        RaiseEvent Validated(Me, e)
    End Sub

#Region "Eigen Methods"

    ''' <summary>
    ''' Cleans the whole text at once for assigned, pasted and leaving values. bEventWasRaised
    ''' records that the caller had already cleared the change flag, so the flag is set again at the
    ''' end only when this routine cleared it itself.
    ''' </summary>
    Private Sub Final_Check()
        Dim lPos As Integer, sTemp As String, bEventWasRaised As Boolean

        If Not blnRaiseChangeEvent Then
            bEventWasRaised = True
        Else
            blnRaiseChangeEvent = False
        End If

        sTemp = txt.Text
        ' Check characters to be replaced:

        '--------------------------------------------------
        ' Elimininate Doublequote, quote and brackets
        ' when configured so
        '--------------------------------------------------
        If m_AllowDoubleQuote = False Or m_Style = at_A_TextStyles.Numeric Then
            ' Numeric text loses double and single quotes whatever the Allow switches say.
            sTemp = Replace(sTemp, Chr(34), "")
        End If
        If m_AllowQuote = False Or m_Style = at_A_TextStyles.Numeric Then
            sTemp = Replace(sTemp, Chr(39), "")
        End If
        If m_AllowBrackets = False Then
            sTemp = Replace(sTemp, "[", "")
            sTemp = Replace(sTemp, "]", "")
        End If
        '--------------------------------------------------

        If m_Style = at_A_TextStyles.Numeric Then
            ' Text that IsNumeric rejects is emptied; without decimals every comma and dot is then
            ' removed, so 1.5 becomes 15.
            If Not IsNumeric(sTemp) Then
                sTemp = ""
            End If
            If Not m_AllowDecimals Then
                lPos = InStr(1, sTemp, ",")
                Do While lPos > 0
                    sTemp = Strings.Left(sTemp, lPos - 1) & Strings.Right(sTemp, Len(sTemp) - lPos)
                    lPos = InStr(1, sTemp, ",")
                Loop
                lPos = InStr(1, sTemp, ".")
                Do While lPos > 0
                    sTemp = Strings.Left(sTemp, lPos - 1) & Strings.Right(sTemp, Len(sTemp) - lPos)
                    lPos = InStr(1, sTemp, ".")
                Loop
            Else
                ' With decimals, commas become dots and the removal loop is entered only when a
                ' second dot follows the first.
                sTemp = Replace(sTemp, ",", ".")
                lPos = InStr(1, sTemp, ".")
                If lPos > 0 Then

                    lPos = InStr(lPos + 1, sTemp, ".")
                End If
                Do While lPos > 0
                    sTemp = Strings.Left(sTemp, lPos - 1) & Strings.Right(sTemp, Len(sTemp) - lPos)
                    lPos = InStr(1, sTemp, ".")
                Loop
            End If

            If Not m_AllowNegative Then
                sTemp = Replace(sTemp, "-", "")
            End If

            ' Deleting a character shifts the rest left, so A is stepped back to look at the same
            ' position again; the For bound was fixed at the start, hence the two Exit For guards
            ' once the shortened text runs out.
            Dim A As Integer
            For A = 1 To Len(sTemp)
                If sTemp = "" Then Exit For
                If A > Len(sTemp) Then Exit For
                If (Asc(Mid(sTemp, A, 1)) < 48 Or Asc(Mid(sTemp, A, 1)) > 57) And _
                    ((Not m_AllowNegative And Mid(sTemp, A, 1) = "-") Or _
                     (Not m_AllowDecimals And Mid(sTemp, A, 1) = ".")) Then
                    sTemp = Strings.Left(sTemp, A - 1) & Strings.Right(sTemp, Len(sTemp) - A)
                    A = A - 1
                End If
            Next
            '--------------------------------------------------
        ElseIf m_Style = at_A_TextStyles.DateField Then
            ' AllowSpace starts True, so spaces survive in dates unless it is switched off.
            If Not m_AllowSpace Then
                lPos = InStr(1, sTemp, " ")
                Do While lPos > 0
                    sTemp = Strings.Left(sTemp, lPos - 1) & Strings.Right(sTemp, Len(sTemp) - lPos)
                    lPos = InStr(1, sTemp, " ")
                Loop
            End If
        ElseIf m_Style = at_A_TextStyles.Boolean Then
            ' Normalises to one of the two display texts: a leading True or False, a single true
            ' or false letter in any case, or either text in any case. An empty value becomes
            ' BooleanFalseText and other text is kept as it is.
            sTemp = Trim(sTemp)
            If sTemp.Length > 0 Then
                If sTemp.StartsWith("True") Then
                    sTemp = m_BooleanTrueText
                ElseIf sTemp.StartsWith("False") Then
                    sTemp = m_BooleanFalseText
                Else
                    If sTemp.Length = 1 Then
                        If UCase(sTemp) = m_BooleanTrue.ToUpper Then
                            sTemp = m_BooleanTrueText
                        ElseIf UCase(sTemp) = m_BooleanFalse.ToUpper Then
                            sTemp = m_BooleanFalseText
                        End If
                    Else
                        If sTemp.ToUpper = m_BooleanTrueText.ToUpper Then
                            sTemp = m_BooleanTrueText
                        ElseIf sTemp.ToUpper = m_BooleanFalseText.ToUpper Then
                            sTemp = m_BooleanFalseText
                        End If
                    End If
                End If
            Else
                sTemp = m_BooleanFalseText
            End If

        End If
        ' Written back while the flag is cleared, so this rewrite is not forwarded by
        ' txt_TextChanged.
        txt.Text = sTemp
        If Not bEventWasRaised Then
            blnRaiseChangeEvent = True
        End If
    End Sub

    ''' <summary>
    ''' The quote and bracket switches start True, so all three kinds of character are accepted
    ''' unless changed.
    ''' </summary>
    Private m_AllowDoubleQuote As Boolean = True
    Private m_AllowQuote As Boolean = True
    Private m_AllowBrackets As Boolean = True
    ''' <summary>
    ''' Decides a typed character in the Numeric style. Digits, minus, comma and dot are allowed, a
    ''' minus only at the start; a comma or dot is never inserted by the box but placed here as a
    ''' single dot, and digits after the dot are written here. A KeyAscii of 0 tells txt_KeyPress to
    ''' swallow the key.
    ''' </summary>
    Private Sub Validate_Numeric(ByRef KeyAscii As Integer)
        ' Backspace is always let through.
        If KeyAscii = Keys.Back Then
            Exit Sub
        End If
        ' Alvorens de keypress wordt behandeld al kijken of waarde wel is toegestaan, anders revert:
        If ((KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> Asc("-") _
               And KeyAscii <> Asc(",") And KeyAscii <> Asc(".")) Then
            KeyAscii = 0
            Exit Sub
        ElseIf KeyAscii = Asc("-") Then
            ' In Final_check wordt SelectionStart niet vernieuwd
            ' Vandaar dat Final_Check aan het einde van de routine wordt aangroepen
            ' vanwege dat ene '-'-teken:
            If m_AllowNegative Then
                ' With negatives allowed, a minus is accepted only when the caret is at position
                ' 0.
                KeyAscii = IIf(txt.SelectionStart <> 0, 0, KeyAscii)
            Else
                KeyAscii = 0
                Exit Sub
            End If
        Else
            blnRaiseChangeEvent = False
            ' A leading zero is dropped when typing at the start, unless the whole text is
            ' selected; typing 1 at the start of 0.5 gives 1.5.
            If txt.SelectionLength < Len(txt.Text) Then
                If Strings.Left(txt.Text, 1) = "0" And txt.SelectionStart = 0 Then
                    txt.Text = Mid$(txt.Text, 2, Len(txt.Text) - 1)
                End If
            End If

            blnRaiseChangeEvent = False
            If m_AllowDecimals Then
                Dim iSStart As Integer
                If KeyAscii = Asc(",") Or KeyAscii = Asc(".") Then
                    KeyAscii = 0
                    iSStart = txt.SelectionStart
                    ' Without a dot yet, one is inserted at the caret, as 0. when the caret is at
                    ' the start.
                    If InStr(1, txt.Text, ".") = 0 Then
                        If iSStart = 0 Then
                            txt.Text = "0." + txt.Text
                        Else
                            txt.Text = Strings.Left(txt.Text, iSStart) + "." _
                                           + Strings.Right(txt.Text, Len(txt.Text) - iSStart)
                        End If
                        iSStart = iSStart + 1
                    Else
                        ' With a dot already present, a decimal key just before it moves the caret
                        ' past it, one further left moves the dot, and one after it is ignored.
                        If iSStart = InStr(1, txt.Text, ".") - 1 Then
                            iSStart = iSStart + 1
                        ElseIf iSStart < InStr(1, txt.Text, ".") Then
                            txt.Text = Strings.Left(txt.Text, InStr(1, txt.Text, ".") - 1) & _
                                               Strings.Right(txt.Text, Len(txt.Text) - InStr(1, txt.Text, "."))
                            iSStart = iSStart + 1
                            txt.Text = Strings.Left(txt.Text, iSStart) + "." _
                                                + Strings.Right(txt.Text, Len(txt.Text) - iSStart)
                        Else
                            KeyAscii = 0
                        End If


                        If Strings.Left(txt.Text, 1) = "." Then
                            txt.Text = "0" + txt.Text
                        End If
                        If m_AllowNegative Then
                            If Strings.Left(txt.Text, 2) = "-." Then
                                txt.Text = "-0" + Strings.Right(txt.Text, Len(txt.Text) - 1)
                            End If
                        End If
                        iSStart = InStr(1, txt.Text, ".")
                    End If
                    ' The caret is put right after the dot and decimals beyond NrOfDecimals are
                    ' cut: with two decimals, a dot typed after the 1 of 12345 gives 1.2345 and
                    ' then 1.23.
                    txt.SelectionStart = InStr(txt.Text, ".")
                    If Len(txt.Text) - txt.SelectionStart > m_NrOfDecimals Then
                        iSStart = txt.SelectionStart
                        txt.Text = Strings.Left(txt.Text, InStr(1, txt.Text, ".") + m_NrOfDecimals)
                        txt.SelectionStart = InStr(1, txt.Text, ".")
                    End If
                Else
                    Dim iDec As Integer
                    iDec = InStr(1, txt.Text, ".")
                    ' Digits typed after the dot are inserted here. With the decimals already full
                    ' and nothing selected, the digit goes in and the last character drops: caret
                    ' after the dot of 1.25, typing 7 gives 1.72. The flag is set first, so these
                    ' writes are forwarded by txt_TextChanged.
                    If iDec Then
                        If iDec <= txt.SelectionStart Then
                            blnRaiseChangeEvent = True
                            If Len(txt.Text) - iDec > (m_NrOfDecimals - 1) Then
                                If txt.SelectionLength = 0 Then
                                    iSStart = txt.SelectionStart
                                    On Error Resume Next
                                    txt.Text = Mid(txt.Text, 1, iSStart) & _
                                                   Chr(KeyAscii) & _
                                                   Mid(txt.Text, iSStart + 1, Len(txt.Text) - iSStart - 1)
                                    txt.SelectionStart = iSStart + 1
                                End If

                            Else
                                iSStart = txt.SelectionStart
                                txt.Text = Strings.Left(txt.Text, iSStart) & _
                                               Chr(KeyAscii) & _
                                               Strings.Right(txt.Text, Len(txt.Text) - iSStart)
                                txt.SelectionStart = iSStart + 1
                            End If
                            KeyAscii = 0
                        End If
                    End If
                End If
            Else
                ' Without decimals, comma and dot are refused.
                KeyAscii = IIf(KeyAscii = Asc(",") Or KeyAscii = Asc("."), 0, KeyAscii)
            End If
        End If
        blnRaiseChangeEvent = True
    End Sub

    ''' <summary>
    ''' Overwrite-style entry into the ten-character dd-MM-yyyy template: each key replaces the
    ''' character at the caret and the caret moves on, stepping over the dashes at positions 2 and
    ''' 5. A digit that cannot start a valid day or month gets a leading zero and jumps to the next
    ''' part, so 7 typed at position 0 gives 07 with the caret at the month. Other keys change
    ''' nothing.
    ''' </summary>
    Private Sub Validate_Date(ByRef KeyAscii As Integer)
        Dim iSelStart As Integer
        iSelStart = txt.SelectionStart

        If ((KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> Asc("-") _
           And KeyAscii <> Keys.Back And KeyAscii <> Asc(" ")) Then
            ' Niks. Nada.
        ElseIf txt.SelectionLength = Len(txt.Text) And KeyAscii = Asc("0") Then
            ' With everything selected, 0 resets to the empty template.
            If txt.SelectionLength = Len(txt.Text) Then
                txt.Text = "00-00-0000"
            End If
            iSelStart = 1
        ElseIf KeyAscii = Asc("-") Then
            ' A dash jumps to the start of the month, then to the start of the year.
            If iSelStart < 3 Then
                iSelStart = 3
            ElseIf iSelStart > 2 And iSelStart < 6 Then
                iSelStart = 6
            End If
        ElseIf KeyAscii = Keys.Back Then
            ' Backspace zeroes the digit left of the caret instead of deleting it, stepping over a
            ' dash: at caret 3 the second day digit becomes 0 and the caret moves to 1.
            If iSelStart > 0 Then
                If iSelStart = 3 Or iSelStart = 6 Then
                    iSelStart = iSelStart - 2
                    txt.Text = Strings.Left(txt.Text, iSelStart) + "0" _
                               + Strings.Right(txt.Text, Len(txt.Text) - iSelStart - 1)
                Else
                    txt.Text = Strings.Left(txt.Text, iSelStart - 1) + "0" _
                               + Strings.Right(txt.Text, Len(txt.Text) - iSelStart)
                    iSelStart = iSelStart - 1
                End If
            Else
                If txt.SelectionLength = Len(txt.Text) Then
                    txt.Text = "00-00-0000"
                End If
            End If
        ElseIf KeyAscii = Asc(" ") Then
            ' Space writes a 0 at the caret and advances, except at the dash positions, where it
            ' only advances.
            If Not iSelStart = 2 And Not iSelStart = 5 Then
                If iSelStart < 10 Then
                    txt.Text = Strings.Left(txt.Text, iSelStart) + "0" _
                                + Strings.Right(txt.Text, Len(txt.Text) - iSelStart - 1)
                End If
            End If
            iSelStart = iSelStart + 1
        Else
Begin:
            Select Case iSelStart
                Case 0
                    If KeyAscii < Asc("4") Then
                        txt.Text = Chr(KeyAscii) & Strings.Right(txt.Text, 9)
                        iSelStart = 1
                    Else
                        txt.Text = "0" & Chr(KeyAscii) & Strings.Right(txt.Text, 8)
                        iSelStart = 3
                    End If

                ' After a first day digit 3, a second digit above 1 pushes the 3 out, so 3 then 5
                ' gives 05.
                Case 1
                    If Strings.Left(txt.Text, 1) = "3" And KeyAscii > Asc("1") Then
                        txt.Text = "0" & Chr(KeyAscii) & Strings.Right(txt.Text, 8)
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 8)
                    End If
                    iSelStart = 3

                Case 2
                    iSelStart = 3
                    GoTo Begin

                ' A first month digit of 0 or 1 clears a second digit above 2, so the month cannot
                ' read 13 or more; a first digit of 2 or more becomes 0 plus that digit and the
                ' caret jumps to the year.
                Case 3
                    If KeyAscii < Asc("2") Then
                        If Asc(Mid$(txt.Text, 5, 1)) > Asc("2") Then
                            txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & "0" & Strings.Right(txt.Text, 5)
                        Else
                            txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 6)
                        End If
                        iSelStart = 4
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & "0" & Chr(KeyAscii) & Strings.Right(txt.Text, 5)
                        iSelStart = 6
                    End If

                ' A second month digit above 2 is written as 0 plus that digit; smaller ones are
                ' written in place.
                Case 4
                    If Asc(Mid$(txt.Text, 3, 1)) = Asc("0") Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 5)
                    Else
                        If KeyAscii > Asc("2") Then
                            txt.Text = Strings.Left(txt.Text, iSelStart - 1) & "0" & Chr(KeyAscii) & Strings.Right(txt.Text, 5)
                        Else
                            txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 5)
                        End If
                    End If
                    iSelStart = 6

                Case 5
                    iSelStart = 6
                    GoTo Begin

                ' A first year digit of 3 or more fills in 19 and is then written as the third
                ' year digit through case 8, so typing 8 on 0000 gives 1980.
                Case 6
                    If KeyAscii < Asc("3") Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 3)
                        iSelStart = 7
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & "19" & Strings.Right(txt.Text, 2)
                        iSelStart = 8
                        GoTo Begin
                    End If

                ' A 0 goes in as typed; otherwise, after a first year digit 1 a key below 9 is
                ' written as 9, and after a 2 any key from 1 to 9 is written as 0.
                Case 7
                    If KeyAscii = Asc("0") Or KeyAscii = Asc("9") And Mid(txt.Text, 1, 6) = "1" Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 2)
                        iSelStart = 8
                    ElseIf Mid(txt.Text, 7, 1) = "1" And KeyAscii < Asc("9") Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & "9" & Strings.Right(txt.Text, 2)
                        iSelStart = 8
                    ElseIf Mid(txt.Text, 7, 1) = "2" And KeyAscii > Asc("0") And KeyAscii < Asc("9") + 1 Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & "0" & Strings.Right(txt.Text, 2)
                        iSelStart = 8
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 2)
                        iSelStart = 8
                    End If

                ' Cases 8 and 9 overwrite the last two year digits; at caret 10 no case matches
                ' and the key is dropped.
                Case 8, 9
                    txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, Len(txt.Text) - iSelStart - 1)
                    iSelStart = iSelStart + 1
            End Select

        End If

        ' The key itself is swallowed, since the text has already been written.
        KeyAscii = 0
        txt.SelectionStart = iSelStart

    End Sub

    ''' <summary>
    ''' The same overwrite scheme for hh:mm: the first hour digit is 0 to 2, a 2 limits the second
    ''' to 0 to 3, and a first minute digit of 6 or more becomes 0 plus the digit. Empty text starts
    ''' as 00:00, and comma, dot and colon jump to the minutes.
    ''' </summary>
    Private Sub Validate_Time(ByRef KeyAscii As Integer)
        Dim iSelStart As Integer
        iSelStart = txt.SelectionStart
        If ((KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> Asc(":") _
                           And KeyAscii <> Asc(",") And KeyAscii <> Asc(".") And KeyAscii <> Keys.Back) Then
            KeyAscii = 0
            Exit Sub
        ElseIf txt.Text.Trim = "" Then
            txt.Text = "00:00"
        End If
        If txt.SelectionLength = Len(txt.Text) And KeyAscii = Asc("0") Then
            If txt.SelectionLength = Len(txt.Text) Then
                txt.Text = "00:00"
            End If
            iSelStart = 1
        ElseIf KeyAscii = Asc(",") Or KeyAscii = Asc(".") Or KeyAscii = Asc(":") Then
            If iSelStart < 3 Then
                iSelStart = 3
            End If
        ElseIf KeyAscii = Keys.Back Then
            If iSelStart > 0 Then
                If iSelStart = 3 Then
                    iSelStart = iSelStart - 2
                    txt.Text = Strings.Left(txt.Text, iSelStart) & "0" & Strings.Right(txt.Text, Len(txt.Text) - iSelStart - 1)
                Else
                    txt.Text = Strings.Left(txt.Text, iSelStart - 1) & "0" & Strings.Right(txt.Text, Len(txt.Text) - iSelStart)
                    iSelStart = iSelStart - 1
                End If
            Else

                If txt.SelectionLength = Len(txt.Text) Then
                    txt.Text = "00:00"
                End If
            End If
        ElseIf KeyAscii = Asc(" ") Then
            If iSelStart <> 2 And iSelStart < 5 Then
                txt.Text = Strings.Left(txt.Text, iSelStart) & "0" & Strings.Right(txt.Text, Len(txt.Text) - iSelStart - 1)
            End If
            iSelStart = iSelStart + 1
        Else
Begin:
            Select Case iSelStart
                Case 0
                    If KeyAscii < Asc("3") Then
                        txt.Text = Chr(KeyAscii) & Strings.Right(txt.Text, 4)
                        iSelStart = 1
                    Else
                        txt.Text = "0" & Chr(KeyAscii) & Strings.Right(txt.Text, 3)
                        iSelStart = 3
                    End If

                ' After a first hour digit 2, a second digit of 4 or more is refused and the caret
                ' stays.
                Case 1
                    If Strings.Left(txt.Text, 1) = "2" Then
                        If KeyAscii < Asc("4") Then
                            txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 3)
                            iSelStart = 3
                        Else
                            KeyAscii = 0
                            iSelStart = 1

                        End If
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 3)
                        iSelStart = 3

                    End If

                Case 2
                    iSelStart = 3
                    GoTo Begin

                Case 3
                    If KeyAscii < Asc("6") Then
                        txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii) & Strings.Right(txt.Text, 1)
                        iSelStart = 4
                    Else
                        txt.Text = Strings.Left(txt.Text, iSelStart) & "0" & Chr(KeyAscii)
                        iSelStart = 6
                    End If

                Case 4
                    txt.Text = Strings.Left(txt.Text, iSelStart) & Chr(KeyAscii)
                    iSelStart = 5

                ' At the end of the text the last minute digit is overwritten and the caret stays
                ' there, so further digits keep replacing it.
                Case 5
                    txt.Text = Strings.Left(txt.Text, iSelStart - 1) & Chr(KeyAscii)
                    iSelStart = 5

            End Select
        End If
        KeyAscii = 0
        txt.SelectionStart = iSelStart

    End Sub

    ''' <summary>
    ''' Free-form time entry rather than a template: a separator inserts a single colon, with 08 as
    ''' hour when nothing precedes it, a lone 0 becoming 08: and another lone digit d becoming 0d:,
    ''' and anything past two minute digits is cut. A two-character text refuses a further digit,
    ''' and after the colon digits are inserted, or push out the last one once two minutes exist.
    ''' </summary>
    Private Sub Validate_Time1(ByRef KeyAscii As Integer)
        ' Alvorens de keypress wordt behandeld al kijken of waarde wel is toegestaan, anders revert:
        If KeyAscii = Keys.Back Then Exit Sub

        If ((KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> Asc(":") _
          And KeyAscii <> Asc(",") And KeyAscii <> Asc(".")) Then
            KeyAscii = 0
            Exit Sub
        Else
            blnRaiseChangeEvent = False

            Dim iSSTart As Integer
            If KeyAscii = Asc(",") Or KeyAscii = Asc(".") Or KeyAscii = Asc(":") Then
                KeyAscii = 0
                iSSTart = txt.SelectionStart
                If InStr(1, txt.Text, ":") = 0 Then
                    If iSSTart = 0 Then
                        txt.Text = "08:" + txt.Text
                    Else
                        If txt.Text.Trim.Length = 1 Then
                            If txt.Text.Trim = "0" Then
                                txt.Text = "08:"
                            Else
                                txt.Text = "0" + txt.Text.Trim + ":"
                            End If
                        Else
                            txt.Text = Strings.Left(txt.Text, iSSTart) + ":" _
                                        + Strings.Right(txt.Text, Len(txt.Text) - iSSTart)
                        End If
                    End If
                    iSSTart = iSSTart + 1
                Else
                    If iSSTart = InStr(1, txt.Text, ":") - 1 Then
                        iSSTart = iSSTart + 1
                    ElseIf iSSTart < InStr(1, txt.Text, ":") Then
                        txt.Text = Strings.Left(txt.Text, InStr(1, txt.Text, ":") - 1) & _
                                    Strings.Right(txt.Text, Len(txt.Text) - InStr(1, txt.Text, ":"))
                        txt.Text = Strings.Left(txt.Text, iSSTart) + ":" _
                                      + Strings.Right(txt.Text, Len(txt.Text) - iSSTart)
                    Else
                        KeyAscii = 0
                    End If
                    If Strings.Left(txt.Text, 1) = ":" Then
                        txt.Text = "08" + txt.Text
                    End If
                    iSSTart = InStr(1, txt.Text, ":")
                End If
                txt.SelectionStart = InStr(txt.Text, ":")
                If Len(txt.Text) - txt.SelectionStart > 0 Then
                    iSSTart = txt.SelectionStart
                    txt.Text = Strings.Left(txt.Text, InStr(1, txt.Text, ":") + 2)
                    txt.SelectionStart = InStr(1, txt.Text, ":")
                End If
            Else
                If Len(Trim(txt.Text)) = 2 And Not Chr(KeyAscii) = ":" And KeyAscii <> Keys.Back Then
                    KeyAscii = 0
                Else
                    Dim iColon As Integer
                    iColon = InStr(1, txt.Text, ":")
                    If iColon Then
                        If iColon <= txt.SelectionStart Then
                            blnRaiseChangeEvent = True
                            If Len(txt.Text) - iColon > 1 Then
                                If txt.SelectionLength = 0 Then
                                    iSSTart = txt.SelectionStart
                                    On Error Resume Next
                                    txt.Text = Mid(txt.Text, 1, iSSTart) & _
                                                   Chr(KeyAscii) & _
                                                   Mid(txt.Text, iSSTart + 1, Len(txt.Text) - iSSTart - 1)
                                    txt.SelectionStart = iSSTart + 1
                                End If
                            Else
                                iSSTart = txt.SelectionStart
                                txt.Text = Strings.Left(txt.Text, iSSTart) & _
                                           Chr(KeyAscii) & _
                                           Strings.Right(txt.Text, Len(txt.Text) - iSSTart)
                                txt.SelectionStart = iSSTart + 1
                            End If
                            KeyAscii = 0
                        End If
                    End If
                End If
            End If
            blnRaiseChangeEvent = True
        End If
    End Sub

    ''' <summary>
    ''' Pads a Numeric value to NrOfDecimals places: with two decimals 5 gives 5.00, 5.1 gives 5.10,
    ''' an empty text 0.00 and .5 gives 0.50. Longer decimal parts are left as they are, and other
    ''' styles are returned unchanged.
    ''' </summary>
    Private Function Add_LOCALE_To_String(ByVal s As String) As String
        If Not m_Style = at_A_TextStyles.Numeric Then
            Return s
        End If

        Dim iDec As Integer, A As Integer, sDecs As String = ""
        iDec = InStr(1, s, ".")
        If iDec = 0 Then
            sDecs = ""
            If m_NrOfDecimals > 0 Then
                For A = 1 To m_NrOfDecimals
                    sDecs = sDecs & "0"
                Next
            End If
            Add_LOCALE_To_String = IIf(s = "", "0", s) & "." & sDecs
        ElseIf Len(s) - iDec < m_NrOfDecimals Then
            sDecs = ""
            If m_NrOfDecimals - (Len(s) - iDec) > 0 Then
                For A = 1 To m_NrOfDecimals - (Len(s) - iDec)
                    sDecs = sDecs & "0"
                Next
            End If
            Add_LOCALE_To_String = s & sDecs
        Else
            Add_LOCALE_To_String = s
        End If
        If Strings.Left(Add_LOCALE_To_String, 1) = "." Then
            Add_LOCALE_To_String = "0" + Add_LOCALE_To_String
        End If
    End Function

    ''' <summary>
    ''' Returns -1, 0 or 1 for below, within or above the range and writes the broken limit into txt
    ''' as a side effect; empty or non-numeric text returns -1 without touching txt. The limits pass
    ''' through CStr, and through m_GF.CCpIntern when decimals are on, before Val reads them, and
    ''' Val only takes a dot as decimal separator. With limits 1 and 100, 250 returns 1.
    ''' </summary>
    Private Function CompareWithMinMax(ByVal psValue As String) As Integer
        Dim Min As String, dMin As Double
        Dim Max As String, dMax As Double
        Dim dCmp As Double

        Min = m_MinValue
        Max = m_MaxValue
        If m_AllowDecimals Then
            Min = m_GF.CCpIntern(Min, "")
            Max = m_GF.CCpIntern(Max, "")
        End If
        CompareWithMinMax = 0
        If psValue = "" Or Not IsNumeric(psValue) Then
            CompareWithMinMax = -1
        Else
            dMin = Val(Min)
            dMax = Val(Max)
            dCmp = Val(psValue)
            If dCmp < dMin Then
                CompareWithMinMax = -1
                txt.Text = m_GF.CCpIntern(CStr(dMin), "")
            ElseIf dCmp > dMax Then
                CompareWithMinMax = 1
                txt.Text = m_GF.CCpIntern(CStr(dMax), "")
            Else
                CompareWithMinMax = 0
            End If

        End If
    End Function

    ''' <summary>
    ''' Hook called from txt_TextChanged after every change of txt, whether or not the change was
    ''' forwarded.
    ''' </summary>
    Private Sub CheckLinkData()
    End Sub

#End Region

End Class
