''' <summary>
''' ホール表示ウィンドウ: switches the hole marks (Hole_View) that DispHole draws from the
''' Settings\HoleView list, as the H key does.
''' </summary>
Public Class HoleView
    Inherits System.Windows.Forms.Form

    Private WithEvents Check1 As New System.Windows.Forms.CheckBox

    Public Sub New()
        Text = "ホール表示"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        ClientSize = New System.Drawing.Size(180, 40)
        Check1.Text = "ホールを表示する"
        Check1.SetBounds(10, 10, 160, 20)
        Controls.Add(Check1)
    End Sub

    Private Sub HoleView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Check1.Checked = Hole_View
    End Sub

    Private Sub Check1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check1.CheckedChanged
        If Hole_View = Check1.Checked Then Exit Sub
        Hole_View = Check1.Checked
        DispHole()
        REDRAW_WIN()
    End Sub
End Class
