' Presents the drawing options held in OptionData on a form and writes them back. On Load,
' captions and list items are filled first, then each control is set from the matching OptionData
' field. When the window handle is destroyed, the controls are read back into the same fields. The
' two directions must stay mirror images: several values are stored with an offset, a sign or a
' reversed index, and Load undoes exactly what OnHandleDestroyed applies.
Option Strict Off
Option Explicit On

Public Class DrawingStyle

    ''' <summary>
    ''' Saving happens here, so settings are written back whenever the window goes away. There is no
    ''' separate OK or Cancel path in this code.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)

        ' Hatching stores a magnitude and a flag in one signed number. If the text is blank,
        ' non-numeric or zero, the previous magnitude is put back so the sign still has something
        ' to apply to. Example: text "5" with the box checked gives -5.
        If Not CaseUtility.IsNumeric(_txt_sys_in_2.Text) OrElse CInt(_txt_sys_in_2.Text) = 0 Then _txt_sys_in_2.Text = Math.Abs(OptionData.Hatching)
        OptionData.Hatching = CInt(_txt_sys_in_2.Text) * CInt(IIf(_chk_sys_in2.Checked, -1, 1))

        ' Non-numeric text leaves the stored limit unchanged. Numeric text is rounded by CInt.
        If CaseUtility.IsNumeric(_txt_sys_in_3.Text) Then OptionData.GridUnderLimit = CInt(_txt_sys_in_3.Text)

        OptionData.GSelStyle = IIf(_opt_GridSel_0.Checked, 0, 1)
        OptionData.GridDraw = _chk_grid_draw.Checked

        If CaseUtility.IsNumeric(_txt_sys_in_5.Text) Then OptionData.SuctionArea = CInt(_txt_sys_in_5.Text)
        OptionData.Suction = _chk_suction.Checked

        ' DrawMode is 1-based while the combo index is 0-based, so index 0 is saved as 1.
        OptionData.DrawMode = _cmb_draw_mode.SelectedIndex + 1

        ' SelColor 0 and 10 are reserved for the two fixed choices. The percentage list gives 1 to
        ' 9 in reverse order: with 9 items, index 0 ("90%") gives 9 and index 8 ("10%") gives 1.
        If _optSelCol_0.Checked Then OptionData.SelColor = 0
        If _optSelCol_2.Checked Then OptionData.SelColor = 10
        If _optSelCol_1.Checked Then OptionData.SelColor = updHT.Items.Count - updHT.SelectedIndex

        ' The list holds seconds as text and BlinkSpan holds milliseconds. For example, "0.5" is
        ' saved as 500.
        OptionData.BlinkSpan = CDbl(_cmb_blink_interval.SelectedItem) * 1000

        OptionData.LandDisp = _cmb_land_disp.SelectedIndex
        OptionData.LineDisp = _cmb_line_disp.SelectedIndex
        OptionData.HoleDisp = _cmb_hole_disp.SelectedIndex

        ' These two options are stored as 1 or 0 rather than as Boolean values.
        OptionData.SCLBTN = IIf(_chk_scrl.Checked, 1, 0)
        OptionData.MiniDisp = IIf(_chk_dspmin.Checked, 1, 0)

        OptionData.Cortana = _chk_cortana.Checked


        ' PartCCW changes only when one of the two direction buttons is checked. Otherwise the old
        ' value stays.
        If _opt_CCW.Checked Then OptionData.PartCCW = 0
        If _opt_CW.Checked Then OptionData.PartCCW = 1

        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub General_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must run first because it fills the combo and list items. The SelectedIndex
        ' assignments below would fail or select nothing on empty lists.
        Call DrawingStyle_InitializeString()

        '描画オプション
        _chk_sys_in2.Checked = (OptionData.Hatching < 0)
        ' Undoes the signed encoding: -5 checks the box and shows "5".
        _txt_sys_in_2.Text = Math.Abs(OptionData.Hatching)
        _txt_sys_in_3.Text = OptionData.GridUnderLimit

        _opt_GridSel_0.Checked = IIf(OptionData.GSelStyle = 0, True, False)   '描画オプション追加
        _opt_GridSel_1.Checked = IIf(OptionData.GSelStyle <> 0, True, False)   '描画オプション追加'2015/06/23

        _chk_grid_draw.Checked = OptionData.GridDraw
        _txt_sys_in_5.Text = OptionData.SuctionArea

        _chk_suction.Checked = CBool(OptionData.Suction)

        ' Reverses the +1 offset applied when saving, so DrawMode 2 selects index 1.
        _cmb_draw_mode.SelectedIndex = OptionData.DrawMode - 1

        '描画オプション
        Select Case OptionData.SelColor
            Case 0
                _optSelCol_0.Checked = True
            Case 10
                _optSelCol_2.Checked = True
            Case Else
                _optSelCol_1.Checked = True
                ' Inverse of the save formula: SelColor 7 gives 9 - 7 = 2, which is "70%".
                updHT.SelectedIndex = updHT.Items.Count - OptionData.SelColor

        End Select

        ' BlinkSpan 500 becomes "0.5", and FindString locates the item that begins with that text.
        _cmb_blink_interval.SelectedIndex = _cmb_blink_interval.FindString(CStr(OptionData.BlinkSpan / 1000))


        _cmb_land_disp.SelectedIndex = OptionData.LandDisp
        _cmb_line_disp.SelectedIndex = OptionData.LineDisp
        _cmb_hole_disp.SelectedIndex = OptionData.HoleDisp

        ' Viewer licenses hide the grid-selection and suction controls. They show the part
        ' rotation direction instead, checked according to PartCCW.
        If DataSetLibrary.FilePackage.FileLyoutModule.License.IsViewer Then
            lblGridSel.Visible = False
            Panel1.Visible = False

            _chk_grid_draw.Visible = False
            Label22.Visible = False
            _txt_sys_in_5.Visible = False
            Label3.Visible = False
            _chk_suction.Visible = False

            Label1.Visible = True
            Panel2.Visible = True

            If OptionData.PartCCW = 0 Then
                _opt_CCW.Checked = True
            Else
                _opt_CW.Checked = True
            End If

        End If

        _chk_scrl.Checked = IIf(OptionData.SCLBTN = 1, True, False)
        _chk_dspmin.Checked = IIf(OptionData.MiniDisp = 1, True, False)

        _chk_cortana.Checked = OptionData.Cortana

        ' The VRML viewer checkbox is hidden only for a free license that is not a viewer. The
        ' stored value is still loaded and saved either way.
        If DataSetLibrary.FilePackage.FileLyoutModule.License.IsFree And Not DataSetLibrary.FilePackage.FileLyoutModule.License.IsViewer Then
            _chk_cortana.Visible = False
        Else
            _chk_cortana.Visible = True
        End If


    End Sub

    Private Sub DrawingStyle_InitializeString()

        '描画オプション
        GroupBox4.Text = Common.UpgradeUtility.ResourcesGetString(9809)

        Label10.Text = Common.UpgradeUtility.ResourcesGetString(599)
        Label9.Text = Common.UpgradeUtility.ResourcesGetString(2164)  '"ドット"
        Label11.Text = Common.UpgradeUtility.ResourcesGetString(436)
        Label12.Text = Common.UpgradeUtility.ResourcesGetString(2164)
        lblGridSel.Text = Common.UpgradeUtility.ResourcesGetString(9842)      'グリッド選択スタイル
        _opt_GridSel_0.Text = Common.UpgradeUtility.ResourcesGetString(9843)      'ボタン形式　'2015/06/23
        _opt_GridSel_1.Text = Common.UpgradeUtility.ResourcesGetString(9844)      'リスト形式　'2015/06/23
        _chk_grid_draw.Text = Common.UpgradeUtility.ResourcesGetString(8613)
        Label22.Text = Common.UpgradeUtility.ResourcesGetString(512)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(2164)
        _chk_suction.Text = Common.UpgradeUtility.ResourcesGetString(9828)
        Label13.Text = Common.UpgradeUtility.ResourcesGetString(9810)

        _chk_sys_in2.Text = Common.UpgradeUtility.ResourcesGetString(9857)
        ToolTip1.SetToolTip(_chk_sys_in2, Common.UpgradeUtility.ResourcesGetString(9857))

        _chk_dspmin.Text = Common.UpgradeUtility.ResourcesGetString(9856)
        _chk_scrl.Text = Common.UpgradeUtility.ResourcesGetString(9855)

        ' Each *_Setting helper clears its list before adding items, so calling it again does not
        ' duplicate entries.
        Call DrawMode_Setting()

        GroupBox5.Text = Common.UpgradeUtility.ResourcesGetString(9811)
        Label14.Text = Common.UpgradeUtility.ResourcesGetString(3977)
        _optSelCol_0.Text = Common.UpgradeUtility.ResourcesGetString(5294)
        _optSelCol_1.Text = Common.UpgradeUtility.ResourcesGetString(3975)
        Call updHT_Setting()
        _optSelCol_2.Text = Common.UpgradeUtility.ResourcesGetString(5815)
        Label16.Text = Common.UpgradeUtility.ResourcesGetString(9812)
        Call BlinkInterval_Setting()
        Label15.Text = Common.UpgradeUtility.ResourcesGetString(5371)
        Label17.Text = Common.UpgradeUtility.ResourcesGetString(7663)
        Label18.Text = Common.UpgradeUtility.ResourcesGetString(7664)
        Label19.Text = Common.UpgradeUtility.ResourcesGetString(7917)
        _chk_cortana.Text = "3D表示にVRML Viewerを使用する"
        Call DrawType_Setting()

    End Sub

    '2005/04/22 描画モードを文字列テーブルから取得するように修正
    Private Sub DrawMode_Setting()

        _cmb_draw_mode.Items.Clear()
        _cmb_draw_mode.Items.Add(Common.UpgradeUtility.ResourcesGetString(2863))
        _cmb_draw_mode.Items.Add(Common.UpgradeUtility.ResourcesGetString(3733))

    End Sub

    ''' <summary>
    ''' The order matters: SelColor is computed from the position in this list, counted from the
    ''' end. Reordering or adding items changes which stored value each entry means.
    ''' </summary>
    Private Sub updHT_Setting()
        updHT.Items.Clear()
        updHT.Items.Add("90%")
        updHT.Items.Add("80%")
        updHT.Items.Add("70%")
        updHT.Items.Add("60%")
        updHT.Items.Add("50%")
        updHT.Items.Add("40%")
        updHT.Items.Add("30%")
        updHT.Items.Add("20%")
        updHT.Items.Add("10%")
    End Sub

    ''' <summary>
    ''' Values are seconds as text. They are parsed with CDbl on save and matched by FindString on
    ''' load, so each string must equal what CStr produces for BlinkSpan / 1000.
    ''' </summary>
    Private Sub BlinkInterval_Setting()
        _cmb_blink_interval.Items.Clear()
        _cmb_blink_interval.Items.Add("1")
        _cmb_blink_interval.Items.Add("0.9")
        _cmb_blink_interval.Items.Add("0.8")
        _cmb_blink_interval.Items.Add("0.7")
        _cmb_blink_interval.Items.Add("0.6")
        _cmb_blink_interval.Items.Add("0.5")
        _cmb_blink_interval.Items.Add("0.4")
        _cmb_blink_interval.Items.Add("0.3")
        _cmb_blink_interval.Items.Add("0.2")
        _cmb_blink_interval.Items.Add("0.1")

    End Sub

    ''' <summary>
    ''' The item order defines the stored LandDisp, LineDisp and HoleDisp values, since the selected
    ''' index is saved directly.
    ''' </summary>
    Private Sub DrawType_Setting()
        _cmb_land_disp.Items.Clear()
        _cmb_land_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7665))
        _cmb_land_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7666))
        _cmb_line_disp.Items.Clear()
        _cmb_line_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7667))
        _cmb_line_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7668))
        _cmb_hole_disp.Items.Clear()
        _cmb_hole_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7918))
        _cmb_hole_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7919))
        _cmb_hole_disp.Items.Add(Common.UpgradeUtility.ResourcesGetString(7920))
    End Sub

    Private Sub _optSelCol_1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _optSelCol_1.CheckedChanged
        ' Picking the percentage option with nothing selected defaults to index 2 ("70%"). Saving
        ' then gives SelColor 7 instead of reading index -1.
        If updHT.SelectedIndex = -1 Then updHT.SelectedIndex = 2
    End Sub

End Class
