''' <summary>
''' 点滅表示: the chosen layer blinks (MIRACLE_1's Timer7 draws Blink_SOU_NO while Blink_Lay is
''' set) until another is chosen or the window closes. Blink_SW tells which menu opened it.
''' </summary>
Public Class frmBrink
    Inherits System.Windows.Forms.Form

    Private WithEvents List1 As New System.Windows.Forms.ListBox

    Public Sub New()
        Text = "点滅表示"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        ClientSize = New System.Drawing.Size(200, 240)
        List1.Dock = System.Windows.Forms.DockStyle.Fill
        Controls.Add(List1)
    End Sub

    Private Sub frmBrink_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Show
        List1.Items.Clear()
        ' One row for each layer in use, by its number and name.
        For i As Integer = 1 To 255
            If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg = 1 Then List1.Items.Add(i & " " & ACT_SOU_NAME(i))
        Next
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles List1.SelectedIndexChanged
        If List1.SelectedItem Is Nothing Then Exit Sub
        Blink_SOU_NO = CInt(Split(CStr(List1.SelectedItem), " ")(0))
        Blink_Lay = True
        My.Forms.MIRACLE_1.Timer7.Enabled = True
    End Sub

    Private Sub frmBrink_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Hide
        ' Timer7 draws the layer once more without blinking and stops.
        Blink_Lay = False
    End Sub
End Class
