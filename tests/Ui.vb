''' <summary>
''' Drives the forms as a user does, under Xvfb: a window manager (openbox) so that windows are
''' activated and take the keyboard, keys and mouse clicks through xdotool (real X input events).
''' </summary>
Public Module Ui
    Private wm As Process

    Public Sub StartWindowManager()
        If wm IsNot Nothing Then Return
        wm = Process.Start(New ProcessStartInfo("openbox") With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not wm.HasExited Then wm.Kill()
        Threading.Thread.Sleep(700)
    End Sub

    Private Sub Xdo(args As String)
        Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>xdotool key names: F6, Return, ctrl+a ...</summary>
    Public Sub Press(ParamArray keys() As String)
        Xdo("key --delay 40 " & String.Join(" ", keys))
    End Sub

    Public Sub Type(text As String)
        Xdo("type --delay 30 '" & text & "'")
    End Sub

    Public Sub Click(c As Control, Optional times As Integer = 1, Optional at As Point? = Nothing)
        Dim p = c.PointToScreen(If(at, New Point(c.Width \ 2, c.Height \ 2)))
        Xdo("mousemove " & p.X & " " & p.Y & " click --repeat " & times & " --delay 80 1")
    End Sub

    Public Function Find(Of T As Control)(form As Control, name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks the button of the open message box whose caption is given.</summary>
    Public Sub Answer(button As String)
        Dim box = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "MessageBoxForm")
        Click(box.Controls.Cast(Of Control)().Single(Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = button))
    End Sub

    ''' <summary>
    ''' Calls show (a ShowDialog, or a Show) and runs the steps one per timer tick, so the forms
    ''' handle each key between two steps, also inside their modal loops (ShowDialog, MsgBox).
    ''' A failing step, or a dialog still open after the last step, closes the dialogs and fails.
    ''' </summary>
    Public Sub Drive(show As Action, ParamArray steps() As Action)
        StartWindowManager()
        Dim i = 0, extra = 0, shown = False, failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 350}
        AddHandler t.Tick, Sub()
                               Try
                                   If failure IsNot Nothing Then Return
                                   If i = 0 AndAlso Form.ActiveForm Is Nothing AndAlso extra < 10 Then
                                       extra += 1                   ' the window manager has not activated the form yet
                                   ElseIf i < steps.Length Then
                                       extra = 0
                                       i += 1 : steps(i - 1)()
                                   ElseIf Not shown Then
                                       extra += 1
                                       If extra > 8 Then Throw New Exception("the dialog is still open after the last step")
                                   End If
                               Catch ex As Exception
                                   failure = ex
                                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList() : f.Close() : Next
                               End Try
                           End Sub
        t.Start()
        Try
            show()
            shown = True
            While i < steps.Length AndAlso failure Is Nothing
                Application.DoEvents() : Threading.Thread.Sleep(10)
            End While
            For n = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(10) : Next
        Finally
            t.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("step " & i & ": " & failure.Message, failure)
    End Sub
End Module
