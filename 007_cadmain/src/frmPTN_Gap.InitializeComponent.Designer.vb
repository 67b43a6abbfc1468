Partial Class frmPTN_Gap
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.pnlPLay = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me._pnlPLay_1 = New System.Windows.Forms.Button
		Me._pnlPLay_0 = New System.Windows.Forms.Button
		Me._pnlPLay_2 = New System.Windows.Forms.Button
		Me._pnlPLay_3 = New System.Windows.Forms.Button
		Me._pnlPLay_4 = New System.Windows.Forms.Button
		Me._pnlPLay_5 = New System.Windows.Forms.Button
		Me._pnlPLay_6 = New System.Windows.Forms.Button
		Me._pnlPLay_7 = New System.Windows.Forms.Button
		Me._pnlPLay_8 = New System.Windows.Forms.Button
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lblGapID = New System.Windows.Forms.Label
		Me.CmdPPut = New System.Windows.Forms.Button
		Me.CmdPGet = New System.Windows.Forms.Button
		Me.AutoFrm = New System.Windows.Forms.GroupBox
		Me.GSync = New System.Windows.Forms.CheckBox
		Me._RtGCmb_1 = New System.Windows.Forms.ComboBox
		Me._RtGCmb_0 = New System.Windows.Forms.ComboBox
		Me.PtnDCmb = New System.Windows.Forms.ComboBox
		Me.VStCmb = New System.Windows.Forms.ComboBox
		Me.ViaCntTxt = New System.Windows.Forms.TextBox
		Me.SgPrCmb = New System.Windows.Forms.ComboBox
		Me.PtnGrdCmb = New System.Windows.Forms.ComboBox
		Me.ViaGrdCmb = New System.Windows.Forms.ComboBox
		Me.LevelCmb = New System.Windows.Forms.ComboBox
		Me.VLayCmb = New System.Windows.Forms.ComboBox
		Me.HLayCmb = New System.Windows.Forms.ComboBox
		Me._Label22_1 = New System.Windows.Forms.Label
		Me._Label22_0 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.PtnGrdLbl = New System.Windows.Forms.Label
		Me.ViaGrdLbl = New System.Windows.Forms.Label
		Me.LevelLbl = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.SgPtFrm = New System.Windows.Forms.GroupBox
		Me._CmdSgPt_3 = New System.Windows.Forms.Button
		Me._CmdSgPt_2 = New System.Windows.Forms.Button
		Me._CmdSgPt_1 = New System.Windows.Forms.Button
		Me._CmdSgPt_0 = New System.Windows.Forms.Button
		Me.SetTxt = New System.Windows.Forms.TextBox
		Me.SpPtList = New System.Windows.Forms.ListBox
		Me.PrPtList = New System.Windows.Forms.ListBox
		Me.SpSgList = New System.Windows.Forms.ListBox
		Me.PrSgList = New System.Windows.Forms.ListBox
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.SgPtLbl = New System.Windows.Forms.Label
		Me.fraBArea = New System.Windows.Forms.Panel
		Me.cmdAIni = New System.Windows.Forms.Button
		Me.cmdADel = New System.Windows.Forms.Button
		Me.cmdAAdd = New System.Windows.Forms.Button
		Me.updAno = New System.Windows.Forms.DomainUpDown
		Me.fraArea = New System.Windows.Forms.GroupBox
		Me.updACno = New System.Windows.Forms.DomainUpDown
		Me.cmbAngle = New System.Windows.Forms.ComboBox
		Me.chkValid = New System.Windows.Forms.CheckBox
		Me._txtArea_0 = New System.Windows.Forms.TextBox
		Me._txtArea_2 = New System.Windows.Forms.TextBox
		Me._txtArea_1 = New System.Windows.Forms.TextBox
		Me._txtArea_3 = New System.Windows.Forms.TextBox
		Me.cmbWidth = New System.Windows.Forms.ComboBox
		Me.cmbVia = New System.Windows.Forms.ComboBox
		Me.cmbPno = New System.Windows.Forms.ComboBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.chkDis = New System.Windows.Forms.CheckBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.lblAno = New System.Windows.Forms.Label
		Me.fraReport = New System.Windows.Forms.GroupBox
		Me.cmdfrCancel = New System.Windows.Forms.Button
		Me.cmdfrExec = New System.Windows.Forms.Button
		Me._chkReport_1 = New System.Windows.Forms.CheckBox
		Me._chkReport_0 = New System.Windows.Forms.CheckBox
		Me.fraDCD = New System.Windows.Forms.GroupBox
		Me._txtGapL_0 = New System.Windows.Forms.TextBox
		Me._cmbDCD_3 = New System.Windows.Forms.ComboBox
		Me._cmbDCD_2 = New System.Windows.Forms.ComboBox
		Me._cmbDCD_1 = New System.Windows.Forms.ComboBox
		Me.cmbTGapIDL = New System.Windows.Forms.ComboBox
		Me.cmbSGapIDL = New System.Windows.Forms.ComboBox
		Me._txtGapL_3 = New System.Windows.Forms.TextBox
		Me._txtGapL_2 = New System.Windows.Forms.TextBox
		Me._txtGapL_1 = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblDCD = New System.Windows.Forms.Label
		Me.fraIGap = New System.Windows.Forms.GroupBox
		Me.txtWGap = New System.Windows.Forms.TextBox
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.fraPLay = New System.Windows.Forms.GroupBox
		Me.vscPLay = New System.Windows.Forms.VScrollBar
		Me.fraGap = New System.Windows.Forms.GroupBox
		Me._txtGap_35 = New System.Windows.Forms.TextBox
		Me._txtGap_34 = New System.Windows.Forms.TextBox
		Me._txtGap_33 = New System.Windows.Forms.TextBox
		Me._txtGap_32 = New System.Windows.Forms.TextBox
		Me._txtGap_31 = New System.Windows.Forms.TextBox
		Me._txtGap_30 = New System.Windows.Forms.TextBox
		Me._txtGap_29 = New System.Windows.Forms.TextBox
		Me._txtGap_28 = New System.Windows.Forms.TextBox
		Me._txtGap_27 = New System.Windows.Forms.TextBox
		Me._txtGap_26 = New System.Windows.Forms.TextBox
		Me._txtGap_25 = New System.Windows.Forms.TextBox
		Me._txtGap_24 = New System.Windows.Forms.TextBox
		Me._txtGap_23 = New System.Windows.Forms.TextBox
		Me._txtGap_22 = New System.Windows.Forms.TextBox
		Me._txtGap_21 = New System.Windows.Forms.TextBox
		Me._txtGap_20 = New System.Windows.Forms.TextBox
		Me._txtGap_19 = New System.Windows.Forms.TextBox
		Me._txtGap_18 = New System.Windows.Forms.TextBox
		Me._txtGap_17 = New System.Windows.Forms.TextBox
		Me._txtGap_16 = New System.Windows.Forms.TextBox
		Me._txtGap_15 = New System.Windows.Forms.TextBox
		Me._txtGap_14 = New System.Windows.Forms.TextBox
		Me._txtGap_13 = New System.Windows.Forms.TextBox
		Me._txtGap_12 = New System.Windows.Forms.TextBox
		Me._txtGap_11 = New System.Windows.Forms.TextBox
		Me._txtGap_10 = New System.Windows.Forms.TextBox
		Me._txtGap_9 = New System.Windows.Forms.TextBox
		Me._txtGap_8 = New System.Windows.Forms.TextBox
		Me._txtGap_7 = New System.Windows.Forms.TextBox
		Me._txtGap_6 = New System.Windows.Forms.TextBox
		Me._txtGap_5 = New System.Windows.Forms.TextBox
		Me._txtGap_4 = New System.Windows.Forms.TextBox
		Me._txtGap_3 = New System.Windows.Forms.TextBox
		Me._txtGap_2 = New System.Windows.Forms.TextBox
		Me._txtGap_1 = New System.Windows.Forms.TextBox
		Me._txtGap_0 = New System.Windows.Forms.TextBox
		Me._lblTGapID_5 = New System.Windows.Forms.Label
		Me._lblTGapID_4 = New System.Windows.Forms.Label
		Me._lblTGapID_3 = New System.Windows.Forms.Label
		Me._lblTGapID_2 = New System.Windows.Forms.Label
		Me._lblTGapID_1 = New System.Windows.Forms.Label
		Me._lblTGapID_0 = New System.Windows.Forms.Label
		Me._lblSGapID_5 = New System.Windows.Forms.Label
		Me._lblSGapID_4 = New System.Windows.Forms.Label
		Me._lblSGapID_3 = New System.Windows.Forms.Label
		Me._lblSGapID_2 = New System.Windows.Forms.Label
		Me._lblSGapID_1 = New System.Windows.Forms.Label
		Me._lblSGapID_0 = New System.Windows.Forms.Label
		Me.lblCno = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.lblLayNo = New System.Windows.Forms.Label
		Me.CmdSgPt = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Label22 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.RtGCmb = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.chkReport = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.cmbDCD = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.lblSGapID = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblTGapID = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.txtArea = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtGap = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtGapL = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.updCno = New System.Windows.Forms.DomainUpDown
		Me.CmdExec = New System.Windows.Forms.Button
		Me.cmdCAdd = New System.Windows.Forms.Button
		Me.cmdCDel = New System.Windows.Forms.Button
		Me.cmdGet = New System.Windows.Forms.Button
		Me.cmdPut = New System.Windows.Forms.Button
		Me.cmdReport = New System.Windows.Forms.Button
		Me.cmdGap = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdNG = New System.Windows.Forms.Button
		Me.VSGap = New System.Windows.Forms.VScrollBar
		CType(Me.pnlPLay, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.AutoFrm.SuspendLayout()
		Me.SgPtFrm.SuspendLayout()
		Me.fraBArea.SuspendLayout()
		Me.fraArea.SuspendLayout()
		Me.fraReport.SuspendLayout()
		Me.fraDCD.SuspendLayout()
		Me.fraIGap.SuspendLayout()
		Me.fraPLay.SuspendLayout()
		Me.fraGap.SuspendLayout()
		CType(Me.CmdSgPt, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RtGCmb, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkReport, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbDCD, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblSGapID, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblTGapID, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtArea, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtGap, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtGapL, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_pnlPLay_1
		'
		Me._pnlPLay_1.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_1, CType(1, Short))
		Me._pnlPLay_1.Location = New System.Drawing.Point(6, 36)
		Me._pnlPLay_1.Name = "_pnlPLay_1"
		Me._pnlPLay_1.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_1.TabIndex = 55
		Me._pnlPLay_1.Text = "Ｐ 1"
		Me._pnlPLay_1.UseVisualStyleBackColor = False
		'
		'_pnlPLay_0
		'
		Me._pnlPLay_0.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_0, CType(0, Short))
		Me._pnlPLay_0.Location = New System.Drawing.Point(6, 15)
		Me._pnlPLay_0.Name = "_pnlPLay_0"
		Me._pnlPLay_0.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_0.TabIndex = 54
		Me._pnlPLay_0.Text = "全 層"
		Me._pnlPLay_0.UseVisualStyleBackColor = False
		'
		'_pnlPLay_2
		'
		Me._pnlPLay_2.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_2, CType(2, Short))
		Me._pnlPLay_2.Location = New System.Drawing.Point(6, 57)
		Me._pnlPLay_2.Name = "_pnlPLay_2"
		Me._pnlPLay_2.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_2.TabIndex = 56
		Me._pnlPLay_2.Text = "Ｐ 2"
		Me._pnlPLay_2.UseVisualStyleBackColor = False
		'
		'_pnlPLay_3
		'
		Me._pnlPLay_3.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_3, CType(3, Short))
		Me._pnlPLay_3.Location = New System.Drawing.Point(6, 78)
		Me._pnlPLay_3.Name = "_pnlPLay_3"
		Me._pnlPLay_3.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_3.TabIndex = 57
		Me._pnlPLay_3.Text = "Ｐ 3"
		Me._pnlPLay_3.UseVisualStyleBackColor = False
		'
		'_pnlPLay_4
		'
		Me._pnlPLay_4.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_4, CType(4, Short))
		Me._pnlPLay_4.Location = New System.Drawing.Point(6, 99)
		Me._pnlPLay_4.Name = "_pnlPLay_4"
		Me._pnlPLay_4.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_4.TabIndex = 58
		Me._pnlPLay_4.Text = "Ｐ 4"
		Me._pnlPLay_4.UseVisualStyleBackColor = False
		'
		'_pnlPLay_5
		'
		Me._pnlPLay_5.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_5, CType(5, Short))
		Me._pnlPLay_5.Location = New System.Drawing.Point(6, 120)
		Me._pnlPLay_5.Name = "_pnlPLay_5"
		Me._pnlPLay_5.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_5.TabIndex = 59
		Me._pnlPLay_5.Text = "Ｐ 5"
		Me._pnlPLay_5.UseVisualStyleBackColor = False
		'
		'_pnlPLay_6
		'
		Me._pnlPLay_6.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_6, CType(6, Short))
		Me._pnlPLay_6.Location = New System.Drawing.Point(6, 141)
		Me._pnlPLay_6.Name = "_pnlPLay_6"
		Me._pnlPLay_6.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_6.TabIndex = 60
		Me._pnlPLay_6.Text = "Ｐ 6"
		Me._pnlPLay_6.UseVisualStyleBackColor = False
		'
		'_pnlPLay_7
		'
		Me._pnlPLay_7.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_7, CType(7, Short))
		Me._pnlPLay_7.Location = New System.Drawing.Point(6, 162)
		Me._pnlPLay_7.Name = "_pnlPLay_7"
		Me._pnlPLay_7.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_7.TabIndex = 61
		Me._pnlPLay_7.Text = "Ｐ 7"
		Me._pnlPLay_7.UseVisualStyleBackColor = False
		'
		'_pnlPLay_8
		'
		Me._pnlPLay_8.BackColor = System.Drawing.SystemColors.Control
		Me.pnlPLay.SetIndex(Me._pnlPLay_8, CType(8, Short))
		Me._pnlPLay_8.Location = New System.Drawing.Point(6, 183)
		Me._pnlPLay_8.Name = "_pnlPLay_8"
		Me._pnlPLay_8.Size = New System.Drawing.Size(43, 21)
		Me._pnlPLay_8.TabIndex = 62
		Me._pnlPLay_8.Text = "Ｐ 8"
		Me._pnlPLay_8.UseVisualStyleBackColor = False
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'lblGapID
		'
		Me.lblGapID.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblGapID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblGapID.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblGapID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblGapID.Location = New System.Drawing.Point(8, 32)
		Me.lblGapID.Name = "lblGapID"
		Me.lblGapID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblGapID.Size = New System.Drawing.Size(62, 17)
		Me.lblGapID.TabIndex = 49
		Me.lblGapID.Text = "全種別"
		Me.lblGapID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ToolTip1.SetToolTip(Me.lblGapID, "ここをクリックすると、全種別のクリアランスが一括入力できます。")
		'
		'CmdPPut
		'
		Me.CmdPPut.BackColor = System.Drawing.SystemColors.Control
		Me.CmdPPut.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdPPut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdPPut.Location = New System.Drawing.Point(122, 620)
		Me.CmdPPut.Name = "CmdPPut"
		Me.CmdPPut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdPPut.Size = New System.Drawing.Size(97, 25)
		Me.CmdPPut.TabIndex = 164
		Me.CmdPPut.Text = "パラメータ保存"
		Me.CmdPPut.UseVisualStyleBackColor = False
		'
		'CmdPGet
		'
		Me.CmdPGet.BackColor = System.Drawing.SystemColors.Control
		Me.CmdPGet.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdPGet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdPGet.Location = New System.Drawing.Point(14, 620)
		Me.CmdPGet.Name = "CmdPGet"
		Me.CmdPGet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdPGet.Size = New System.Drawing.Size(97, 25)
		Me.CmdPGet.TabIndex = 163
		Me.CmdPGet.Text = "パラメータ読込"
		Me.CmdPGet.UseVisualStyleBackColor = False
		'
		'AutoFrm
		'
		Me.AutoFrm.BackColor = System.Drawing.SystemColors.Control
		Me.AutoFrm.Controls.Add(Me.GSync)
		Me.AutoFrm.Controls.Add(Me._RtGCmb_1)
		Me.AutoFrm.Controls.Add(Me._RtGCmb_0)
		Me.AutoFrm.Controls.Add(Me.PtnDCmb)
		Me.AutoFrm.Controls.Add(Me.VStCmb)
		Me.AutoFrm.Controls.Add(Me.ViaCntTxt)
		Me.AutoFrm.Controls.Add(Me.SgPrCmb)
		Me.AutoFrm.Controls.Add(Me.PtnGrdCmb)
		Me.AutoFrm.Controls.Add(Me.ViaGrdCmb)
		Me.AutoFrm.Controls.Add(Me.LevelCmb)
		Me.AutoFrm.Controls.Add(Me.VLayCmb)
		Me.AutoFrm.Controls.Add(Me.HLayCmb)
		Me.AutoFrm.Controls.Add(Me._Label22_1)
		Me.AutoFrm.Controls.Add(Me._Label22_0)
		Me.AutoFrm.Controls.Add(Me.Label30)
		Me.AutoFrm.Controls.Add(Me.Label29)
		Me.AutoFrm.Controls.Add(Me.PtnGrdLbl)
		Me.AutoFrm.Controls.Add(Me.ViaGrdLbl)
		Me.AutoFrm.Controls.Add(Me.LevelLbl)
		Me.AutoFrm.Controls.Add(Me.Label28)
		Me.AutoFrm.Controls.Add(Me.Label25)
		Me.AutoFrm.Controls.Add(Me.Label21)
		Me.AutoFrm.Controls.Add(Me.Label20)
		Me.AutoFrm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AutoFrm.Location = New System.Drawing.Point(8, 449)
		Me.AutoFrm.Name = "AutoFrm"
		Me.AutoFrm.Padding = New System.Windows.Forms.Padding(0)
		Me.AutoFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AutoFrm.Size = New System.Drawing.Size(524, 161)
		Me.AutoFrm.TabIndex = 141
		Me.AutoFrm.TabStop = False
		Me.AutoFrm.Text = "自動配線設定"
		'
		'GSync
		'
		Me.GSync.BackColor = System.Drawing.SystemColors.Control
		Me.GSync.Cursor = System.Windows.Forms.Cursors.Default
		Me.GSync.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GSync.Location = New System.Drawing.Point(434, 112)
		Me.GSync.Name = "GSync"
		Me.GSync.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GSync.Size = New System.Drawing.Size(65, 17)
		Me.GSync.TabIndex = 166
		Me.GSync.Text = "ＸＹ同期"
		Me.GSync.UseVisualStyleBackColor = False
		Me.GSync.Visible = False
		'
		'_RtGCmb_1
		'
		Me._RtGCmb_1.BackColor = System.Drawing.SystemColors.Window
		Me._RtGCmb_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._RtGCmb_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RtGCmb.SetIndex(Me._RtGCmb_1, CType(1, Short))
		Me._RtGCmb_1.Items.AddRange(New Object() {"1", "2", "3"})
		Me._RtGCmb_1.Location = New System.Drawing.Point(338, 136)
		Me._RtGCmb_1.Name = "_RtGCmb_1"
		Me._RtGCmb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._RtGCmb_1.Size = New System.Drawing.Size(89, 20)
		Me._RtGCmb_1.TabIndex = 165
		Me._RtGCmb_1.Text = "Combo1"
		'
		'_RtGCmb_0
		'
		Me._RtGCmb_0.BackColor = System.Drawing.SystemColors.Window
		Me._RtGCmb_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._RtGCmb_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RtGCmb.SetIndex(Me._RtGCmb_0, CType(0, Short))
		Me._RtGCmb_0.Items.AddRange(New Object() {"1", "2", "3"})
		Me._RtGCmb_0.Location = New System.Drawing.Point(338, 112)
		Me._RtGCmb_0.Name = "_RtGCmb_0"
		Me._RtGCmb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._RtGCmb_0.Size = New System.Drawing.Size(89, 20)
		Me._RtGCmb_0.TabIndex = 162
		Me._RtGCmb_0.Text = "Combo1"
		'
		'PtnDCmb
		'
		Me.PtnDCmb.BackColor = System.Drawing.SystemColors.Window
		Me.PtnDCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.PtnDCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.PtnDCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PtnDCmb.Items.AddRange(New Object() {"1", "2", "3"})
		Me.PtnDCmb.Location = New System.Drawing.Point(338, 88)
		Me.PtnDCmb.Name = "PtnDCmb"
		Me.PtnDCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PtnDCmb.Size = New System.Drawing.Size(161, 20)
		Me.PtnDCmb.TabIndex = 159
		'
		'VStCmb
		'
		Me.VStCmb.BackColor = System.Drawing.SystemColors.Window
		Me.VStCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.VStCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.VStCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.VStCmb.Items.AddRange(New Object() {"1", "2", "3"})
		Me.VStCmb.Location = New System.Drawing.Point(338, 64)
		Me.VStCmb.Name = "VStCmb"
		Me.VStCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.VStCmb.Size = New System.Drawing.Size(161, 20)
		Me.VStCmb.TabIndex = 158
		'
		'ViaCntTxt
		'
		Me.ViaCntTxt.AcceptsReturn = True
		Me.ViaCntTxt.BackColor = System.Drawing.SystemColors.Window
		Me.ViaCntTxt.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ViaCntTxt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ViaCntTxt.Location = New System.Drawing.Point(96, 88)
		Me.ViaCntTxt.MaxLength = 0
		Me.ViaCntTxt.Name = "ViaCntTxt"
		Me.ViaCntTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ViaCntTxt.Size = New System.Drawing.Size(89, 19)
		Me.ViaCntTxt.TabIndex = 148
		'
		'SgPrCmb
		'
		Me.SgPrCmb.BackColor = System.Drawing.SystemColors.Window
		Me.SgPrCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.SgPrCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SgPrCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SgPrCmb.Items.AddRange(New Object() {"信号名順", "短ネット順", "長ネット順"})
		Me.SgPrCmb.Location = New System.Drawing.Point(96, 64)
		Me.SgPrCmb.Name = "SgPrCmb"
		Me.SgPrCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SgPrCmb.Size = New System.Drawing.Size(105, 20)
		Me.SgPrCmb.TabIndex = 147
		'
		'PtnGrdCmb
		'
		Me.PtnGrdCmb.BackColor = System.Drawing.SystemColors.Window
		Me.PtnGrdCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.PtnGrdCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.PtnGrdCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PtnGrdCmb.Location = New System.Drawing.Point(96, 40)
		Me.PtnGrdCmb.Name = "PtnGrdCmb"
		Me.PtnGrdCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PtnGrdCmb.Size = New System.Drawing.Size(105, 20)
		Me.PtnGrdCmb.TabIndex = 146
		'
		'ViaGrdCmb
		'
		Me.ViaGrdCmb.BackColor = System.Drawing.SystemColors.Window
		Me.ViaGrdCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.ViaGrdCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ViaGrdCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ViaGrdCmb.Location = New System.Drawing.Point(96, 16)
		Me.ViaGrdCmb.Name = "ViaGrdCmb"
		Me.ViaGrdCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ViaGrdCmb.Size = New System.Drawing.Size(105, 20)
		Me.ViaGrdCmb.TabIndex = 145
		'
		'LevelCmb
		'
		Me.LevelCmb.BackColor = System.Drawing.SystemColors.Window
		Me.LevelCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.LevelCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.LevelCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LevelCmb.Items.AddRange(New Object() {"1", "2", "3"})
		Me.LevelCmb.Location = New System.Drawing.Point(96, 112)
		Me.LevelCmb.Name = "LevelCmb"
		Me.LevelCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LevelCmb.Size = New System.Drawing.Size(105, 20)
		Me.LevelCmb.TabIndex = 144
		Me.LevelCmb.Visible = False
		'
		'VLayCmb
		'
		Me.VLayCmb.BackColor = System.Drawing.SystemColors.Window
		Me.VLayCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.VLayCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.VLayCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.VLayCmb.Items.AddRange(New Object() {"1", "2", "3"})
		Me.VLayCmb.Location = New System.Drawing.Point(338, 16)
		Me.VLayCmb.Name = "VLayCmb"
		Me.VLayCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.VLayCmb.Size = New System.Drawing.Size(161, 20)
		Me.VLayCmb.TabIndex = 143
		'
		'HLayCmb
		'
		Me.HLayCmb.BackColor = System.Drawing.SystemColors.Window
		Me.HLayCmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.HLayCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.HLayCmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.HLayCmb.Items.AddRange(New Object() {"1", "2", "3"})
		Me.HLayCmb.Location = New System.Drawing.Point(338, 40)
		Me.HLayCmb.Name = "HLayCmb"
		Me.HLayCmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HLayCmb.Size = New System.Drawing.Size(161, 20)
		Me.HLayCmb.TabIndex = 142
		'
		'_Label22_1
		'
		Me._Label22_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label22_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label22_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.SetIndex(Me._Label22_1, CType(1, Short))
		Me._Label22_1.Location = New System.Drawing.Point(226, 136)
		Me._Label22_1.Name = "_Label22_1"
		Me._Label22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label22_1.Size = New System.Drawing.Size(105, 20)
		Me._Label22_1.TabIndex = 167
		Me._Label22_1.Text = "Ｙ"
		Me._Label22_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Label22_0
		'
		Me._Label22_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label22_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label22_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.SetIndex(Me._Label22_0, CType(0, Short))
		Me._Label22_0.Location = New System.Drawing.Point(226, 112)
		Me._Label22_0.Name = "_Label22_0"
		Me._Label22_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label22_0.Size = New System.Drawing.Size(105, 20)
		Me._Label22_0.TabIndex = 161
		Me._Label22_0.Text = "配線グリッド原点Ｘ"
		Me._Label22_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.SystemColors.Control
		Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label30.Location = New System.Drawing.Point(16, 88)
		Me.Label30.Name = "Label30"
		Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label30.Size = New System.Drawing.Size(73, 20)
		Me.Label30.TabIndex = 157
		Me.Label30.Text = "許容ビア数"
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label29
		'
		Me.Label29.BackColor = System.Drawing.SystemColors.Control
		Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label29.Location = New System.Drawing.Point(24, 64)
		Me.Label29.Name = "Label29"
		Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label29.Size = New System.Drawing.Size(65, 20)
		Me.Label29.TabIndex = 156
		Me.Label29.Text = "信号優先順"
		Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'PtnGrdLbl
		'
		Me.PtnGrdLbl.BackColor = System.Drawing.SystemColors.Control
		Me.PtnGrdLbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.PtnGrdLbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PtnGrdLbl.Location = New System.Drawing.Point(8, 40)
		Me.PtnGrdLbl.Name = "PtnGrdLbl"
		Me.PtnGrdLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PtnGrdLbl.Size = New System.Drawing.Size(81, 20)
		Me.PtnGrdLbl.TabIndex = 155
		Me.PtnGrdLbl.Text = "パターングリッド"
		Me.PtnGrdLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ViaGrdLbl
		'
		Me.ViaGrdLbl.BackColor = System.Drawing.SystemColors.Control
		Me.ViaGrdLbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.ViaGrdLbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ViaGrdLbl.Location = New System.Drawing.Point(24, 16)
		Me.ViaGrdLbl.Name = "ViaGrdLbl"
		Me.ViaGrdLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ViaGrdLbl.Size = New System.Drawing.Size(65, 20)
		Me.ViaGrdLbl.TabIndex = 154
		Me.ViaGrdLbl.Text = "ビアグリッド"
		Me.ViaGrdLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'LevelLbl
		'
		Me.LevelLbl.BackColor = System.Drawing.SystemColors.Control
		Me.LevelLbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.LevelLbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LevelLbl.Location = New System.Drawing.Point(24, 112)
		Me.LevelLbl.Name = "LevelLbl"
		Me.LevelLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LevelLbl.Size = New System.Drawing.Size(65, 20)
		Me.LevelLbl.TabIndex = 153
		Me.LevelLbl.Text = "処理レベル"
		Me.LevelLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LevelLbl.Visible = False
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.SystemColors.Control
		Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label28.Location = New System.Drawing.Point(268, 16)
		Me.Label28.Name = "Label28"
		Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label28.Size = New System.Drawing.Size(63, 20)
		Me.Label28.TabIndex = 152
		Me.Label28.Text = "縦配線層"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.SystemColors.Control
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(270, 40)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(61, 20)
		Me.Label25.TabIndex = 151
		Me.Label25.Text = "横配線層"
		Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.SystemColors.Control
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(258, 64)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(73, 20)
		Me.Label21.TabIndex = 150
		Me.Label21.Text = "ビァ用スタック"
		Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.SystemColors.Control
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(266, 88)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(65, 20)
		Me.Label20.TabIndex = 149
		Me.Label20.Text = "線幅Ｄコード"
		Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'SgPtFrm
		'
		Me.SgPtFrm.BackColor = System.Drawing.SystemColors.Control
		Me.SgPtFrm.Controls.Add(Me._CmdSgPt_3)
		Me.SgPtFrm.Controls.Add(Me._CmdSgPt_2)
		Me.SgPtFrm.Controls.Add(Me._CmdSgPt_1)
		Me.SgPtFrm.Controls.Add(Me._CmdSgPt_0)
		Me.SgPtFrm.Controls.Add(Me.SetTxt)
		Me.SgPtFrm.Controls.Add(Me.SpPtList)
		Me.SgPtFrm.Controls.Add(Me.PrPtList)
		Me.SgPtFrm.Controls.Add(Me.SpSgList)
		Me.SgPtFrm.Controls.Add(Me.PrSgList)
		Me.SgPtFrm.Controls.Add(Me.Label26)
		Me.SgPtFrm.Controls.Add(Me.Label27)
		Me.SgPtFrm.Controls.Add(Me.Label24)
		Me.SgPtFrm.Controls.Add(Me.Label23)
		Me.SgPtFrm.Controls.Add(Me.SgPtLbl)
		Me.SgPtFrm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SgPtFrm.Location = New System.Drawing.Point(680, 384)
		Me.SgPtFrm.Name = "SgPtFrm"
		Me.SgPtFrm.Padding = New System.Windows.Forms.Padding(0)
		Me.SgPtFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SgPtFrm.Size = New System.Drawing.Size(241, 382)
		Me.SgPtFrm.TabIndex = 130
		Me.SgPtFrm.TabStop = False
		Me.SgPtFrm.Text = "信号名／参照名設定"
		'
		'_CmdSgPt_3
		'
		Me._CmdSgPt_3.BackColor = System.Drawing.SystemColors.Control
		Me._CmdSgPt_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._CmdSgPt_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdSgPt.SetIndex(Me._CmdSgPt_3, CType(3, Short))
		Me._CmdSgPt_3.Location = New System.Drawing.Point(182, 251)
		Me._CmdSgPt_3.Name = "_CmdSgPt_3"
		Me._CmdSgPt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CmdSgPt_3.Size = New System.Drawing.Size(49, 25)
		Me._CmdSgPt_3.TabIndex = 171
		Me._CmdSgPt_3.Text = "追加"
		Me._CmdSgPt_3.UseVisualStyleBackColor = False
		'
		'_CmdSgPt_2
		'
		Me._CmdSgPt_2.BackColor = System.Drawing.SystemColors.Control
		Me._CmdSgPt_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._CmdSgPt_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdSgPt.SetIndex(Me._CmdSgPt_2, CType(2, Short))
		Me._CmdSgPt_2.Location = New System.Drawing.Point(182, 172)
		Me._CmdSgPt_2.Name = "_CmdSgPt_2"
		Me._CmdSgPt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CmdSgPt_2.Size = New System.Drawing.Size(49, 25)
		Me._CmdSgPt_2.TabIndex = 170
		Me._CmdSgPt_2.Text = "追加"
		Me._CmdSgPt_2.UseVisualStyleBackColor = False
		'
		'_CmdSgPt_1
		'
		Me._CmdSgPt_1.BackColor = System.Drawing.SystemColors.Control
		Me._CmdSgPt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._CmdSgPt_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdSgPt.SetIndex(Me._CmdSgPt_1, CType(1, Short))
		Me._CmdSgPt_1.Location = New System.Drawing.Point(182, 93)
		Me._CmdSgPt_1.Name = "_CmdSgPt_1"
		Me._CmdSgPt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CmdSgPt_1.Size = New System.Drawing.Size(49, 25)
		Me._CmdSgPt_1.TabIndex = 169
		Me._CmdSgPt_1.Text = "追加"
		Me._CmdSgPt_1.UseVisualStyleBackColor = False
		'
		'_CmdSgPt_0
		'
		Me._CmdSgPt_0.BackColor = System.Drawing.SystemColors.Control
		Me._CmdSgPt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._CmdSgPt_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdSgPt.SetIndex(Me._CmdSgPt_0, CType(0, Short))
		Me._CmdSgPt_0.Location = New System.Drawing.Point(182, 14)
		Me._CmdSgPt_0.Name = "_CmdSgPt_0"
		Me._CmdSgPt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CmdSgPt_0.Size = New System.Drawing.Size(49, 25)
		Me._CmdSgPt_0.TabIndex = 168
		Me._CmdSgPt_0.Text = "追加"
		Me._CmdSgPt_0.UseVisualStyleBackColor = False
		'
		'SetTxt
		'
		Me.SetTxt.AcceptsReturn = True
		Me.SetTxt.BackColor = System.Drawing.SystemColors.Window
		Me.SetTxt.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.SetTxt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SetTxt.Location = New System.Drawing.Point(8, 349)
		Me.SetTxt.MaxLength = 0
		Me.SetTxt.Name = "SetTxt"
		Me.SetTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SetTxt.Size = New System.Drawing.Size(225, 19)
		Me.SetTxt.TabIndex = 135
		Me.SetTxt.Text = "Text2"
		'
		'SpPtList
		'
		Me.SpPtList.BackColor = System.Drawing.SystemColors.Window
		Me.SpPtList.Cursor = System.Windows.Forms.Cursors.Default
		Me.SpPtList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SpPtList.ItemHeight = 12
		Me.SpPtList.Location = New System.Drawing.Point(8, 277)
		Me.SpPtList.Name = "SpPtList"
		Me.SpPtList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SpPtList.Size = New System.Drawing.Size(225, 52)
		Me.SpPtList.TabIndex = 134
		'
		'PrPtList
		'
		Me.PrPtList.BackColor = System.Drawing.SystemColors.Window
		Me.PrPtList.Cursor = System.Windows.Forms.Cursors.Default
		Me.PrPtList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PrPtList.ItemHeight = 12
		Me.PrPtList.Location = New System.Drawing.Point(8, 198)
		Me.PrPtList.Name = "PrPtList"
		Me.PrPtList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PrPtList.Size = New System.Drawing.Size(225, 52)
		Me.PrPtList.TabIndex = 133
		'
		'SpSgList
		'
		Me.SpSgList.BackColor = System.Drawing.SystemColors.Window
		Me.SpSgList.Cursor = System.Windows.Forms.Cursors.Default
		Me.SpSgList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SpSgList.ItemHeight = 12
		Me.SpSgList.Location = New System.Drawing.Point(8, 119)
		Me.SpSgList.Name = "SpSgList"
		Me.SpSgList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SpSgList.Size = New System.Drawing.Size(225, 52)
		Me.SpSgList.TabIndex = 132
		'
		'PrSgList
		'
		Me.PrSgList.BackColor = System.Drawing.SystemColors.Window
		Me.PrSgList.Cursor = System.Windows.Forms.Cursors.Default
		Me.PrSgList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PrSgList.ItemHeight = 12
		Me.PrSgList.Location = New System.Drawing.Point(8, 40)
		Me.PrSgList.Name = "PrSgList"
		Me.PrSgList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PrSgList.Size = New System.Drawing.Size(225, 52)
		Me.PrSgList.TabIndex = 131
		'
		'Label26
		'
		Me.Label26.BackColor = System.Drawing.SystemColors.Control
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(8, 258)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(105, 19)
		Me.Label26.TabIndex = 140
		Me.Label26.Text = "サプレス部品参照名"
		Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label27
		'
		Me.Label27.BackColor = System.Drawing.SystemColors.Control
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label27.Location = New System.Drawing.Point(8, 179)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(121, 19)
		Me.Label27.TabIndex = 139
		Me.Label27.Text = "処理対象部品参照名"
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.SystemColors.Control
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label24.Location = New System.Drawing.Point(8, 98)
		Me.Label24.Name = "Label24"
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(81, 19)
		Me.Label24.TabIndex = 138
		Me.Label24.Text = "サプレス信号名"
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.SystemColors.Control
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(8, 22)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(89, 19)
		Me.Label23.TabIndex = 137
		Me.Label23.Text = "処理対象信号名"
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SgPtLbl
		'
		Me.SgPtLbl.BackColor = System.Drawing.SystemColors.Control
		Me.SgPtLbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.SgPtLbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SgPtLbl.Location = New System.Drawing.Point(8, 333)
		Me.SgPtLbl.Name = "SgPtLbl"
		Me.SgPtLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SgPtLbl.Size = New System.Drawing.Size(225, 19)
		Me.SgPtLbl.TabIndex = 136
		Me.SgPtLbl.Text = "テキスト入力"
		Me.SgPtLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'fraBArea
		'
		Me.fraBArea.BackColor = System.Drawing.SystemColors.Control
		Me.fraBArea.Controls.Add(Me.cmdAIni)
		Me.fraBArea.Controls.Add(Me.cmdADel)
		Me.fraBArea.Controls.Add(Me.cmdAAdd)
		Me.fraBArea.Controls.Add(Me.updAno)
		Me.fraBArea.Controls.Add(Me.fraArea)
		Me.fraBArea.Controls.Add(Me.chkDis)
		Me.fraBArea.Controls.Add(Me.Label6)
		Me.fraBArea.Controls.Add(Me.Label17)
		Me.fraBArea.Controls.Add(Me.lblAno)
		Me.fraBArea.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraBArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraBArea.Location = New System.Drawing.Point(539, 16)
		Me.fraBArea.Name = "fraBArea"
		Me.fraBArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraBArea.Size = New System.Drawing.Size(305, 193)
		Me.fraBArea.TabIndex = 98
		Me.fraBArea.Visible = False
		'
		'cmdAIni
		'
		Me.cmdAIni.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAIni.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAIni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAIni.Location = New System.Drawing.Point(248, 50)
		Me.cmdAIni.Name = "cmdAIni"
		Me.cmdAIni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAIni.Size = New System.Drawing.Size(49, 25)
		Me.cmdAIni.TabIndex = 168
		Me.cmdAIni.Text = "初期化"
		Me.cmdAIni.UseVisualStyleBackColor = False
		'
		'cmdADel
		'
		Me.cmdADel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdADel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdADel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdADel.Location = New System.Drawing.Point(248, 25)
		Me.cmdADel.Name = "cmdADel"
		Me.cmdADel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdADel.Size = New System.Drawing.Size(49, 25)
		Me.cmdADel.TabIndex = 167
		Me.cmdADel.Text = "削除"
		Me.cmdADel.UseVisualStyleBackColor = False
		'
		'cmdAAdd
		'
		Me.cmdAAdd.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAAdd.Location = New System.Drawing.Point(248, 0)
		Me.cmdAAdd.Name = "cmdAAdd"
		Me.cmdAAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAAdd.Size = New System.Drawing.Size(49, 25)
		Me.cmdAAdd.TabIndex = 166
		Me.cmdAAdd.Text = "追加"
		Me.cmdAAdd.UseVisualStyleBackColor = False
		'
		'updAno
		'
		Me.updAno.Location = New System.Drawing.Point(88, 1)
		Me.updAno.Name = "updAno"
		Me.updAno.Size = New System.Drawing.Size(57, 19)
		Me.updAno.TabIndex = 127
		'
		'fraArea
		'
		Me.fraArea.BackColor = System.Drawing.SystemColors.Control
		Me.fraArea.Controls.Add(Me.updACno)
		Me.fraArea.Controls.Add(Me.cmbAngle)
		Me.fraArea.Controls.Add(Me.chkValid)
		Me.fraArea.Controls.Add(Me._txtArea_0)
		Me.fraArea.Controls.Add(Me._txtArea_2)
		Me.fraArea.Controls.Add(Me._txtArea_1)
		Me.fraArea.Controls.Add(Me._txtArea_3)
		Me.fraArea.Controls.Add(Me.cmbWidth)
		Me.fraArea.Controls.Add(Me.cmbVia)
		Me.fraArea.Controls.Add(Me.cmbPno)
		Me.fraArea.Controls.Add(Me.Label19)
		Me.fraArea.Controls.Add(Me.Label8)
		Me.fraArea.Controls.Add(Me.Label9)
		Me.fraArea.Controls.Add(Me.Label10)
		Me.fraArea.Controls.Add(Me.Label11)
		Me.fraArea.Controls.Add(Me.Label12)
		Me.fraArea.Controls.Add(Me.Label13)
		Me.fraArea.Controls.Add(Me.Label14)
		Me.fraArea.Controls.Add(Me.Label15)
		Me.fraArea.Controls.Add(Me.Label18)
		Me.fraArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraArea.Location = New System.Drawing.Point(0, 24)
		Me.fraArea.Name = "fraArea"
		Me.fraArea.Padding = New System.Windows.Forms.Padding(0)
		Me.fraArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraArea.Size = New System.Drawing.Size(241, 169)
		Me.fraArea.TabIndex = 102
		Me.fraArea.TabStop = False
		Me.fraArea.Text = "領域"
		'
		'updACno
		'
		Me.updACno.Location = New System.Drawing.Point(88, 63)
		Me.updACno.Name = "updACno"
		Me.updACno.Size = New System.Drawing.Size(57, 19)
		Me.updACno.TabIndex = 130
		Me.updACno.Text = "99"
		'
		'cmbAngle
		'
		Me.cmbAngle.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAngle.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAngle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAngle.Location = New System.Drawing.Point(176, 63)
		Me.cmbAngle.Name = "cmbAngle"
		Me.cmbAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAngle.Size = New System.Drawing.Size(57, 20)
		Me.cmbAngle.TabIndex = 129
		Me.cmbAngle.Text = " 45"
		'
		'chkValid
		'
		Me.chkValid.BackColor = System.Drawing.SystemColors.Control
		Me.chkValid.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkValid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkValid.Location = New System.Drawing.Point(160, 144)
		Me.chkValid.Name = "chkValid"
		Me.chkValid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkValid.Size = New System.Drawing.Size(76, 17)
		Me.chkValid.TabIndex = 127
		Me.chkValid.Text = "領域有効"
		Me.chkValid.UseVisualStyleBackColor = False
		'
		'_txtArea_0
		'
		Me._txtArea_0.AcceptsReturn = True
		Me._txtArea_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtArea_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtArea_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArea.SetIndex(Me._txtArea_0, CType(0, Short))
		Me._txtArea_0.Location = New System.Drawing.Point(88, 20)
		Me._txtArea_0.MaxLength = 0
		Me._txtArea_0.Name = "_txtArea_0"
		Me._txtArea_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtArea_0.Size = New System.Drawing.Size(57, 19)
		Me._txtArea_0.TabIndex = 111
		Me._txtArea_0.Text = "9999"
		Me._txtArea_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtArea_2
		'
		Me._txtArea_2.AcceptsReturn = True
		Me._txtArea_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtArea_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtArea_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArea.SetIndex(Me._txtArea_2, CType(2, Short))
		Me._txtArea_2.Location = New System.Drawing.Point(176, 20)
		Me._txtArea_2.MaxLength = 0
		Me._txtArea_2.Name = "_txtArea_2"
		Me._txtArea_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtArea_2.Size = New System.Drawing.Size(57, 19)
		Me._txtArea_2.TabIndex = 110
		Me._txtArea_2.Text = "9999"
		Me._txtArea_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtArea_1
		'
		Me._txtArea_1.AcceptsReturn = True
		Me._txtArea_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtArea_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtArea_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArea.SetIndex(Me._txtArea_1, CType(1, Short))
		Me._txtArea_1.Location = New System.Drawing.Point(88, 36)
		Me._txtArea_1.MaxLength = 0
		Me._txtArea_1.Name = "_txtArea_1"
		Me._txtArea_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtArea_1.Size = New System.Drawing.Size(57, 19)
		Me._txtArea_1.TabIndex = 109
		Me._txtArea_1.Text = "9999"
		Me._txtArea_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtArea_3
		'
		Me._txtArea_3.AcceptsReturn = True
		Me._txtArea_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtArea_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtArea_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArea.SetIndex(Me._txtArea_3, CType(3, Short))
		Me._txtArea_3.Location = New System.Drawing.Point(176, 36)
		Me._txtArea_3.MaxLength = 0
		Me._txtArea_3.Name = "_txtArea_3"
		Me._txtArea_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtArea_3.Size = New System.Drawing.Size(57, 19)
		Me._txtArea_3.TabIndex = 108
		Me._txtArea_3.Text = "9999"
		Me._txtArea_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'cmbWidth
		'
		Me.cmbWidth.BackColor = System.Drawing.SystemColors.Window
		Me.cmbWidth.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbWidth.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbWidth.Location = New System.Drawing.Point(88, 88)
		Me.cmbWidth.Name = "cmbWidth"
		Me.cmbWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbWidth.Size = New System.Drawing.Size(145, 20)
		Me.cmbWidth.TabIndex = 105
		'
		'cmbVia
		'
		Me.cmbVia.BackColor = System.Drawing.SystemColors.Window
		Me.cmbVia.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbVia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbVia.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbVia.Location = New System.Drawing.Point(88, 114)
		Me.cmbVia.Name = "cmbVia"
		Me.cmbVia.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbVia.Size = New System.Drawing.Size(145, 20)
		Me.cmbVia.TabIndex = 104
		'
		'cmbPno
		'
		Me.cmbPno.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPno.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPno.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPno.Location = New System.Drawing.Point(88, 142)
		Me.cmbPno.Name = "cmbPno"
		Me.cmbPno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPno.Size = New System.Drawing.Size(57, 20)
		Me.cmbPno.TabIndex = 103
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(148, 65)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(34, 17)
		Me.Label19.TabIndex = 128
		Me.Label19.Text = "角度"
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(8, 65)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(97, 17)
		Me.Label8.TabIndex = 120
		Me.Label8.Text = "ｸﾘｱﾗﾝｽ番号"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(8, 23)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(57, 17)
		Me.Label9.TabIndex = 119
		Me.Label9.Text = "領域座標"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(72, 22)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(20, 17)
		Me.Label10.TabIndex = 118
		Me.Label10.Text = "X1"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(72, 38)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(20, 17)
		Me.Label11.TabIndex = 117
		Me.Label11.Text = "Y1"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(160, 23)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(20, 17)
		Me.Label12.TabIndex = 116
		Me.Label12.Text = "X2"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(160, 39)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(20, 17)
		Me.Label13.TabIndex = 115
		Me.Label13.Text = "Y2"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(8, 91)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(57, 17)
		Me.Label14.TabIndex = 114
		Me.Label14.Text = "結線線幅"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(8, 117)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(49, 17)
		Me.Label15.TabIndex = 113
		Me.Label15.Text = "結線ビア"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(8, 144)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(68, 17)
		Me.Label18.TabIndex = 112
		Me.Label18.Text = "物理層番号"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'chkDis
		'
		Me.chkDis.BackColor = System.Drawing.SystemColors.Control
		Me.chkDis.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDis.Location = New System.Drawing.Point(248, 160)
		Me.chkDis.Name = "chkDis"
		Me.chkDis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDis.Size = New System.Drawing.Size(64, 33)
		Me.chkDis.TabIndex = 99
		Me.chkDis.Text = "領域枠表示"
		Me.chkDis.UseVisualStyleBackColor = False
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(10, 3)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(81, 17)
		Me.Label6.TabIndex = 126
		Me.Label6.Text = "＜領域番号＞"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(160, 3)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(45, 17)
		Me.Label17.TabIndex = 125
		Me.Label17.Text = "登録数"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblAno
		'
		Me.lblAno.BackColor = System.Drawing.SystemColors.Control
		Me.lblAno.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAno.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAno.Location = New System.Drawing.Point(208, 3)
		Me.lblAno.Name = "lblAno"
		Me.lblAno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAno.Size = New System.Drawing.Size(25, 17)
		Me.lblAno.TabIndex = 124
		Me.lblAno.Text = "0"
		Me.lblAno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'fraReport
		'
		Me.fraReport.BackColor = System.Drawing.SystemColors.Control
		Me.fraReport.Controls.Add(Me.cmdfrCancel)
		Me.fraReport.Controls.Add(Me.cmdfrExec)
		Me.fraReport.Controls.Add(Me._chkReport_1)
		Me.fraReport.Controls.Add(Me._chkReport_0)
		Me.fraReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraReport.Location = New System.Drawing.Point(505, 265)
		Me.fraReport.Name = "fraReport"
		Me.fraReport.Padding = New System.Windows.Forms.Padding(0)
		Me.fraReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraReport.Size = New System.Drawing.Size(169, 113)
		Me.fraReport.TabIndex = 93
		Me.fraReport.TabStop = False
		Me.fraReport.Text = "レポート選択"
		Me.fraReport.Visible = False
		'
		'cmdfrCancel
		'
		Me.cmdfrCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdfrCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdfrCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdfrCancel.Location = New System.Drawing.Point(88, 72)
		Me.cmdfrCancel.Name = "cmdfrCancel"
		Me.cmdfrCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdfrCancel.Size = New System.Drawing.Size(65, 25)
		Me.cmdfrCancel.TabIndex = 166
		Me.cmdfrCancel.Text = "ｷｬﾝｾﾙ"
		Me.cmdfrCancel.UseVisualStyleBackColor = False
		'
		'cmdfrExec
		'
		Me.cmdfrExec.BackColor = System.Drawing.SystemColors.Control
		Me.cmdfrExec.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdfrExec.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdfrExec.Location = New System.Drawing.Point(16, 72)
		Me.cmdfrExec.Name = "cmdfrExec"
		Me.cmdfrExec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdfrExec.Size = New System.Drawing.Size(65, 25)
		Me.cmdfrExec.TabIndex = 165
		Me.cmdfrExec.Text = "実行"
		Me.cmdfrExec.UseVisualStyleBackColor = False
		'
		'_chkReport_1
		'
		Me._chkReport_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkReport_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkReport_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReport.SetIndex(Me._chkReport_1, CType(1, Short))
		Me._chkReport_1.Location = New System.Drawing.Point(24, 48)
		Me._chkReport_1.Name = "_chkReport_1"
		Me._chkReport_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkReport_1.Size = New System.Drawing.Size(121, 17)
		Me._chkReport_1.TabIndex = 95
		Me._chkReport_1.Text = "クリアランスリスト"
		Me._chkReport_1.UseVisualStyleBackColor = False
		'
		'_chkReport_0
		'
		Me._chkReport_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkReport_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkReport_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReport.SetIndex(Me._chkReport_0, CType(0, Short))
		Me._chkReport_0.Location = New System.Drawing.Point(24, 24)
		Me._chkReport_0.Name = "_chkReport_0"
		Me._chkReport_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkReport_0.Size = New System.Drawing.Size(121, 17)
		Me._chkReport_0.TabIndex = 94
		Me._chkReport_0.Text = "領域ＤＲＣリスト"
		Me._chkReport_0.UseVisualStyleBackColor = False
		'
		'fraDCD
		'
		Me.fraDCD.BackColor = System.Drawing.SystemColors.Control
		Me.fraDCD.Controls.Add(Me.VSGap)
		Me.fraDCD.Controls.Add(Me._txtGapL_0)
		Me.fraDCD.Controls.Add(Me._cmbDCD_3)
		Me.fraDCD.Controls.Add(Me._cmbDCD_2)
		Me.fraDCD.Controls.Add(Me._cmbDCD_1)
		Me.fraDCD.Controls.Add(Me.cmbTGapIDL)
		Me.fraDCD.Controls.Add(Me.cmbSGapIDL)
		Me.fraDCD.Controls.Add(Me._txtGapL_3)
		Me.fraDCD.Controls.Add(Me._txtGapL_2)
		Me.fraDCD.Controls.Add(Me._txtGapL_1)
		Me.fraDCD.Controls.Add(Me.Label5)
		Me.fraDCD.Controls.Add(Me.Label4)
		Me.fraDCD.Controls.Add(Me.Label3)
		Me.fraDCD.Controls.Add(Me.Label2)
		Me.fraDCD.Controls.Add(Me.lblDCD)
		Me.fraDCD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraDCD.Location = New System.Drawing.Point(88, 265)
		Me.fraDCD.Name = "fraDCD"
		Me.fraDCD.Padding = New System.Windows.Forms.Padding(0)
		Me.fraDCD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraDCD.Size = New System.Drawing.Size(409, 169)
		Me.fraDCD.TabIndex = 70
		Me.fraDCD.TabStop = False
		Me.fraDCD.Text = "径単位のクリアランス値"
		Me.fraDCD.Visible = False
		'
		'_txtGapL_0
		'
		Me._txtGapL_0.AcceptsReturn = True
		Me._txtGapL_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtGapL_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGapL_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGapL.SetIndex(Me._txtGapL_0, CType(0, Short))
		Me._txtGapL_0.Location = New System.Drawing.Point(168, 59)
		Me._txtGapL_0.MaxLength = 0
		Me._txtGapL_0.Name = "_txtGapL_0"
		Me._txtGapL_0.ReadOnly = True
		Me._txtGapL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGapL_0.Size = New System.Drawing.Size(57, 19)
		Me._txtGapL_0.TabIndex = 75
		Me._txtGapL_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_cmbDCD_3
		'
		Me._cmbDCD_3.BackColor = System.Drawing.SystemColors.Window
		Me._cmbDCD_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbDCD_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbDCD.SetIndex(Me._cmbDCD_3, CType(3, Short))
		Me._cmbDCD_3.Location = New System.Drawing.Point(32, 119)
		Me._cmbDCD_3.Name = "_cmbDCD_3"
		Me._cmbDCD_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbDCD_3.Size = New System.Drawing.Size(137, 20)
		Me._cmbDCD_3.TabIndex = 85
		'
		'_cmbDCD_2
		'
		Me._cmbDCD_2.BackColor = System.Drawing.SystemColors.Window
		Me._cmbDCD_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbDCD_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbDCD.SetIndex(Me._cmbDCD_2, CType(2, Short))
		Me._cmbDCD_2.Location = New System.Drawing.Point(32, 99)
		Me._cmbDCD_2.Name = "_cmbDCD_2"
		Me._cmbDCD_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbDCD_2.Size = New System.Drawing.Size(137, 20)
		Me._cmbDCD_2.TabIndex = 84
		'
		'_cmbDCD_1
		'
		Me._cmbDCD_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmbDCD_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbDCD_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbDCD.SetIndex(Me._cmbDCD_1, CType(1, Short))
		Me._cmbDCD_1.Location = New System.Drawing.Point(32, 79)
		Me._cmbDCD_1.Name = "_cmbDCD_1"
		Me._cmbDCD_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbDCD_1.Size = New System.Drawing.Size(137, 20)
		Me._cmbDCD_1.TabIndex = 83
		'
		'cmbTGapIDL
		'
		Me.cmbTGapIDL.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.cmbTGapIDL.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTGapIDL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTGapIDL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTGapIDL.Location = New System.Drawing.Point(272, 119)
		Me.cmbTGapIDL.Name = "cmbTGapIDL"
		Me.cmbTGapIDL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTGapIDL.Size = New System.Drawing.Size(97, 20)
		Me.cmbTGapIDL.TabIndex = 77
		'
		'cmbSGapIDL
		'
		Me.cmbSGapIDL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.cmbSGapIDL.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSGapIDL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSGapIDL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbSGapIDL.Location = New System.Drawing.Point(272, 63)
		Me.cmbSGapIDL.Name = "cmbSGapIDL"
		Me.cmbSGapIDL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSGapIDL.Size = New System.Drawing.Size(97, 20)
		Me.cmbSGapIDL.TabIndex = 76
		'
		'_txtGapL_3
		'
		Me._txtGapL_3.AcceptsReturn = True
		Me._txtGapL_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtGapL_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGapL_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGapL.SetIndex(Me._txtGapL_3, CType(3, Short))
		Me._txtGapL_3.Location = New System.Drawing.Point(168, 119)
		Me._txtGapL_3.MaxLength = 0
		Me._txtGapL_3.Name = "_txtGapL_3"
		Me._txtGapL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGapL_3.Size = New System.Drawing.Size(57, 19)
		Me._txtGapL_3.TabIndex = 74
		Me._txtGapL_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGapL_2
		'
		Me._txtGapL_2.AcceptsReturn = True
		Me._txtGapL_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtGapL_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGapL_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGapL.SetIndex(Me._txtGapL_2, CType(2, Short))
		Me._txtGapL_2.Location = New System.Drawing.Point(168, 99)
		Me._txtGapL_2.MaxLength = 0
		Me._txtGapL_2.Name = "_txtGapL_2"
		Me._txtGapL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGapL_2.Size = New System.Drawing.Size(57, 19)
		Me._txtGapL_2.TabIndex = 73
		Me._txtGapL_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGapL_1
		'
		Me._txtGapL_1.AcceptsReturn = True
		Me._txtGapL_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtGapL_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGapL_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGapL.SetIndex(Me._txtGapL_1, CType(1, Short))
		Me._txtGapL_1.Location = New System.Drawing.Point(168, 79)
		Me._txtGapL_1.MaxLength = 0
		Me._txtGapL_1.Name = "_txtGapL_1"
		Me._txtGapL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGapL_1.Size = New System.Drawing.Size(57, 19)
		Me._txtGapL_1.TabIndex = 72
		Me._txtGapL_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(168, 43)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(73, 17)
		Me.Label5.TabIndex = 79
		Me.Label5.Text = "クリアランス"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(32, 43)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(65, 16)
		Me.Label4.TabIndex = 78
		Me.Label4.Text = "Ｄコード ： 径"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(256, 99)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(89, 20)
		Me.Label3.TabIndex = 82
		Me.Label3.Text = "ターゲット種別"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(256, 43)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(73, 20)
		Me.Label2.TabIndex = 81
		Me.Label2.Text = "ソース種別"
		'
		'lblDCD
		'
		Me.lblDCD.BackColor = System.Drawing.Color.White
		Me.lblDCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDCD.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDCD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDCD.Location = New System.Drawing.Point(32, 59)
		Me.lblDCD.Name = "lblDCD"
		Me.lblDCD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDCD.Size = New System.Drawing.Size(137, 20)
		Me.lblDCD.TabIndex = 71
		Me.lblDCD.Text = "デフォルト"
		Me.lblDCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'fraIGap
		'
		Me.fraIGap.BackColor = System.Drawing.SystemColors.Control
		Me.fraIGap.Controls.Add(Me.txtWGap)
		Me.fraIGap.Controls.Add(Me.Label31)
		Me.fraIGap.Controls.Add(Me.Label1)
		Me.fraIGap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraIGap.Location = New System.Drawing.Point(680, 265)
		Me.fraIGap.Name = "fraIGap"
		Me.fraIGap.Padding = New System.Windows.Forms.Padding(0)
		Me.fraIGap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraIGap.Size = New System.Drawing.Size(137, 81)
		Me.fraIGap.TabIndex = 64
		Me.fraIGap.TabStop = False
		Me.fraIGap.Visible = False
		'
		'txtWGap
		'
		Me.txtWGap.AcceptsReturn = True
		Me.txtWGap.BackColor = System.Drawing.SystemColors.Window
		Me.txtWGap.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWGap.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWGap.Location = New System.Drawing.Point(24, 48)
		Me.txtWGap.MaxLength = 0
		Me.txtWGap.Name = "txtWGap"
		Me.txtWGap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWGap.Size = New System.Drawing.Size(57, 19)
		Me.txtWGap.TabIndex = 66
		Me.txtWGap.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.SystemColors.Control
		Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label31.Location = New System.Drawing.Point(7, 30)
		Me.Label31.Name = "Label31"
		Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label31.Size = New System.Drawing.Size(121, 26)
		Me.Label31.TabIndex = 65
		Me.Label31.Text = "クリアランス値一括入力"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(121, 25)
		Me.Label1.TabIndex = 65
		Me.Label1.Text = "全種別"
		'
		'fraPLay
		'
		Me.fraPLay.BackColor = System.Drawing.SystemColors.Control
		Me.fraPLay.Controls.Add(Me._pnlPLay_1)
		Me.fraPLay.Controls.Add(Me._pnlPLay_0)
		Me.fraPLay.Controls.Add(Me.vscPLay)
		Me.fraPLay.Controls.Add(Me._pnlPLay_2)
		Me.fraPLay.Controls.Add(Me._pnlPLay_3)
		Me.fraPLay.Controls.Add(Me._pnlPLay_4)
		Me.fraPLay.Controls.Add(Me._pnlPLay_5)
		Me.fraPLay.Controls.Add(Me._pnlPLay_6)
		Me.fraPLay.Controls.Add(Me._pnlPLay_7)
		Me.fraPLay.Controls.Add(Me._pnlPLay_8)
		Me.fraPLay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPLay.Location = New System.Drawing.Point(8, 8)
		Me.fraPLay.Name = "fraPLay"
		Me.fraPLay.Padding = New System.Windows.Forms.Padding(0)
		Me.fraPLay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPLay.Size = New System.Drawing.Size(73, 209)
		Me.fraPLay.TabIndex = 50
		Me.fraPLay.TabStop = False
		Me.fraPLay.Text = "物理層"
		'
		'vscPLay
		'
		Me.vscPLay.Cursor = System.Windows.Forms.Cursors.Default
		Me.vscPLay.LargeChange = 1
		Me.vscPLay.Location = New System.Drawing.Point(48, 36)
		Me.vscPLay.Maximum = 32767
		Me.vscPLay.Name = "vscPLay"
		Me.vscPLay.Size = New System.Drawing.Size(17, 168)
		Me.vscPLay.TabIndex = 51
		Me.vscPLay.TabStop = True
		'
		'fraGap
		'
		Me.fraGap.BackColor = System.Drawing.SystemColors.Control
		Me.fraGap.Controls.Add(Me._txtGap_35)
		Me.fraGap.Controls.Add(Me._txtGap_34)
		Me.fraGap.Controls.Add(Me._txtGap_33)
		Me.fraGap.Controls.Add(Me._txtGap_32)
		Me.fraGap.Controls.Add(Me._txtGap_31)
		Me.fraGap.Controls.Add(Me._txtGap_30)
		Me.fraGap.Controls.Add(Me._txtGap_29)
		Me.fraGap.Controls.Add(Me._txtGap_28)
		Me.fraGap.Controls.Add(Me._txtGap_27)
		Me.fraGap.Controls.Add(Me._txtGap_26)
		Me.fraGap.Controls.Add(Me._txtGap_25)
		Me.fraGap.Controls.Add(Me._txtGap_24)
		Me.fraGap.Controls.Add(Me._txtGap_23)
		Me.fraGap.Controls.Add(Me._txtGap_22)
		Me.fraGap.Controls.Add(Me._txtGap_21)
		Me.fraGap.Controls.Add(Me._txtGap_20)
		Me.fraGap.Controls.Add(Me._txtGap_19)
		Me.fraGap.Controls.Add(Me._txtGap_18)
		Me.fraGap.Controls.Add(Me._txtGap_17)
		Me.fraGap.Controls.Add(Me._txtGap_16)
		Me.fraGap.Controls.Add(Me._txtGap_15)
		Me.fraGap.Controls.Add(Me._txtGap_14)
		Me.fraGap.Controls.Add(Me._txtGap_13)
		Me.fraGap.Controls.Add(Me._txtGap_12)
		Me.fraGap.Controls.Add(Me._txtGap_11)
		Me.fraGap.Controls.Add(Me._txtGap_10)
		Me.fraGap.Controls.Add(Me._txtGap_9)
		Me.fraGap.Controls.Add(Me._txtGap_8)
		Me.fraGap.Controls.Add(Me._txtGap_7)
		Me.fraGap.Controls.Add(Me._txtGap_6)
		Me.fraGap.Controls.Add(Me._txtGap_5)
		Me.fraGap.Controls.Add(Me._txtGap_4)
		Me.fraGap.Controls.Add(Me._txtGap_3)
		Me.fraGap.Controls.Add(Me._txtGap_2)
		Me.fraGap.Controls.Add(Me._txtGap_1)
		Me.fraGap.Controls.Add(Me._txtGap_0)
		Me.fraGap.Controls.Add(Me.lblGapID)
		Me.fraGap.Controls.Add(Me._lblTGapID_5)
		Me.fraGap.Controls.Add(Me._lblTGapID_4)
		Me.fraGap.Controls.Add(Me._lblTGapID_3)
		Me.fraGap.Controls.Add(Me._lblTGapID_2)
		Me.fraGap.Controls.Add(Me._lblTGapID_1)
		Me.fraGap.Controls.Add(Me._lblTGapID_0)
		Me.fraGap.Controls.Add(Me._lblSGapID_5)
		Me.fraGap.Controls.Add(Me._lblSGapID_4)
		Me.fraGap.Controls.Add(Me._lblSGapID_3)
		Me.fraGap.Controls.Add(Me._lblSGapID_2)
		Me.fraGap.Controls.Add(Me._lblSGapID_1)
		Me.fraGap.Controls.Add(Me._lblSGapID_0)
		Me.fraGap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraGap.Location = New System.Drawing.Point(88, 44)
		Me.fraGap.Name = "fraGap"
		Me.fraGap.Padding = New System.Windows.Forms.Padding(0)
		Me.fraGap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraGap.Size = New System.Drawing.Size(444, 165)
		Me.fraGap.TabIndex = 36
		Me.fraGap.TabStop = False
		Me.fraGap.Text = "種別単位のクリアランス値"
		Me.fraGap.Visible = False
		'
		'_txtGap_35
		'
		Me._txtGap_35.AcceptsReturn = True
		Me._txtGap_35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_35.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_35.Enabled = False
		Me._txtGap_35.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_35, CType(35, Short))
		Me._txtGap_35.Location = New System.Drawing.Point(374, 128)
		Me._txtGap_35.MaxLength = 0
		Me._txtGap_35.Name = "_txtGap_35"
		Me._txtGap_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_35.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_35.TabIndex = 35
		'
		'_txtGap_34
		'
		Me._txtGap_34.AcceptsReturn = True
		Me._txtGap_34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_34.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_34.Enabled = False
		Me._txtGap_34.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_34, CType(34, Short))
		Me._txtGap_34.Location = New System.Drawing.Point(313, 128)
		Me._txtGap_34.MaxLength = 0
		Me._txtGap_34.Name = "_txtGap_34"
		Me._txtGap_34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_34.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_34.TabIndex = 34
		'
		'_txtGap_33
		'
		Me._txtGap_33.AcceptsReturn = True
		Me._txtGap_33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_33.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_33.Enabled = False
		Me._txtGap_33.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_33, CType(33, Short))
		Me._txtGap_33.Location = New System.Drawing.Point(252, 128)
		Me._txtGap_33.MaxLength = 0
		Me._txtGap_33.Name = "_txtGap_33"
		Me._txtGap_33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_33.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_33.TabIndex = 33
		'
		'_txtGap_32
		'
		Me._txtGap_32.AcceptsReturn = True
		Me._txtGap_32.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_32.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_32.Enabled = False
		Me._txtGap_32.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_32, CType(32, Short))
		Me._txtGap_32.Location = New System.Drawing.Point(191, 128)
		Me._txtGap_32.MaxLength = 0
		Me._txtGap_32.Name = "_txtGap_32"
		Me._txtGap_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_32.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_32.TabIndex = 32
		'
		'_txtGap_31
		'
		Me._txtGap_31.AcceptsReturn = True
		Me._txtGap_31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_31.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_31.Enabled = False
		Me._txtGap_31.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_31, CType(31, Short))
		Me._txtGap_31.Location = New System.Drawing.Point(130, 128)
		Me._txtGap_31.MaxLength = 0
		Me._txtGap_31.Name = "_txtGap_31"
		Me._txtGap_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_31.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_31.TabIndex = 31
		'
		'_txtGap_30
		'
		Me._txtGap_30.AcceptsReturn = True
		Me._txtGap_30.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_30.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_30.Enabled = False
		Me._txtGap_30.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_30, CType(30, Short))
		Me._txtGap_30.Location = New System.Drawing.Point(69, 128)
		Me._txtGap_30.MaxLength = 0
		Me._txtGap_30.Name = "_txtGap_30"
		Me._txtGap_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_30.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_30.TabIndex = 30
		'
		'_txtGap_29
		'
		Me._txtGap_29.AcceptsReturn = True
		Me._txtGap_29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_29.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_29.Enabled = False
		Me._txtGap_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_29, CType(29, Short))
		Me._txtGap_29.Location = New System.Drawing.Point(374, 112)
		Me._txtGap_29.MaxLength = 0
		Me._txtGap_29.Name = "_txtGap_29"
		Me._txtGap_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_29.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_29.TabIndex = 29
		'
		'_txtGap_28
		'
		Me._txtGap_28.AcceptsReturn = True
		Me._txtGap_28.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_28.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_28, CType(28, Short))
		Me._txtGap_28.Location = New System.Drawing.Point(313, 112)
		Me._txtGap_28.MaxLength = 0
		Me._txtGap_28.Name = "_txtGap_28"
		Me._txtGap_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_28.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_28.TabIndex = 28
		Me._txtGap_28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_27
		'
		Me._txtGap_27.AcceptsReturn = True
		Me._txtGap_27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_27.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_27.Enabled = False
		Me._txtGap_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_27, CType(27, Short))
		Me._txtGap_27.Location = New System.Drawing.Point(252, 112)
		Me._txtGap_27.MaxLength = 0
		Me._txtGap_27.Name = "_txtGap_27"
		Me._txtGap_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_27.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_27.TabIndex = 27
		'
		'_txtGap_26
		'
		Me._txtGap_26.AcceptsReturn = True
		Me._txtGap_26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_26.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_26.Enabled = False
		Me._txtGap_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_26, CType(26, Short))
		Me._txtGap_26.Location = New System.Drawing.Point(191, 112)
		Me._txtGap_26.MaxLength = 0
		Me._txtGap_26.Name = "_txtGap_26"
		Me._txtGap_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_26.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_26.TabIndex = 26
		'
		'_txtGap_25
		'
		Me._txtGap_25.AcceptsReturn = True
		Me._txtGap_25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_25.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_25.Enabled = False
		Me._txtGap_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_25, CType(25, Short))
		Me._txtGap_25.Location = New System.Drawing.Point(130, 112)
		Me._txtGap_25.MaxLength = 0
		Me._txtGap_25.Name = "_txtGap_25"
		Me._txtGap_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_25.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_25.TabIndex = 25
		'
		'_txtGap_24
		'
		Me._txtGap_24.AcceptsReturn = True
		Me._txtGap_24.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_24.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_24.Enabled = False
		Me._txtGap_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_24, CType(24, Short))
		Me._txtGap_24.Location = New System.Drawing.Point(69, 112)
		Me._txtGap_24.MaxLength = 0
		Me._txtGap_24.Name = "_txtGap_24"
		Me._txtGap_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_24.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_24.TabIndex = 24
		'
		'_txtGap_23
		'
		Me._txtGap_23.AcceptsReturn = True
		Me._txtGap_23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_23.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_23.Enabled = False
		Me._txtGap_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_23, CType(23, Short))
		Me._txtGap_23.Location = New System.Drawing.Point(374, 96)
		Me._txtGap_23.MaxLength = 0
		Me._txtGap_23.Name = "_txtGap_23"
		Me._txtGap_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_23.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_23.TabIndex = 23
		'
		'_txtGap_22
		'
		Me._txtGap_22.AcceptsReturn = True
		Me._txtGap_22.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_22.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_22, CType(22, Short))
		Me._txtGap_22.Location = New System.Drawing.Point(313, 96)
		Me._txtGap_22.MaxLength = 0
		Me._txtGap_22.Name = "_txtGap_22"
		Me._txtGap_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_22.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_22.TabIndex = 22
		Me._txtGap_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_21
		'
		Me._txtGap_21.AcceptsReturn = True
		Me._txtGap_21.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_21.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_21, CType(21, Short))
		Me._txtGap_21.Location = New System.Drawing.Point(252, 96)
		Me._txtGap_21.MaxLength = 0
		Me._txtGap_21.Name = "_txtGap_21"
		Me._txtGap_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_21.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_21.TabIndex = 21
		Me._txtGap_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_20
		'
		Me._txtGap_20.AcceptsReturn = True
		Me._txtGap_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_20.Enabled = False
		Me._txtGap_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_20, CType(20, Short))
		Me._txtGap_20.Location = New System.Drawing.Point(191, 96)
		Me._txtGap_20.MaxLength = 0
		Me._txtGap_20.Name = "_txtGap_20"
		Me._txtGap_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_20.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_20.TabIndex = 20
		'
		'_txtGap_19
		'
		Me._txtGap_19.AcceptsReturn = True
		Me._txtGap_19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_19.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_19.Enabled = False
		Me._txtGap_19.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_19, CType(19, Short))
		Me._txtGap_19.Location = New System.Drawing.Point(130, 96)
		Me._txtGap_19.MaxLength = 0
		Me._txtGap_19.Name = "_txtGap_19"
		Me._txtGap_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_19.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_19.TabIndex = 19
		'
		'_txtGap_18
		'
		Me._txtGap_18.AcceptsReturn = True
		Me._txtGap_18.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_18.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_18.Enabled = False
		Me._txtGap_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_18, CType(18, Short))
		Me._txtGap_18.Location = New System.Drawing.Point(69, 96)
		Me._txtGap_18.MaxLength = 0
		Me._txtGap_18.Name = "_txtGap_18"
		Me._txtGap_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_18.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_18.TabIndex = 18
		'
		'_txtGap_17
		'
		Me._txtGap_17.AcceptsReturn = True
		Me._txtGap_17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_17.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_17.Enabled = False
		Me._txtGap_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_17, CType(17, Short))
		Me._txtGap_17.Location = New System.Drawing.Point(374, 80)
		Me._txtGap_17.MaxLength = 0
		Me._txtGap_17.Name = "_txtGap_17"
		Me._txtGap_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_17.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_17.TabIndex = 17
		'
		'_txtGap_16
		'
		Me._txtGap_16.AcceptsReturn = True
		Me._txtGap_16.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_16, CType(16, Short))
		Me._txtGap_16.Location = New System.Drawing.Point(313, 80)
		Me._txtGap_16.MaxLength = 0
		Me._txtGap_16.Name = "_txtGap_16"
		Me._txtGap_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_16.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_16.TabIndex = 16
		Me._txtGap_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_15
		'
		Me._txtGap_15.AcceptsReturn = True
		Me._txtGap_15.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_15, CType(15, Short))
		Me._txtGap_15.Location = New System.Drawing.Point(252, 80)
		Me._txtGap_15.MaxLength = 0
		Me._txtGap_15.Name = "_txtGap_15"
		Me._txtGap_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_15.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_15.TabIndex = 15
		Me._txtGap_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_14
		'
		Me._txtGap_14.AcceptsReturn = True
		Me._txtGap_14.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_14, CType(14, Short))
		Me._txtGap_14.Location = New System.Drawing.Point(191, 80)
		Me._txtGap_14.MaxLength = 0
		Me._txtGap_14.Name = "_txtGap_14"
		Me._txtGap_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_14.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_14.TabIndex = 14
		Me._txtGap_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_13
		'
		Me._txtGap_13.AcceptsReturn = True
		Me._txtGap_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_13.Enabled = False
		Me._txtGap_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_13, CType(13, Short))
		Me._txtGap_13.Location = New System.Drawing.Point(130, 80)
		Me._txtGap_13.MaxLength = 0
		Me._txtGap_13.Name = "_txtGap_13"
		Me._txtGap_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_13.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_13.TabIndex = 13
		'
		'_txtGap_12
		'
		Me._txtGap_12.AcceptsReturn = True
		Me._txtGap_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_12.Enabled = False
		Me._txtGap_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_12, CType(12, Short))
		Me._txtGap_12.Location = New System.Drawing.Point(69, 80)
		Me._txtGap_12.MaxLength = 0
		Me._txtGap_12.Name = "_txtGap_12"
		Me._txtGap_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_12.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_12.TabIndex = 12
		'
		'_txtGap_11
		'
		Me._txtGap_11.AcceptsReturn = True
		Me._txtGap_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_11.Enabled = False
		Me._txtGap_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_11, CType(11, Short))
		Me._txtGap_11.Location = New System.Drawing.Point(374, 64)
		Me._txtGap_11.MaxLength = 0
		Me._txtGap_11.Name = "_txtGap_11"
		Me._txtGap_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_11.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_11.TabIndex = 11
		'
		'_txtGap_10
		'
		Me._txtGap_10.AcceptsReturn = True
		Me._txtGap_10.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_10, CType(10, Short))
		Me._txtGap_10.Location = New System.Drawing.Point(313, 64)
		Me._txtGap_10.MaxLength = 0
		Me._txtGap_10.Name = "_txtGap_10"
		Me._txtGap_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_10.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_10.TabIndex = 10
		Me._txtGap_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_9
		'
		Me._txtGap_9.AcceptsReturn = True
		Me._txtGap_9.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_9, CType(9, Short))
		Me._txtGap_9.Location = New System.Drawing.Point(252, 64)
		Me._txtGap_9.MaxLength = 0
		Me._txtGap_9.Name = "_txtGap_9"
		Me._txtGap_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_9.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_9.TabIndex = 9
		Me._txtGap_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_8
		'
		Me._txtGap_8.AcceptsReturn = True
		Me._txtGap_8.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_8, CType(8, Short))
		Me._txtGap_8.Location = New System.Drawing.Point(191, 64)
		Me._txtGap_8.MaxLength = 0
		Me._txtGap_8.Name = "_txtGap_8"
		Me._txtGap_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_8.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_8.TabIndex = 8
		Me._txtGap_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_7
		'
		Me._txtGap_7.AcceptsReturn = True
		Me._txtGap_7.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_7, CType(7, Short))
		Me._txtGap_7.Location = New System.Drawing.Point(130, 64)
		Me._txtGap_7.MaxLength = 0
		Me._txtGap_7.Name = "_txtGap_7"
		Me._txtGap_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_7.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_7.TabIndex = 7
		Me._txtGap_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_6
		'
		Me._txtGap_6.AcceptsReturn = True
		Me._txtGap_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._txtGap_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_6.Enabled = False
		Me._txtGap_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_6, CType(6, Short))
		Me._txtGap_6.Location = New System.Drawing.Point(69, 64)
		Me._txtGap_6.MaxLength = 0
		Me._txtGap_6.Name = "_txtGap_6"
		Me._txtGap_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_6.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_6.TabIndex = 6
		'
		'_txtGap_5
		'
		Me._txtGap_5.AcceptsReturn = True
		Me._txtGap_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_5, CType(5, Short))
		Me._txtGap_5.Location = New System.Drawing.Point(374, 48)
		Me._txtGap_5.MaxLength = 0
		Me._txtGap_5.Name = "_txtGap_5"
		Me._txtGap_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_5.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_5.TabIndex = 5
		Me._txtGap_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_4
		'
		Me._txtGap_4.AcceptsReturn = True
		Me._txtGap_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_4, CType(4, Short))
		Me._txtGap_4.Location = New System.Drawing.Point(313, 48)
		Me._txtGap_4.MaxLength = 0
		Me._txtGap_4.Name = "_txtGap_4"
		Me._txtGap_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_4.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_4.TabIndex = 4
		Me._txtGap_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_3
		'
		Me._txtGap_3.AcceptsReturn = True
		Me._txtGap_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_3, CType(3, Short))
		Me._txtGap_3.Location = New System.Drawing.Point(252, 48)
		Me._txtGap_3.MaxLength = 0
		Me._txtGap_3.Name = "_txtGap_3"
		Me._txtGap_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_3.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_3.TabIndex = 3
		Me._txtGap_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_2
		'
		Me._txtGap_2.AcceptsReturn = True
		Me._txtGap_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_2, CType(2, Short))
		Me._txtGap_2.Location = New System.Drawing.Point(191, 48)
		Me._txtGap_2.MaxLength = 0
		Me._txtGap_2.Name = "_txtGap_2"
		Me._txtGap_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_2.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_2.TabIndex = 2
		Me._txtGap_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_1
		'
		Me._txtGap_1.AcceptsReturn = True
		Me._txtGap_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_1, CType(1, Short))
		Me._txtGap_1.Location = New System.Drawing.Point(130, 48)
		Me._txtGap_1.MaxLength = 0
		Me._txtGap_1.Name = "_txtGap_1"
		Me._txtGap_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_1.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_1.TabIndex = 1
		Me._txtGap_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_txtGap_0
		'
		Me._txtGap_0.AcceptsReturn = True
		Me._txtGap_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtGap_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtGap_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGap.SetIndex(Me._txtGap_0, CType(0, Short))
		Me._txtGap_0.Location = New System.Drawing.Point(69, 48)
		Me._txtGap_0.MaxLength = 0
		Me._txtGap_0.Name = "_txtGap_0"
		Me._txtGap_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtGap_0.Size = New System.Drawing.Size(62, 19)
		Me._txtGap_0.TabIndex = 0
		Me._txtGap_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_lblTGapID_5
		'
		Me._lblTGapID_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_5, CType(5, Short))
		Me._lblTGapID_5.Location = New System.Drawing.Point(374, 32)
		Me._lblTGapID_5.Name = "_lblTGapID_5"
		Me._lblTGapID_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_5.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_5.TabIndex = 48
		Me._lblTGapID_5.Text = "レジスト"
		Me._lblTGapID_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblTGapID_4
		'
		Me._lblTGapID_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_4, CType(4, Short))
		Me._lblTGapID_4.Location = New System.Drawing.Point(313, 32)
		Me._lblTGapID_4.Name = "_lblTGapID_4"
		Me._lblTGapID_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_4.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_4.TabIndex = 47
		Me._lblTGapID_4.Text = "ホール"
		Me._lblTGapID_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblTGapID_3
		'
		Me._lblTGapID_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_3, CType(3, Short))
		Me._lblTGapID_3.Location = New System.Drawing.Point(252, 32)
		Me._lblTGapID_3.Name = "_lblTGapID_3"
		Me._lblTGapID_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_3.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_3.TabIndex = 46
		Me._lblTGapID_3.Text = "ビア"
		Me._lblTGapID_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblTGapID_2
		'
		Me._lblTGapID_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_2, CType(2, Short))
		Me._lblTGapID_2.Location = New System.Drawing.Point(191, 32)
		Me._lblTGapID_2.Name = "_lblTGapID_2"
		Me._lblTGapID_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_2.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_2.TabIndex = 45
		Me._lblTGapID_2.Text = "部品ランド"
		Me._lblTGapID_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblTGapID_1
		'
		Me._lblTGapID_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_1, CType(1, Short))
		Me._lblTGapID_1.Location = New System.Drawing.Point(130, 32)
		Me._lblTGapID_1.Name = "_lblTGapID_1"
		Me._lblTGapID_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_1.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_1.TabIndex = 44
		Me._lblTGapID_1.Text = "部品パッド"
		Me._lblTGapID_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblTGapID_0
		'
		Me._lblTGapID_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._lblTGapID_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblTGapID_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTGapID_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTGapID.SetIndex(Me._lblTGapID_0, CType(0, Short))
		Me._lblTGapID_0.Location = New System.Drawing.Point(69, 32)
		Me._lblTGapID_0.Name = "_lblTGapID_0"
		Me._lblTGapID_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTGapID_0.Size = New System.Drawing.Size(62, 17)
		Me._lblTGapID_0.TabIndex = 43
		Me._lblTGapID_0.Text = "パターン"
		Me._lblTGapID_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_5
		'
		Me._lblSGapID_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_5, CType(5, Short))
		Me._lblSGapID_5.Location = New System.Drawing.Point(8, 128)
		Me._lblSGapID_5.Name = "_lblSGapID_5"
		Me._lblSGapID_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_5.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_5.TabIndex = 42
		Me._lblSGapID_5.Text = "レジスト"
		Me._lblSGapID_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_4
		'
		Me._lblSGapID_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_4, CType(4, Short))
		Me._lblSGapID_4.Location = New System.Drawing.Point(8, 112)
		Me._lblSGapID_4.Name = "_lblSGapID_4"
		Me._lblSGapID_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_4.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_4.TabIndex = 41
		Me._lblSGapID_4.Text = "ホール"
		Me._lblSGapID_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_3
		'
		Me._lblSGapID_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_3, CType(3, Short))
		Me._lblSGapID_3.Location = New System.Drawing.Point(8, 96)
		Me._lblSGapID_3.Name = "_lblSGapID_3"
		Me._lblSGapID_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_3.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_3.TabIndex = 40
		Me._lblSGapID_3.Text = "ビア"
		Me._lblSGapID_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_2
		'
		Me._lblSGapID_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_2, CType(2, Short))
		Me._lblSGapID_2.Location = New System.Drawing.Point(8, 80)
		Me._lblSGapID_2.Name = "_lblSGapID_2"
		Me._lblSGapID_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_2.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_2.TabIndex = 39
		Me._lblSGapID_2.Text = "部品ランド"
		Me._lblSGapID_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_1
		'
		Me._lblSGapID_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_1, CType(1, Short))
		Me._lblSGapID_1.Location = New System.Drawing.Point(8, 64)
		Me._lblSGapID_1.Name = "_lblSGapID_1"
		Me._lblSGapID_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_1.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_1.TabIndex = 38
		Me._lblSGapID_1.Text = "部品パッド"
		Me._lblSGapID_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_lblSGapID_0
		'
		Me._lblSGapID_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._lblSGapID_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblSGapID_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblSGapID_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSGapID.SetIndex(Me._lblSGapID_0, CType(0, Short))
		Me._lblSGapID_0.Location = New System.Drawing.Point(8, 48)
		Me._lblSGapID_0.Name = "_lblSGapID_0"
		Me._lblSGapID_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblSGapID_0.Size = New System.Drawing.Size(62, 18)
		Me._lblSGapID_0.TabIndex = 37
		Me._lblSGapID_0.Text = "パターン"
		Me._lblSGapID_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblCno
		'
		Me.lblCno.BackColor = System.Drawing.SystemColors.Control
		Me.lblCno.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCno.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCno.Location = New System.Drawing.Point(368, 19)
		Me.lblCno.Name = "lblCno"
		Me.lblCno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCno.Size = New System.Drawing.Size(25, 17)
		Me.lblCno.TabIndex = 88
		Me.lblCno.Text = "0"
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(316, 19)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(61, 17)
		Me.Label16.TabIndex = 92
		Me.Label16.Text = "登録数"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(88, 19)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(161, 17)
		Me.Label7.TabIndex = 86
		Me.Label7.Text = "＜クリアランス・テーブル番号＞"
		'
		'lblLayNo
		'
		Me.lblLayNo.BackColor = System.Drawing.SystemColors.Control
		Me.lblLayNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLayNo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLayNo.Location = New System.Drawing.Point(12, 224)
		Me.lblLayNo.Name = "lblLayNo"
		Me.lblLayNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLayNo.Size = New System.Drawing.Size(65, 17)
		Me.lblLayNo.TabIndex = 63
		Me.lblLayNo.Text = "４層基板"
		Me.lblLayNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'updCno
		'
		Me.updCno.Location = New System.Drawing.Point(240, 15)
		Me.updCno.Name = "updCno"
		Me.updCno.Size = New System.Drawing.Size(39, 19)
		Me.updCno.TabIndex = 165
		Me.updCno.Text = "99"
		'
		'CmdExec
		'
		Me.CmdExec.BackColor = System.Drawing.SystemColors.Control
		Me.CmdExec.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdExec.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdExec.Location = New System.Drawing.Point(276, 620)
		Me.CmdExec.Name = "CmdExec"
		Me.CmdExec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdExec.Size = New System.Drawing.Size(65, 25)
		Me.CmdExec.TabIndex = 166
		Me.CmdExec.Text = "実　行"
		Me.CmdExec.UseVisualStyleBackColor = False
		'
		'cmdCAdd
		'
		Me.cmdCAdd.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCAdd.Location = New System.Drawing.Point(399, 16)
		Me.cmdCAdd.Name = "cmdCAdd"
		Me.cmdCAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCAdd.Size = New System.Drawing.Size(49, 25)
		Me.cmdCAdd.TabIndex = 167
		Me.cmdCAdd.Text = "追加"
		Me.cmdCAdd.UseVisualStyleBackColor = False
		'
		'cmdCDel
		'
		Me.cmdCDel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCDel.Location = New System.Drawing.Point(459, 16)
		Me.cmdCDel.Name = "cmdCDel"
		Me.cmdCDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCDel.Size = New System.Drawing.Size(49, 25)
		Me.cmdCDel.TabIndex = 168
		Me.cmdCDel.Text = "削除"
		Me.cmdCDel.UseVisualStyleBackColor = False
		'
		'cmdGet
		'
		Me.cmdGet.BackColor = System.Drawing.SystemColors.Control
		Me.cmdGet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdGet.Location = New System.Drawing.Point(88, 216)
		Me.cmdGet.Name = "cmdGet"
		Me.cmdGet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGet.Size = New System.Drawing.Size(49, 25)
		Me.cmdGet.TabIndex = 169
		Me.cmdGet.Text = "読込"
		Me.cmdGet.UseVisualStyleBackColor = False
		'
		'cmdPut
		'
		Me.cmdPut.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPut.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPut.Location = New System.Drawing.Point(144, 216)
		Me.cmdPut.Name = "cmdPut"
		Me.cmdPut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPut.Size = New System.Drawing.Size(49, 25)
		Me.cmdPut.TabIndex = 170
		Me.cmdPut.Text = "保存"
		Me.cmdPut.UseVisualStyleBackColor = False
		'
		'cmdReport
		'
		Me.cmdReport.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReport.Location = New System.Drawing.Point(223, 216)
		Me.cmdReport.Name = "cmdReport"
		Me.cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReport.Size = New System.Drawing.Size(65, 25)
		Me.cmdReport.TabIndex = 171
		Me.cmdReport.Text = "レポート"
		Me.cmdReport.UseVisualStyleBackColor = False
		'
		'cmdGap
		'
		Me.cmdGap.BackColor = System.Drawing.SystemColors.Control
		Me.cmdGap.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdGap.Location = New System.Drawing.Point(294, 216)
		Me.cmdGap.Name = "cmdGap"
		Me.cmdGap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGap.Size = New System.Drawing.Size(65, 25)
		Me.cmdGap.TabIndex = 172
		Me.cmdGap.Text = "種別単位"
		Me.cmdGap.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(388, 216)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(65, 25)
		Me.cmdOK.TabIndex = 173
		Me.cmdOK.Text = "設定ＯＫ"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdNG
		'
		Me.cmdNG.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNG.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNG.Location = New System.Drawing.Point(459, 216)
		Me.cmdNG.Name = "cmdNG"
		Me.cmdNG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNG.Size = New System.Drawing.Size(65, 25)
		Me.cmdNG.TabIndex = 174
		Me.cmdNG.Text = "閉じる"
		Me.cmdNG.UseVisualStyleBackColor = False
		'
		'VSGap
		'
		Me.VSGap.LargeChange = 1
		Me.VSGap.Location = New System.Drawing.Point(228, 78)
		Me.VSGap.Maximum = 7
		Me.VSGap.Name = "VSGap"
		Me.VSGap.Size = New System.Drawing.Size(16, 60)
		Me.VSGap.TabIndex = 87
		'
		'frmPTN_Gap
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(942, 737)
		Me.Controls.Add(Me.cmdNG)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdGap)
		Me.Controls.Add(Me.cmdReport)
		Me.Controls.Add(Me.SgPtFrm)
		Me.Controls.Add(Me.cmdPut)
		Me.Controls.Add(Me.cmdGet)
		Me.Controls.Add(Me.cmdCDel)
		Me.Controls.Add(Me.cmdCAdd)
		Me.Controls.Add(Me.CmdExec)
		Me.Controls.Add(Me.updCno)
		Me.Controls.Add(Me.CmdPPut)
		Me.Controls.Add(Me.CmdPGet)
		Me.Controls.Add(Me.AutoFrm)
		Me.Controls.Add(Me.fraBArea)
		Me.Controls.Add(Me.fraReport)
		Me.Controls.Add(Me.fraDCD)
		Me.Controls.Add(Me.fraIGap)
		Me.Controls.Add(Me.fraPLay)
		Me.Controls.Add(Me.fraGap)
		Me.Controls.Add(Me.lblCno)
		Me.Controls.Add(Me.Label16)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.lblLayNo)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(326, 568)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPTN_Gap"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "領域ＤＲＣ設定"
		CType(Me.pnlPLay, System.ComponentModel.ISupportInitialize).EndInit()
		Me.AutoFrm.ResumeLayout(False)
		Me.AutoFrm.PerformLayout()
		Me.SgPtFrm.ResumeLayout(False)
		Me.SgPtFrm.PerformLayout()
		Me.fraBArea.ResumeLayout(False)
		Me.fraArea.ResumeLayout(False)
		Me.fraArea.PerformLayout()
		Me.fraReport.ResumeLayout(False)
		Me.fraDCD.ResumeLayout(False)
		Me.fraDCD.PerformLayout()
		Me.fraIGap.ResumeLayout(False)
		Me.fraIGap.PerformLayout()
		Me.fraPLay.ResumeLayout(False)
		Me.fraGap.ResumeLayout(False)
		Me.fraGap.PerformLayout()
		CType(Me.CmdSgPt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RtGCmb, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkReport, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbDCD, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblSGapID, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblTGapID, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtArea, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtGap, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtGapL, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
