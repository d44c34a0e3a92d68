' Wraps a child combo box (cbInput) with an optional description label (lblDescription) and status
' icon (pbIcon), laid out left to right inside the control. Property setters push values into the
' child or into private fields, and layout changes are re-applied through SetupControl, which runs
' SetupLabel, SetupIcon and SetupTextbox in that order because each step reads the visibility and
' position set by the one before. IconType, FieldMandatory and FieldContainsError share the icon
' and background state, while focus tracking via m_GotFocus gives SetBackgroundColor its top
' priority. Selection changes in the child are cached in m_Item and m_Value and forwarded to the
' host through the SelectionChanged event.
Partial Public Class A_ComboBox

    ' global function class
    Private g_GF As New A_GlobalFunctions

    ' property declaration
    Private pr_LabelShow As Boolean = False
    ''' <summary>
    ''' Evaluated once at construction, so later changes to Name do not update the label text.
    ''' </summary>
    Private pr_LabelText As String = Me.Name
    ''' <summary>
    ''' Label width in pixels when the label is shown; it is also the base offset for the icon and
    ''' the combo box.
    ''' </summary>
    Private pr_LabelSpacing As Integer = 150
    ''' <summary>
    ''' Only None hides the icon box; Blank keeps it visible with no image, so it still takes up
    ''' layout space.
    ''' </summary>
    Private pr_IconType As Enums.IconTypes = Enums.IconTypes.Blank
    Private pr_FieldMandatory As Boolean = False
    Private pr_FieldContainsError As Boolean = False
    Private pr_ColorBackground As Color = Color.White
    Private pr_ColorBackgroundError As Color = Color.LightSalmon
    Private pr_ColorBackgroundSelected As Color = Color.LightYellow
    Private pr_ColorBackgroundMandatory As Color = Color.Moccasin
    Private pr_FormatString As String = ""
    Private pr_ToolTip As String = ""
    Private pr_DataFieldName As String = ""
    Private pr_DataTableName As String = ""
    Private pr_DataType As System.Type = Nothing

    ''' <summary>
    ''' Written only by the Text setter in this class, so text typed by the user into the child is
    ''' not reflected here.
    ''' </summary>
    Private m_Text As String = ""
    Private m_Item As Object
    ''' <summary>
    ''' Set both by the SelectedValue setter and by the child's SelectedValueChanged handler,
    ''' whichever ran last.
    ''' </summary>
    Private m_Value As Object
    ''' <summary>
    ''' True while cbInput has focus; checked first by SetBackgroundColor, so the selected color
    ''' wins over error and mandatory colors.
    ''' </summary>
    Private m_GotFocus As Boolean = False

    ' FormatProvider Declaration
    Private m_FormatProvider As New ATT_FormatProvider

    Public Event ValidationError(ByVal Message As String)
    ''' <summary>
    ''' Index is the child's SelectedIndex (-1 when nothing is selected), followed by the cached
    ''' item and value.
    ''' </summary>
    Public Event SelectionChanged(ByVal Index As Integer, ByVal Item As Object, ByVal Value As Object)

    Private Sub A_ComboBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' if the control gets the focus redirect it to the child combobox
        cbInput.Focus()
    End Sub

    ''' <summary>
    ''' FormatInfo is attached before SetupControl because SetupTextbox re-applies FormatString to
    ''' the child.
    ''' </summary>
    Private Sub A_ComboBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' set Label
        lblDescription.Text = pr_LabelText

        ' instantiate Formatprovider references
        cbInput.FormatInfo = m_FormatProvider

        ' set up the control
        SetupControl()
    End Sub

    ''' <summary>
    ''' Pass-through to the child; this control keeps no copy of the data source.
    ''' </summary>
    Public Property DataSource() As Object
        Get
            Return cbInput.DataSource
        End Get
        Set(ByVal value As Object)
            cbInput.DataSource = value
        End Set
    End Property

    Public Property DisplayMember() As String
        Get
            Return cbInput.DisplayMember
        End Get
        Set(ByVal value As String)
            cbInput.DisplayMember = value
        End Set
    End Property

    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return cbInput.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            cbInput.DropDownStyle = value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return cbInput.ValueMember
        End Get
        Set(ByVal value As String)
            cbInput.ValueMember = value
        End Set
    End Property

    Public Property LabelEnabled() As Boolean
        Get
            Return pr_LabelShow
        End Get
        Set(ByVal value As Boolean)
            ' Showing or hiding the label shifts the icon and combo box, so the full layout is
            ' recalculated.
            pr_LabelShow = value
            SetupControl()
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return pr_LabelText
        End Get
        Set(ByVal value As String)
            pr_LabelText = value
            ' Only the caption changes, so no layout pass is needed.
            lblDescription.Text = pr_LabelText
        End Set
    End Property


    Public Property LabelWidth() As Integer
        Get
            Return pr_LabelSpacing
        End Get

        Set(ByVal value As Integer)
            pr_LabelSpacing = value
            SetupControl()
        End Set
    End Property

    Public Property IconType() As Enums.IconTypes
        Get
            Return pr_IconType
        End Get
        Set(ByVal value As Enums.IconTypes)
            pr_IconType = value

            ' Error uses the error color, Exclamation the mandatory color, and the other listed
            ' types the normal color. Case Else (for example None) clears the image but leaves the
            ' back color unchanged. Colors here are set directly without the focus check in
            ' SetBackgroundColor.
            Select Case pr_IconType
                Case Enums.IconTypes.Error
                    ' set image and change backcolor of combobox to error color
                    pbIcon.Image = My.Resources.ShieldError
                    cbInput.BackColor = pr_ColorBackgroundError
                Case Enums.IconTypes.Exclamation
                    ' set image and change backcolor of combobox to mandatory color
                    pbIcon.Image = My.Resources.ShieldWarning
                    cbInput.BackColor = pr_ColorBackgroundMandatory
                Case Enums.IconTypes.OK
                    pbIcon.Image = My.Resources.ShieldOk
                    cbInput.BackColor = pr_ColorBackground
                Case Enums.IconTypes.Question
                    pbIcon.Image = My.Resources.ShieldQuestion
                    cbInput.BackColor = pr_ColorBackground
                Case Enums.IconTypes.Blank
                    pbIcon.Image = Nothing
                    cbInput.BackColor = pr_ColorBackground
                Case Else
                    pbIcon.Image = Nothing

            End Select

            ' reset the controls positions if icon visibility changes
            If (pbIcon.Visible And pr_IconType = Enums.IconTypes.None) _
                Or (pbIcon.Visible = False And pr_IconType <> Enums.IconTypes.None) Then
                ' Layout is redone only when the icon's visibility must flip. For example,
                ' switching from OK to Error keeps it visible and skips relayout, while switching
                ' to None hides it and widens the combo box.
                SetupIcon()
                SetupTextbox()
            End If

        End Set
    End Property


    Public Property FieldMandatory() As Boolean
        Get
            Return pr_FieldMandatory
        End Get
        Set(ByVal value As Boolean)
            pr_FieldMandatory = value
            ' Clearing the flag sets the icon to Blank, which replaces whatever icon was showing,
            ' including Error.
            If pr_FieldMandatory Then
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
        Set(ByVal value As Boolean)

            pr_FieldContainsError = value

            If pr_FieldContainsError Then
                ' Clearing the error goes through FieldMandatory, so the icon returns to
                ' Exclamation or Blank depending on the mandatory flag.
                IconType = Enums.IconTypes.Error
            Else
                ' switch back to mandatory icon/color
                FieldMandatory = pr_FieldMandatory
            End If

        End Set
    End Property

    Public Property ColorBackground() As Color
        Get
            Return pr_ColorBackground
        End Get
        Set(ByVal value As Color)
            pr_ColorBackground = value
            ' The new color is applied at once, using the focus, error, mandatory and normal
            ' priority order.
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundError() As Color
        Get
            Return pr_ColorBackgroundError
        End Get
        Set(ByVal value As Color)
            pr_ColorBackgroundError = value
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundSelected() As Color
        Get
            Return pr_ColorBackgroundSelected
        End Get
        Set(ByVal value As Color)
            pr_ColorBackgroundSelected = value
            SetBackgroundColor()
        End Set
    End Property

    Public Property ColorBackgroundMandatory() As Color
        Get
            Return pr_ColorBackgroundMandatory
        End Get
        Set(ByVal value As Color)
            pr_ColorBackgroundMandatory = value
            SetBackgroundColor()
        End Set
    End Property

    Public Property FormatString() As String
        Get
            Return pr_FormatString
        End Get
        Set(ByVal value As String)

            ' set internal value
            pr_FormatString = value

            ' enable/disable formatting according to FormatString
            If pr_FormatString = "" Then
                ' An empty string turns formatting off in the child; any other value turns it on.
                cbInput.FormattingEnabled = False
            Else
                cbInput.FormattingEnabled = True
            End If

            ' set format
            cbInput.FormatString = pr_FormatString

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Value() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal value As Object)
            ' Delegates to SelectedValue, so Value and SelectedValue read and write the same
            ' cached m_Value.
            SelectedValue = value
        End Set
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)> _
    <ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            cbInput.Text = m_Text
        End Set
    End Property

    Public Property SelectedValue() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal value As Object)
            ' m_Value is stored before the child is updated. If the child then raises
            ' SelectedValueChanged, the handler overwrites m_Value with what the child actually
            ' selected.
            m_Value = value
            If Not value Is Nothing Then
                cbInput.SelectedValue = m_Value
            Else
                ' Nothing clears the selection through index -1 instead of being passed to the
                ' child as a value.
                cbInput.SelectedIndex = -1
            End If

        End Set
    End Property

    Public ReadOnly Property SelectedItem() As Object
        Get
            ' Reads the child directly rather than the cached m_Item.
            Return cbInput.SelectedItem
        End Get
        
    End Property
  
    Public Property SelectedIndex() As Integer
        Get
            Return cbInput.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values are silently ignored. With 3 items, 3 or -1 does nothing, and
            ' the current index is skipped so no redundant change event fires.
            If value >= 0 AndAlso value < cbInput.Items.Count AndAlso value <> cbInput.SelectedIndex Then
                cbInput.SelectedIndex = value
            End If
        End Set
    End Property

    Public Property ToolTip() As String
        Get
            Return pr_ToolTip
        End Get
        Set(ByVal value As String)
            ' Only stored here; it is displayed by the MouseEnter handler.
            pr_ToolTip = value
        End Set
    End Property

    Private Sub cbInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbInput.KeyDown
        'If Return is pressed while the form beeing active, pass the focus to the next component
        If e.KeyData = Keys.Enter Then
            ' Suppressing the key press stops Enter from reaching the combo box. The next tab-stop
            ' control is then selected forward, including nested controls, and wraps around at the
            ' end.
            e.SuppressKeyPress = True
            Me.ParentForm.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

    Private Sub A_ComboBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter, cbInput.MouseEnter, lblDescription.MouseEnter, pbIcon.MouseEnter
        ' display tooltip if necessary
        If pr_ToolTip <> "" Then
            ' One handler serves the control and its three children, so hovering any part shows
            ' the tip anchored to this control.
            ToolTip1.Show(pr_ToolTip, Me)
        End If
    End Sub

    Public Property DataFieldName() As String
        Get
            Return pr_DataFieldName
        End Get
        Set(ByVal value As String)
            ' Stored only; nothing in this class reads it.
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

    <System.ComponentModel.Browsable(False)> _
    Public Property DataType() As System.Type
        Get
            Return pr_DataType
        End Get
        Set(ByVal value As System.Type)
            pr_DataType = value
        End Set
    End Property

    Private Sub A_ComboBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Re-assigning LabelWidth triggers SetupControl, so the combo box width follows the
        ' control's new width.
        LabelWidth = pr_LabelSpacing
    End Sub

    Private Sub SetupControl()
        ' set up the control-GUI
        SetupLabel()
        ' Must run after SetupLabel because the icon's position depends on the label's visibility
        ' and width.
        SetupIcon()
        ' Runs last because the combo box's left edge depends on both the label and the icon.
        SetupTextbox()
    End Sub

    Private Sub SetupLabel()
        ' Map Label settings to GUI
        If pr_LabelShow Then
            lblDescription.Left = 0
            ' The label always starts at the left edge; its width is the configured spacing.
            lblDescription.Width = pr_LabelSpacing
            lblDescription.Visible = True
        Else
            lblDescription.Visible = False
        End If
    End Sub

    Private Sub SetupIcon()
        ' Map Icon settings to GUI
        If pr_IconType <> Enums.IconTypes.None Then
            If lblDescription.Visible Then
                ' Leaves a 5-pixel gap after the label.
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
        ' Set combobox position and width
        Dim l_Int_TextboxLeft As Integer = 0

        ' determine left position/width
        If lblDescription.Visible Then
            ' Starts from zero, so with the label at 0 and width 150 the offset becomes 155.
            l_Int_TextboxLeft += lblDescription.Left + lblDescription.Width + 5
        End If

        If pbIcon.Visible Then
            ' Continuing the example with a 16-wide icon, the offset is 155 + 17 = 172, and the
            ' combo box width is Me.Width - 172. It starts 1 pixel to the right of the icon.
            l_Int_TextboxLeft += pbIcon.Width + 1
        End If

        ' set position/width
        cbInput.Left = l_Int_TextboxLeft
        cbInput.Width = Me.Width - l_Int_TextboxLeft

        ' set control-height to combobox height and minimum to 20
        Me.MinimumSize = New Size(0, 20)
        ' The control's height follows the child's height; the minimum keeps it at least 20 pixels
        ' tall.
        Me.Height = cbInput.Height

        ' reapply the format string
        FormatString = pr_FormatString

    End Sub

    ''' <summary>
    ''' Priority is focus first, then error, then mandatory, then normal. Either the icon type or
    ''' the matching flag is enough to select the error or mandatory color.
    ''' </summary>
    Private Sub SetBackgroundColor()
        ' first check if we have the focus and determine the backcolor
        If m_GotFocus Then
            ' 1 - FOCUS get it on first
            cbInput.BackColor = pr_ColorBackgroundSelected
        ElseIf pr_IconType = Enums.IconTypes.Error _
            Or pr_FieldContainsError Then
            ' 2 - ERROR determine Error
            cbInput.BackColor = pr_ColorBackgroundError
        ElseIf pr_IconType = Enums.IconTypes.Exclamation _
            Or pr_FieldMandatory Then
            ' 3 - MANDATORY determine mandatory
            cbInput.BackColor = pr_ColorBackgroundMandatory
        Else
            ' 4 - COLOR set normal color
            cbInput.BackColor = pr_ColorBackground
        End If
    End Sub

    Private Sub cbInput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInput.GotFocus
        ' got the focus - change background color
        m_GotFocus = True
        ' Records focus before recoloring so SetBackgroundColor picks the selected color.
        SetBackgroundColor()
    End Sub

    Private Sub cbInput_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInput.LostFocus
        ' lost the focus - change back the background color
        m_GotFocus = False
        ' Clearing the flag lets the error, mandatory or normal color show again.
        SetBackgroundColor()
    End Sub

    Private Sub cbInput_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbInput.Validating
    End Sub

    ''' <summary>
    ''' Overloads hides the base Focus by signature, so only calls made through an A_ComboBox
    ''' reference reach this version.
    ''' </summary>
    Public Overloads Sub Focus()
        ' set focus to the internal combobox
        cbInput.Focus()
    End Sub

    Private Sub cbInput_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInput.SelectedValueChanged
        ' Store selected value/item
        m_Item = cbInput.SelectedItem
        m_Value = cbInput.SelectedValue

        ' and call the event to the parent form
        RaiseEvent SelectionChanged(cbInput.SelectedIndex, m_Item, m_Value)
    End Sub

End Class
