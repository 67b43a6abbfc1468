''' <summary>
''' A text box for the option pages' numbers: keys other than digits, the minus sign and editing
''' keys are refused, and the decimal point too until ApprovalDouble allows it.
''' </summary>
Public Class NumericTextBox
    Inherits System.Windows.Forms.TextBox

    Private _double As Boolean

    ''' <summary>
    ''' The box takes decimal numbers from now on.
    ''' </summary>
    Public Sub ApprovalDouble()
        _double = True
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "-"c OrElse (_double AndAlso e.KeyChar = "."c)) Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub
End Class
