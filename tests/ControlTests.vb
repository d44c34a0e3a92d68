Imports A_Controls_Net

''' <summary>
''' The controls of AControlsNet on a real DORDAZA_BaseForm, shown under Xvfb and typed into.
''' </summary>
Public Class ControlTests
    Private Shared Function ShowForm(ParamArray controls() As Control) As DORDAZA_BaseForm
        Dim form As New DORDAZA_BaseForm()
        Dim top As Integer = 10
        For Each c As Control In controls
            c.Top = top : c.Left = 10 : c.Width = 300
            top += c.Height + 10
            form.Controls.Add(c)
        Next
        form.Show()
        form.Activate()
        Application.DoEvents()
        Return form
    End Function

    Private Shared Sub TypeInto(control As Control, keys As String)
        control.Focus()
        Application.DoEvents()
        SendKeys.SendWait(keys)
        For i = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    <Fact>
    Public Sub NumericTextTakesOnlyDigitsAndGivesANumber()
        Dim txt As New A_TextV3() With {.ControlStyle = Enums.ControlStyles.Numeric}
        Dim other As New A_TextV3()
        Dim form = ShowForm(txt, other)
        Try
            TypeInto(txt, "1a2b3")
            other.Focus()
            Application.DoEvents()
            Assert.Equal(123.0, CDbl(txt.Value))
        Finally
            form.Close()
        End Try
    End Sub
End Class
