Public Class Operation
    ''' <summary>
    ''' Copies the control values back into OptionData when the form's handle is destroyed, so the
    ''' options are stored each time the form closes.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        OptionData.GripButton = _cmb_grip_button.SelectedItem
        OptionData.CenterZoom = _chk_zoom_center.Checked
        ' The trackbar holds a percentage, so a value of 150 is stored as a magnification of 1.5.
        OptionData.ZoomMagni = _track_zoom_wheel.Value() / 100

        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub Operation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This must run before the combo box is searched, because GripButton_Setting fills its
        ' items; if the stored name is not found, FindString gives -1 and nothing is selected.
        Operation_InitializeString()

        '   グリップボタン　初期化
        Me._cmb_grip_button.SelectedIndex = Me._cmb_grip_button.FindString(OptionData.GripButton)

        '   拡大縮小を画面中心を対象とする　初期化
        Me._chk_zoom_center.Checked = OptionData.CenterZoom

        '   拡大率　初期化
        Me._track_zoom_wheel.Value = OptionData.ZoomMagni * 100
    End Sub
    Private Sub Operation_InitializeString()
        Me.GroupBox12.Text = Common.UpgradeUtility.ResourcesGetString(9815)   'マウス

        Me.Label20.Text = Common.UpgradeUtility.ResourcesGetString(9816)  'グリップスクロールボタン

        Call GripButton_Setting()

        Me._chk_zoom_center.Text = Common.UpgradeUtility.ResourcesGetString(9817) '拡大縮小を画面中心を対象とする
        Me.Label21.Text = Common.UpgradeUtility.ResourcesGetString(9818)  '拡大率

    End Sub

    Private Sub _track_zoom_wheel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles _track_zoom_wheel.Scroll
        ' Adds the current magnification to the label, so a value of 125 shows "(1.25)".
        Label21.Text = Common.UpgradeUtility.ResourcesGetString(9818) + "(" + CStr(_track_zoom_wheel.Value / 100) + ")"
    End Sub

    Private Sub GripButton_Setting()
        ' Clearing the list first keeps each button name from being added twice.
        _cmb_grip_button.Items.Clear()
        _cmb_grip_button.Items.Add(System.Windows.Forms.MouseButtons.Middle.ToString)
        _cmb_grip_button.Items.Add(System.Windows.Forms.MouseButtons.Right.ToString)
    End Sub
End Class
