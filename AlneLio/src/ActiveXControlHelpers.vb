''' <summary>
''' Helpers the COM user controls (iuc*) share: colour conversion for COM hosts, and the focus and
''' validation handling a Windows Forms control needs inside a VB6 form.
''' </summary>
Friend Module ActiveXControlHelpers

    ''' <summary>OLE_COLOR (as a VB6 host passes it, system colours included) to a Color.</summary>
    Public Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>A Color to the OLE_COLOR a VB6 host expects (&amp;HBBGGRR, or a system colour).</summary>
    Public Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    ''' <summary>
    ''' A VB6 user control does not keep the focus itself: when focus is left on the control rather
    ''' than on one of its children, it goes on to the active child, or else to the first child that
    ''' takes focus.
    ''' </summary>
    Public Sub HandleFocus(ByVal ctl As ContainerControl)
        If ctl.Focused Then
            If ctl.ActiveControl IsNot Nothing AndAlso ctl.ActiveControl IsNot ctl Then
                ctl.ActiveControl.Focus()
            Else
                ctl.SelectNextControl(Nothing, True, True, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hooks the validation handler to LostFocus of the control and all of its children, also of
    ''' children added later, so leaving the user control raises its Leave/Validating/Validated.
    ''' </summary>
    Public Sub WireUpHandlers(ByVal ctl As Control, ByVal ValidationHandler As EventHandler)
        If ctl Is Nothing Then Return
        AddHandler ctl.LostFocus, ValidationHandler
        AddHandler ctl.ControlAdded, Sub(sender As Object, e As ControlEventArgs) WireUpHandlers(e.Control, ValidationHandler)
        For Each child As Control In ctl.Controls
            WireUpHandlers(child, ValidationHandler)
        Next
    End Sub
End Module
