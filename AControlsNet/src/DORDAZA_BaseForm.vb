' Extends a form that carries a status label and an F-key control, and re-raises the F-key
' control's key events and its child controls' focus changes as the form's own events. Each
' control added to the form gets GotFocus and LostFocus handlers through AttachEvent, which
' recurses into GroupBox and Panel containers. The LostFocus handler also records the control in
' m_LastActiveControl before raising ControlLostFocus. StatusMode picks the label's shield image
' and text color from the mode's numeric value.
Imports System.ComponentModel

<CLSCompliant(False)> _
Partial Public Class DORDAZA_BaseForm
    'Enumerations
    Public Enum StatusModes As Integer
        ''' <summary>
        ''' Several names share one value, so after an alias is assigned the StatusMode getter
        ''' returns the shared number: setting Edit stores 20, which compares equal to Question,
        ''' Muteerbaar_Modus, Message and Blue.
        ''' </summary>
        Clear = 0
        Ok = 10
        Question = 20
        Warning = 30
        [Error] = 40
        Normaal_Modus = Ok
        ItemFound = Ok
        Filter = Ok
        Edit = Question
        Muteerbaar_Modus = Question
        Message = Question
        Blue = Question
        NotFound = Warning
        Error_Modus = [Error]
        Red = [Error]
    End Enum
    'private vars
    Dim imgShieldQuestion As Image = My.Resources.ShieldQuestion
    Dim imgShieldWarning As Image = My.Resources.ShieldWarning
    Dim imgShieldError As Image = My.Resources.ShieldError
    Dim imgShieldOk As Image = My.Resources.ShieldOk
    ''' <summary>
    ''' Starts as Clear (0), but the label does not change until the StatusMode setter runs.
    ''' </summary>
    Dim m_Status As StatusModes
    ''' <summary>
    ''' Nothing until some hooked control first loses focus; only Control_LostFocus writes it.
    ''' </summary>
    Dim m_LastActiveControl As Control

    'Events
    Event FKeyPressed(ByVal Button As A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs)
    Event SpecialKeyPressed(ByVal Key As Keys)
    Event ControlGotFocus(ByVal sender As Object, ByVal e As EventArgs)
    Event ControlLostFocus(ByVal sender As Object, ByVal e As EventArgs)
    'events
    Private Sub A_FkeysControl1_FKeyPressed(ByVal Button As A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles A_FkeysControl1.FKeyPressed
        RaiseEvent FKeyPressed(Button, e)
    End Sub
    ''' <summary>
    ''' Fires only for controls added directly to the form. Children of a GroupBox or Panel are
    ''' reached by AttachEvent's recursion at this moment, so controls put into such a container
    ''' afterwards get no handlers.
    ''' </summary>
    Private Sub DORDAZA_BaseForm_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        AttachEvent(e.Control, "gotfocus")
        AttachEvent(e.Control, "lostfocus")
    End Sub
    Private Sub DORDAZA_BaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    'events
    Private Sub Control_GotFocus(ByVal sender As System.Object, ByVal e As EventArgs)
        RaiseEvent ControlGotFocus(sender, e)
    End Sub
    Private Sub Control_LostFocus(ByVal sender As System.Object, ByVal e As EventArgs)
        ' Stored before the event is raised, so a ControlLostFocus handler already sees this
        ' control in LastActiveControl.
        m_LastActiveControl = sender
        RaiseEvent ControlLostFocus(sender, e)
    End Sub
    'methods
    Private Sub AttachEvent(ByRef BaseControl As Control, ByVal [Event] As String)
        ' Containers get no handlers themselves; only their children do, and nested GroupBox or
        ' Panel levels are walked recursively.
        If TypeOf BaseControl Is GroupBox OrElse TypeOf BaseControl Is Panel Then
            For Each ctrl As Control In BaseControl.Controls
                AttachEvent(ctrl, [Event])
            Next
        Else
            ' ToLower makes the event name case-insensitive; a name other than these two attaches
            ' nothing.
            Select Case [Event].ToLower
                Case "gotfocus"
                    ' Each typed branch binds the handler through the event as seen from that
                    ' class's static type, so a GotFocus declared in that class would be the one
                    ' used; every other control uses Control.GotFocus.
                    If TypeOf BaseControl Is A_TextV3 Then
                        ' Is textcontrol
                        Dim textControl As A_TextV3
                        textControl = DirectCast(BaseControl, A_TextV3)
                        AddHandler textControl.GotFocus, AddressOf Control_GotFocus

                    ElseIf TypeOf BaseControl Is A_Checkbox Then
                        'checkbox control
                        Dim cb As A_Checkbox
                        cb = DirectCast(BaseControl, A_Checkbox)
                        AddHandler cb.GotFocus, AddressOf Control_GotFocus

                    ElseIf TypeOf BaseControl Is A_ComboBox Then
                        'combobox control
                        Dim cb As A_ComboBox
                        cb = DirectCast(BaseControl, A_ComboBox)
                        AddHandler cb.GotFocus, AddressOf Control_GotFocus

                    ElseIf TypeOf BaseControl Is A_DatumHerhaalSelector Then
                        'A_datumherhaalCOntrol
                        Dim selector As A_DatumHerhaalSelector
                        selector = DirectCast(BaseControl, A_DatumHerhaalSelector)
                        AddHandler selector.GotFocus, AddressOf Control_GotFocus
                    Else
                        AddHandler BaseControl.GotFocus, AddressOf Control_GotFocus
                    End If
                Case "lostfocus"
                    If TypeOf BaseControl Is A_TextV3 Then
                        ' Is textcontrol
                        Dim textControl As A_TextV3
                        textControl = DirectCast(BaseControl, A_TextV3)
                        AddHandler textControl.LostFocus, AddressOf Control_LostFocus

                    ElseIf TypeOf BaseControl Is A_Checkbox Then
                        'checkbox control
                        Dim cb As A_Checkbox
                        cb = DirectCast(BaseControl, A_Checkbox)
                        AddHandler cb.LostFocus, AddressOf Control_LostFocus

                    ElseIf TypeOf BaseControl Is A_ComboBox Then
                        'combobox control
                        Dim cb As A_ComboBox
                        cb = DirectCast(BaseControl, A_ComboBox)
                        AddHandler cb.LostFocus, AddressOf Control_LostFocus

                    ElseIf TypeOf BaseControl Is A_DatumHerhaalSelector Then
                        'A_datumherhaalCOntrol
                        Dim selector As A_DatumHerhaalSelector
                        selector = DirectCast(BaseControl, A_DatumHerhaalSelector)
                        AddHandler selector.LostFocus, AddressOf Control_LostFocus
                    Else
                        AddHandler BaseControl.LostFocus, AddressOf Control_LostFocus
                    End If
            End Select
        End If
    End Sub
    Private Sub A_FkeysControl1_SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys) Handles A_FkeysControl1.SpecialKeyPressed
        RaiseEvent SpecialKeyPressed(Key)
    End Sub
    'Properties
    Public ReadOnly Property LastActiveControl() As Control
        Get
            Return m_LastActiveControl
        End Get
    End Property
    Public ReadOnly Property FKeysControl() As A_FkeysControl
        Get
            Return A_FkeysControl1
        End Get
    End Property
    Public Property StatusText() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal value As String)
            lblStatus.Text = value
        End Set
    End Property
    Public Property StatusMode() As StatusModes
        Get
            Return m_Status
        End Get
        Set(ByVal value As StatusModes)
            m_Status = value
            ' Aliases resolve to the same value, so NotFound (30) lands in the Warning case with
            ' the warning shield and DarkRed text. Clear (0), and any number other than 10, 20, 30
            ' or 40, falls to Case Else.
            Select Case value
                Case StatusModes.Ok
                    lblStatus.Image = imgShieldOk
                    lblStatus.ForeColor = Color.Black
                Case StatusModes.Question
                    lblStatus.Image = imgShieldQuestion
                    lblStatus.ForeColor = Color.DarkBlue
                Case StatusModes.Warning
                    lblStatus.Image = imgShieldWarning
                    lblStatus.ForeColor = Color.DarkRed
                Case StatusModes.Error
                    lblStatus.Image = imgShieldError
                    lblStatus.ForeColor = Color.DarkRed
                Case Else
                    lblStatus.Image = Nothing
                    lblStatus.ForeColor = Color.Black
                    ' Only this path changes the text, so switching to Clear after setting
                    ' StatusText wipes the message, while every other mode keeps it.
                    lblStatus.Text = ""
            End Select

        End Set
    End Property

End Class
