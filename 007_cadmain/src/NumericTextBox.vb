''' <summary>
''' A text box for the option pages' numbers: keys other than digits, the decimal point, the minus
''' sign and editing keys are refused.
''' </summary>
Public Class NumericTextBox
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = "-"c) Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub
End Class
