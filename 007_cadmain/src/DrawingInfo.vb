''' <summary>
''' Edits drawing display options held in OptionData. On Load it localizes the captions, fills the
''' offset combo, and copies OptionData into check boxes, track bars and the offset fields. When the
''' handle is destroyed, it writes the control state back into OptionData. Front and back choices
''' are packed as bits 1 and 2 of RefType and CocType. The offset settings are loaded from
''' OptionData only when TEST_PAD_FLG is 1.
''' </summary>
Public Class DrawingInfo
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        ' Packs the two check boxes as bits: front only gives 1 Or 0 = 1, both give 3, neither
        ' gives 0.
        OptionData.RefType = CInt(IIf(_chk_ref_front.Checked, 1, 0)) Or CInt(IIf(_chk_ref_back.Checked, 2, 0))
        OptionData.RefSize = _track_ref_size.Value
        OptionData.CocType = CInt(IIf(_chk_coc_front.Checked, 1, 0)) Or CInt(IIf(_chk_coc_back.Checked, 2, 0))
        OptionData.CocSize = _track_coc_size.Value
        OptionData.PinName = CInt(IIf(_chk_pin_name.Checked, 1, 0))
        OptionData.PinSize = _track_pin_name.Value
        OptionData.VGDisp = CInt(IIf(_chk_pin_vg.Checked, 1, 0))
        OptionData.NCDisp = CInt(IIf(_chk_pin_nc.Checked, 1, 0))
        OptionData.PSDisp = CInt(IIf(_chk_pin_swap.Checked, 1, 0))
        OptionData.MrkSize = _track_pin_size.Value
        ' When TEST_PAD_FLG is not 1, Load forced index 0 and text "0", so ROffTyp and ROffLen are
        ' saved as 0 here.
        OptionData.ROffTyp = _cmb_ref_offset.SelectedIndex
        ' A blank box keeps the previous ROffLen, since CDbl cannot convert an empty string.
        If _txt_ref_offset.Text.Trim() <> "" Then
            OptionData.ROffLen = CDbl(_txt_ref_offset.Text)
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub DrawingInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run first so the combo has its items before SelectedIndex is set below.
        Call DrawingInfo_InitializeString()

        ' Decodes the bit flags written on close, so a RefType of 3 checks both boxes.
        _chk_ref_front.Checked = ((OptionData.RefType And &H1) <> 0)
        _chk_ref_back.Checked = ((OptionData.RefType And &H2) <> 0)
        _track_ref_size.Value = OptionData.RefSize

        _chk_coc_front.Checked = ((OptionData.CocType And &H1) <> 0)
        _chk_coc_back.Checked = ((OptionData.CocType And &H2) <> 0)
        ' Track bars get the magnitude, so a stored -5 shows as 5 and is saved back as 5.
        _track_coc_size.Value = System.Math.Abs(OptionData.CocSize)

        _chk_pin_name.Checked = (OptionData.PinName <> 0)
        _track_pin_name.Value = System.Math.Abs(OptionData.PinSize)

        _chk_pin_vg.Checked = (OptionData.VGDisp <> 0)
        _chk_pin_nc.Checked = (OptionData.NCDisp <> 0)
        _chk_pin_swap.Checked = (OptionData.PSDisp <> 0)
        _track_pin_size.Value = System.Math.Abs(OptionData.MrkSize)

        _txt_ref_offset.ApprovalDouble()
        Dim flg As Boolean = False
        If TEST_PAD_FLG = 1 Then
            flg = True
        End If
        If flg = True Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which enables the text box for
            ' any index other than 0.
            _cmb_ref_offset.SelectedIndex = OptionData.ROffTyp
            _txt_ref_offset.Text = OptionData.ROffLen.ToString
        Else
            _cmb_ref_offset.Enabled = False
            ' Index 0 also fires the handler, which disables the offset text box.
            _cmb_ref_offset.SelectedIndex = 0
            _txt_ref_offset.Text = "0"
        End If
    End Sub

    Private Sub DrawingInfo_InitializeString()
        GroupBox7.Text = Common.UpgradeUtility.ResourcesGetString(7641)

        _chk_ref_front.Text = Common.UpgradeUtility.ResourcesGetString(9204)
        _chk_ref_back.Text = Common.UpgradeUtility.ResourcesGetString(9205)

        GroupBox8.Text = Common.UpgradeUtility.ResourcesGetString(9203)
        _chk_coc_front.Text = Common.UpgradeUtility.ResourcesGetString(9204)
        _chk_coc_back.Text = Common.UpgradeUtility.ResourcesGetString(9205)

        GroupBox11.Text = Common.UpgradeUtility.ResourcesGetString(7574)
        Label23.Text = "< " & Common.UpgradeUtility.ResourcesGetString(7576) & " >"
        _chk_pin_name.Text = Common.UpgradeUtility.ResourcesGetString(7707)

        GroupBox10.Text = Common.UpgradeUtility.ResourcesGetString(9813)
        Label24.Text = "< " & Common.UpgradeUtility.ResourcesGetString(7576) & " >"
        Label25.Text = "< " & Common.UpgradeUtility.ResourcesGetString(7576) & " >"
        Label26.Text = "< " & Common.UpgradeUtility.ResourcesGetString(7576) & " >"
        _chk_pin_vg.Text = Common.UpgradeUtility.ResourcesGetString(8708)
        _chk_pin_nc.Text = Common.UpgradeUtility.ResourcesGetString(8709)
        _chk_pin_swap.Text = Common.UpgradeUtility.ResourcesGetString(8719)

        Label1.Text = Common.UpgradeUtility.ResourcesGetString(9829)
        Call OffsetList()
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(9830)
    End Sub

    Private Sub OffsetList()

        ' Clearing first prevents duplicate items. The order of the three items is the ROffTyp
        ' value, 0 to 2.
        _cmb_ref_offset.Items.Clear()
        _cmb_ref_offset.Items.Add(Common.UpgradeUtility.ResourcesGetString(9831))
        _cmb_ref_offset.Items.Add(Common.UpgradeUtility.ResourcesGetString(9832))
        _cmb_ref_offset.Items.Add(Common.UpgradeUtility.ResourcesGetString(9833))
    End Sub

    Private Sub _cmb_ref_offset_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmb_ref_offset.SelectedIndexChanged
        ' Index 0 needs no length, yet the box's text is still saved on close.
        If _cmb_ref_offset.SelectedIndex = 0 Then
            _txt_ref_offset.Enabled = False
        Else
            _txt_ref_offset.Enabled = True
        End If
    End Sub

End Class
