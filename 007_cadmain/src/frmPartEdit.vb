''' <summary>
''' 板のマージ方法の選択 (Miracle1_Module.MergeHasei). MargeRet: 0 = keep the first piece and
''' delete this one, 1 = keep both, 2 = merge them with the first piece's remains. Closing the
''' window keeps both.
''' </summary>
Public Class frmPartEdit
    Inherits System.Windows.Forms.Form

    Public MargeRet As Integer = 1

    Public Sub New()
        Dim Captions() As String = {"先の板に統合（この板を削除）", "両方の板を残す", "残尺を先の板に合わせて統合"}
        Text = "板のマージ"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ClientSize = New System.Drawing.Size(260, 40 * Captions.Length + 10)
        For i As Integer = 0 To Captions.Length - 1
            Dim B As New System.Windows.Forms.Button
            B.Text = Captions(i)
            B.Tag = i
            B.SetBounds(10, 10 + 40 * i, 240, 30)
            AddHandler B.Click, AddressOf Choice_Click
            Controls.Add(B)
        Next
    End Sub

    Private Sub Choice_Click(ByVal sender As Object, ByVal e As EventArgs)
        MargeRet = CInt(CType(sender, System.Windows.Forms.Button).Tag)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
