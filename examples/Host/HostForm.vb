' This example stands in for the VB6 host program that loads AlneLio's COM ActiveX user controls;
' that program is not rebuilt here. It does the host's part and no more: it puts the chosen iuc
' control on its window, sets DB_Server/DB_Database/DB_User/DB_Password/DB_Filliaalnr, calls
' ConnectAndShow, passes F1 to F12 on through VB6_FKeyPressed, lets the embedded form close through
' FormWantsToClose, and shows the work order number of ShowWerkorder/AddWerkorder in a message box
' where the real host would open its work-order screen.
'
' Host.exe planning|onderhoud|activiteiten SERVER DATABASE USER PASSWORD BRANCH
'   e.g. mono Host.exe planning 127.0.0.1,14330 AutoFin sa secret 1

Public Class HostForm
    Inherits Form

    ''' <summary>The iuc control on this window, used late bound as the VB6 host does.</summary>
    Public ReadOnly Control As UserControl

    Public Sub New(ByVal Module_ As String, ByVal Server As String, ByVal Database As String, ByVal User As String, ByVal Password As String, ByVal Branch As Integer)
        Text = "Garage - " & Module_
        ClientSize = New Size(1100, 640)
        KeyPreview = True

        Select Case Module_.ToLowerInvariant
            Case "planning"
                Dim c As New AlneLio.iucPlanningsModule
                AddHandler c.FormWantsToClose, AddressOf Control_FormWantsToClose
                AddHandler c.ShowWerkorder, Sub(nr As Integer) MsgBox("Werkorder " & nr & " openen", MsgBoxStyle.Information, "Werkorder")
                AddHandler c.AddWerkorder, Sub(id As Integer) MsgBox("Nieuwe werkorder voor afspraak " & id, MsgBoxStyle.Information, "Werkorder")
                Control = c
            Case "onderhoud"
                Dim c As New AlneLio.iucPlanningsModuleOnderhoud
                AddHandler c.FormWantsToClose, AddressOf Control_FormWantsToClose
                Control = c
            Case "activiteiten"
                Dim c As New AlneLio.iucOnderhoudActiviteiten
                AddHandler c.FormWantsToClose, AddressOf Control_FormWantsToClose
                Control = c
            Case Else
                Throw New ArgumentException("Unknown control '" & Module_ & "': planning, onderhoud or activiteiten")
        End Select

        Control.Dock = DockStyle.Fill
        Controls.Add(Control)
        Dim iuc As Object = Control
        iuc.DB_Server = Server
        iuc.DB_Database = Database
        iuc.DB_User = User
        iuc.DB_Password = Password
        iuc.DB_Filliaalnr = Branch
        iuc.ConnectAndShow()
    End Sub

    Private Sub HostForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
            Dim iuc As Object = Control
            iuc.VB6_FKeyPressed(CInt(e.KeyCode - Keys.F1 + 1))
            e.Handled = True
        End If
    End Sub

    ''' <summary>The embedded form asks to close: allow it and close this window too.</summary>
    Private Sub Control_FormWantsToClose(ByRef AllowClose As Boolean)
        AllowClose = True
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub
End Class

Public Module Program
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        If args.Length < 6 Then
            Console.Error.WriteLine("Host.exe planning|onderhoud|activiteiten SERVER DATABASE USER PASSWORD BRANCH")
            Environment.Exit(2)
        End If
        Application.EnableVisualStyles()
        Application.Run(New HostForm(args(0), args(1), args(2), args(3), args(4), CInt(args(5))))
    End Sub
End Module
