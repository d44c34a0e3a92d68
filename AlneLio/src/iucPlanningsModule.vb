' Hosts a planning form inside a COM-visible Windows Forms user control, so that a VB6 form can
' embed it as an ActiveX control. The host first sets the DB_ connection properties and then calls
' ConnectAndShow, which builds a JalvoVio object once and a frmPlanning on top of it, and docks
' that form borderless inside the control. Later host calls such as Redraw, VB6_AddAppointment and
' VB6_FKeyPressed go to that form, and the form's events come back to the host as COM events.
' Window messages and child focus changes are turned into Enter, Leave, Validating and Validated.
' Closing the embedded form needs the host's consent.
Imports System.Runtime.InteropServices

''' <summary>
''' The three GUIDs are the class, interface and event-interface ids, in that order. They are
''' repeated in ClassId, InterfaceId and EventsId below, so both places must change together.
''' </summary>
<ComClass("43623ecf-1261-4581-8e19-986389bd7ef7", "2d2e6d2f-ebfe-470d-801e-b4345883eb56", "55daa3c4-0860-4580-97fa-6767ea562d8a")> _
Public Class iucPlanningsModule
    Inherits System.Windows.Forms.UserControl


#Region "Windows Form Designer generated code"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' UserControl.OnCreateControl raises Load, so calling it here runs that at construction
        ' instead of waiting for handle creation. The Load handler below is empty.
        OnCreateControl()
    End Sub

#End Region


    Public Const ClassId As String = "43623ecf-1261-4581-8e19-986389bd7ef7"
    Public Const InterfaceId As String = "2d2e6d2f-ebfe-470d-801e-b4345883eb56"
    Public Const EventsId As String = "55daa3c4-0860-4580-97fa-6767ea562d8a"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Windows Control COM Registration
    '
    ' This method will be called when this Windows Control is registered
    ' with COM.  It is necessary to add Windows Control developers' own 
    ' registration code in this method to avoid the default one.  Please
    ' refer to "Windows Control COM Registration" for more information.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <ComRegisterFunction()> Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Windows Control COM Unregistration.
    '
    ' This method will be called when this Windows Control is unregistered
    ' with COM.  It is necessary to add Windows Control developers' own
    ' unregistration code in this method to avoid the default one.  Please
    ' refer to "Windows Control COM Registration" for more information.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' Shadows replaces the inherited EventHandler-style Click with an event that has no arguments,
    ''' which the VB6 host can handle. DblClick follows the same pattern.
    ''' </summary>
    Public Shadows Event Click()
    Public Event DblClick()
    Public Event ShowWerkorder(ByVal WerkorderNummer As Integer)
    ''' <summary>
    ''' AllowClose is passed ByRef. The host sets it to True to let the embedded planning form close
    ''' on its next close attempt.
    ''' </summary>
    Public Event FormWantsToClose(ByRef AllowClose As Boolean)
    Public Event AddWerkorder(ByVal AfspraakID As Integer)

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub


#Region "IInteropUserControl properties & methods"

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' These members are declared again with Shadows so that they belong to this class and so to
    ''' the ComClass-generated interface. Each one only passes through to the base member.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal newValue As Boolean)
            MyBase.Visible = newValue
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal newValue As Boolean)
            MyBase.Enabled = newValue
        End Set
    End Property

    ''' <summary>
    ''' COM sees colors as Integer OLE color values. The helper converts them in both directions,
    ''' and the color is stored on the base ForeColor or BackColor.
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal newValue As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(newValue)
        End Set
    End Property

    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal newValue As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(newValue)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing. The setter always clears the base image and shows a
    ''' message box only when a non-Nothing image is passed.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If

            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region


    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub


    ' Raises the Enter event when the control or one of its children gets focus,
    ' and disposes the control when its window is destroyed by the container (the VB6 form).
    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
   Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' These are the standard Win32 message numbers for the names given.
        Const WM_PARENTNOTIFY As Integer = 528
        Const WM_SETFOCUS As Integer = 7
        Const WM_DESTROY As Integer = 2
        Const WM_LBUTTONDOWN As Integer = 513
        Const WM_RBUTTONDOWN As Integer = 516

        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New EventArgs())
        ElseIf m.Msg = WM_PARENTNOTIFY Then
            ' A mouse press on a child window reaches this control as WM_PARENTNOTIFY, with the
            ' button message in WParam. Enter is raised only if focus is not already inside the
            ' control, so a second click inside does not raise it again.
            If m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN Then
                If Not Me.ContainsFocus Then
                    Me.OnEnter(New EventArgs())
                End If
            End If
        ElseIf m.Msg = WM_DESTROY Then
            ' When the host destroys the window, the control disposes itself. The guard stops
            ' Dispose from starting again while it is already running.
            If Not Me.IsDisposed AndAlso Not Me.Disposing Then
                Me.Dispose()
            End If
        End If

        ' Every message, including the three handled above, still goes on to the base WndProc.
        MyBase.WndProc(m)
    End Sub

    '
    ' When a new Windows Control is added to the control, wire it up
    ' so we can raise focus events correctly
    ' 
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Each newly added child, including the embedded planning form, is handed to the helper
        ' together with ValidationHandler.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Raises Leave and validation only once focus has really left the control. If Validating is
    ''' cancelled and there is an active child, focus goes back to it. Otherwise Validated is
    ''' raised, even for a cancel when ActiveControl is Nothing.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ContainsFocus Then
            Exit Sub
        End If
        OnLeave(e)

        If Me.CausesValidation Then
            Dim c As New System.ComponentModel.CancelEventArgs
            OnValidating(c)
            If c.Cancel = True AndAlso ActiveControl IsNot Nothing Then
                ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Guards LoadChildForm, so the data object and the form are built at most once per control.
    ''' </summary>
    Dim m_ChildFormLoaded As Boolean = False
    Dim m_Server As String = Nothing
    Dim m_Database As String = Nothing
    Dim m_User As String = Nothing
    ''' <summary>
    ''' The connection values stay here until LoadChildForm. In VB a string compared with Nothing is
    ''' treated as empty, so an empty value counts as unset.
    ''' </summary>
    Dim m_Password As String = Nothing
    ''' <summary>
    ''' This value is not checked before loading, so the default of 0 is passed on if the host never
    ''' sets it.
    ''' </summary>
    Dim m_Filiaalnr As Integer = 0
    Dim WithEvents g_DC As JalvoVio.JalvoVio
    ''' <summary>
    ''' Starts False and changes only through the host's ByRef reply to FormWantsToClose.
    ''' </summary>
    Dim m_FormMayClose As Boolean = False

    ''' <summary>
    ''' The host must set these properties before ConnectAndShow. Changes made after the form has
    ''' loaded do not reach the JalvoVio object that was already built.
    ''' </summary>
    Property DB_Server() As String
        Get
            DB_Server = m_Server
        End Get
        Set(ByVal Value As String)
            m_Server = Value
        End Set
    End Property
    Property DB_Database() As String
        Get
            DB_Database = m_Database
        End Get
        Set(ByVal Value As String)
            m_Database = Value
        End Set
    End Property
    Property DB_User() As String
        Get
            DB_User = m_User
        End Get
        Set(ByVal Value As String)
            m_User = Value
        End Set
    End Property
    Property DB_Password() As String
        Get
            DB_Password = m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
        End Set
    End Property
    Property DB_Filliaalnr() As Integer
        Get
            DB_Filliaalnr = m_Filiaalnr
        End Get
        Set(ByVal Value As Integer)
            m_Filiaalnr = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing if the form is already loaded or if a server, database, user or password value
    ''' is missing. In that case it can be called again once they are set.
    ''' </summary>
    Sub ConnectAndShow()
        LoadChildForm()
    End Sub
    ''' <summary>
    ''' This method and the VB6_ methods below do nothing until m_frm exists.
    ''' </summary>
    Sub Redraw()
        If Not m_frm Is Nothing Then
            m_frm.RedrawColumns()
        End If
    End Sub
    ''' <summary>
    ''' The optional -1 values and empty notes are passed through unchanged. How they are read is up
    ''' to frmPlanning.AddAppointment.
    ''' </summary>
    Sub VB6_AddAppointment(ByVal Datum As DateTime, Optional ByVal Werkordernummer As Integer = -1, Optional ByVal MonteurID As Integer = -1, Optional ByVal Duur As Integer = -1, Optional ByVal NotitieAlgemeen As String = "", Optional ByVal NotitieMonteur As String = "")
        If Not m_frm Is Nothing Then
            m_frm.AddAppointment(Datum, Werkordernummer, MonteurID, Duur, NotitieAlgemeen, _
                                 NotitieMonteur)
        End If
    End Sub
    Sub VB6_ShowAppointment(ByVal AfspraakID As Integer)
        If Not m_frm Is Nothing Then
            m_frm.ShowAppointment(AfspraakID)
        End If
    End Sub

    ''' <summary>
    ''' Maps 1 to 12 onto F1 to F12 and ignores any other number, for example 0 or 13. The sender is
    ''' always passed as Nothing.
    ''' </summary>
    Sub VB6_FKeyPressed(ByVal FKey As Integer)
        If Not m_frm Is Nothing Then
            Select Case FKey
                Case 1
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F1, Nothing)
                Case 2
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F2, Nothing)
                Case 3
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F3, Nothing)
                Case 4
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F4, Nothing)
                Case 5
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F5, Nothing)
                Case 6
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F6, Nothing)
                Case 7
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F7, Nothing)
                Case 8
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F8, Nothing)
                Case 9
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F9, Nothing)
                Case 10
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F10, Nothing)
                Case 11
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F11, Nothing)
                Case 12
                    m_frm.frmPlanning_FKeyPressed(A_Controls_Net.A_FkeysControl.at_FKeysEnum.F12, Nothing)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' These two handlers relay the planning form's events to the COM host unchanged.
    ''' </summary>
    Private Sub hndShowWerkorder(ByVal WerkorderNummer As Integer)
        RaiseEvent ShowWerkorder(WerkorderNummer)
    End Sub

    Private Sub hndAddWerkorder(ByVal AfspraakID As Integer)
        RaiseEvent AddWerkorder(AfspraakID)
    End Sub
    
    Dim m_frm As frmPlanning

    Private Sub InteropUserControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The first close attempt is cancelled before the host is asked. For example, if the host sets
    ''' AllowClose to True, this attempt stays cancelled but m_FormMayClose is now True, so the next
    ''' FormClosing is let through.
    ''' </summary>
    Private Sub frmPlanning_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not m_FormMayClose Then
            e.Cancel = True
            RaiseEvent FormWantsToClose(m_FormMayClose) 'Vraag aan hostende ActiveX Control of het de form mag laten sluiten.
        End If
    End Sub

    Private Sub LoadChildForm()
        If Not m_ChildFormLoaded Then
            If Not m_Database = Nothing AndAlso Not m_Password = Nothing AndAlso Not m_Server = Nothing AndAlso Not m_User = Nothing Then
                ' The flag is set before the objects are built, so a later call will not try again
                ' even if construction below throws.
                m_ChildFormLoaded = True
                g_DC = New JalvoVio.JalvoVio(m_Server, m_Database, m_User, m_Password, m_Filiaalnr)
                m_frm = New frmPlanning(g_DC)
                ' The handlers are attached before Show, so events the form raises while it is
                ' showing are already relayed.
                AddHandler m_frm.ShowWerkorder, AddressOf hndShowWerkorder
                AddHandler m_frm.AddWerkorder, AddressOf hndAddWerkorder
                AddHandler m_frm.FormClosing, AddressOf frmPlanning_FormClosing
                ' A Form must have TopLevel set to False before it can be added to another
                ' control's Controls collection.
                m_frm.TopLevel = False
                m_frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                m_frm.AutoScroll = True
                m_frm.Dock = DockStyle.Fill
                ' Adding the form raises ControlAdded, which wires its focus handling to
                ' ValidationHandler.
                Me.Controls.Add(m_frm)
                m_frm.Show()
            End If
        End If
    End Sub

End Class
