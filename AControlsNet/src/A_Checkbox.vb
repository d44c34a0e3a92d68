''' <summary>
''' Wraps a check box with an optional caption label on the left and a status icon between them,
''' laid out in a single row of fixed 20-pixel height. Label visibility, label width and icon type
''' feed SetupControl, which places the label, then the icon, then the check box, each step reading
''' the visibility the step before it set. FieldMandatory and FieldContainsError choose the icon,
''' and the icon together with the focus state chooses the check box background. The check state is
''' kept in m_Value, updated from the inner check box and re-raised to callers as CheckStateChanged.
''' </summary>
Public Class A_Checkbox
    'OBJECTS
    Dim g_GF As New A_GlobalFunctions

    'VARIABLES
    Dim pr_LabelShow As Boolean = False
    ''' <summary>
    ''' Load copies this into the label; after that, changes go through LabelText.
    ''' </summary>
    Dim pr_LabelText As String = Me.Name
    ''' <summary>
    ''' Pixel width of the label and the offset of everything after it; with the label shown, the
    ''' default puts the icon at 155.
    ''' </summary>
    Dim pr_LabelSpacing As Integer = 150
    Dim pr_IconType As Enums.IconTypes = Enums.IconTypes.Blank
    Dim pr_FieldMandatory As Boolean = False
    Dim pr_FieldContainsError As Boolean = False
    Dim pr_ColorBackground As Color = Color.White
    Dim pr_ColorBackgroundError As Color = Color.LightSalmon
    Dim pr_ColorBackgroundSelected As Color = Color.LightYellow
    Dim pr_ColorBackgroundMandatory As Color = Color.Moccasin
    Dim pr_ToolTip As String = ""
    Dim pr_DataFieldName As String = ""
    Dim pr_DataTableName As String = ""
    Dim pr_DataType As Type = Nothing
    ''' <summary>
    ''' Holds a CheckState boxed as Object, written by the Value setter and by the inner check box's
    ''' CheckStateChanged handler.
    ''' </summary>
    Dim m_Value As Object
    ''' <summary>
    ''' True while the inner check box has focus; while it is set, the selected colour wins over
    ''' every other background.
    ''' </summary>
    Dim m_GotFocus As Boolean = False

    'EVENTS
    Public Event ValidationError(ByVal Message As String)
    Public Event CheckStateChanged(ByVal CheckState As CheckState, ByVal [Checked] As Boolean)

    'EVENT HANDLERS
    Private Sub A_Checkbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Forwards focus to the inner check box so that its GotFocus and LostFocus handlers drive
        ' the highlight.
        chkInput.Focus()
    End Sub

    Private Sub A_Checkbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDescription.Text = pr_LabelText
        ' Lays out all three parts once, using whatever label and icon properties were set before
        ' the control loaded.
        SetupControl()
    End Sub

    'PUBLIC PROPERTIES
    Public Property LabelEnabled() As Boolean
        Get
            Return pr_LabelShow
        End Get
        Set(ByVal Value As Boolean)
            pr_LabelShow = Value
            ' Showing or hiding the label shifts the icon and the check box, so the whole row is
            ' laid out again.
            SetupControl()
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return pr_LabelText
        End Get
        Set(ByVal Value As String)
            pr_LabelText = Value
            lblDescription.Text = pr_LabelText
        End Set
    End Property

    Public Property LabelWidth() As Integer
        Get
            Return pr_LabelSpacing
        End Get
        Set(ByVal Value As Integer)
            pr_LabelSpacing = Value
            ' Resize also reuses this setter to redo the layout.
            SetupControl()
        End Set
    End Property

    Public Property IconType() As Enums.IconTypes
        Get
            Return pr_IconType
        End Get
        Set(ByVal Value As Enums.IconTypes)
            pr_IconType = Value
            ' The background follows the icon, but a focused field keeps its highlight. None
            ' falls to Case Else and only clears the image, leaving the colour as it was.
            Select Case pr_IconType
                Case Enums.IconTypes.Error
                    pbIcon.Image = My.Resources.ShieldError
                    chkInput.BackColor = pr_ColorBackgroundError
                Case Enums.IconTypes.Exclamation
                    pbIcon.Image = My.Resources.ShieldWarning
                    chkInput.BackColor = pr_ColorBackgroundMandatory
                Case Enums.IconTypes.OK
                    pbIcon.Image = My.Resources.ShieldOk
                    chkInput.BackColor = pr_ColorBackground
                Case Enums.IconTypes.Question
                    pbIcon.Image = My.Resources.ShieldQuestion
                    chkInput.BackColor = pr_ColorBackground
                Case Enums.IconTypes.Blank
                    pbIcon.Image = Nothing
                    chkInput.BackColor = pr_ColorBackground
                Case Else
                    pbIcon.Image = Nothing
            End Select
            If m_GotFocus Then chkInput.BackColor = pr_ColorBackgroundSelected
            ' Layout is redone only when the icon's visibility disagrees with the new type, that
            ' is, visible but None, or hidden but any other type. Switching between two visible
            ' icons keeps the current positions.
            If (pbIcon.Visible And pr_IconType = Enums.IconTypes.None) OrElse (Not pbIcon.Visible And pr_IconType <> Enums.IconTypes.None) Then
                SetupIcon()
                SetupTextbox()
            End If
        End Set
    End Property

    Public Property FieldMandatory() As Boolean
        Get
            Return pr_FieldMandatory
        End Get
        Set(ByVal Value As Boolean)
            pr_FieldMandatory = Value
            ' The icon chosen here also sets the background, so error outranks mandatory, which
            ' outranks plain.
            If pr_FieldContainsError Then
                ' The error icon stays until FieldContainsError is cleared.
                IconType = Enums.IconTypes.Error
            ElseIf pr_FieldMandatory Then
                IconType = Enums.IconTypes.Exclamation
            Else
                IconType = Enums.IconTypes.Blank
            End If
        End Set
    End Property

    Public Property FieldContainsError() As Boolean
        Get
            Return pr_FieldContainsError
        End Get
        Set(ByVal Value As Boolean)
            pr_FieldContainsError = Value
            If pr_FieldContainsError Then
                IconType = Enums.IconTypes.Error
            Else
                ' Reassigning the flag to itself derives the icon again: Exclamation if the field
                ' is mandatory, otherwise Blank.
                FieldMandatory = pr_FieldMandatory
            End If
        End Set
    End Property

    Public Property ColorBackground() As Color
        Get
            Return pr_ColorBackground
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackground = Value
            ' Reapplying makes the new colour show at once if it is the one currently in force.
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundError() As Color
        Get
            Return pr_ColorBackgroundError
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundError = Value
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundSelected() As Color
        Get
            Return pr_ColorBackgroundSelected
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundSelected = Value
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundMandatory() As Color
        Get
            Return pr_ColorBackgroundMandatory
        End Get
        Set(ByVal Value As Color)
            pr_ColorBackgroundMandatory = Value
            SetBackgroundColor()
        End Set
    End Property

    Public Property Value() As Boolean
        Get
            ' Reports True only for Checked; an Indeterminate state on the inner box reads as
            ' False.
            Return (m_Value = CheckState.Checked)
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                m_Value = System.Windows.Forms.CheckState.Checked
            Else
                m_Value = System.Windows.Forms.CheckState.Unchecked
            End If
            ' Changing the inner state fires its CheckStateChanged, which rewrites m_Value and
            ' raises this control's event, so callers also see changes made in code. Assigning the
            ' state it already has fires nothing.
            chkInput.CheckState = m_Value
        End Set
    End Property

    Public Property ToolTip() As String
        Get
            Return pr_ToolTip
        End Get
        Set(ByVal Value As String)
            pr_ToolTip = Value
        End Set
    End Property

    Private Sub chkInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkInput.KeyDown
        ' Enter moves on like Tab instead of reaching the check box: forward, tab stops only,
        ' nested controls included, wrapping at the end.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.ParentForm.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

    Private Sub A_Checkbox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, chkInput.MouseEnter, lblDescription.MouseEnter, pbIcon.MouseEnter
        ' Entering any of the four parts shows the tip anchored to the whole control; an empty tip
        ' shows nothing.
        If pr_ToolTip <> "" Then
            ToolTip1.Show(pr_ToolTip, Me)
        End If
    End Sub

    Private Sub A_Checkbox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, chkInput.MouseLeave, lblDescription.MouseLeave, pbIcon.MouseLeave
        ToolTip1.Hide(Me)
    End Sub

    Public Property DataFieldName() As String
        Get
            Return pr_DataFieldName
        End Get
        Set(ByVal Value As String)
            pr_DataFieldName = Value
        End Set
    End Property

    Public Property DataTableName() As String
        Get
            Return pr_DataTableName
        End Get
        Set(ByVal Value As String)
            pr_DataTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer's property grid; the value is only stored here.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property DataType() As Type
        Get
            Return pr_DataType
        End Get
        Set(ByVal Value As Type)
            pr_DataType = Value
        End Set
    End Property

    'PRIVATE EVENTS
    Private Sub A_Checkbox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Reassigning the same width runs SetupControl, so the check box stretches to the new
        ' control width.
        LabelWidth = pr_LabelSpacing
    End Sub

    'PRIVATE METHODS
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
        ' With the default 150-pixel label shown, the icon sits at 0 + 150 + 5 = 155; without the
        ' label it starts at 0.
        If pr_IconType <> Enums.IconTypes.None Then
            If lblDescription.Visible Then
                pbIcon.Left = lblDescription.Left + lblDescription.Width + 5
            Else
                pbIcon.Left = 0
            End If
            pbIcon.Visible = True
        Else
            pbIcon.Visible = False
        End If
    End Sub

    Private Sub SetupTextbox()
        ' Offsets add up: the label's end plus 5, then the icon width plus 1. With a 150-pixel
        ' label, a 16-pixel icon and a 300-pixel control, the box starts at 172 and is 128 wide.
        Dim checkboxLeft As Integer = 0
        If lblDescription.Visible Then
            checkboxLeft += lblDescription.Left + lblDescription.Width + 5
        End If
        If pbIcon.Visible Then
            checkboxLeft += pbIcon.Width + 1
        End If
        chkInput.Left = checkboxLeft
        chkInput.Width = Me.Width - checkboxLeft
        ' Height is pinned to 20 on every layout, so any height set by the designer or a caller is
        ' undone.
        Me.MinimumSize = New Size(0, 20)
        Me.Height = 20
    End Sub

    Private Sub SetBackgroundColor()
        ' Priority is focus, then error, then mandatory, then plain. The flags are checked as well
        ' as the icon, so an error flag still colours the box even if IconType was set to
        ' something else directly.
        If m_GotFocus Then
            chkInput.BackColor = pr_ColorBackgroundSelected
        ElseIf pr_IconType = Enums.IconTypes.Error OrElse pr_FieldContainsError Then
            chkInput.BackColor = pr_ColorBackgroundError
        ElseIf pr_IconType = Enums.IconTypes.Exclamation OrElse pr_FieldMandatory Then
            chkInput.BackColor = pr_ColorBackgroundMandatory
        Else
            chkInput.BackColor = pr_ColorBackground
        End If
    End Sub

    Private Sub chkInput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInput.GotFocus
        m_GotFocus = True
        SetBackgroundColor()
    End Sub

    Private Sub chkInput_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInput.LostFocus
        m_GotFocus = False
        SetBackgroundColor()
    End Sub

    Private Sub chkInput_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles chkInput.Validating

    End Sub

    ''' <summary>
    ''' Callers holding this type get focus sent straight to the inner check box.
    ''' </summary>
    Public Overloads Sub Focus()
        chkInput.Focus()
    End Sub

    Private Sub chkInput_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInput.CheckStateChanged
        m_Value = chkInput.CheckState
        ' The Boolean argument is True only for Checked, so Indeterminate arrives as False, with
        ' the state itself in the first argument.
        RaiseEvent CheckStateChanged(m_Value, (m_Value = CheckState.Checked))
    End Sub
End Class
