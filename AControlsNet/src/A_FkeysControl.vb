''' <summary>
''' Shows a bottom-docked strip of twelve function-key buttons. Only the buttons whose bits are set
''' in the CustomButtons mask are visible, and they are packed left to right. A click on a visible
''' button raises FKeyPressed. A private message filter, registered with the application in the
''' constructor, turns F1–F12 key-downs into FKeyPressed and Enter into SpecialKeyPressed.
''' aFKeysArray maps array index, button name number and flag bit to one another, so PrepareControl
''' must fill it before any layout or click check reads it.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(A_FkeysControl), "A_FkeysControl.bmp")> _
Public Class A_FkeysControl


    ''' <summary>
    ''' The Resize handler forces Height back to this value every time, so a height set from outside
    ''' does not stick.
    ''' </summary>
    Private Const USERCONTROLHEIGHT As Integer = 30
    ''' <summary>
    ''' Button carries a single flag. e is m_KeyArgs when a button is clicked and Nothing when the
    ''' event comes from the keyboard filter.
    ''' </summary>
    Public Event FKeyPressed(ByVal Button As at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys)
    Public Enum at_AppearanceEnum
        a_Flat
        a_3D
    End Enum
    ''' <summary>
    ''' Each key owns one bit, so keys can be combined with Or into a CustomButtons mask. Each alias
    ''' shares the bit of the key it names: for example, Save = F9 = 256, so it passes every test
    ''' that F9 passes.
    ''' </summary>
    Public Enum at_FKeysEnum
        F1 = 1
        F2 = 2
        F3 = 4
        F4 = 8
        F5 = 16
        F6 = 32
        F7 = 64
        F8 = 128
        F9 = 256
        F10 = 512
        F11 = 1024
        F12 = 2048
        F3Einde = F3
        F4_BEINDIG = F4
        Close = F4
        Delete = F5
        F6Ref = F6
        Find = F6
        F8_TOEVOEGEN = F8
        Add = F8
        F9Custom1 = F9
        F9_Store = F9
        Save = F9
        F12_ReturnPrevious = F12
    End Enum

    Public Sub New()
        InitializeComponent()
        ' Each instance adds its own filter for the whole application, so every bar sees every
        ' key-down in the process. msgFilter_FKeyPressed narrows this down by checking the active
        ' form.
        System.Windows.Forms.Application.AddMessageFilter(msgFilter)

        SetCaptionButtonDefault()
        ' The default mask is 8 + 32 = 40, which shows only the F4 and F6 buttons.
        m_CustomButtons = at_FKeysEnum.F4 Or at_FKeysEnum.F6
        m_KeyArgs = New System.Windows.Forms.KeyEventArgs(Keys.None)

        ' This must run before Set_Buttons. While the array is unfilled, its entries are 0, and
        ' (mask And 0) = 0 would count every key as present.
        PrepareControl()
        Set_Buttons()
        MyBase.Dock = System.Windows.Forms.DockStyle.Bottom
    End Sub

    Private m_CustomButtons As at_FKeysEnum
    Private m_OnderhAlleenLezen As Boolean
    Private m_KeyArgs As System.Windows.Forms.KeyEventArgs
    Private m_X As Object

    ''' <summary>
    ''' Assigning a different mask re-lays out the buttons immediately. Assigning the same value
    ''' does nothing.
    ''' </summary>
    Property CustomButtons() As at_FKeysEnum
        Get
            Return m_CustomButtons
        End Get
        Set(ByVal Value As at_FKeysEnum)
            If m_CustomButtons <> Value Then
                m_CustomButtons = Value
                Set_Buttons()
            End If
        End Set
    End Property
    Sub SetCaptionButtonDefault()
        cmdF1.Text = "F1 (Volgende)"
        cmdF2.Text = "F2 (Vorige)"
        cmdF3.Text = "F3 (Veld terug)"
        cmdF4.Text = "F4 (Terug)"
        cmdF5.Text = "F5 (Verwijder)"
        cmdF6.Text = "F6 (Zoek)"
        cmdF7.Text = "F7 (Onderhoud)"
        cmdF8.Text = "F8 (Kopieer)"
        cmdF9.Text = "F9 (Opslaan)"
        cmdF10.Text = "F10 (Functies)"
        cmdF11.Text = "F11 ()"
        cmdF12.Text = "F12 ()"

    End Sub

    ''' <summary>
    ''' This object is passed as e with every click-raised FKeyPressed. The constructor starts it as
    ''' Keys.None.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)> _
    Property KeyArgs() As System.Windows.Forms.KeyEventArgs
        Get
            Return m_KeyArgs
        End Get
        Set(ByVal Value As System.Windows.Forms.KeyEventArgs)
            m_KeyArgs = Value
        End Set
    End Property


    Public Overrides Property Dock() As System.Windows.Forms.DockStyle
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal Value As System.Windows.Forms.DockStyle)
            MyBase.Dock = Value
        End Set
    End Property


    ''' <summary>
    ''' pButton is compared against single flags. A combined value such as F1 Or F2 = 3 matches no
    ''' Case, so no caption changes. An alias such as Save reaches the F9 case.
    ''' </summary>
    Public Sub CaptionButton(ByVal pButton As at_FKeysEnum, ByVal pCaption As String)

        Select Case pButton
            Case at_FKeysEnum.F1
                cmdF1.Text = pCaption
            Case at_FKeysEnum.F2
                cmdF2.Text = pCaption
            Case at_FKeysEnum.F3
                cmdF3.Text = pCaption
            Case at_FKeysEnum.F4
                cmdF4.Text = pCaption
            Case at_FKeysEnum.F5
                cmdF5.Text = pCaption
            Case at_FKeysEnum.F6
                cmdF6.Text = pCaption
            Case at_FKeysEnum.F7
                cmdF7.Text = pCaption
            Case at_FKeysEnum.F8
                cmdF8.Text = pCaption
            Case at_FKeysEnum.F9
                cmdF9.Text = pCaption
            Case at_FKeysEnum.F10
                cmdF10.Text = pCaption
            Case at_FKeysEnum.F11
                cmdF11.Text = pCaption
            Case at_FKeysEnum.F12
                cmdF12.Text = pCaption
        End Select

    End Sub
    ''' <summary>
    ''' Stretches the panel over the whole control after clamping the height.
    ''' </summary>
    Private Sub A_FKeysControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Height = USERCONTROLHEIGHT
        With Panel
            .Left = 0
            .Top = 0
            .Height = Me.Height
            .Width = Me.Width
        End With
    End Sub
    ''' <summary>
    ''' Layout is redone on every repaint, so button heights follow the panel's height.
    ''' </summary>
    Private Sub A_FKeysControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Entry i holds the bit of key F(i+1), which is 1 shifted left by i.
    ''' </summary>
    Dim aFKeysArray(11) As at_FKeysEnum
    Private WithEvents msgFilter As MyAppFilter = New MyAppFilter
    Private Sub PrepareControl()
        aFKeysArray(0) = at_FKeysEnum.F1
        aFKeysArray(1) = at_FKeysEnum.F2
        aFKeysArray(2) = at_FKeysEnum.F3
        aFKeysArray(3) = at_FKeysEnum.F4
        aFKeysArray(4) = at_FKeysEnum.F5
        aFKeysArray(5) = at_FKeysEnum.F6
        aFKeysArray(6) = at_FKeysEnum.F7
        aFKeysArray(7) = at_FKeysEnum.F8
        aFKeysArray(8) = at_FKeysEnum.F9
        aFKeysArray(9) = at_FKeysEnum.F10
        aFKeysArray(10) = at_FKeysEnum.F11
        aFKeysArray(11) = at_FKeysEnum.F12
    End Sub
    ''' <summary>
    ''' Every panel control first gets the same position and size. The height leaves a 9 px margin,
    ''' so a panel of 30 gives 21. AddButtons then hides the buttons and places the selected ones.
    ''' </summary>
    Private Sub Set_Buttons()
        Dim x As Control
        For Each x In Panel.Controls
            With x
                .Top = 3
                .Left = 3
                .Height = Panel.Height - 9
                .Width = 95
                .TabStop = False
                .Visible = True
            End With
        Next
        AddButtons(m_CustomButtons)
    End Sub
    ''' <summary>
    ''' Layout is suspended while buttons are hidden and moved. Every exit path resumes it.
    ''' </summary>
    Private Sub AddButtons(ByVal Buttons As at_FKeysEnum)
        Me.SuspendLayout()
        Buttons_Hide()

        Dim Visualbuttons() As Integer
        Dim X As Control
        Dim index As Integer
        Dim vorigeButton As Button
        Dim teller As Integer = 0


        index = 0
        For index = 0 To 11
            ' A key is selected only when its bit is set in the mask.
            If (Buttons And aFKeysArray(index)) = aFKeysArray(index) Then
                ReDim Preserve Visualbuttons(teller)
                ' Stores the key number 1–12 rather than the index, because the buttons are named
                ' cmdF1 to cmdF12.
                Visualbuttons(teller) = index + 1
                teller += 1
            End If
        Next

        ' When the mask has none of the twelve bits, the array is never ReDim'd and stays Nothing,
        ' so every button stays hidden.
        If Visualbuttons Is Nothing Then
            Me.ResumeLayout()
            Exit Sub
        End If

        ' Finds the first selected button by building its name from the stored number.
        For Each X In Panel.Controls
            If X.Name = "cmdF" & Visualbuttons(0) Then vorigeButton = X
        Next

        vorigeButton.Left = 4
        vorigeButton.Visible = True

        ' Each further button goes 4 px right of the previous one. With width 95 and mask 40, F4
        ' sits at 4 and F6 at 4 + 95 + 4 = 103.
        For index = 1 To UBound(Visualbuttons)
            For Each X In Panel.Controls
                If X.Name = "cmdF" & Visualbuttons(index) Then
                    With X
                        .Left = vorigeButton.Left + vorigeButton.Width + 4
                        vorigeButton = X
                        .Visible = True
                    End With
                End If
            Next
        Next
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Only Button controls are hidden. Any other panel control keeps the Visible = True that
    ''' Set_Buttons gave it.
    ''' </summary>
    Private Sub Buttons_Hide()
        Dim X As Control
        For Each X In Panel.Controls
            If TypeOf X Is Button Then X.Visible = False
        Next
    End Sub
    Private Sub cmdF1_Click(ByVal Sender As Object, ByVal e As System.EventArgs) _
        Handles cmdF11.Click, cmdF3.Click, cmdF6.Click, cmdF4.Click _
        , cmdF7.Click, cmdF10.Click, cmdF9.Click, cmdF8.Click, cmdF2.Click _
        , cmdF5.Click, cmdF12.Click, cmdF1.Click

        Dim fKeyNumber As Integer
        ' The text after "cmdF" is the key number: "cmdF12" gives "12", which is converted
        ' implicitly to Integer.
        fKeyNumber = DirectCast(Sender, Button).Name.Substring(4, DirectCast(Sender, Button).Name.Length - 4)

        ' A click raises the event only while that key's bit is in the current mask. The index is
        ' fKeyNumber − 1 into aFKeysArray.
        If CheckIfButtonExists(fKeyNumber - 1) Then

            Select Case fKeyNumber

                Case 1
                    RaiseEvent FKeyPressed(at_FKeysEnum.F1, m_KeyArgs)

                Case 2
                    RaiseEvent FKeyPressed(at_FKeysEnum.F2, m_KeyArgs)

                Case 3
                    RaiseEvent FKeyPressed(at_FKeysEnum.F3, m_KeyArgs)

                Case 4
                    RaiseEvent FKeyPressed(at_FKeysEnum.F4, m_KeyArgs)

                Case 5
                    RaiseEvent FKeyPressed(at_FKeysEnum.F5, m_KeyArgs)

                Case 6
                    RaiseEvent FKeyPressed(at_FKeysEnum.F6, m_KeyArgs)

                Case 7
                    RaiseEvent FKeyPressed(at_FKeysEnum.F7, m_KeyArgs)

                Case 8
                    RaiseEvent FKeyPressed(at_FKeysEnum.F8, m_KeyArgs)

                Case 9
                    RaiseEvent FKeyPressed(at_FKeysEnum.F9, m_KeyArgs)

                Case 10
                    RaiseEvent FKeyPressed(at_FKeysEnum.F10, m_KeyArgs)

                Case 11
                    RaiseEvent FKeyPressed(at_FKeysEnum.F11, m_KeyArgs)

                Case 12
                    RaiseEvent FKeyPressed(at_FKeysEnum.F12, m_KeyArgs)
            End Select
        End If

    End Sub
    Private Function CheckIfButtonExists(ByVal index As Integer) As Boolean
        Return (m_CustomButtons And aFKeysArray(index)) = aFKeysArray(index)
    End Function
    ''' <summary>
    ''' Raises the event only when this control's parent form is the active form, and passes Nothing
    ''' as e. The CustomButtons mask is not checked here, so a hidden key still raises the event
    ''' when pressed.
    ''' </summary>
    Private Sub msgFilter_FKeyPressed(ByVal Key As System.Windows.Forms.Keys) _
        Handles msgFilter.FKeyPressed
        If System.Windows.Forms.Form.ActiveForm Is Me.ParentForm Then
            Select Case Key
                Case Keys.F1
                    RaiseEvent FKeyPressed(at_FKeysEnum.F1, Nothing)
                Case Keys.F2
                    RaiseEvent FKeyPressed(at_FKeysEnum.F2, Nothing)
                Case Keys.F3
                    RaiseEvent FKeyPressed(at_FKeysEnum.F3, Nothing)
                Case Keys.F4
                    RaiseEvent FKeyPressed(at_FKeysEnum.F4, Nothing)
                Case Keys.F5
                    RaiseEvent FKeyPressed(at_FKeysEnum.F5, Nothing)
                Case Keys.F6
                    RaiseEvent FKeyPressed(at_FKeysEnum.F6, Nothing)
                Case Keys.F7
                    RaiseEvent FKeyPressed(at_FKeysEnum.F7, Nothing)
                Case Keys.F8
                    RaiseEvent FKeyPressed(at_FKeysEnum.F8, Nothing)
                Case Keys.F9
                    RaiseEvent FKeyPressed(at_FKeysEnum.F9, Nothing)
                Case Keys.F10
                    RaiseEvent FKeyPressed(at_FKeysEnum.F10, Nothing)
                Case Keys.F11
                    RaiseEvent FKeyPressed(at_FKeysEnum.F11, Nothing)
                Case Keys.F12
                    RaiseEvent FKeyPressed(at_FKeysEnum.F12, Nothing)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Enter is passed on only by the control on the form that holds the focus, also when that
    ''' form lies inside another window.
    ''' </summary>
    Private Sub msgFilter_SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys) Handles msgFilter.SpecialKeyPressed
        If Me.ParentForm IsNot Nothing AndAlso Me.ParentForm.ContainsFocus Then RaiseEvent SpecialKeyPressed(Key)
    End Sub

    ''' <summary>
    ''' Watches raw key-down messages before dispatch and reports the relevant keys as events to the
    ''' enclosing control.
    ''' </summary>
    Private Class MyAppFilter
        Implements IMessageFilter

        Public Event FKeyPressed(ByVal Key As System.Windows.Forms.Keys)
        Public Event SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys)


        ''' <summary>
        ''' The Win32 key-down message number.
        ''' </summary>
        Private Const WM_KEYDOWN As Integer = 256
        ''' <summary>
        ''' The Win32 system key-down message number, which F10 comes as.
        ''' </summary>
        Private Const WM_SYSKEYDOWN As Integer = 260

        ''' <summary>
        ''' The function never assigns a result, so it returns False and every message still goes on
        ''' to normal dispatch. The filter only observes. For these keys WParam is the virtual-key
        ''' code, which equals the Keys value (F1 = 112 to F12 = 123), so the Case range works on it
        ''' directly.
        ''' </summary>
        Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean _
            Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case WM_KEYDOWN
                    Select Case m.WParam.ToInt32
                        Case Keys.F1 To Keys.F12
                            RaiseEvent FKeyPressed(m.WParam.ToInt32)
                        ' Enter is reported separately so the control can deliver it only to the
                        ' form holding focus.
                        Case Keys.Enter
                            RaiseEvent SpecialKeyPressed(m.WParam.ToInt32)
                    End Select
                Case WM_SYSKEYDOWN
                    ' F10 comes so on its own, every other key only with Alt held down.
                    If m.WParam.ToInt32 = Keys.F10 Then RaiseEvent FKeyPressed(m.WParam.ToInt32)
            End Select
        End Function
    End Class

End Class
