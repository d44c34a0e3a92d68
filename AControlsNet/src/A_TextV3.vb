' A labelled input control that shows either a masked single-line box or a multiline text box,
' filters and converts keystrokes, and keeps a parsed value alongside its formatted text. Load and
' most layout setters call SetupLabel, SetupIcon and SetupTextbox in that order, because each step
' positions itself from the visibility set by the step before. m_ActiveEditBox points at whichever
' box is in use, and the focus, key and validation handlers are attached through it. Text and
' Value share m_Value: setting either parses by ControlStyle, and reading Text formats m_Value
' with FormatString through m_FormatProvider. Leaving the masked box, or calling Validate, parses
' its text, applies the Numeric min/max range, sets FieldContainsError and raises ValidationError.
Imports System.ComponentModel


Public Class A_TextV3

#Region "Variables"
    ''' <summary>
    ''' Helper whose EigenVal and EigenCDate conversions are used by Value, Text and the Validated
    ''' handler for Numeric, DateField and TimeField styles.
    ''' </summary>
    Private g_GF As New A_GlobalFunctions

    Private pr_LabelShow As Boolean = False
    ''' <summary>
    ''' Copied to lblDescription on Load; the LabelText setter also writes the label at once.
    ''' </summary>
    Private pr_LabelText As String = Me.Name
    ''' <summary>
    ''' Label width in pixels; SetupIcon and SetupTextbox place the next part 5 pixels after the
    ''' label's right edge.
    ''' </summary>
    Private pr_LabelSpacing As Integer = 150
    ''' <summary>
    ''' Drives both the icon image and, through the IconType setter, the background colour.
    ''' </summary>
    Private pr_IconType As Enums.IconTypes = Enums.IconTypes.Blank

    Private pr_FieldMandatory As Boolean = False
    Private pr_FieldContainsError As Boolean = False
    Private pr_InvalidDateAction As Enums.InvalidDateActions = Enums.InvalidDateActions.Set_To_Zero

    Private pr_ControlStyle As Enums.ControlStyles = Enums.ControlStyles.Standard

    ''' <summary>
    ''' The four background colours are picked by SetBackgroundColor in priority order: selected
    ''' (focused), then error, then mandatory, then normal.
    ''' </summary>
    Private pr_ColorBackground As Color = Color.White
    Private pr_ColorBackgroundError As Color = Color.LightSalmon
    Private pr_ColorBackgroundSelected As Color = Color.LightYellow
    Private pr_ColorBackgroundMandatory As Color = Color.Moccasin

    Private pr_MultiLine As Boolean = False

    Private pr_MaskString As String = ""
    Private pr_FormatString As String = ""

    ''' <summary>
    ''' Checked in KeyPress against the upper-cased typed character, so letters here must be upper
    ''' case; the FilterString setter upper-cases for that reason.
    ''' </summary>
    Private pr_FilterString As String = ""
    Private pr_FilterStringMode As Enums.FilterStringModes = Enums.FilterStringModes.No_Filtering

    Private pr_ToolTip As String = ""

    ''' <summary>
    ''' The range is only enforced while validating the masked box, and only when ControlStyle is
    ''' Numeric and UseMinMax is True.
    ''' </summary>
    Private pr_UseMinMax As Boolean = False
    Private pr_MinValue As Double = 0
    Private pr_MaxValue As Double = 0

    Private pr_DataFieldName As String = ""
    Private pr_DataTableName As String = ""
    Private pr_DataType As System.Type = Nothing

    Private pr_SelectTextOnFocus As Boolean = False
    Private pr_ReadOnly As Boolean = False

    ''' <summary>
    ''' KeyPress blocks printable characters once the box text reaches this length; zero or less
    ''' turns the check off.
    ''' </summary>
    Private pr_MaxLength As Integer = 255
    Private pr_TextAlign As HorizontalAlignment

    'Events
    Public Event ValidationError(ByVal Message As String)
    Public Event Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised from the inner box's focus handlers with Me as sender, so subscribers see this
    ''' control rather than the inner box.
    ''' </summary>
    Public Event GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' WithEvents: every handler declared with Handles m_ActiveEditBox follows whatever box
    ''' SetupTextbox assigns here, so switching MultiLine moves the handlers too.
    ''' </summary>
    Private WithEvents m_ActiveEditBox As Control
    Private m_Text As String
    ''' <summary>
    ''' Shared by the Text and Value properties; Text is always rebuilt from this value, not from
    ''' the box contents.
    ''' </summary>
    Private m_Value As Object
    ''' <summary>
    ''' While True, SetBackgroundColor shows the selected colour ahead of the error and mandatory
    ''' colours.
    ''' </summary>
    Private m_GotFocus As Boolean = False
    Private m_FormatProvider As New ATT_FormatProvider()

#End Region

#Region "Standaard eventhandlers UserControl"
    ''' <summary>
    ''' Forwards focus to the inner box; it needs SetupTextbox to have assigned m_ActiveEditBox
    ''' first.
    ''' </summary>
    Private Sub A_TextV3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        'Wanneer de gebruiker op het userControl klikt invullingsvak in selecteren
        Me.m_ActiveEditBox.Focus()
    End Sub

    Private Sub A_TextV3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Opstellingen van het invullingsvak laden
        lblDescription.Text = Me.pr_LabelText
        ' Lays out label, icon and box once the control is loaded, using the property values set
        ' so far.
        SetupControl()
    End Sub

#End Region

#Region "Properties"

    Public Property MaxLength() As Integer
        Get
            Return pr_MaxLength
        End Get
        Set(ByVal value As Integer)
            ' Only stored; the multiline box picks it up at the next SetupTextbox, while the
            ' single-line box relies on the KeyPress length check.
            pr_MaxLength = value
        End Set
    End Property

    Public Property LabelEnabled() As Boolean
        'Wanneer True zal een labelvak waarde worden toegewezen
        Get
            Return pr_LabelShow
        End Get
        Set(ByVal Value As Boolean)
            pr_LabelShow = Value
            ' Showing or hiding the label shifts the icon and box, so the whole layout is
            ' recomputed.
            SetupControl()
        End Set
    End Property


    Public Property LabelText() As String
        'Waarde die op het labelvak geschreven zal worden
        Get
            Return pr_LabelText
        End Get
        Set(ByVal Value As String)
            pr_LabelText = Value
            ' The label width does not depend on the text, so no layout pass is needed here.
            lblDescription.Text = Me.pr_LabelText

        End Set
    End Property

    Public Property LabelWidth() As Integer
        'Lengte van het labelvak
        Get
            Return pr_LabelSpacing
        End Get
        Set(ByVal Value As Integer)
            pr_LabelSpacing = Value
            ' Also reached from Resize, which reassigns this property to recompute the box width.
            SetupControl()
        End Set
    End Property

    Public Property IconType() As Enums.IconTypes
        'Icoon dat zal worden weergegeven bij het input vak
        Get
            Return pr_IconType
        End Get
        Set(ByVal value As Enums.IconTypes)
            pr_IconType = value
            ' Each known icon sets both image and background; Case Else, which includes None,
            ' clears the image and leaves the colour as it is.
            Select Case pr_IconType
                Case Enums.IconTypes.Error
                    pbIcon.Image = My.Resources.ShieldError
                    ' Called without a target, so SetBackgroundColorControl colours
                    ' Me.ActiveControl, and nothing changes when no child is active.
                    Me.SetBackgroundColorControl(pr_ColorBackgroundError)
                Case Enums.IconTypes.Exclamation
                    pbIcon.Image = My.Resources.ShieldWarning
                    Me.SetBackgroundColorControl(pr_ColorBackgroundMandatory)
                Case Enums.IconTypes.OK
                    pbIcon.Image = My.Resources.ShieldOk
                    Me.SetBackgroundColorControl(pr_ColorBackground)
                Case Enums.IconTypes.Question
                    pbIcon.Image = My.Resources.ShieldQuestion
                    Me.SetBackgroundColorControl(pr_ColorBackground)
                Case Enums.IconTypes.Blank
                    pbIcon.Image = Nothing
                    Me.SetBackgroundColorControl(pr_ColorBackground)
                Case Else
                    pbIcon.Image = Nothing
            End Select

            ' And binds tighter than OrElse, so layout reruns only when icon visibility must flip:
            ' shown but now None, or hidden but now not None. Example: Blank to Error with the
            ' icon visible keeps the layout; None to OK moves the box right.
            If pbIcon.Visible And pr_IconType = Enums.IconTypes.None OrElse Not pbIcon.Visible And pr_IconType <> Enums.IconTypes.None Then
                'Elke wijziging in icoon gebeuren: controle of het iconventje zichtbaar moet worden gezet
                SetupIcon()
                SetupTextbox()
            End If

        End Set
    End Property

    Public Property FieldMandatory() As Boolean
        'Wanneer True Icontype gelijk aan exclamation anders standaard icon
        Get
            Return pr_FieldMandatory
        End Get
        Set(ByVal value As Boolean)
            pr_FieldMandatory = value
            ' Mandatory shows the warning icon; clearing it returns to Blank unless the icon is
            ' None, so a hidden icon stays hidden.
            If pr_FieldMandatory Then
                IconType = Enums.IconTypes.Exclamation
            Else
                If IconType <> Enums.IconTypes.None Then
                    IconType = Enums.IconTypes.Blank
                End If
            End If
        End Set
    End Property

    Public Property FieldContainsError() As Boolean
        Get
            Return pr_FieldContainsError
        End Get
        Set(ByVal value As Boolean)
            pr_FieldContainsError = value
            ' An error shows the error icon; clearing it re-applies FieldMandatory so the field
            ' falls back to the warning or blank icon.
            If pr_FieldContainsError Then
                IconType = Enums.IconTypes.Error
            Else
                FieldMandatory = pr_FieldMandatory

            End If
        End Set
    End Property

    Public Property InvalidDateAction() As Enums.InvalidDateActions
        'Wat te doen wanneer een datum wordt opgegeven die niet in het juist formaat is
        Get
            Return pr_InvalidDateAction
        End Get
        Set(ByVal Value As Enums.InvalidDateActions)
            pr_InvalidDateAction = Value

        End Set
    End Property

    Public Property ControlStyle() As Enums.ControlStyles
        'een van de basis instellingen, kan verschillende veldopmaken weergeven
        Get
            Return pr_ControlStyle
        End Get
        Set(ByVal Value As Enums.ControlStyles)
            pr_ControlStyle = Value
            ' Each style sets the keystroke filter, prompt character and ValidatingType, which
            ' decides what ValidateText returns. Chars_Numeric, Chars_Only, Chars_Only_To_CAPS and
            ' Numeric leave MaskString and FormatString as they were, so a mask from an earlier
            ' style stays in place.
            Select Case pr_ControlStyle
                Case Enums.ControlStyles.Chars_Numeric
                    pr_FilterString = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789-.,"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = " "c
                    mtbInput.ValidatingType = GetType(System.String)

                Case Enums.ControlStyles.Chars_Only, Enums.ControlStyles.Chars_Only_To_CAPS
                    pr_FilterString = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = " "c
                    mtbInput.ValidatingType = GetType(System.String)

                Case Enums.ControlStyles.DateField
                    pr_FilterString = "0123456789-"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = "_"c
                    ' Going through the MaskString property also writes the mask into mtbInput.
                    MaskString = "00-00-0000"
                    FormatString = "dd-MM-yyyy"
                    ' With DateTime as ValidatingType, ValidateText in the Validating handler
                    ' yields a DateTime, or Nothing when the text does not parse.
                    mtbInput.ValidatingType = GetType(System.DateTime)

                Case Enums.ControlStyles.License_Plate
                    pr_FilterString = "ABCDEFGHIJKLMNOPQRSTUVWXYZ01234567890-"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = "_"c
                    mtbInput.ValidatingType = GetType(System.String)
                    MaskString = "AAAAAA"
                    ' The mask takes six alphanumeric characters; this format string is passed to
                    ' String.Format with m_FormatProvider, so its rendering depends on that
                    ' provider.
                    FormatString = "@@-@@-@@"

                Case Enums.ControlStyles.Numeric
                    pr_FilterString = "0123456789-.,"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = " "c
                    ' Only Numeric sets this, which keeps prompt and literal characters out of
                    ' mtbInput.Text; other styles keep whatever setting was there before.
                    mtbInput.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                    mtbInput.ValidatingType = GetType(System.Double)


                Case Enums.ControlStyles.TimeField
                    pr_FilterString = "0123456789:"
                    pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed
                    mtbInput.PromptChar = "_"c
                    MaskString = "00:00"
                    FormatString = "HH:mm"
                    mtbInput.ValidatingType = GetType(System.DateTime)

                Case Else
                    pr_FilterString = ""
                    pr_FilterStringMode = Enums.FilterStringModes.No_Filtering
                    mtbInput.PromptChar = " "c
                    mtbInput.ValidatingType = GetType(String)
                    MaskString = ""
                    FormatString = ""
            End Select
        End Set
    End Property

    Public Property ColorBackground() As Color
        'Kleur van de achtergrond
        Get
            Return pr_ColorBackground
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackground = Value
            ' Repaints the current box at once; the same applies to the other colour setters
            ' below.
            Me.SetBackgroundColor(m_ActiveEditBox)
        End Set
    End Property

    Public Property ColorBackgroundError() As Color
        'Kleur tonen in geval van een foutmelding
        Get
            Return pr_ColorBackgroundError
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundError = Value
            Me.SetBackgroundColor(m_ActiveEditBox)
        End Set
    End Property

    Public Property ColorBackgroundSelected() As Color
        'Kleur van de achtergrond wanneer het tekstvak focus heeft
        Get
            Return pr_ColorBackgroundSelected
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundSelected = Value
            Me.SetBackgroundColor(m_ActiveEditBox)
        End Set
    End Property

    Public Property ColorBackgroundMandatory() As Color
        'Kleur van de achtergrond wanneer het een verplichte Controle betreft
        Get
            Return pr_ColorBackgroundMandatory
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundMandatory = Value
            Me.SetBackgroundColor(m_ActiveEditBox)
        End Set
    End Property


    Public Property MultiLine() As Boolean
        'Wanneer True zal een grote tekstvak worden toegewezen
        Get
            Return pr_MultiLine
        End Get
        Set(ByVal Value As Boolean)
            pr_MultiLine = Value
            ' Swapping boxes changes m_ActiveEditBox, which also moves the WithEvents handlers to
            ' the new box.
            SetupTextbox()
        End Set
    End Property

    Public Property MaskString() As String
        'Opmaak van het tekstvak
        Get
            Return pr_MaskString
        End Get
        Set(ByVal Value As String)
            pr_MaskString = Value
            ' The mask is applied to mtbInput immediately, whatever the current ControlStyle.
            mtbInput.Mask = pr_MaskString
        End Set
    End Property

    Public Property FormatString() As String
        'Formatering van het tekstvak
        Get
            Return pr_FormatString
        End Get
        Set(ByVal Value As String)
            ' Only stored; it takes effect the next time Text, Value or Validating formats a
            ' value.
            pr_FormatString = Value
        End Set
    End Property

    Public Property FilterString() As String
        'Tekst in vervatting op te halen
        Get
            Return pr_FilterString
        End Get
        Set(ByVal Value As String)
            ' Upper-cased so the KeyPress comparison, which upper-cases the typed character, can
            ' match; a Nothing value throws here.
            pr_FilterString = Value.ToUpper
        End Set
    End Property

    Public Property FilterStringMode() As Enums.FilterStringModes
        'Hoe ga je de filterstring controleren, Toelaten of uitsluiten
        Get
            Return pr_FilterStringMode
        End Get
        Set(ByVal Value As Enums.FilterStringModes)
            pr_FilterStringMode = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Value() As Object
        Get
            ' Converts m_Value in place according to the style, so every read stores the converted
            ' value back.
            Select Case pr_ControlStyle
                Case Enums.ControlStyles.Numeric
                    m_Value = g_GF.EigenVal(m_Value)
                Case Enums.ControlStyles.DateField, Enums.ControlStyles.TimeField
                    m_Value = g_GF.EigenCDate(m_Value, False)
            End Select
            Return m_Value
        End Get
        Set(ByVal Value As Object)
            m_Value = Value
            ' Stores the raw object, then formats it and passes the string through the Text
            ' setter, which parses it again by style and overwrites m_Value with the result.
            Me.Text = String.Format(m_FormatProvider, "{0:" & pr_FormatString & "}", Value)
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            ' Built from m_Value, not from the box, so text typed but not yet validated is not
            ' returned.
            m_Text = String.Format(m_FormatProvider, "{0:" & pr_FormatString & "}", m_Value)
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
            ' Parses by style: Numeric through EigenVal, DateField and TimeField through
            ' EigenCDate, anything else kept as the string itself.
            Select Case pr_ControlStyle
                Case Enums.ControlStyles.Numeric
                    m_Value = g_GF.EigenVal(Value)
                Case Enums.ControlStyles.DateField, Enums.ControlStyles.TimeField
                    m_Value = g_GF.EigenCDate(Value, False)
                Case Else
                    m_Value = Value
            End Select
            ' Needs m_ActiveEditBox to be assigned already.
            m_ActiveEditBox.Text = m_Text
        End Set
    End Property

    Public Property ToolTip() As String
        Get
            Return pr_ToolTip
        End Get
        Set(ByVal value As String)
            pr_ToolTip = value
        End Set
    End Property

    Public Property TextAlign() As HorizontalAlignment
        Get
            Return pr_TextAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            pr_TextAlign = value
            ' Both boxes are set so the alignment survives a MultiLine switch.
            txtInput.TextAlign = pr_TextAlign
            mtbInput.TextAlign = pr_TextAlign
        End Set
    End Property

    Private Sub m_ActiveEditBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_ActiveEditBox.KeyDown
        ' Enter is swallowed and focus moves forward to the next tab-stop control on the parent
        ' form, searching nested controls and wrapping; it needs the control to sit on a form.
        Select Case e.KeyData
            Case Keys.Enter
                'Start focus move.
                e.SuppressKeyPress = True
                Me.ParentForm.SelectNextControl(Me, True, True, True, True)
        End Select
    End Sub

    ''' <summary>
    ''' One handler covers the control, icon, label and box, so hovering over any part shows the
    ''' tooltip; an empty tooltip shows nothing.
    ''' </summary>
    Private Sub A_TextV3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, pbIcon.MouseEnter, lblDescription.MouseEnter, m_ActiveEditBox.MouseEnter
        If pr_ToolTip <> "" Then
            ToolTip1.Show(pr_ToolTip, Me)
        End If
    End Sub

    Public Property UseMinMax() As Boolean
        Get
            Return pr_UseMinMax
        End Get
        Set(ByVal value As Boolean)
            pr_UseMinMax = value
        End Set
    End Property

    Public Property MinValue() As Double
        Get
            Return pr_MinValue
        End Get
        Set(ByVal value As Double)
            pr_MinValue = value
        End Set
    End Property

    Public Property MaxValue() As Double
        Get
            Return pr_MaxValue
        End Get
        Set(ByVal value As Double)
            pr_MaxValue = value
        End Set
    End Property

    Public Property DataFieldName() As String
        Get
            Return pr_DataFieldName
        End Get
        Set(ByVal value As String)
            pr_DataFieldName = value
        End Set
    End Property

    Public Property DataTableName() As String
        Get
            Return pr_DataTableName
        End Get
        Set(ByVal value As String)
            pr_DataTableName = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property DataType() As System.Type
        Get
            Return pr_DataType
        End Get
        Set(ByVal value As System.Type)
            pr_DataType = value
        End Set
    End Property

    Public Property SelectTextOnFocus() As Boolean
        Get
            Return pr_SelectTextOnFocus
        End Get
        Set(ByVal value As Boolean)
            pr_SelectTextOnFocus = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return pr_ReadOnly
        End Get
        Set(ByVal value As Boolean)
            pr_ReadOnly = value
            Me.txtInput.ReadOnly = pr_ReadOnly
            mtbInput.ReadOnly = pr_ReadOnly
        End Set
    End Property

    Private Sub A_TextV3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Reassigning LabelWidth reruns SetupControl, so the box width follows the new control
        ' width.
        Me.LabelWidth = pr_LabelSpacing
    End Sub

    ''' <summary>
    ''' Order matters: SetupIcon reads the label's visibility and SetupTextbox reads both the
    ''' label's and the icon's.
    ''' </summary>
    Private Sub SetupControl()
        SetupLabel() 'Controle of het label moet worden weergegeven
        SetupIcon()
        SetupTextbox()

    End Sub

    Private Sub SetupLabel()
        'gekozen opmaak van het tekstvak toepassen naargelang LabelEnabled
        If pr_LabelShow Then
            lblDescription.Left = 0
            lblDescription.Width = pr_LabelSpacing
            lblDescription.Visible = True
        Else
            lblDescription.Visible = False
        End If
    End Sub
    Private Sub SetupIcon()
        'gekozen opmaak van het tekstvak toepassen naargelang IconEnabled
        If pr_IconType <> Enums.IconTypes.None Then
            If lblDescription.Visible Then
                ' The icon goes 5 pixels after the label's right edge, or at the far left when no
                ' label shows.
                pbIcon.Left = lblDescription.Left + lblDescription.Width + 5
            Else
                pbIcon.Left = 0
            End If
            pbIcon.Visible = True
        Else
            pbIcon.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' This must run after SetupLabel and SetupIcon, because the left edge is computed from their
    ''' visibility. For example, a visible label 150 wide at 0 plus a visible 16-pixel icon give
    ''' boxLeft = 155 + 17 = 172, and the box width is Me.Width - 172.
    ''' </summary>
    Private Sub SetupTextbox()
        'gekozen opmaak van het tekstvak toepassen naargelang MultiLine
        Dim boxLeft As Integer = 0

        If lblDescription.Visible Then boxLeft = boxLeft + lblDescription.Left + lblDescription.Width + 5
        If pbIcon.Visible Then boxLeft = boxLeft + pbIcon.Width + 1

        If pr_MultiLine Then
            mtbInput.Visible = False
            txtInput.Multiline = True
            txtInput.MaxLength = pr_MaxLength
            ' Only the multiline box gets a native MaxLength.
            m_ActiveEditBox = txtInput
        Else
            txtInput.Visible = False
            m_ActiveEditBox = mtbInput
        End If
        m_ActiveEditBox.Visible = True
        m_ActiveEditBox.Left = boxLeft
        m_ActiveEditBox.Width = Me.Width - boxLeft
        If Not pr_MultiLine Then
            ' A single-line control is held at 20 pixels high, whatever height was set.
            MinimumSize = New Size(0, 20)
            Me.Height = 20
            FormatString = pr_FormatString
        Else
            ' Multiline keeps at least 40 pixels and otherwise keeps its current height.
            If Me.Height < 40 Then Me.Height = 40
            MinimumSize = New Size(0, 40)
        End If
        ' The box fills the full height of the control.
        Me.m_ActiveEditBox.Height = Me.Height

        Me.SetBackgroundColor(m_ActiveEditBox)
    End Sub

    Private Sub SetBackgroundColor(ByRef Obj As Object)
        'Opstarten opstellen van de achtergrond
        If m_GotFocus = True Then
            SetBackgroundColorControl(pr_ColorBackgroundSelected, Obj)
        ElseIf pr_IconType = Enums.IconTypes.Error OrElse pr_FieldContainsError = True Then
            SetBackgroundColorControl(pr_ColorBackgroundError, Obj)
        ElseIf pr_IconType = Enums.IconTypes.Exclamation OrElse pr_FieldMandatory = True Then
            SetBackgroundColorControl(pr_ColorBackgroundMandatory, Obj)
        Else
            SetBackgroundColorControl(pr_ColorBackground, Obj)
        End If

    End Sub

    Private Sub m_ActiveEditBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ActiveEditBox.GotFocus

        'Wanneer de cursor in het invullingsvak wordt voorgelegd, wordt de achtergrond van het invulvak aangepast
        m_GotFocus = True
        ' The whole content is selected on each focus entry, so typing replaces it.
        If TypeOf (m_ActiveEditBox) Is System.Windows.Forms.MaskedTextBox Then
            mtbInput.SelectAll()
        Else
            txtInput.SelectAll()
        End If
        SetBackgroundColor(m_ActiveEditBox)
        RaiseEvent GotFocus(Me, e)
    End Sub

    Private Sub m_ActiveEditBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ActiveEditBox.LostFocus
        'Wanneer de cursor het invullingsvak verlaat, de achtergrondkleur terug wisselen
        m_GotFocus = False
        ' Recolours the box that actually lost focus.
        SetBackgroundColor(sender)
        RaiseEvent LostFocus(Me, e)
    End Sub

    Private Sub m_ActiveEditBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles m_ActiveEditBox.KeyPress
        'On the event of a keypress, check if the char has to be filtered or not
        'If not, convert if in accordance with the rules

        If Asc(e.KeyChar) >= 32 AndAlso Asc(e.KeyChar) <= 126 Then
            If pr_MaxLength > 0 Then
                ' Uses the current text length, so at the limit typing stays blocked even over
                ' selected text.
                If m_ActiveEditBox.Text.Length >= pr_MaxLength Then
                    'Check maximum keylenght
                    e.Handled = True
                    Exit Sub
                End If
            End If

            'If the given char passes the test, the keypress is allowed trough
            If pr_FilterStringMode = Enums.FilterStringModes.Characters_Allowed Then
                'String containing the allowed characters was given
                If pr_FilterString.IndexOf(e.KeyChar.ToString.ToUpper) > -1 Then
                    e.Handled = False 'Allow it
                Else
                    e.Handled = True
                End If 'The char is allowed
            ElseIf pr_FilterStringMode = Enums.FilterStringModes.Characters_Forbidden Then
                'String containing the forbidden characters was given
                If pr_FilterString.IndexOf(e.KeyChar.ToString.ToUpper) > -1 Then
                    e.Handled = True 'Do not allow it
                Else
                    e.Handled = False 'Allow it
                End If
            End If


            'If the key passes the test, but needs to be converted, do it 
            If e.Handled = False Then
                ' Conversion runs only for characters that passed the filter.
                If pr_ControlStyle = Enums.ControlStyles.Chars_Only_To_CAPS Then
                    e.KeyChar = Char.ToUpper(e.KeyChar)
                End If 'To CAPS conversion
            End If 'To do the conversion
        End If 'The key's allowed
    End Sub

    Private Sub m_ActiveEditBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_ActiveEditBox.Validating

        ' Only the masked box is parsed here; multiline edits skip straight to the Validated
        ' handler.
        If TypeOf (m_ActiveEditBox) Is System.Windows.Forms.MaskedTextBox Then

            ' ValidateText returns Nothing when the text cannot be converted to ValidatingType, or
            ' when ValidatingType is Nothing.
            m_Value = mtbInput.ValidateText

            If m_Value IsNot Nothing Then

                'herformat naargelang de opmaak
                m_Text = String.Format(m_FormatProvider, "{0:" & pr_FormatString & "}", m_Value)

                If pr_ControlStyle = Enums.ControlStyles.Numeric AndAlso UseMinMax Then
                    ' Example with MinValue 1 and MaxValue 10: typing 15 flags an error, sets
                    ' Value to 10 (which also updates m_Text), raises the message and cancels so
                    ' focus stays; the lines after this block then write 10 back into the box.
                    If m_Value < pr_MinValue OrElse m_Value > pr_MaxValue Then
                        FieldContainsError = True
                        If m_Value < pr_MinValue Then
                            Value = pr_MinValue
                        Else
                            Value = pr_MaxValue
                        End If
                        ' CInt rounds both limits to whole numbers in the message text.
                        RaiseEvent ValidationError("Ongeldige waarde (Geldige waarde: " & CInt(pr_MinValue).ToString & " t/m " & CInt(pr_MaxValue).ToString & ")")
                        e.Cancel = True
                    Else
                        FieldContainsError = False
                    End If
                Else

                    ' Formats the box's text string rather than the parsed value, replacing the
                    ' text built above.
                    m_Text = String.Format(m_FormatProvider, "{0:" & pr_FormatString & "}", m_ActiveEditBox.Text)
                    FieldContainsError = False
                End If

                ' Going through Value re-parses the text by style, and the Text setter leaves
                ' m_Text holding what is then written into the box.
                Value = m_Text
                m_ActiveEditBox.Text = m_Text


            Else
                ' Text that cannot be parsed under a range resets Value to MinValue and cancels,
                ' leaving FieldContainsError as it was.
                If pr_ControlStyle = Enums.ControlStyles.Numeric AndAlso UseMinMax Then
                    Value = pr_MinValue
                    RaiseEvent ValidationError("Ongeldige waarde (Geldige waarde: " & CInt(pr_MinValue).ToString & " t/m " & CInt(pr_MaxValue).ToString & ")")
                    e.Cancel = True
                Else

                    ' Only TimeField treats unparseable text as an error; other styles, DateField
                    ' included, clear the error and set Value from the Nothing result, which
                    ' formats to an empty string and empties the box.
                    If pr_ControlStyle = Enums.ControlStyles.TimeField Then
                        FieldContainsError = True
                        Value = Nothing
                        RaiseEvent ValidationError("Ongeldige tijd")
                        e.Cancel = True
                    Else
                        FieldContainsError = False
                        Value = m_Value
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Sends focus to the inner box rather than the container.
    ''' </summary>
    Public Sub Focus()
        m_ActiveEditBox.Focus()

    End Sub

    Private Sub mtbInput_TypeValidationCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.TypeValidationEventArgs) Handles mtbInput.TypeValidationCompleted

        If e.IsValidInput = True Then
        End If
    End Sub

    ''' <summary>
    ''' Obj is late-bound, so any control with Enabled and BackColor works; a disabled target gets
    ''' the system Control colour instead of the requested one.
    ''' </summary>
    Private Overloads Sub SetBackgroundColorControl(ByVal Color As Color, Optional ByRef Obj As Object = Nothing)
        'Toewijzing van de achtergrondkleur Backcolor

        If Obj Is Nothing Then
            If Not Me.ActiveControl Is Nothing Then
                If Me.ActiveControl.Enabled = True Then
                    Me.ActiveControl.BackColor = Color
                Else
                    Me.ActiveControl.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
                End If
            End If
        Else
            If Obj.Enabled = True Then
                Obj.BackColor = Color
            Else
                Obj.BackColor = Drawing.Color.FromKnownColor(KnownColor.Control)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stands in for ContainerControl.Validate, which Mono does not implement (it only writes "not
    ''' yet implemented"): validates the edit box as leaving it would, so Value takes the typed text.
    ''' </summary>
    Public Shadows Function Validate() As Boolean
        Dim e As New System.ComponentModel.CancelEventArgs()
        m_ActiveEditBox_Validating(m_ActiveEditBox, e)
        ' As in normal WinForms order, the Validated step runs only when validation was not
        ' cancelled; the result is True when the input was accepted.
        If Not e.Cancel Then m_ActiveEditBox_Validated(m_ActiveEditBox, EventArgs.Empty)
        Return Not e.Cancel
    End Function

    Private Sub m_ActiveEditBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ActiveEditBox.Validated
        ' Converts the box text by style through the g_GF helpers and stores it through the Value
        ' setter.
        Select Case pr_ControlStyle
            Case Enums.ControlStyles.DateField, Enums.ControlStyles.TimeField
                Value = g_GF.EigenCDate(m_ActiveEditBox.Text, False)
            Case Enums.ControlStyles.Numeric
                Value = g_GF.EigenVal(m_ActiveEditBox.Text)
            Case Else
                Value = m_ActiveEditBox.Text
        End Select

        Value = m_ActiveEditBox.Text


        ' Raised with Me as sender so listeners see this control.
        RaiseEvent Validated(Me, e)

    End Sub


#End Region


End Class
