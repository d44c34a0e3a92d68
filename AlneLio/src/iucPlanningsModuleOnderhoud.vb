Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports JalvoVio
Imports System.Windows.Forms

Imports System.ComponentModel
Imports System.Security.Permissions
Imports A_Controls_Net.A_FkeysControl
Imports System.Runtime.InteropServices


''' <summary>
''' COM-visible host for frmOnderhoud. The host sets DB_Server, DB_Database, DB_User and
''' DB_Password, and optionally DB_Filliaalnr, then calls ConnectAndShow. The form is created
''' once and fills the whole control.
''' </summary>
Public Class iucPlanningsModuleOnderhoud
    Inherits UserControl


#Region "COM GUIDs"
    ' These GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "83dfba2e-184d-4943-9fd9-3836de5f8f2c"
    Public Const InterfaceId As String = "daec4a9d-dcb0-4a88-b858-4425b16627bb"
    Public Const EventsId As String = "925de96a-1c5d-45dc-831a-e85275699a67"
#End Region

#Region "Interface Members"

#Region " Component Events "

    ' Click
    Public Shadows Event Click()

    ' DblClick
    Public Shadows Event DblClick()

#End Region

#Region " Component Properties "


    ' Visible
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    ' Enabled
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ' ForegroundColor
    Public Property ForegroundColor() As Integer
        Get
            ' The host sees colors as OLE color integers, so the value is converted both ways
            ' through ActiveXControlHelpers.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ' BackgroundColor
    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ' BackgroundImage
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            ' Always reports no image, which matches the setter: any image it is given is
            ' cleared.
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If Not value Is Nothing Then
                ' GetHbitmap in the .NET wrapper for GDI+ leaks like a sieve
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If

            ' always set to null so we don't have to squelch the annoying exception thrown by GetHbitmap
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region

#Region " Component Methods "

    ' Refresh
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#End Region 'Interface Members


#Region "OLE-to-WinForms Focus Management Fixes"

    ' This fixes the case where the ESC (or any) key won't work for UserControls hosted on pages.
    ' MSDN KB 813808: BUG: ESC Key Cannot Be Captured by Using CommandButton
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

#End Region

#Region "Custom Constructor"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This call is required for compatibility with the 
        ' Framework APIs when accessing a control outside 
        ' the creation thread.
        Me.OnCreateControl()


    End Sub

#End Region

#Region "WinForm Control Focus Fixes"


    ' This makes sure the user doesn't need to click twice on a control to put it
    ' in design mode. For example, if you put an UpDown control inside a GroupBox
    ' the UpDown control doesn't get the focus while in design mode.
    '
    ' Overrides the WM_SETFOCUS and WM_PARENTNOTIFY message handlers
    ' found in the .NET Framework's Control.WndProc method.
    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_DESTROY As Integer = &H2
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204


        ' Enter is raised here from the raw message. Every message still reaches
        ' MyBase.WndProc below.
        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New EventArgs)
        ElseIf (m.Msg = WM_PARENTNOTIFY) Then
            ' For WM_PARENTNOTIFY, WParam is compared with the mouse button messages, so a
            ' click on a child counts as entering this control.
            If (m.WParam.ToInt32 = WM_LBUTTONDOWN) OrElse _
               (m.WParam.ToInt32 = WM_RBUTTONDOWN) Then
                ' NOTE: We can't use Me.Focused because it includes the Focused state of
                ' any child controls. And if a control is already focused then we won't get focus.
                ' Also note when designer activated first time, it hosts the control in a new control.
                ' So we can't simply use MyBase.DesignMode in place of ContainsFocus, either.
                If Not ContainsFocus Then
                    Me.OnEnter(New EventArgs)
                End If
            End If
        Else
            ' Dispose the control when its window is destroyed and it
            ' hasn't been disposed yet.
            If (m.Msg = WM_DESTROY) AndAlso Not IsDisposed AndAlso Not Disposing Then
                ' The IsDisposed and Disposing checks stop a destroy that happens during
                ' disposal from disposing a second time.
                Dispose()
            End If
        End If

        ' This runs for every message, including WM_DESTROY after the Dispose above.
        MyBase.WndProc(m)
    End Sub


    ' This makes sure the user doesn't need to click twice to cause 
    ' a Validating event to execute. The only unfortunate part about 
    ' all this code is that it's necessary for all controls hosted 
    ' inside and ActiveX control! And also note that we only fix this 
    ' behavior when you click on a control in the UserControl that is
    ' focusable and that is causing the user control to lose focus. 
    ' If you click on a non-focusable control, like a Label control or 
    ' active text from a ToolTip control, then validation won't be fixed. 
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Only children added directly to this control raise ControlAdded here. The form added
        ' by LoadChildForm is one of them.
        ActiveXControlHelpers.WireUpHandlers(e.Control, _
        New System.EventHandler(AddressOf ValidationHandler))
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, _
    ByVal e As System.EventArgs)
        ' Prevent validation if the mouse click activated
        ' the UserControl. This covers the scenario where
        ' the control is an MdiChild and you activate the 
        ' UserControl by clicking on it and its not the 
        ' currently active MDI Child.
        If ContainsFocus Then Exit Sub

        ' Raise the LostFocus Event
        OnLeave(e)

        ' Validating runs only when CausesValidation is set. Leave has already been raised
        ' either way.
        If CausesValidation Then
            ' Fire Validating
            Dim validationArgs As New System.ComponentModel.CancelEventArgs
            OnValidating(validationArgs)
            ' A cancelled validation pulls focus back to the active child. With no active
            ' child, Validated is raised as if validation passed.
            If validationArgs.Cancel AndAlso Not ActiveControl Is Nothing Then
                ActiveControl.Focus()
            Else
                ' Fire Validated
                OnValidated(e)
            End If
        End If
    End Sub

#End Region

#Region "Programmer Code"


    ''' <summary>
    ''' Created only by LoadChildForm, from the DB_* values read at that moment.
    ''' </summary>
    Private WithEvents g_DC As JalvoVio.JalvoVio

    ''' <summary>
    ''' The DB_* properties are only stored. Changing them after ConnectAndShow has loaded the
    ''' form has no effect.
    ''' </summary>
    Public Property DB_Server() As String
        Get
            Return m_Server
        End Get
        Set(ByVal value As String)
            m_Server = value
        End Set
    End Property
    Private m_Server As String
    Public Property DB_Database() As String
        Get
            Return Me.m_Database
        End Get
        Set(ByVal value As String)
            m_Database = value
        End Set
    End Property
    Private m_Database As String
    Public Property DB_User() As String
        Get
            Return Me.m_User
        End Get
        Set(ByVal value As String)
            m_User = value
        End Set
    End Property
    Private m_User As String
    Public Property DB_Password() As String
        Get
            Return Me.m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property
    Private m_Password As String
    ''' <summary>
    ''' LoadChildForm does not check this value, so 0 is passed when the host never sets it.
    ''' </summary>
    Public Property DB_Filliaalnr() As Integer
        Get
            Return Me.m_Filiaalnr
        End Get
        Set(ByVal value As Integer)
            m_Filiaalnr = value
        End Set
    End Property
    Private m_Filiaalnr As Integer
    Private m_ChildFormLoaded As Boolean = False
    Private m_frm As frmOnderhoud
    ''' <summary>
    ''' Every close is cancelled while m_FormMayClose is False. The field is passed ByRef, so a
    ''' host that sets AllowClose to True stores that answer there. The current close stays
    ''' cancelled, and the next close goes through. Nothing shown resets the field to False.
    ''' </summary>
    Private Sub frmOnderhoud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not Me.m_FormMayClose Then
            e.Cancel = True
            RaiseEvent FormWantsToClose(Me.m_FormMayClose)
        End If
    End Sub
    ''' <summary>
    ''' Does nothing, without an error, when the form is already loaded or when a required DB_*
    ''' string is missing. The host can call it again after setting the values.
    ''' </summary>
    Public Sub ConnectAndShow()
        LoadChildForm()
    End Sub
    ''' <summary>
    ''' A host handler may set AllowClose to True to permit the next close of the embedded form.
    ''' </summary>
    Event FormWantsToClose(ByRef AllowClose As Boolean)
    Private m_FormMayClose As Boolean = False

#Region "FKeys for VB6"
    ''' <summary>
    ''' Maps the host key numbers 1 to 12 onto F1 to F12. Any other number, or a call made
    ''' before the form is loaded, is ignored.
    ''' </summary>
    Public Sub VB6_FKeyPressed(ByVal FKey As Integer)
        If Not m_frm Is Nothing Then
            Select Case FKey
                Case 1
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F1, Nothing)
                Case 2
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F2, Nothing)
                Case 3
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F3, Nothing)
                Case 4
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F4, Nothing)
                Case 5
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F5, Nothing)
                Case 6
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F6, Nothing)
                Case 7
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F7, Nothing)
                Case 8
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F8, Nothing)
                Case 9
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F9, Nothing)
                Case 10
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F10, Nothing)
                Case 11
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F11, Nothing)
                Case 12
                    m_frm.frmOnderhoud_FKeyPressed(at_FKeysEnum.F12, Nothing)
            End Select
        End If
    End Sub
#End Region
    Private Sub LoadChildForm()
        If Me.m_ChildFormLoaded Then
            Return
        End If
        ' In VB, comparing a String with Nothing is also true for an empty string, so empty
        ' values block loading as well.
        If m_Database = Nothing OrElse m_Password = Nothing OrElse m_Server = Nothing OrElse m_User = Nothing Then
            Return
        End If
        ' The flag is set before the connection object and the form are built. If either
        ' constructor throws, later calls return early and do not retry.
        m_ChildFormLoaded = True
        Me.g_DC = New JalvoVio.JalvoVio(Me.m_Server, Me.m_Database, Me.m_User, Me.m_Password, Me.m_Filiaalnr)
        Me.m_frm = New frmOnderhoud(Me.g_DC)
        ' Lets the host veto the closing of the embedded form.
        AddHandler Me.m_frm.FormClosing, AddressOf frmOnderhoud_FormClosing
        ' A form must stop being top-level before it can be added to Controls, because adding
        ' a top-level form throws.
        Me.m_frm.TopLevel = False
        Me.m_frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.m_frm.AutoScroll = True
        Me.m_frm.Dock = DockStyle.Fill
        Me.Controls.Add(Me.m_frm)
        ' An embedded form stays hidden until Show is called.
        Me.m_frm.Show()
    End Sub

#End Region

    Private Sub iucPlanningsModuleOnderhoud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
