''' <summary>
''' A composite label control that shows an optional caption label, an optional status icon and an
''' output label, laid out left to right in that order. Layout setters store their value and then
''' re-run SetupControl, which positions the caption, then the icon, then the output label, because
''' each step reads the positions and visibility set by the step before. Value is formatted through
''' the custom format provider and FormatString, and the result goes into Text. SetText shows Text
''' on the output label, or EmptyMask when Text is empty. The output label is reached through
''' m_ActiveLabel, which SetupTextbox points at lblOutput, so SetText and SetBackgroundColor rely on
''' the layout having run first.
''' </summary>
Public Class A_LabelV3

    Private g_GF As New A_GlobalFunctions

#Region " Member Variables "

    'local variables for property values
    Private pr_LabelShow As Boolean = False
    ''' <summary>
    ''' Me.Name is read once, when the instance is constructed, so later changes to Name do not
    ''' change this caption.
    ''' </summary>
    Private pr_LabelText As String = Me.Name
    ''' <summary>
    ''' Width of the caption in pixels; the icon starts 5 pixels after it, so the default of 150
    ''' puts the icon at Left 155.
    ''' </summary>
    Private pr_LabelSpacing As Integer = 150
    Private pr_IconType As Enums.IconTypes = Enums.IconTypes.Blank
    Private pr_ControlStyle As Enums.ControlStyles = Enums.ControlStyles.Standard
    Private pr_ColorBackground As Color = Me.BackColor

    Private pr_FormatString As String = ""
    Private pr_ToolTip As String = ""
    Private pr_DataFieldName As String = ""
    Private pr_DataTableName As String = ""
    Private pr_DataType As Type = Nothing
    Private pr_MultiLine As Boolean


    ''' <summary>
    ''' Shown on the output label whenever the text is empty.
    ''' </summary>
    Private pr_EmptyMask As String = "<>"

    ''' <summary>
    ''' Declared WithEvents so the MouseEnter handler follows whichever control this field refers
    ''' to.
    ''' </summary>
    Private WithEvents m_ActiveLabel As Control
    Private m_Text As String = Me.Name
    Private m_Value As Object

    ''' <summary>
    ''' Supplies the custom formatting used when Value is turned into Text.
    ''' </summary>
    Private m_FormatProvider As New IXNOTIA_FormatProvider

#End Region

#Region " Standard Property Procedures "
    ''' <summary>
    ''' Applies the stored caption first, then runs the full layout, which also points m_ActiveLabel
    ''' at the output label.
    ''' </summary>
    Private Sub A_LabelV3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDescription.Text = pr_LabelText
        SetupControl()
    End Sub

    ''' <summary>
    ''' Gets or sets control style
    ''' </summary>
    Public Property ControlStyle() As Enums.ControlStyles
        Get
            Return pr_ControlStyle
        End Get
        Set(ByVal Value As Enums.ControlStyles)
            pr_ControlStyle = Value

            ' Only License_Plate changes FormatString; any other style leaves the current format
            ' as it is.
            Select Case pr_ControlStyle
                Case Enums.ControlStyles.License_Plate
                    pr_FormatString = "@@-@@-@@"
                   
                Case Else
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether label is visible or not.
    ''' </summary>
    Public Property LabelEnabled() As Boolean
        Get
            Return pr_LabelShow
        End Get
        Set(ByVal Value As Boolean)
            pr_LabelShow = Value
            ' Showing or hiding the caption moves the icon and the output label, so the whole
            ' layout is rebuilt.
            SetupControl()
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return pr_LabelText
        End Get
        Set(ByVal Value As String)
            pr_LabelText = Value
            ' Changes only the caption's text; no layout is rerun.
            lblDescription.Text = pr_LabelText

        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the width of the label portion of the control.
    ''' </summary>
    Public Property LabelWidth() As Integer
        Get
            Return pr_LabelSpacing
        End Get
        Set(ByVal Value As Integer)
            pr_LabelSpacing = Value
            SetupControl()
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the icon type for the icon directly next to the label.
    ''' </summary>
    Public Property IconType() As Enums.IconTypes
        Get
            Return pr_IconType
        End Get
        Set(ByVal Value As Enums.IconTypes)
            pr_IconType = Value
            ' None falls to Case Else, so it clears the image just as Blank does; only None hides
            ' the icon.
            Select Case pr_IconType
                Case Enums.IconTypes.Error
                    pbIcon.Image = My.Resources.ShieldError
                Case Enums.IconTypes.Exclamation
                    pbIcon.Image = My.Resources.ShieldWarning
                Case Enums.IconTypes.OK
                    pbIcon.Image = My.Resources.ShieldOk
                Case Enums.IconTypes.Question
                    pbIcon.Image = My.Resources.ShieldQuestion
                Case Enums.IconTypes.Blank
                    pbIcon.Image = Nothing
                Case Else
                    pbIcon.Image = Nothing
            End Select

            ' Because And binds tighter than OrElse, layout reruns only when the icon's visibility
            ' must flip: it is shown but the type is None, or hidden but the type is not None.
            ' Switching between two visible types only swaps the image.
            If pbIcon.Visible And pr_IconType = Enums.IconTypes.None OrElse _
            Not pbIcon.Visible And Not pr_IconType = Enums.IconTypes.None Then
                ' SetupLabel is skipped because the caption's position does not depend on the
                ' icon.
                SetupIcon()
                SetupTextbox()
            End If

        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the background color of the output label.
    ''' </summary>
    Public Property ColorBackground() As Color
        Get
            Return pr_ColorBackground
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackground = Value

            SetBackgroundColor()

        End Set
    End Property

    Public Property MultiLine() As Boolean
        Get
            Return pr_MultiLine
        End Get
        Set(ByVal value As Boolean)
            ' Stored only; it takes effect the next time SetupTextbox runs.
            pr_MultiLine = value
        End Set
    End Property

    Public Property FormatString() As String
        Get
            Return pr_FormatString
        End Get
        Set(ByVal Value As String)
            pr_FormatString = Value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property Value() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal v As Object)
            m_Value = v
            ' The pattern is built as "{0:" plus FormatString plus "}", so a FormatString of
            ' "@@-@@-@@" becomes "{0:@@-@@-@@}". The result goes through the Text setter, so an
            ' empty result shows EmptyMask.
            Text = String.Format(m_FormatProvider, "{0:" & pr_FormatString & "}", v)
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Set(ByVal Value As String)
            ' m_Text keeps the raw text; SetText decides what is actually displayed.
            m_Text = Value
            SetText()
        End Set
        Get
            Return m_Text
        End Get
    End Property

    Public Property ToolTip() As String
        Get
            Return pr_ToolTip
        End Get
        Set(ByVal Value As String)
            pr_ToolTip = Value
        End Set
    End Property

    Private Sub A_LabelV3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ActiveLabel.MouseEnter, MyBase.MouseEnter, lblDescription.MouseEnter, pbIcon.MouseEnter
        ' Any of the parts can raise the tooltip; an empty ToolTip shows nothing.
        If Not pr_ToolTip = "" Then ToolTip1.Show(pr_ToolTip, Me)
    End Sub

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

    <ComponentModel.Browsable(False)> _
    Public Property DataType() As Type
        Get
            Return pr_DataType
        End Get
        Set(ByVal value As Type)
            pr_DataType = value
        End Set
    End Property

    Public Property EmptyMask() As String
        Get
            Return pr_EmptyMask
        End Get
        Set(ByVal value As String)
            pr_EmptyMask = value
            ' Refreshes the display at once, in case the text is currently empty.
            SetText()
        End Set
    End Property

#End Region


    Private Sub A_LabelV3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Assigning the property re-runs SetupControl, so the output label's width follows the new
        ' control width.
        LabelWidth = pr_LabelSpacing
    End Sub

    Private Sub SetupControl()
        SetupLabel()
        SetupIcon()
        SetupTextbox()
    End Sub

    Private Sub SetupLabel()
        If pr_LabelShow Then
            lblDescription.Left = 0
            lblDescription.Width = pr_LabelSpacing
            lblDescription.Visible = True
        Else
            lblDescription.Visible = False
        End If
    End Sub

    Private Sub SetupIcon()

        If Not pr_IconType = Enums.IconTypes.None Then
            If lblDescription.Visible Then
                ' Example: a caption at Left 0 with width 150 puts the icon at 155.
                pbIcon.Left = lblDescription.Left + lblDescription.Width + 5
            Else
                pbIcon.Left = 0
            End If
            pbIcon.Visible = True
        Else
            pbIcon.Visible = False
        End If

    End Sub

    Private Sub SetText()
        ' In Visual Basic, comparing a string to "" with = is also true when the string is
        ' Nothing.
        If m_Text = "" Then
            m_ActiveLabel.Text = pr_EmptyMask
        Else
            m_ActiveLabel.Text = m_Text
        End If
    End Sub

    Private Sub SetupTextbox()
        ' Example: caption visible with width 150 gives 155; a visible icon of width 16 then gives
        ' 155 + 16 + 1 = 172. With the caption hidden, the icon at 0 gives 17.
        Dim cLeft As Integer = 0

        If lblDescription.Visible Then
            cLeft = cLeft + lblDescription.Left + lblDescription.Width + 5
        End If

        If pbIcon.Visible Then
            cLeft = cLeft + pbIcon.Width + 1
        End If

        m_ActiveLabel = lblOutput
        m_ActiveLabel.Visible = True
        m_ActiveLabel.Left = cLeft
        ' The output label fills all the width that is left after the caption and the icon.
        m_ActiveLabel.Width = Me.Width - cLeft

        If Not pr_MultiLine Then
            ' Single-line mode fixes the control at 20 pixels high and keeps it from being sized
            ' smaller.
            Me.MinimumSize = New Size(0, 20)
            Me.Height = 20
            Me.FormatString = pr_FormatString
        End If
        ' In multi-line mode the control keeps whatever height it has, and the output label
        ' matches it.
        m_ActiveLabel.Height = Me.Height

    End Sub

    Private Sub SetBackgroundColor()

        ' Only the output label is coloured; the caption and the control's own background are left
        ' unchanged.
        m_ActiveLabel.BackColor = pr_ColorBackground

    End Sub

End Class
