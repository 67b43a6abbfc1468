Partial Friend Class frmPTN_ETC
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPTN_ETC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._optLog_2 = New System.Windows.Forms.RadioButton
        Me._optLog_1 = New System.Windows.Forms.RadioButton
        Me._optLog_0 = New System.Windows.Forms.RadioButton
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.OptPick = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._OptPick_1 = New System.Windows.Forms.RadioButton
        Me._OptPick_0 = New System.Windows.Forms.RadioButton
        Me.chkPTNid = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
        Me._chkPTNid_1 = New System.Windows.Forms.CheckBox
        Me._chkPTNid_0 = New System.Windows.Forms.CheckBox
        Me.cmbLay = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
        Me._cmbLay_1 = New System.Windows.Forms.ComboBox
        Me._cmbLay_0 = New System.Windows.Forms.ComboBox
        Me.lblPin = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me._lblPin_1 = New System.Windows.Forms.Label
        Me._lblPin_0 = New System.Windows.Forms.Label
        Me.lblSID = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me._lblSID_1 = New System.Windows.Forms.Label
        Me._lblSID_0 = New System.Windows.Forms.Label
        Me.lblSig = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me._lblSig_1 = New System.Windows.Forms.Label
        Me._lblSig_0 = New System.Windows.Forms.Label
        Me.optBitmap = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optBitmap_1 = New System.Windows.Forms.RadioButton
        Me._optBitmap_0 = New System.Windows.Forms.RadioButton
        Me.optCal = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optCal_1 = New System.Windows.Forms.RadioButton
        Me._optCal_0 = New System.Windows.Forms.RadioButton
        Me.optCost = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optCost_1 = New System.Windows.Forms.RadioButton
        Me._optCost_0 = New System.Windows.Forms.RadioButton
        Me.optDebugDRC = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optDebugDRC_1 = New System.Windows.Forms.RadioButton
        Me._optDebugDRC_0 = New System.Windows.Forms.RadioButton
        Me.optInner = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optInner_1 = New System.Windows.Forms.RadioButton
        Me._optInner_0 = New System.Windows.Forms.RadioButton
        Me.optKind = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optKind_0 = New System.Windows.Forms.RadioButton
        Me._optKind_1 = New System.Windows.Forms.RadioButton
        Me.optLog = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me.optModify = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optModify_2 = New System.Windows.Forms.RadioButton
        Me._optModify_1 = New System.Windows.Forms.RadioButton
        Me._optModify_0 = New System.Windows.Forms.RadioButton
        Me.optSA = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optSA_1 = New System.Windows.Forms.RadioButton
        Me._optSA_0 = New System.Windows.Forms.RadioButton
        Me._optSA_2 = New System.Windows.Forms.RadioButton
        Me.optSel = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optSel_1 = New System.Windows.Forms.RadioButton
        Me._optSel_0 = New System.Windows.Forms.RadioButton
        Me.optTrm = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optTrm_1 = New System.Windows.Forms.RadioButton
        Me._optTrm_0 = New System.Windows.Forms.RadioButton
        Me.optType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._optType_1 = New System.Windows.Forms.RadioButton
        Me._optType_0 = New System.Windows.Forms.RadioButton
        Me.txtIn = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
        Me._txtIn_0 = New System.Windows.Forms.TextBox
        Me._txtIn_1 = New System.Windows.Forms.TextBox
        Me._txtIn_3 = New System.Windows.Forms.TextBox
        Me.fraBundle = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbVia = New System.Windows.Forms.ComboBox
        Me.txtClr = New System.Windows.Forms.TextBox
        Me.chkGrid = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.fraCurve = New System.Windows.Forms.Panel
        Me.cmdChk = New System.Windows.Forms.Button
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmbCode = New System.Windows.Forms.ComboBox
        Me.chkPTNr = New System.Windows.Forms.CheckBox
        Me.txtPitch = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkBundle = New System.Windows.Forms.CheckBox
        Me.Frame3 = New System.Windows.Forms.Panel
        Me.txtRadMin = New System.Windows.Forms.TextBox
        Me.txtRadius = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.fraSwap = New System.Windows.Forms.Panel
        Me.cmdList = New System.Windows.Forms.Button
        Me.ListNet = New System.Windows.Forms.Button
        Me.cmdIni = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fraLays = New System.Windows.Forms.Panel
        Me.Frame4 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.fraModel = New System.Windows.Forms.Panel
        Me.cmbModel = New System.Windows.Forms.ComboBox
        Me.fraZip = New System.Windows.Forms.Panel
        Me.fraLStatus = New System.Windows.Forms.Panel
        Me.Frame2 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkVG = New System.Windows.Forms.CheckBox
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.chkBord = New System.Windows.Forms.CheckBox
        Me.chkPart = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fraCost = New System.Windows.Forms.Panel
        Me.fraDebugDRC = New System.Windows.Forms.Panel
        Me.cmbDebugDRC = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.fraBitmap = New System.Windows.Forms.Panel
        Me.txtBasey = New System.Windows.Forms.TextBox
        Me.txtBasex = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.fraMakePat = New System.Windows.Forms.Panel
        Me.txtLimit = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.chkJoint = New System.Windows.Forms.CheckBox
        Me.chkUnion = New System.Windows.Forms.CheckBox
        Me.fraBeta = New System.Windows.Forms.Panel
        Me.chkDel = New System.Windows.Forms.CheckBox
        Me.chkCopy = New System.Windows.Forms.CheckBox
        Me.Frame5 = New System.Windows.Forms.Panel
        Me.fraCmd = New System.Windows.Forms.Panel
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdEntryClr = New System.Windows.Forms.Button
        Me.cmdLineCut = New System.Windows.Forms.Button
        Me.fraOrder = New System.Windows.Forms.Panel
        Me.lblMsg = New System.Windows.Forms.Label
        Me.cmbLy = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.fraCalPat = New System.Windows.Forms.Panel
        Me.cmbOLay = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtPrec = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblPrec = New System.Windows.Forms.Label
        CType(Me.OptPick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPTNid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBitmap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDebugDRC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optInner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optKind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optModify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTrm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraBundle.SuspendLayout()
        Me.fraCurve.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.fraSwap.SuspendLayout()
        Me.fraLays.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.fraModel.SuspendLayout()
        Me.fraZip.SuspendLayout()
        Me.fraLStatus.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraCost.SuspendLayout()
        Me.fraDebugDRC.SuspendLayout()
        Me.fraBitmap.SuspendLayout()
        Me.fraMakePat.SuspendLayout()
        Me.fraBeta.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.fraCmd.SuspendLayout()
        Me.fraOrder.SuspendLayout()
        Me.fraCalPat.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        '_optLog_2
        '
        Me._optLog_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optLog_2.BackColor = System.Drawing.SystemColors.Control
        Me._optLog_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLog_2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me._optLog_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._optLog_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLog_2.Image = CType(resources.GetObject("_optLog_2.Image"), System.Drawing.Image)
        Me.optLog.SetIndex(Me._optLog_2, CType(2, Short))
        Me._optLog_2.Location = New System.Drawing.Point(168, 8)
        Me._optLog_2.Name = "_optLog_2"
        Me._optLog_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLog_2.Size = New System.Drawing.Size(49, 41)
        Me._optLog_2.TabIndex = 99
        Me._optLog_2.TabStop = True
        Me._optLog_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._optLog_2, "Sub")
        Me._optLog_2.UseVisualStyleBackColor = False
        '
        '_optLog_1
        '
        Me._optLog_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optLog_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLog_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLog_1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me._optLog_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._optLog_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLog_1.Image = CType(resources.GetObject("_optLog_1.Image"), System.Drawing.Image)
        Me.optLog.SetIndex(Me._optLog_1, CType(1, Short))
        Me._optLog_1.Location = New System.Drawing.Point(96, 8)
        Me._optLog_1.Name = "_optLog_1"
        Me._optLog_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLog_1.Size = New System.Drawing.Size(49, 41)
        Me._optLog_1.TabIndex = 98
        Me._optLog_1.TabStop = True
        Me._optLog_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._optLog_1, "Or")
        Me._optLog_1.UseVisualStyleBackColor = False
        '
        '_optLog_0
        '
        Me._optLog_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optLog_0.BackColor = System.Drawing.SystemColors.Control
        Me._optLog_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLog_0.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me._optLog_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._optLog_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optLog_0.Image = CType(resources.GetObject("_optLog_0.Image"), System.Drawing.Image)
        Me.optLog.SetIndex(Me._optLog_0, CType(0, Short))
        Me._optLog_0.Location = New System.Drawing.Point(24, 8)
        Me._optLog_0.Name = "_optLog_0"
        Me._optLog_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLog_0.Size = New System.Drawing.Size(49, 41)
        Me._optLog_0.TabIndex = 97
        Me._optLog_0.TabStop = True
        Me._optLog_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me._optLog_0, "And")
        Me._optLog_0.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        '_OptPick_1
        '
        Me._OptPick_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptPick_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptPick_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptPick.SetIndex(Me._OptPick_1, CType(1, Short))
        Me._OptPick_1.Location = New System.Drawing.Point(24, 4)
        Me._OptPick_1.Name = "_OptPick_1"
        Me._OptPick_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptPick_1.Size = New System.Drawing.Size(73, 17)
        Me._OptPick_1.TabIndex = 85
        Me._OptPick_1.TabStop = True
        Me._OptPick_1.Text = "ピック選択"
        Me._OptPick_1.UseVisualStyleBackColor = False
        '
        '_OptPick_0
        '
        Me._OptPick_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptPick_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptPick_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptPick.SetIndex(Me._OptPick_0, CType(0, Short))
        Me._OptPick_0.Location = New System.Drawing.Point(104, 4)
        Me._OptPick_0.Name = "_OptPick_0"
        Me._OptPick_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptPick_0.Size = New System.Drawing.Size(73, 17)
        Me._OptPick_0.TabIndex = 84
        Me._OptPick_0.TabStop = True
        Me._OptPick_0.Text = "領域選択"
        Me._OptPick_0.UseVisualStyleBackColor = False
        '
        '_chkPTNid_1
        '
        Me._chkPTNid_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkPTNid_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkPTNid_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPTNid.SetIndex(Me._chkPTNid_1, CType(1, Short))
        Me._chkPTNid_1.Location = New System.Drawing.Point(24, 120)
        Me._chkPTNid_1.Name = "_chkPTNid_1"
        Me._chkPTNid_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkPTNid_1.Size = New System.Drawing.Size(181, 17)
        Me._chkPTNid_1.TabIndex = 124
        Me._chkPTNid_1.Text = "　　〃　　　　　　（束線）"
        Me._chkPTNid_1.UseVisualStyleBackColor = False
        Me._chkPTNid_1.Visible = False
        '
        '_chkPTNid_0
        '
        Me._chkPTNid_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkPTNid_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkPTNid_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPTNid.SetIndex(Me._chkPTNid_0, CType(0, Short))
        Me._chkPTNid_0.Location = New System.Drawing.Point(24, 104)
        Me._chkPTNid_0.Name = "_chkPTNid_0"
        Me._chkPTNid_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkPTNid_0.Size = New System.Drawing.Size(181, 17)
        Me._chkPTNid_0.TabIndex = 123
        Me._chkPTNid_0.Text = "Ｒ付け半径変更禁止（単線）"
        Me._chkPTNid_0.UseVisualStyleBackColor = False
        Me._chkPTNid_0.Visible = False
        '
        '_cmbLay_1
        '
        Me._cmbLay_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLay_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbLay_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLay.SetIndex(Me._cmbLay_1, CType(1, Short))
        Me._cmbLay_1.Location = New System.Drawing.Point(96, 28)
        Me._cmbLay_1.Name = "_cmbLay_1"
        Me._cmbLay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLay_1.Size = New System.Drawing.Size(168, 20)
        Me._cmbLay_1.TabIndex = 5
        '
        '_cmbLay_0
        '
        Me._cmbLay_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLay_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbLay_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLay.SetIndex(Me._cmbLay_0, CType(0, Short))
        Me._cmbLay_0.Location = New System.Drawing.Point(96, 4)
        Me._cmbLay_0.Name = "_cmbLay_0"
        Me._cmbLay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLay_0.Size = New System.Drawing.Size(168, 20)
        Me._cmbLay_0.TabIndex = 4
        '
        '_lblPin_1
        '
        Me._lblPin_1.BackColor = System.Drawing.Color.White
        Me._lblPin_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPin_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPin_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPin.SetIndex(Me._lblPin_1, CType(1, Short))
        Me._lblPin_1.Location = New System.Drawing.Point(64, 48)
        Me._lblPin_1.Name = "_lblPin_1"
        Me._lblPin_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPin_1.Size = New System.Drawing.Size(156, 17)
        Me._lblPin_1.TabIndex = 19
        '
        '_lblPin_0
        '
        Me._lblPin_0.BackColor = System.Drawing.Color.White
        Me._lblPin_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPin_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPin_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPin.SetIndex(Me._lblPin_0, CType(0, Short))
        Me._lblPin_0.Location = New System.Drawing.Point(64, 8)
        Me._lblPin_0.Name = "_lblPin_0"
        Me._lblPin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPin_0.Size = New System.Drawing.Size(156, 17)
        Me._lblPin_0.TabIndex = 12
        '
        '_lblSID_1
        '
        Me._lblSID_1.BackColor = System.Drawing.Color.White
        Me._lblSID_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblSID_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSID_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSID.SetIndex(Me._lblSID_1, CType(1, Short))
        Me._lblSID_1.Location = New System.Drawing.Point(146, 68)
        Me._lblSID_1.Name = "_lblSID_1"
        Me._lblSID_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSID_1.Size = New System.Drawing.Size(74, 17)
        Me._lblSID_1.TabIndex = 21
        Me._lblSID_1.Text = "sid2"
        '
        '_lblSID_0
        '
        Me._lblSID_0.BackColor = System.Drawing.Color.White
        Me._lblSID_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblSID_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSID_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSID.SetIndex(Me._lblSID_0, CType(0, Short))
        Me._lblSID_0.Location = New System.Drawing.Point(146, 28)
        Me._lblSID_0.Name = "_lblSID_0"
        Me._lblSID_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSID_0.Size = New System.Drawing.Size(74, 17)
        Me._lblSID_0.TabIndex = 18
        Me._lblSID_0.Text = "sid1"
        '
        '_lblSig_1
        '
        Me._lblSig_1.BackColor = System.Drawing.Color.White
        Me._lblSig_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblSig_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSig_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSig.SetIndex(Me._lblSig_1, CType(1, Short))
        Me._lblSig_1.Location = New System.Drawing.Point(64, 68)
        Me._lblSig_1.Name = "_lblSig_1"
        Me._lblSig_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSig_1.Size = New System.Drawing.Size(80, 17)
        Me._lblSig_1.TabIndex = 20
        Me._lblSig_1.Text = "sig2"
        '
        '_lblSig_0
        '
        Me._lblSig_0.BackColor = System.Drawing.Color.White
        Me._lblSig_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblSig_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSig_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSig.SetIndex(Me._lblSig_0, CType(0, Short))
        Me._lblSig_0.Location = New System.Drawing.Point(64, 28)
        Me._lblSig_0.Name = "_lblSig_0"
        Me._lblSig_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSig_0.Size = New System.Drawing.Size(80, 17)
        Me._lblSig_0.TabIndex = 14
        Me._lblSig_0.Text = "sig1"
        '
        '_optBitmap_1
        '
        Me._optBitmap_1.BackColor = System.Drawing.SystemColors.Control
        Me._optBitmap_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optBitmap_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBitmap.SetIndex(Me._optBitmap_1, CType(1, Short))
        Me._optBitmap_1.Location = New System.Drawing.Point(208, 8)
        Me._optBitmap_1.Name = "_optBitmap_1"
        Me._optBitmap_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optBitmap_1.Size = New System.Drawing.Size(57, 25)
        Me._optBitmap_1.TabIndex = 77
        Me._optBitmap_1.TabStop = True
        Me._optBitmap_1.Text = "オフ"
        Me._optBitmap_1.UseVisualStyleBackColor = False
        '
        '_optBitmap_0
        '
        Me._optBitmap_0.BackColor = System.Drawing.SystemColors.Control
        Me._optBitmap_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optBitmap_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBitmap.SetIndex(Me._optBitmap_0, CType(0, Short))
        Me._optBitmap_0.Location = New System.Drawing.Point(136, 8)
        Me._optBitmap_0.Name = "_optBitmap_0"
        Me._optBitmap_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optBitmap_0.Size = New System.Drawing.Size(57, 25)
        Me._optBitmap_0.TabIndex = 76
        Me._optBitmap_0.TabStop = True
        Me._optBitmap_0.Text = "オン"
        Me._optBitmap_0.UseVisualStyleBackColor = False
        '
        '_optCal_1
        '
        Me._optCal_1.BackColor = System.Drawing.SystemColors.Control
        Me._optCal_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCal_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCal.SetIndex(Me._optCal_1, CType(1, Short))
        Me._optCal_1.Location = New System.Drawing.Point(136, 92)
        Me._optCal_1.Name = "_optCal_1"
        Me._optCal_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCal_1.Size = New System.Drawing.Size(73, 17)
        Me._optCal_1.TabIndex = 115
        Me._optCal_1.TabStop = True
        Me._optCal_1.Text = "領域選択"
        Me._optCal_1.UseVisualStyleBackColor = False
        '
        '_optCal_0
        '
        Me._optCal_0.BackColor = System.Drawing.SystemColors.Control
        Me._optCal_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCal_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCal.SetIndex(Me._optCal_0, CType(0, Short))
        Me._optCal_0.Location = New System.Drawing.Point(40, 92)
        Me._optCal_0.Name = "_optCal_0"
        Me._optCal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCal_0.Size = New System.Drawing.Size(73, 17)
        Me._optCal_0.TabIndex = 114
        Me._optCal_0.TabStop = True
        Me._optCal_0.Text = "ピック選択"
        Me._optCal_0.UseVisualStyleBackColor = False
        '
        '_optCost_1
        '
        Me._optCost_1.BackColor = System.Drawing.SystemColors.Control
        Me._optCost_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCost_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCost.SetIndex(Me._optCost_1, CType(1, Short))
        Me._optCost_1.Location = New System.Drawing.Point(152, 8)
        Me._optCost_1.Name = "_optCost_1"
        Me._optCost_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCost_1.Size = New System.Drawing.Size(104, 20)
        Me._optCost_1.TabIndex = 55
        Me._optCost_1.TabStop = True
        Me._optCost_1.Text = "ディスクに保存"
        Me._optCost_1.UseVisualStyleBackColor = False
        '
        '_optCost_0
        '
        Me._optCost_0.BackColor = System.Drawing.SystemColors.Control
        Me._optCost_0.Checked = True
        Me._optCost_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCost_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCost.SetIndex(Me._optCost_0, CType(0, Short))
        Me._optCost_0.Location = New System.Drawing.Point(8, 8)
        Me._optCost_0.Name = "_optCost_0"
        Me._optCost_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCost_0.Size = New System.Drawing.Size(121, 20)
        Me._optCost_0.TabIndex = 54
        Me._optCost_0.TabStop = True
        Me._optCost_0.Text = "電子メールで送信"
        Me._optCost_0.UseVisualStyleBackColor = False
        '
        '_optDebugDRC_1
        '
        Me._optDebugDRC_1.BackColor = System.Drawing.SystemColors.Control
        Me._optDebugDRC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDebugDRC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDebugDRC.SetIndex(Me._optDebugDRC_1, CType(1, Short))
        Me._optDebugDRC_1.Location = New System.Drawing.Point(152, 8)
        Me._optDebugDRC_1.Name = "_optDebugDRC_1"
        Me._optDebugDRC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDebugDRC_1.Size = New System.Drawing.Size(129, 17)
        Me._optDebugDRC_1.TabIndex = 61
        Me._optDebugDRC_1.TabStop = True
        Me._optDebugDRC_1.Text = "デバッグモードオフ"
        Me._optDebugDRC_1.UseVisualStyleBackColor = False
        '
        '_optDebugDRC_0
        '
        Me._optDebugDRC_0.BackColor = System.Drawing.SystemColors.Control
        Me._optDebugDRC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDebugDRC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDebugDRC.SetIndex(Me._optDebugDRC_0, CType(0, Short))
        Me._optDebugDRC_0.Location = New System.Drawing.Point(24, 8)
        Me._optDebugDRC_0.Name = "_optDebugDRC_0"
        Me._optDebugDRC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDebugDRC_0.Size = New System.Drawing.Size(129, 17)
        Me._optDebugDRC_0.TabIndex = 60
        Me._optDebugDRC_0.TabStop = True
        Me._optDebugDRC_0.Text = "デバッグモードオン"
        Me._optDebugDRC_0.UseVisualStyleBackColor = False
        '
        '_optInner_1
        '
        Me._optInner_1.BackColor = System.Drawing.SystemColors.Control
        Me._optInner_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optInner_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInner.SetIndex(Me._optInner_1, CType(1, Short))
        Me._optInner_1.Location = New System.Drawing.Point(104, 0)
        Me._optInner_1.Name = "_optInner_1"
        Me._optInner_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optInner_1.Size = New System.Drawing.Size(89, 25)
        Me._optInner_1.TabIndex = 33
        Me._optInner_1.TabStop = True
        Me._optInner_1.Text = "実行しない"
        Me._optInner_1.UseVisualStyleBackColor = False
        '
        '_optInner_0
        '
        Me._optInner_0.BackColor = System.Drawing.SystemColors.Control
        Me._optInner_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optInner_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInner.SetIndex(Me._optInner_0, CType(0, Short))
        Me._optInner_0.Location = New System.Drawing.Point(8, 0)
        Me._optInner_0.Name = "_optInner_0"
        Me._optInner_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optInner_0.Size = New System.Drawing.Size(89, 25)
        Me._optInner_0.TabIndex = 32
        Me._optInner_0.TabStop = True
        Me._optInner_0.Text = "実行する"
        Me._optInner_0.UseVisualStyleBackColor = False
        '
        '_optKind_0
        '
        Me._optKind_0.BackColor = System.Drawing.SystemColors.Control
        Me._optKind_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKind_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKind.SetIndex(Me._optKind_0, CType(0, Short))
        Me._optKind_0.Location = New System.Drawing.Point(16, 8)
        Me._optKind_0.Name = "_optKind_0"
        Me._optKind_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKind_0.Size = New System.Drawing.Size(73, 17)
        Me._optKind_0.TabIndex = 117
        Me._optKind_0.TabStop = True
        Me._optKind_0.Text = "Ｒ付け"
        Me._optKind_0.UseVisualStyleBackColor = False
        '
        '_optKind_1
        '
        Me._optKind_1.BackColor = System.Drawing.SystemColors.Control
        Me._optKind_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKind_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKind.SetIndex(Me._optKind_1, CType(1, Short))
        Me._optKind_1.Location = New System.Drawing.Point(112, 8)
        Me._optKind_1.Name = "_optKind_1"
        Me._optKind_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKind_1.Size = New System.Drawing.Size(79, 17)
        Me._optKind_1.TabIndex = 116
        Me._optKind_1.TabStop = True
        Me._optKind_1.Text = "面取り"
        Me._optKind_1.UseVisualStyleBackColor = False
        '
        '_optModify_2
        '
        Me._optModify_2.BackColor = System.Drawing.SystemColors.Control
        Me._optModify_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optModify_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModify.SetIndex(Me._optModify_2, CType(2, Short))
        Me._optModify_2.Location = New System.Drawing.Point(192, 52)
        Me._optModify_2.Name = "_optModify_2"
        Me._optModify_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optModify_2.Size = New System.Drawing.Size(65, 20)
        Me._optModify_2.TabIndex = 58
        Me._optModify_2.TabStop = True
        Me._optModify_2.Text = "削除"
        Me._optModify_2.UseVisualStyleBackColor = False
        '
        '_optModify_1
        '
        Me._optModify_1.BackColor = System.Drawing.SystemColors.Control
        Me._optModify_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optModify_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModify.SetIndex(Me._optModify_1, CType(1, Short))
        Me._optModify_1.Location = New System.Drawing.Point(112, 52)
        Me._optModify_1.Name = "_optModify_1"
        Me._optModify_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optModify_1.Size = New System.Drawing.Size(65, 20)
        Me._optModify_1.TabIndex = 57
        Me._optModify_1.TabStop = True
        Me._optModify_1.Text = "コピー"
        Me._optModify_1.UseVisualStyleBackColor = False
        '
        '_optModify_0
        '
        Me._optModify_0.BackColor = System.Drawing.SystemColors.Control
        Me._optModify_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optModify_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optModify.SetIndex(Me._optModify_0, CType(0, Short))
        Me._optModify_0.Location = New System.Drawing.Point(32, 52)
        Me._optModify_0.Name = "_optModify_0"
        Me._optModify_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optModify_0.Size = New System.Drawing.Size(65, 20)
        Me._optModify_0.TabIndex = 56
        Me._optModify_0.TabStop = True
        Me._optModify_0.Text = "移動"
        Me._optModify_0.UseVisualStyleBackColor = False
        '
        '_optSA_1
        '
        Me._optSA_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSA.SetIndex(Me._optSA_1, CType(1, Short))
        Me._optSA_1.Location = New System.Drawing.Point(104, 0)
        Me._optSA_1.Name = "_optSA_1"
        Me._optSA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSA_1.Size = New System.Drawing.Size(89, 25)
        Me._optSA_1.TabIndex = 39
        Me._optSA_1.TabStop = True
        Me._optSA_1.Text = "付加"
        Me._optSA_1.UseVisualStyleBackColor = False
        '
        '_optSA_0
        '
        Me._optSA_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSA.SetIndex(Me._optSA_0, CType(0, Short))
        Me._optSA_0.Location = New System.Drawing.Point(8, 0)
        Me._optSA_0.Name = "_optSA_0"
        Me._optSA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSA_0.Size = New System.Drawing.Size(89, 25)
        Me._optSA_0.TabIndex = 38
        Me._optSA_0.TabStop = True
        Me._optSA_0.Text = "サプレス"
        Me._optSA_0.UseVisualStyleBackColor = False
        '
        '_optSA_2
        '
        Me._optSA_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSA.SetIndex(Me._optSA_2, CType(2, Short))
        Me._optSA_2.Location = New System.Drawing.Point(192, 0)
        Me._optSA_2.Name = "_optSA_2"
        Me._optSA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSA_2.Size = New System.Drawing.Size(89, 25)
        Me._optSA_2.TabIndex = 37
        Me._optSA_2.TabStop = True
        Me._optSA_2.Text = "実行しない"
        Me._optSA_2.UseVisualStyleBackColor = False
        '
        '_optSel_1
        '
        Me._optSel_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSel.SetIndex(Me._optSel_1, CType(1, Short))
        Me._optSel_1.Location = New System.Drawing.Point(120, 64)
        Me._optSel_1.Name = "_optSel_1"
        Me._optSel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSel_1.Size = New System.Drawing.Size(73, 17)
        Me._optSel_1.TabIndex = 119
        Me._optSel_1.TabStop = True
        Me._optSel_1.Text = "領域選択"
        Me._optSel_1.UseVisualStyleBackColor = False
        '
        '_optSel_0
        '
        Me._optSel_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSel.SetIndex(Me._optSel_0, CType(0, Short))
        Me._optSel_0.Location = New System.Drawing.Point(24, 64)
        Me._optSel_0.Name = "_optSel_0"
        Me._optSel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSel_0.Size = New System.Drawing.Size(73, 17)
        Me._optSel_0.TabIndex = 118
        Me._optSel_0.TabStop = True
        Me._optSel_0.Text = "ピック選択"
        Me._optSel_0.UseVisualStyleBackColor = False
        '
        '_optTrm_1
        '
        Me._optTrm_1.BackColor = System.Drawing.SystemColors.Control
        Me._optTrm_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTrm_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrm.SetIndex(Me._optTrm_1, CType(1, Short))
        Me._optTrm_1.Location = New System.Drawing.Point(112, 8)
        Me._optTrm_1.Name = "_optTrm_1"
        Me._optTrm_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTrm_1.Size = New System.Drawing.Size(81, 17)
        Me._optTrm_1.TabIndex = 44
        Me._optTrm_1.TabStop = True
        Me._optTrm_1.Text = "全端点"
        Me._optTrm_1.UseVisualStyleBackColor = False
        '
        '_optTrm_0
        '
        Me._optTrm_0.BackColor = System.Drawing.SystemColors.Control
        Me._optTrm_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTrm_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrm.SetIndex(Me._optTrm_0, CType(0, Short))
        Me._optTrm_0.Location = New System.Drawing.Point(16, 8)
        Me._optTrm_0.Name = "_optTrm_0"
        Me._optTrm_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTrm_0.Size = New System.Drawing.Size(73, 17)
        Me._optTrm_0.TabIndex = 43
        Me._optTrm_0.TabStop = True
        Me._optTrm_0.Text = "指定端点"
        Me._optTrm_0.UseVisualStyleBackColor = False
        '
        '_optType_1
        '
        Me._optType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optType.SetIndex(Me._optType_1, CType(1, Short))
        Me._optType_1.Location = New System.Drawing.Point(152, 8)
        Me._optType_1.Name = "_optType_1"
        Me._optType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_1.Size = New System.Drawing.Size(135, 20)
        Me._optType_1.TabIndex = 25
        Me._optType_1.TabStop = True
        Me._optType_1.Text = "検証ソフト用圧縮基板"
        Me._optType_1.UseVisualStyleBackColor = False
        '
        '_optType_0
        '
        Me._optType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optType_0.Checked = True
        Me._optType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optType.SetIndex(Me._optType_0, CType(0, Short))
        Me._optType_0.Location = New System.Drawing.Point(8, 8)
        Me._optType_0.Name = "_optType_0"
        Me._optType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_0.Size = New System.Drawing.Size(129, 20)
        Me._optType_0.TabIndex = 24
        Me._optType_0.TabStop = True
        Me._optType_0.Text = "製品版用圧縮基板"
        Me._optType_0.UseVisualStyleBackColor = False
        '
        '_txtIn_0
        '
        Me._txtIn_0.AcceptsReturn = True
        Me._txtIn_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtIn_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtIn_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIn.SetIndex(Me._txtIn_0, CType(0, Short))
        Me._txtIn_0.Location = New System.Drawing.Point(136, 23)
        Me._txtIn_0.MaxLength = 0
        Me._txtIn_0.Name = "_txtIn_0"
        Me._txtIn_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtIn_0.Size = New System.Drawing.Size(81, 19)
        Me._txtIn_0.TabIndex = 108
        Me._txtIn_0.Text = "999.9"
        Me._txtIn_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtIn_1
        '
        Me._txtIn_1.AcceptsReturn = True
        Me._txtIn_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtIn_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtIn_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIn.SetIndex(Me._txtIn_1, CType(1, Short))
        Me._txtIn_1.Location = New System.Drawing.Point(136, 47)
        Me._txtIn_1.MaxLength = 0
        Me._txtIn_1.Name = "_txtIn_1"
        Me._txtIn_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtIn_1.Size = New System.Drawing.Size(81, 19)
        Me._txtIn_1.TabIndex = 109
        Me._txtIn_1.Text = "999.9"
        Me._txtIn_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtIn_3
        '
        Me._txtIn_3.AcceptsReturn = True
        Me._txtIn_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtIn_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtIn_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIn.SetIndex(Me._txtIn_3, CType(3, Short))
        Me._txtIn_3.Location = New System.Drawing.Point(136, 95)
        Me._txtIn_3.MaxLength = 0
        Me._txtIn_3.Name = "_txtIn_3"
        Me._txtIn_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtIn_3.Size = New System.Drawing.Size(81, 19)
        Me._txtIn_3.TabIndex = 111
        Me._txtIn_3.Text = "999"
        Me._txtIn_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fraBundle
        '
        Me.fraBundle.Controls.Add(Me.Label17)
        Me.fraBundle.Controls.Add(Me.cmbVia)
        Me.fraBundle.Controls.Add(Me.txtClr)
        Me.fraBundle.Controls.Add(Me.chkGrid)
        Me.fraBundle.Controls.Add(Me.Label16)
        Me.fraBundle.Controls.Add(Me.Label9)
        Me.fraBundle.Location = New System.Drawing.Point(628, 8)
        Me.fraBundle.Name = "fraBundle"
        Me.fraBundle.Size = New System.Drawing.Size(217, 97)
        Me.fraBundle.TabIndex = 102
        Me.fraBundle.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(16, 76)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(193, 17)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "[Ctrl]キーで基準線が変更できます。"
        '
        'cmbVia
        '
        Me.cmbVia.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVia.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVia.Location = New System.Drawing.Point(104, 28)
        Me.cmbVia.Name = "cmbVia"
        Me.cmbVia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVia.Size = New System.Drawing.Size(97, 20)
        Me.cmbVia.TabIndex = 85
        '
        'txtClr
        '
        Me.txtClr.AcceptsReturn = True
        Me.txtClr.BackColor = System.Drawing.SystemColors.Window
        Me.txtClr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClr.Location = New System.Drawing.Point(104, 6)
        Me.txtClr.MaxLength = 0
        Me.txtClr.Name = "txtClr"
        Me.txtClr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClr.Size = New System.Drawing.Size(97, 19)
        Me.txtClr.TabIndex = 84
        Me.txtClr.Text = "0.15"
        Me.txtClr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkGrid
        '
        Me.chkGrid.BackColor = System.Drawing.SystemColors.Control
        Me.chkGrid.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGrid.Location = New System.Drawing.Point(14, 52)
        Me.chkGrid.Name = "chkGrid"
        Me.chkGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGrid.Size = New System.Drawing.Size(103, 17)
        Me.chkGrid.TabIndex = 83
        Me.chkGrid.Text = "グリッド補正"
        Me.chkGrid.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(16, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(89, 17)
        Me.Label16.TabIndex = 82
        Me.Label16.Text = "ビア位置補正"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(89, 17)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "ピッチ"
        '
        'fraCurve
        '
        Me.fraCurve.Controls.Add(Me.cmdChk)
        Me.fraCurve.Controls.Add(Me.Frame6)
        Me.fraCurve.Controls.Add(Me.Panel4)
        Me.fraCurve.Controls.Add(Me.cmbCode)
        Me.fraCurve.Controls.Add(Me.chkPTNr)
        Me.fraCurve.Controls.Add(Me._chkPTNid_1)
        Me.fraCurve.Controls.Add(Me._chkPTNid_0)
        Me.fraCurve.Controls.Add(Me.txtPitch)
        Me.fraCurve.Controls.Add(Me.Label18)
        Me.fraCurve.Controls.Add(Me.chkBundle)
        Me.fraCurve.Controls.Add(Me._optSel_1)
        Me.fraCurve.Controls.Add(Me._optSel_0)
        Me.fraCurve.Controls.Add(Me.Frame3)
        Me.fraCurve.Controls.Add(Me.txtRadMin)
        Me.fraCurve.Controls.Add(Me.txtRadius)
        Me.fraCurve.Controls.Add(Me.Label8)
        Me.fraCurve.Location = New System.Drawing.Point(628, 111)
        Me.fraCurve.Name = "fraCurve"
        Me.fraCurve.Size = New System.Drawing.Size(213, 209)
        Me.fraCurve.TabIndex = 103
        Me.fraCurve.Visible = False
        '
        'cmdChk
        '
        Me.cmdChk.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdChk.Location = New System.Drawing.Point(93, 4)
        Me.cmdChk.Name = "cmdChk"
        Me.cmdChk.Size = New System.Drawing.Size(65, 20)
        Me.cmdChk.TabIndex = 128
        Me.cmdChk.Text = "最小半径"
        Me.cmdChk.UseVisualStyleBackColor = False
        Me.cmdChk.Visible = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._optKind_0)
        Me.Frame6.Controls.Add(Me._optKind_1)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 20)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(197, 29)
        Me.Frame6.TabIndex = 116
        Me.Frame6.TabStop = False
        Me.Frame6.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DarkGray
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Location = New System.Drawing.Point(8, 100)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(193, 1)
        Me.Panel4.TabIndex = 127
        '
        'cmbCode
        '
        Me.cmbCode.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCode.Location = New System.Drawing.Point(24, 176)
        Me.cmbCode.Name = "cmbCode"
        Me.cmbCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCode.Size = New System.Drawing.Size(160, 20)
        Me.cmbCode.TabIndex = 126
        Me.cmbCode.Visible = False
        '
        'chkPTNr
        '
        Me.chkPTNr.BackColor = System.Drawing.SystemColors.Control
        Me.chkPTNr.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPTNr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPTNr.Location = New System.Drawing.Point(24, 136)
        Me.chkPTNr.Name = "chkPTNr"
        Me.chkPTNr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPTNr.Size = New System.Drawing.Size(181, 17)
        Me.chkPTNr.TabIndex = 125
        Me.chkPTNr.Text = "Ｒ付き結線へのＲ付け禁止"
        Me.chkPTNr.UseVisualStyleBackColor = False
        Me.chkPTNr.Visible = False
        '
        'txtPitch
        '
        Me.txtPitch.AcceptsReturn = True
        Me.txtPitch.BackColor = System.Drawing.SystemColors.Window
        Me.txtPitch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPitch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPitch.Location = New System.Drawing.Point(152, 80)
        Me.txtPitch.MaxLength = 0
        Me.txtPitch.Name = "txtPitch"
        Me.txtPitch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPitch.Size = New System.Drawing.Size(49, 19)
        Me.txtPitch.TabIndex = 122
        Me.txtPitch.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPitch.Visible = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(88, 82)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(65, 17)
        Me.Label18.TabIndex = 121
        Me.Label18.Text = "最大ピッチ"
        Me.Label18.Visible = False
        '
        'chkBundle
        '
        Me.chkBundle.BackColor = System.Drawing.SystemColors.Control
        Me.chkBundle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBundle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBundle.Location = New System.Drawing.Point(24, 80)
        Me.chkBundle.Name = "chkBundle"
        Me.chkBundle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBundle.Size = New System.Drawing.Size(61, 17)
        Me.chkBundle.TabIndex = 120
        Me.chkBundle.Text = "束線"
        Me.chkBundle.UseVisualStyleBackColor = False
        Me.chkBundle.Visible = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._optTrm_1)
        Me.Frame3.Controls.Add(Me._optTrm_0)
        Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 40)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(193, 25)
        Me.Frame3.TabIndex = 117
        '
        'txtRadMin
        '
        Me.txtRadMin.AcceptsReturn = True
        Me.txtRadMin.BackColor = System.Drawing.SystemColors.Window
        Me.txtRadMin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRadMin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRadMin.Location = New System.Drawing.Point(160, 4)
        Me.txtRadMin.MaxLength = 0
        Me.txtRadMin.Name = "txtRadMin"
        Me.txtRadMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRadMin.Size = New System.Drawing.Size(41, 19)
        Me.txtRadMin.TabIndex = 53
        Me.txtRadMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRadMin.Visible = False
        '
        'txtRadius
        '
        Me.txtRadius.AcceptsReturn = True
        Me.txtRadius.BackColor = System.Drawing.SystemColors.Window
        Me.txtRadius.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRadius.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRadius.Location = New System.Drawing.Point(48, 4)
        Me.txtRadius.MaxLength = 0
        Me.txtRadius.Name = "txtRadius"
        Me.txtRadius.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRadius.Size = New System.Drawing.Size(41, 19)
        Me.txtRadius.TabIndex = 51
        Me.txtRadius.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRadius.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(33, 17)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "半径"
        '
        'fraSwap
        '
        Me.fraSwap.Controls.Add(Me.cmdList)
        Me.fraSwap.Controls.Add(Me.ListNet)
        Me.fraSwap.Controls.Add(Me.cmdIni)
        Me.fraSwap.Controls.Add(Me._lblSID_1)
        Me.fraSwap.Controls.Add(Me._lblSig_1)
        Me.fraSwap.Controls.Add(Me._lblPin_1)
        Me.fraSwap.Controls.Add(Me._lblSID_0)
        Me.fraSwap.Controls.Add(Me._lblSig_0)
        Me.fraSwap.Controls.Add(Me._lblPin_0)
        Me.fraSwap.Controls.Add(Me.Label4)
        Me.fraSwap.Controls.Add(Me.Label3)
        Me.fraSwap.Location = New System.Drawing.Point(12, 473)
        Me.fraSwap.Name = "fraSwap"
        Me.fraSwap.Size = New System.Drawing.Size(328, 91)
        Me.fraSwap.TabIndex = 104
        Me.fraSwap.Visible = False
        '
        'cmdList
        '
        Me.cmdList.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdList.Location = New System.Drawing.Point(232, 8)
        Me.cmdList.Name = "cmdList"
        Me.cmdList.Size = New System.Drawing.Size(81, 25)
        Me.cmdList.TabIndex = 119
        Me.cmdList.Text = "リスト出力"
        Me.cmdList.UseVisualStyleBackColor = False
        '
        'ListNet
        '
        Me.ListNet.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ListNet.Location = New System.Drawing.Point(232, 35)
        Me.ListNet.Name = "ListNet"
        Me.ListNet.Size = New System.Drawing.Size(81, 25)
        Me.ListNet.TabIndex = 118
        Me.ListNet.Text = "信号名付き"
        Me.ListNet.UseVisualStyleBackColor = False
        Me.ListNet.Visible = False
        '
        'cmdIni
        '
        Me.cmdIni.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdIni.Location = New System.Drawing.Point(232, 62)
        Me.cmdIni.Name = "cmdIni"
        Me.cmdIni.Size = New System.Drawing.Size(81, 25)
        Me.cmdIni.TabIndex = 117
        Me.cmdIni.Text = "リスト初期化"
        Me.cmdIni.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(67, 17)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "第二端子："
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(67, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "第一端子："
        '
        'fraLays
        '
        Me.fraLays.Controls.Add(Me.Frame4)
        Me.fraLays.Controls.Add(Me._optModify_2)
        Me.fraLays.Controls.Add(Me._optModify_1)
        Me.fraLays.Controls.Add(Me._optModify_0)
        Me.fraLays.Controls.Add(Me._cmbLay_1)
        Me.fraLays.Controls.Add(Me._cmbLay_0)
        Me.fraLays.Controls.Add(Me.Label2)
        Me.fraLays.Controls.Add(Me.Label1)
        Me.fraLays.Location = New System.Drawing.Point(562, 342)
        Me.fraLays.Name = "fraLays"
        Me.fraLays.Size = New System.Drawing.Size(279, 95)
        Me.fraLays.TabIndex = 105
        Me.fraLays.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._OptPick_1)
        Me.Frame4.Controls.Add(Me._OptPick_0)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 68)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(257, 29)
        Me.Frame4.TabIndex = 84
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "変更先論理層"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "変更元論理層"
        '
        'fraModel
        '
        Me.fraModel.Controls.Add(Me.cmbModel)
        Me.fraModel.Location = New System.Drawing.Point(12, 434)
        Me.fraModel.Name = "fraModel"
        Me.fraModel.Size = New System.Drawing.Size(193, 33)
        Me.fraModel.TabIndex = 106
        Me.fraModel.Visible = False
        '
        'cmbModel
        '
        Me.cmbModel.BackColor = System.Drawing.SystemColors.Window
        Me.cmbModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbModel.Location = New System.Drawing.Point(32, 8)
        Me.cmbModel.Name = "cmbModel"
        Me.cmbModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbModel.Size = New System.Drawing.Size(121, 20)
        Me.cmbModel.TabIndex = 21
        '
        'fraZip
        '
        Me.fraZip.Controls.Add(Me._optType_1)
        Me.fraZip.Controls.Add(Me._optType_0)
        Me.fraZip.Location = New System.Drawing.Point(4, 226)
        Me.fraZip.Name = "fraZip"
        Me.fraZip.Size = New System.Drawing.Size(297, 33)
        Me.fraZip.TabIndex = 107
        Me.fraZip.Visible = False
        '
        'fraLStatus
        '
        Me.fraLStatus.Controls.Add(Me.Frame2)
        Me.fraLStatus.Controls.Add(Me.Panel12)
        Me.fraLStatus.Controls.Add(Me.Label7)
        Me.fraLStatus.Controls.Add(Me.chkVG)
        Me.fraLStatus.Controls.Add(Me.Frame1)
        Me.fraLStatus.Controls.Add(Me.Panel11)
        Me.fraLStatus.Controls.Add(Me.Label6)
        Me.fraLStatus.Controls.Add(Me.Panel10)
        Me.fraLStatus.Controls.Add(Me.chkBord)
        Me.fraLStatus.Controls.Add(Me.chkPart)
        Me.fraLStatus.Controls.Add(Me.Label5)
        Me.fraLStatus.Location = New System.Drawing.Point(307, 8)
        Me.fraLStatus.Name = "fraLStatus"
        Me.fraLStatus.Size = New System.Drawing.Size(313, 173)
        Me.fraLStatus.TabIndex = 108
        Me.fraLStatus.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._optSA_1)
        Me.Frame2.Controls.Add(Me._optSA_0)
        Me.Frame2.Controls.Add(Me._optSA_2)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(24, 140)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(273, 25)
        Me.Frame2.TabIndex = 58
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.DarkGray
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12.Location = New System.Drawing.Point(184, 128)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(113, 1)
        Me.Panel12.TabIndex = 57
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(169, 17)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "内層ランドサプレス／付加処理"
        '
        'chkVG
        '
        Me.chkVG.BackColor = System.Drawing.SystemColors.Control
        Me.chkVG.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVG.Location = New System.Drawing.Point(32, 96)
        Me.chkVG.Name = "chkVG"
        Me.chkVG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVG.Size = New System.Drawing.Size(145, 17)
        Me.chkVG.TabIndex = 55
        Me.chkVG.Text = "内層分離無視"
        Me.chkVG.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._optInner_1)
        Me.Frame1.Controls.Add(Me._optInner_0)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(24, 72)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(201, 25)
        Me.Frame1.TabIndex = 35
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.DarkGray
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel11.Location = New System.Drawing.Point(96, 60)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(201, 1)
        Me.Panel11.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(12, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(113, 17)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "内層導通処理"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.DarkGray
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Location = New System.Drawing.Point(80, 12)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(219, 1)
        Me.Panel10.TabIndex = 32
        '
        'chkBord
        '
        Me.chkBord.BackColor = System.Drawing.SystemColors.Control
        Me.chkBord.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBord.Location = New System.Drawing.Point(128, 28)
        Me.chkBord.Name = "chkBord"
        Me.chkBord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBord.Size = New System.Drawing.Size(121, 17)
        Me.chkBord.TabIndex = 31
        Me.chkBord.Text = "基板ランド・ビア"
        Me.chkBord.UseVisualStyleBackColor = False
        '
        'chkPart
        '
        Me.chkPart.BackColor = System.Drawing.SystemColors.Control
        Me.chkPart.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPart.Location = New System.Drawing.Point(32, 28)
        Me.chkPart.Name = "chkPart"
        Me.chkPart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPart.Size = New System.Drawing.Size(81, 17)
        Me.chkPart.TabIndex = 30
        Me.chkPart.Text = "部品ランド"
        Me.chkPart.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(113, 17)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "対象データ"
        '
        'fraCost
        '
        Me.fraCost.Controls.Add(Me._optCost_1)
        Me.fraCost.Controls.Add(Me._optCost_0)
        Me.fraCost.Location = New System.Drawing.Point(307, 190)
        Me.fraCost.Name = "fraCost"
        Me.fraCost.Size = New System.Drawing.Size(265, 33)
        Me.fraCost.TabIndex = 109
        Me.fraCost.Visible = False
        '
        'fraDebugDRC
        '
        Me.fraDebugDRC.Controls.Add(Me.cmbDebugDRC)
        Me.fraDebugDRC.Controls.Add(Me.Label10)
        Me.fraDebugDRC.Controls.Add(Me._optDebugDRC_1)
        Me.fraDebugDRC.Controls.Add(Me._optDebugDRC_0)
        Me.fraDebugDRC.Location = New System.Drawing.Point(12, 108)
        Me.fraDebugDRC.Name = "fraDebugDRC"
        Me.fraDebugDRC.Size = New System.Drawing.Size(289, 65)
        Me.fraDebugDRC.TabIndex = 110
        Me.fraDebugDRC.Visible = False
        '
        'cmbDebugDRC
        '
        Me.cmbDebugDRC.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDebugDRC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDebugDRC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDebugDRC.Location = New System.Drawing.Point(136, 32)
        Me.cmbDebugDRC.Name = "cmbDebugDRC"
        Me.cmbDebugDRC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDebugDRC.Size = New System.Drawing.Size(89, 20)
        Me.cmbDebugDRC.TabIndex = 63
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(64, 36)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(81, 25)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "領域番号"
        '
        'fraBitmap
        '
        Me.fraBitmap.Controls.Add(Me.txtBasey)
        Me.fraBitmap.Controls.Add(Me.txtBasex)
        Me.fraBitmap.Controls.Add(Me._optBitmap_1)
        Me.fraBitmap.Controls.Add(Me._optBitmap_0)
        Me.fraBitmap.Controls.Add(Me.Label13)
        Me.fraBitmap.Controls.Add(Me.Label12)
        Me.fraBitmap.Controls.Add(Me.Label11)
        Me.fraBitmap.Location = New System.Drawing.Point(12, 8)
        Me.fraBitmap.Name = "fraBitmap"
        Me.fraBitmap.Size = New System.Drawing.Size(273, 97)
        Me.fraBitmap.TabIndex = 111
        Me.fraBitmap.Visible = False
        '
        'txtBasey
        '
        Me.txtBasey.AcceptsReturn = True
        Me.txtBasey.BackColor = System.Drawing.SystemColors.Window
        Me.txtBasey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBasey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBasey.Location = New System.Drawing.Point(136, 64)
        Me.txtBasey.MaxLength = 0
        Me.txtBasey.Name = "txtBasey"
        Me.txtBasey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBasey.Size = New System.Drawing.Size(81, 19)
        Me.txtBasey.TabIndex = 79
        Me.txtBasey.Text = "y"
        Me.txtBasey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBasex
        '
        Me.txtBasex.AcceptsReturn = True
        Me.txtBasex.BackColor = System.Drawing.SystemColors.Window
        Me.txtBasex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBasex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBasex.Location = New System.Drawing.Point(136, 40)
        Me.txtBasex.MaxLength = 0
        Me.txtBasex.Name = "txtBasex"
        Me.txtBasex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBasex.Size = New System.Drawing.Size(81, 19)
        Me.txtBasex.TabIndex = 78
        Me.txtBasex.Text = "x"
        Me.txtBasex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(16, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(97, 17)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "基準点Y"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(16, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(97, 17)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "基準点X"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(121, 17)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "ビットマップ展開"
        '
        'fraMakePat
        '
        Me.fraMakePat.Controls.Add(Me.txtLimit)
        Me.fraMakePat.Controls.Add(Me.Label15)
        Me.fraMakePat.Controls.Add(Me.Label14)
        Me.fraMakePat.Controls.Add(Me.chkJoint)
        Me.fraMakePat.Controls.Add(Me.chkUnion)
        Me.fraMakePat.Location = New System.Drawing.Point(308, 231)
        Me.fraMakePat.Name = "fraMakePat"
        Me.fraMakePat.Size = New System.Drawing.Size(209, 105)
        Me.fraMakePat.TabIndex = 112
        '
        'txtLimit
        '
        Me.txtLimit.AcceptsReturn = True
        Me.txtLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLimit.Location = New System.Drawing.Point(136, 78)
        Me.txtLimit.MaxLength = 0
        Me.txtLimit.Name = "txtLimit"
        Me.txtLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLimit.Size = New System.Drawing.Size(57, 19)
        Me.txtLimit.TabIndex = 81
        Me.txtLimit.Text = "0.01"
        Me.txtLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(16, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(121, 17)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "合成・結合の許容値"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(16, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(145, 17)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "①②の順に実行されます。"
        '
        'chkJoint
        '
        Me.chkJoint.BackColor = System.Drawing.SystemColors.Control
        Me.chkJoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkJoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkJoint.Location = New System.Drawing.Point(32, 32)
        Me.chkJoint.Name = "chkJoint"
        Me.chkJoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkJoint.Size = New System.Drawing.Size(137, 17)
        Me.chkJoint.TabIndex = 78
        Me.chkJoint.Text = "② パタン・ビア結合"
        Me.chkJoint.UseVisualStyleBackColor = False
        '
        'chkUnion
        '
        Me.chkUnion.BackColor = System.Drawing.SystemColors.Control
        Me.chkUnion.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnion.Location = New System.Drawing.Point(32, 8)
        Me.chkUnion.Name = "chkUnion"
        Me.chkUnion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnion.Size = New System.Drawing.Size(137, 17)
        Me.chkUnion.TabIndex = 77
        Me.chkUnion.Text = "① ランド合成"
        Me.chkUnion.UseVisualStyleBackColor = False
        '
        'fraBeta
        '
        Me.fraBeta.Controls.Add(Me._optCal_1)
        Me.fraBeta.Controls.Add(Me._optCal_0)
        Me.fraBeta.Controls.Add(Me.chkDel)
        Me.fraBeta.Controls.Add(Me.chkCopy)
        Me.fraBeta.Controls.Add(Me.Frame5)
        Me.fraBeta.Location = New System.Drawing.Point(300, 342)
        Me.fraBeta.Name = "fraBeta"
        Me.fraBeta.Size = New System.Drawing.Size(241, 113)
        Me.fraBeta.TabIndex = 113
        '
        'chkDel
        '
        Me.chkDel.BackColor = System.Drawing.SystemColors.Control
        Me.chkDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDel.Location = New System.Drawing.Point(24, 68)
        Me.chkDel.Name = "chkDel"
        Me.chkDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDel.Size = New System.Drawing.Size(169, 25)
        Me.chkDel.TabIndex = 112
        Me.chkDel.Text = "打抜内の輪郭は削除する"
        Me.chkDel.UseVisualStyleBackColor = False
        '
        'chkCopy
        '
        Me.chkCopy.BackColor = System.Drawing.SystemColors.Control
        Me.chkCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCopy.Location = New System.Drawing.Point(24, 48)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCopy.Size = New System.Drawing.Size(169, 25)
        Me.chkCopy.TabIndex = 101
        Me.chkCopy.Text = "元の輪郭・打抜を残す"
        Me.chkCopy.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._optLog_2)
        Me.Frame5.Controls.Add(Me._optLog_1)
        Me.Frame5.Controls.Add(Me._optLog_0)
        Me.Frame5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(241, 48)
        Me.Frame5.TabIndex = 97
        '
        'fraCmd
        '
        Me.fraCmd.Controls.Add(Me.cmdNext)
        Me.fraCmd.Controls.Add(Me.cmdEntryClr)
        Me.fraCmd.Controls.Add(Me.cmdLineCut)
        Me.fraCmd.Location = New System.Drawing.Point(4, 200)
        Me.fraCmd.Name = "fraCmd"
        Me.fraCmd.Size = New System.Drawing.Size(193, 24)
        Me.fraCmd.TabIndex = 114
        Me.fraCmd.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdNext.Location = New System.Drawing.Point(76, 0)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(41, 24)
        Me.cmdNext.TabIndex = 119
        Me.cmdNext.Text = "次(N)"
        Me.cmdNext.UseVisualStyleBackColor = False
        Me.cmdNext.Visible = False
        '
        'cmdEntryClr
        '
        Me.cmdEntryClr.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdEntryClr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEntryClr.Location = New System.Drawing.Point(0, 0)
        Me.cmdEntryClr.Name = "cmdEntryClr"
        Me.cmdEntryClr.Size = New System.Drawing.Size(77, 24)
        Me.cmdEntryClr.TabIndex = 118
        Me.cmdEntryClr.Text = "直前取消(Z)"
        Me.cmdEntryClr.UseVisualStyleBackColor = False
        '
        'cmdLineCut
        '
        Me.cmdLineCut.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdLineCut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLineCut.Location = New System.Drawing.Point(116, 0)
        Me.cmdLineCut.Name = "cmdLineCut"
        Me.cmdLineCut.Size = New System.Drawing.Size(77, 24)
        Me.cmdLineCut.TabIndex = 117
        Me.cmdLineCut.Text = " 実  行 (C)"
        Me.cmdLineCut.UseVisualStyleBackColor = False
        '
        'fraOrder
        '
        Me.fraOrder.Controls.Add(Me.lblMsg)
        Me.fraOrder.Controls.Add(Me._txtIn_3)
        Me.fraOrder.Controls.Add(Me.cmbLy)
        Me.fraOrder.Controls.Add(Me._txtIn_1)
        Me.fraOrder.Controls.Add(Me._txtIn_0)
        Me.fraOrder.Controls.Add(Me.Label22)
        Me.fraOrder.Controls.Add(Me.Label21)
        Me.fraOrder.Controls.Add(Me.Label20)
        Me.fraOrder.Controls.Add(Me.Label19)
        Me.fraOrder.Location = New System.Drawing.Point(4, 265)
        Me.fraOrder.Name = "fraOrder"
        Me.fraOrder.Size = New System.Drawing.Size(241, 153)
        Me.fraOrder.TabIndex = 115
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.ForeColor = System.Drawing.Color.Blue
        Me.lblMsg.Location = New System.Drawing.Point(24, 128)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(209, 17)
        Me.lblMsg.TabIndex = 112
        Me.lblMsg.Text = "1～200の枚数を入力して下さい。"
        '
        'cmbLy
        '
        Me.cmbLy.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLy.Location = New System.Drawing.Point(136, 71)
        Me.cmbLy.Name = "cmbLy"
        Me.cmbLy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLy.Size = New System.Drawing.Size(81, 20)
        Me.cmbLy.TabIndex = 110
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(24, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(89, 17)
        Me.Label22.TabIndex = 106
        Me.Label22.Text = "製造枚数"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(24, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(89, 17)
        Me.Label21.TabIndex = 105
        Me.Label21.Text = "構成層数"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(24, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(89, 17)
        Me.Label20.TabIndex = 104
        Me.Label20.Text = "　　　　　Y"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(24, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(89, 17)
        Me.Label19.TabIndex = 103
        Me.Label19.Text = "外形寸法　X"
        '
        'fraCalPat
        '
        Me.fraCalPat.Controls.Add(Me.cmbOLay)
        Me.fraCalPat.Controls.Add(Me.Label23)
        Me.fraCalPat.Controls.Add(Me.txtPrec)
        Me.fraCalPat.Controls.Add(Me.Label24)
        Me.fraCalPat.Controls.Add(Me.lblPrec)
        Me.fraCalPat.Location = New System.Drawing.Point(363, 495)
        Me.fraCalPat.Name = "fraCalPat"
        Me.fraCalPat.Size = New System.Drawing.Size(249, 63)
        Me.fraCalPat.TabIndex = 116
        '
        'cmbOLay
        '
        Me.cmbOLay.BackColor = System.Drawing.SystemColors.Window
        Me.cmbOLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOLay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbOLay.Location = New System.Drawing.Point(80, 30)
        Me.cmbOLay.Name = "cmbOLay"
        Me.cmbOLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbOLay.Size = New System.Drawing.Size(161, 20)
        Me.cmbOLay.TabIndex = 63
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(158, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(23, 12)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "mm"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtPrec
        '
        Me.txtPrec.Location = New System.Drawing.Point(81, 8)
        Me.txtPrec.Name = "txtPrec"
        Me.txtPrec.Size = New System.Drawing.Size(73, 19)
        Me.txtPrec.TabIndex = 1
        Me.txtPrec.Text = "0.025"
        Me.txtPrec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(9, 33)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 12)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "外形層番号"
        '
        'lblPrec
        '
        Me.lblPrec.AutoSize = True
        Me.lblPrec.Location = New System.Drawing.Point(9, 11)
        Me.lblPrec.Name = "lblPrec"
        Me.lblPrec.Size = New System.Drawing.Size(41, 12)
        Me.lblPrec.TabIndex = 0
        Me.lblPrec.Text = "分解能"
        '
        'frmPTN_ETC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(866, 646)
        Me.Controls.Add(Me.fraCalPat)
        Me.Controls.Add(Me.fraOrder)
        Me.Controls.Add(Me.fraCmd)
        Me.Controls.Add(Me.fraBeta)
        Me.Controls.Add(Me.fraMakePat)
        Me.Controls.Add(Me.fraBitmap)
        Me.Controls.Add(Me.fraDebugDRC)
        Me.Controls.Add(Me.fraCost)
        Me.Controls.Add(Me.fraLStatus)
        Me.Controls.Add(Me.fraZip)
        Me.Controls.Add(Me.fraModel)
        Me.Controls.Add(Me.fraLays)
        Me.Controls.Add(Me.fraSwap)
        Me.Controls.Add(Me.fraCurve)
        Me.Controls.Add(Me.fraBundle)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(119, 102)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPTN_ETC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        CType(Me.OptPick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPTNid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBitmap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDebugDRC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optInner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optKind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optModify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTrm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraBundle.ResumeLayout(False)
        Me.fraBundle.PerformLayout()
        Me.fraCurve.ResumeLayout(False)
        Me.fraCurve.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.fraSwap.ResumeLayout(False)
        Me.fraLays.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.fraModel.ResumeLayout(False)
        Me.fraZip.ResumeLayout(False)
        Me.fraLStatus.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraCost.ResumeLayout(False)
        Me.fraDebugDRC.ResumeLayout(False)
        Me.fraBitmap.ResumeLayout(False)
        Me.fraBitmap.PerformLayout()
        Me.fraMakePat.ResumeLayout(False)
        Me.fraMakePat.PerformLayout()
        Me.fraBeta.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.fraCmd.ResumeLayout(False)
        Me.fraOrder.ResumeLayout(False)
        Me.fraOrder.PerformLayout()
        Me.fraCalPat.ResumeLayout(False)
        Me.fraCalPat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
