''' <summary>
''' The option page of the board's signal display (OptionData.DSigCol): normal colours, or colour by
''' signal (bit 1) with grey for signals without a colour (bit 2) and blinking (bit 4), as the
''' paint dialog's signal page sets the same bits.
''' </summary>
Public Class Signal
    Inherits System.Windows.Forms.UserControl

    Private optNormal As New RadioButton
    Private optSignal As New RadioButton
    Private chkGray As New CheckBox
    Private chkBlink As New CheckBox

    Public Sub New()
        optNormal.Text = Common.UpgradeUtility.ResourcesGetString(7559)
        optSignal.Text = Common.UpgradeUtility.ResourcesGetString(7560)
        chkGray.Text = Common.UpgradeUtility.ResourcesGetString(7562)
        chkBlink.Text = Common.UpgradeUtility.ResourcesGetString(5105)
        Dim y As Integer = 8
        For Each c As Control In New Control() {optNormal, optSignal, chkGray, chkBlink}
            c.Location = New Point(If(TypeOf c Is CheckBox, 32, 8), y)
            c.AutoSize = True
            Me.Controls.Add(c)
            y += 26
        Next
        optSignal.Checked = (OptionData.DSigCol And 1) <> 0
        optNormal.Checked = Not optSignal.Checked
        chkGray.Checked = (OptionData.DSigCol And 2) <> 0
        chkBlink.Checked = (OptionData.DSigCol And 4) <> 0
    End Sub

    ''' <summary>
    ''' Saved as the page closes, like the other pages; normal display stores 0.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        If optSignal.Checked Then
            OptionData.DSigCol = 1 Or If(chkGray.Checked, 2, 0) Or If(chkBlink.Checked, 4, 0)
        Else
            OptionData.DSigCol = 0
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub
End Class
