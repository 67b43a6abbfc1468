''' <summary>
''' 画面設定 (格子): DISP_HAKO_7_GRID reads the grid angle ZH(8) while the rotated-grid page
''' TAB1(1) is selected. Only what it reads stands here; the viewer never opens menu 84.
''' </summary>
Public Class GAMEN_SET
    Inherits System.Windows.Forms.Form

    Public ZH(8) As System.Windows.Forms.TextBox
    Public TAB1 As New System.Windows.Forms.TabControl

    Public Sub New()
        Text = "画面設定"
        TAB1.Dock = System.Windows.Forms.DockStyle.Fill
        TAB1.TabPages.Add("格子")
        TAB1.TabPages.Add("回転格子")
        Controls.Add(TAB1)
        For i As Integer = 0 To ZH.Length - 1
            ZH(i) = New System.Windows.Forms.TextBox
            ZH(i).SetBounds(10, 10 + 24 * (i Mod 4), 80, 20)
            TAB1.TabPages(i \ 8).Controls.Add(ZH(i))
        Next
    End Sub
End Class
