' Hosts a maintenance form inside a COM-visible user control so an ActiveX container can embed it.
' The host sets the connection properties and the branch number. Once server, database, user and
' password are all non-empty, LoadChildForm builds one data connection object, creates the child
' form with it, and docks the form borderless inside this control. Setting DB_Server triggers that
' load, so setting it last is enough; otherwise ConnectAndShow must be called after the values are
' in place. After loading, function keys from the host are forwarded to the form, and the form's
' close attempts become a FormWantsToClose event that the host answers.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComClass(iucOnderhoudActiviteiten.ClassId, iucOnderhoudActiviteiten.InterfaceId, iucOnderhoudActiviteiten.EventsId)> _
Public Class iucOnderhoudActiviteiten
    Inherits UserControl

    ''' <summary>
    ''' These three GUIDs, fed to the ComClass attribute, fix the COM identities of the class, its
    ''' interface and its event interface.
    ''' </summary>
    Public Const ClassId As String = "40520cdd-160a-41f9-b73f-934f3e9973e2"
    Public Const InterfaceId As String = "9bd1b5d9-25a7-4926-a998-0d1f8a1d1a2b"
    Public Const EventsId As String = "4d6278c2-d50b-495a-874b-1bf5c6f9d706"

#Region " JALNOMEX Driver Code (do not change this) "

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

#Region " Standard Click/DblClick Support for Interop Projects "
    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        ' The COM events take no arguments, so the sender and EventArgs of the base click are
        ' dropped.
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    Public Property ForegroundColor() As Integer
        Get
            ' Converts between the framework Color and the integer OLE color form used by COM
            ' callers, in both directions.
            ForegroundColor = ActiveXControlHelpers.GetOleColorFromColor(ForeColor)
        End Get
        Set(ByVal Value As Integer)
            ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            BackgroundColor = ActiveXControlHelpers.GetOleColorFromColor(BackColor)
        End Get
        Set(ByVal Value As Integer)
            BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Overrides Property BackgroundImage() As Image
        Get
            ' The getter always reports no image, and the setter always clears the base image,
            ' showing the message only when a non-null image was supplied.
            BackgroundImage = Nothing
        End Get
        Set(ByVal Value As Image)
            If Not Value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, " + _
                       "please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    ' VB6 UserControl.Refresh was a public method
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ' VB6 UserControl's don't take focus
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
#End Region

#Region " Control Specific Code Goes Here "

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        OnCreateControl()
    End Sub

    ''' <summary>
    ''' Set once the child form has been built, which keeps LoadChildForm from creating a second
    ''' connection and form; later changes to the connection properties do not affect a form that is
    ''' already loaded.
    ''' </summary>
    Private m_ChildFormLoaded As Boolean = False
    Private m_Server As String = Nothing
    Private m_Database As String = Nothing
    Private m_User As String = Nothing
    Private m_Password As String = Nothing
    ''' <summary>
    ''' LoadChildForm does not check this value, so the branch number must be set before the load is
    ''' triggered; until then it is zero.
    ''' </summary>
    Private m_Filiaalnr As Integer = Nothing

    Private m_frm As frmOnderhoudActiviteiten

#Region "TabStop"

    'Make sure you get Enter/Leave events (this makes sure you know when the
    ' focus leaves your control)
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If (m.Msg = &H7) Then
            OnEnter(New System.EventArgs())
        ElseIf (m.Msg = &H210) Then
            ' Forward focus message to con tained control when ucOverview control receives the focus
            ' WM_PARENTNOTIFY from a child on a left or right button-down. Enter is raised only if
            ' focus was not already inside the control.
            If m.WParam.ToInt32() = &H201 OrElse m.WParam.ToInt32() = &H204 Then
                If Not Me.ContainsFocus Then OnEnter(New System.EventArgs())
            End If

        ElseIf m.Msg = &H2 Then
            ' App is closing - don't hand back to VB6
            If Not IsDisposed AndAlso Not Disposing Then
                Dispose()
            End If

        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As _
            System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Each child added to this control is handed to WireUpHandlers together with
        ' ValidationHandler, so the handler can be raised from events of the children.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Runs the control-level sequence only once focus is outside the control entirely: Leave, then
    ''' Validating, then either refocus or Validated. If a Validating handler sets Cancel and a
    ''' child is still active, that child gets focus back and Validated is not raised; with
    ''' CausesValidation off, only Leave is raised.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Don't fire if focus moved to a sibling.
        If Me.ContainsFocus Then Return

        OnLeave(e)
        If Me.CausesValidation Then
            Dim args As New CancelEventArgs()
            OnValidating(args)
            If args.Cancel AndAlso Not Me.ActiveControl Is Nothing Then
                Me.ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Raised when the embedded form tries to close; a handler that sets AllowClose to True lets
    ''' the next close attempt succeed.
    ''' </summary>
    Public Event FormWantsToClose(ByRef AllowClose As Boolean)

    ''' <summary>
    ''' Created once in LoadChildForm and handed to the child form's constructor.
    ''' </summary>
    Private WithEvents g_DC As JalvoVio.JalvoVio

    Public Property DB_Server() As String
        Get
            DB_Server = m_Server
        End Get
        Set(ByVal value As String)
            m_Server = value
            ' Only this setter triggers loading, so assigning the server after the other
            ' connection values shows the form at once; if it is assigned first, nothing loads
            ' until ConnectAndShow.
            LoadChildForm()
        End Set
    End Property

    Public Property DB_Database() As String
        Get
            DB_Database = m_Database
        End Get
        Set(ByVal value As String)
            m_Database = value
        End Set
    End Property

    Public Property DB_User() As String
        Get
            DB_User = m_User
        End Get
        Set(ByVal value As String)
            m_User = value
        End Set
    End Property

    Public Property DB_Password() As String
        Get
            DB_Password = m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property

    Public Property DB_Filliaalnr() As Integer
        Get
            Return m_Filiaalnr
        End Get
        Set(ByVal value As Integer)
            m_Filiaalnr = value
        End Set
    End Property

    Public Sub ConnectAndShow()
        LoadChildForm()
    End Sub

    Private m_FormMayClose As Boolean = False
    ''' <summary>
    ''' Attached to the child form in LoadChildForm. Each close is cancelled while m_FormMayClose is
    ''' False. The field is passed ByRef through the event, so if the host sets it True, the current
    ''' close is still cancelled but later closes are no longer intercepted.
    ''' </summary>
    Private Sub frmOnderhoud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If m_FormMayClose = False Then
            e.Cancel = True
            RaiseEvent FormWantsToClose(m_FormMayClose)
        End If
    End Sub

    Public Sub VB6_FKeyPressed(ByVal FKey As Int32)
        If m_frm IsNot Nothing Then
            ' Numbers 1 to 12 map to the matching F-key value passed to the form's handler; any
            ' other number, or a call before the form is loaded, does nothing.
            Select Case FKey
                Case 1
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F1, Nothing)
                Case 2
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F2, Nothing)
                Case 3
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F3, Nothing)
                Case 4
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4, Nothing)
                Case 5
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F5, Nothing)
                Case 6
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6, Nothing)
                Case 7
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F7, Nothing)
                Case 8
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8, Nothing)
                Case 9
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9, Nothing)
                Case 10
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F10, Nothing)
                Case 11
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F11, Nothing)
                Case 12
                    m_frm.frmOnderhoudActiviteiten_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12, Nothing)
            End Select
        End If
    End Sub

    Private Sub LoadChildForm()
        ' In VB a string compared with Nothing is treated as empty, so empty strings count as
        ' missing too. For example, with server, database and user set but password "", the form
        ' stays unloaded. The branch number is not part of this check.
        Dim bAllFieldsFilledIn As Boolean = (m_ChildFormLoaded = False AndAlso m_Database <> Nothing AndAlso m_Password <> Nothing AndAlso m_Server <> Nothing AndAlso m_User <> Nothing)
        If bAllFieldsFilledIn = True Then
            ' The flag is set before construction, so if creating the connection or form throws,
            ' later calls will not retry the load.
            m_ChildFormLoaded = True
            g_DC = New JalvoVio.JalvoVio(m_Server, m_Database, m_User, m_Password, m_Filiaalnr)
            m_frm = New frmOnderhoudActiviteiten(g_DC)
            AddHandler m_frm.FormClosing, AddressOf frmOnderhoud_FormClosing
            ' A non-top-level, borderless form can be added as a child control; docking with Fill
            ' makes it cover this control, and it scrolls when its content is larger.
            m_frm.TopLevel = False
            m_frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            m_frm.AutoScroll = True
            m_frm.Dock = Windows.Forms.DockStyle.Fill
            Me.Controls.Add(m_frm)
            m_frm.Show()
        End If

    End Sub


    Private Sub iuc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

#End Region

End Class
