''' <summary>
''' Stand-in for a member of the framework's MaskedTextBox that Mono's Windows Forms leaves out:
''' ValidateText throws NotImplementedException there. Compiled into AControlsNet, used by A_TextV3.
''' ValidateText converts the text to ValidatingType with that type's Parse(String, IFormatProvider)
''' in the box's Culture, and gives Nothing when there is no ValidatingType, the mask is not complete
''' or the text does not convert.
''' </summary>
Public Class ValidatingMaskedTextBox
    Inherits System.Windows.Forms.MaskedTextBox

    Public Shadows Function ValidateText() As Object
        If ValidatingType Is Nothing OrElse (Mask <> "" AndAlso Not MaskCompleted) Then Return Nothing
        If ValidatingType Is GetType(String) Then Return Text
        Dim parse = ValidatingType.GetMethod("Parse", New Type() {GetType(String), GetType(IFormatProvider)})
        If parse Is Nothing Then Return Nothing
        Try
            Return parse.Invoke(Nothing, New Object() {Text, Culture})
        Catch ex As Reflection.TargetInvocationException
            Return Nothing
        End Try
    End Function
End Class
