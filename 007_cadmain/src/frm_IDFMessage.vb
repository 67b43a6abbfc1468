''' <summary>
''' The IDF message dialog that frm_3D's IDF button opens (the form stands nowhere else): a modal
''' message with an OK button that closes it.
''' </summary>
Public Class frm_IDFMessage
    Inherits System.Windows.Forms.Form

    Private WithEvents btnOK As New System.Windows.Forms.Button
    Private lblMessage As New System.Windows.Forms.Label

    Public Sub New()
        Me.Text = "IDF"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New System.Drawing.Size(300, 100)
        lblMessage.SetBounds(12, 12, 276, 40)
        lblMessage.Text = Common.UpgradeUtility.ResourcesGetString(9467)
        btnOK.SetBounds(213, 65, 75, 23)
        btnOK.Text = "OK"
        Me.AcceptButton = btnOK
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(btnOK)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
