Partial Class STC_TBL
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(STC_TBL))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.COPY = New System.Windows.Forms.GroupBox
		Me._DIN_11 = New System.Windows.Forms.TextBox
		Me._DIN_12 = New System.Windows.Forms.TextBox
		Me._DIN_10 = New System.Windows.Forms.TextBox
		Me._CAN_1 = New System.Windows.Forms.Button
		Me._OK_1 = New System.Windows.Forms.Button
		Me._Label10_1 = New System.Windows.Forms.Label
		Me._Label11_1 = New System.Windows.Forms.Label
		Me._Label13_1 = New System.Windows.Forms.Label
		Me.ADD_DEL = New System.Windows.Forms.GroupBox
		Me._CAN_0 = New System.Windows.Forms.Button
		Me._OK_0 = New System.Windows.Forms.Button
		Me._DIN_9 = New System.Windows.Forms.TextBox
		Me._DIN_8 = New System.Windows.Forms.TextBox
		Me._Label12_0 = New System.Windows.Forms.Label
		Me._Label8_0 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.Panel
		Me._DIN_13 = New System.Windows.Forms.TextBox
		Me.HS1 = New System.Windows.Forms.HScrollBar
		Me._DIN_7 = New System.Windows.Forms.TextBox
		Me._DIN_6 = New System.Windows.Forms.TextBox
		Me._DIN_5 = New System.Windows.Forms.TextBox
		Me._DIN_4 = New System.Windows.Forms.TextBox
		Me._DIN_3 = New System.Windows.Forms.TextBox
		Me._DIN_2 = New System.Windows.Forms.TextBox
		Me._DIN_1 = New System.Windows.Forms.TextBox
		Me._DIN_0 = New System.Windows.Forms.TextBox
		Me._PCMD_0 = New System.Windows.Forms.Button
		Me._PCMD_1 = New System.Windows.Forms.Button
		Me._PCMD_2 = New System.Windows.Forms.Button
		Me.CMD_OK = New System.Windows.Forms.Button
		Me.CMD_CAN = New System.Windows.Forms.Button
		Me.REPORT_CMD = New System.Windows.Forms.Button
		Me._PCMD_3 = New System.Windows.Forms.Button
		Me._PCMD_4 = New System.Windows.Forms.Button
		Me.TOROKU = New System.Windows.Forms.GroupBox
		Me._KYIN_5 = New System.Windows.Forms.TextBox
		Me._LB_5 = New System.Windows.Forms.Label
		Me._KYIN_4 = New System.Windows.Forms.TextBox
		Me._LB_4 = New System.Windows.Forms.Label
		Me._KYIN_1 = New System.Windows.Forms.TextBox
		Me._KYIN_3 = New System.Windows.Forms.TextBox
		Me._KYIN_2 = New System.Windows.Forms.TextBox
		Me._SIZ_OK_0 = New System.Windows.Forms.Button
		Me._SIZ_OK_1 = New System.Windows.Forms.Button
		Me._typ_13 = New System.Windows.Forms.PictureBox
		Me._typ_14 = New System.Windows.Forms.PictureBox
		Me._LB_3 = New System.Windows.Forms.Label
		Me._LB_2 = New System.Windows.Forms.Label
		Me._LB_1 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me._Label8_1 = New System.Windows.Forms.Label
		Me._Htyp_0 = New System.Windows.Forms.PictureBox
		Me._Htyp_1 = New System.Windows.Forms.PictureBox
		Me._Htyp_2 = New System.Windows.Forms.PictureBox
		Me._Htyp_3 = New System.Windows.Forms.PictureBox
		Me._Htyp_4 = New System.Windows.Forms.PictureBox
		Me._Htyp_5 = New System.Windows.Forms.PictureBox
		Me._Htyp_6 = New System.Windows.Forms.PictureBox
		Me._Htyp_7 = New System.Windows.Forms.PictureBox
		Me._typ_0 = New System.Windows.Forms.PictureBox
		Me._typ_1 = New System.Windows.Forms.PictureBox
		Me._typ_2 = New System.Windows.Forms.PictureBox
		Me._typ_3 = New System.Windows.Forms.PictureBox
		Me._typ_4 = New System.Windows.Forms.PictureBox
		Me._typ_5 = New System.Windows.Forms.PictureBox
		Me._typ_6 = New System.Windows.Forms.PictureBox
		Me._typ_7 = New System.Windows.Forms.PictureBox
		Me.NTH1 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me._N_TYP_1 = New System.Windows.Forms.Label
		Me._N_TYP_0 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me._FR_TO_0 = New System.Windows.Forms.Label
		Me._keijo_7 = New System.Windows.Forms.PictureBox
		Me._keijo_6 = New System.Windows.Forms.PictureBox
		Me._keijo_5 = New System.Windows.Forms.PictureBox
		Me._keijo_4 = New System.Windows.Forms.PictureBox
		Me._keijo_3 = New System.Windows.Forms.PictureBox
		Me._keijo_2 = New System.Windows.Forms.PictureBox
		Me._keijo_1 = New System.Windows.Forms.PictureBox
		Me._SLB_7 = New System.Windows.Forms.Label
		Me._SLB_6 = New System.Windows.Forms.Label
		Me._SLB_5 = New System.Windows.Forms.Label
		Me._SLB_4 = New System.Windows.Forms.Label
		Me._SLB_3 = New System.Windows.Forms.Label
		Me._SLB_2 = New System.Windows.Forms.Label
		Me._SLB_1 = New System.Windows.Forms.Label
		Me._keijo_0 = New System.Windows.Forms.PictureBox
		Me._SLB_0 = New System.Windows.Forms.Label
		Me._FR_TO_1 = New System.Windows.Forms.Label
		Me.DIN = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.FR_TO = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Htyp = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.Label10 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label11 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label12 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label13 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.N_TYP = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.SLB = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.keijo = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.typ = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.ddl_HTYP = New System.Windows.Forms.ComboBox
		Me.COPY.SuspendLayout()
		Me.ADD_DEL.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.TOROKU.SuspendLayout()
		CType(Me._typ_13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Htyp_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._typ_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._keijo_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DIN, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FR_TO, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Htyp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.N_TYP, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SLB, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.keijo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.typ, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'COPY
		'
		Me.COPY.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.COPY.Controls.Add(Me._DIN_11)
		Me.COPY.Controls.Add(Me._DIN_12)
		Me.COPY.Controls.Add(Me._DIN_10)
		Me.COPY.Controls.Add(Me._CAN_1)
		Me.COPY.Controls.Add(Me._OK_1)
		Me.COPY.Controls.Add(Me._Label10_1)
		Me.COPY.Controls.Add(Me._Label11_1)
		Me.COPY.Controls.Add(Me._Label13_1)
		Me.COPY.ForeColor = System.Drawing.SystemColors.ControlText
		Me.COPY.Location = New System.Drawing.Point(636, 48)
		Me.COPY.Name = "COPY"
		Me.COPY.Padding = New System.Windows.Forms.Padding(0)
		Me.COPY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.COPY.Size = New System.Drawing.Size(161, 169)
		Me.COPY.TabIndex = 32
		Me.COPY.TabStop = False
		Me.COPY.Text = "スタック・コピー"
		'
		'_DIN_11
		'
		Me._DIN_11.AcceptsReturn = True
		Me._DIN_11.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_11.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_11, CType(11, Short))
		Me._DIN_11.Location = New System.Drawing.Point(24, 104)
		Me._DIN_11.MaxLength = 0
		Me._DIN_11.Name = "_DIN_11"
		Me._DIN_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_11.Size = New System.Drawing.Size(41, 19)
		Me._DIN_11.TabIndex = 37
		Me._DIN_11.TabStop = False
		Me._DIN_11.Text = " 1"
		'
		'_DIN_12
		'
		Me._DIN_12.AcceptsReturn = True
		Me._DIN_12.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_12.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_12, CType(12, Short))
		Me._DIN_12.Location = New System.Drawing.Point(88, 104)
		Me._DIN_12.MaxLength = 0
		Me._DIN_12.Name = "_DIN_12"
		Me._DIN_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_12.Size = New System.Drawing.Size(41, 19)
		Me._DIN_12.TabIndex = 36
		Me._DIN_12.TabStop = False
		Me._DIN_12.Text = " 1"
		'
		'_DIN_10
		'
		Me._DIN_10.AcceptsReturn = True
		Me._DIN_10.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_10.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_10, CType(10, Short))
		Me._DIN_10.Location = New System.Drawing.Point(96, 24)
		Me._DIN_10.MaxLength = 0
		Me._DIN_10.Name = "_DIN_10"
		Me._DIN_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_10.Size = New System.Drawing.Size(41, 19)
		Me._DIN_10.TabIndex = 33
		Me._DIN_10.TabStop = False
		'
		'_CAN_1
		'
		Me._CAN_1.Location = New System.Drawing.Point(88, 136)
		Me._CAN_1.Name = "_CAN_1"
		Me._CAN_1.Size = New System.Drawing.Size(65, 25)
		Me._CAN_1.TabIndex = 34
		'
		'_OK_1
		'
		Me._OK_1.Location = New System.Drawing.Point(8, 136)
		Me._OK_1.Name = "_OK_1"
		Me._OK_1.Size = New System.Drawing.Size(65, 25)
		Me._OK_1.TabIndex = 35
		'
		'_Label10_1
		'
		Me._Label10_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.SetIndex(Me._Label10_1, CType(1, Short))
		Me._Label10_1.Location = New System.Drawing.Point(67, 104)
		Me._Label10_1.Name = "_Label10_1"
		Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_1.Size = New System.Drawing.Size(25, 25)
		Me._Label10_1.TabIndex = 40
		Me._Label10_1.Text = "～"
		'
		'_Label11_1
		'
		Me._Label11_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._Label11_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.SetIndex(Me._Label11_1, CType(1, Short))
		Me._Label11_1.Location = New System.Drawing.Point(8, 64)
		Me._Label11_1.Name = "_Label11_1"
		Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label11_1.Size = New System.Drawing.Size(89, 31)
		Me._Label11_1.TabIndex = 39
		Me._Label11_1.Text = "　 コピー先      ｽﾀｯｸ・ｺｰﾄﾞ"
		'
		'_Label13_1
		'
		Me._Label13_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label13_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label13_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label13_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.SetIndex(Me._Label13_1, CType(1, Short))
		Me._Label13_1.Location = New System.Drawing.Point(8, 24)
		Me._Label13_1.Name = "_Label13_1"
		Me._Label13_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label13_1.Size = New System.Drawing.Size(89, 31)
		Me._Label13_1.TabIndex = 38
		Me._Label13_1.Text = "　 コピー元      ｽﾀｯｸ・ｺｰﾄﾞ"
		'
		'ADD_DEL
		'
		Me.ADD_DEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ADD_DEL.Controls.Add(Me._CAN_0)
		Me.ADD_DEL.Controls.Add(Me._OK_0)
		Me.ADD_DEL.Controls.Add(Me._DIN_9)
		Me.ADD_DEL.Controls.Add(Me._DIN_8)
		Me.ADD_DEL.Controls.Add(Me._Label12_0)
		Me.ADD_DEL.Controls.Add(Me._Label8_0)
		Me.ADD_DEL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ADD_DEL.Location = New System.Drawing.Point(477, 48)
		Me.ADD_DEL.Name = "ADD_DEL"
		Me.ADD_DEL.Padding = New System.Windows.Forms.Padding(0)
		Me.ADD_DEL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ADD_DEL.Size = New System.Drawing.Size(161, 122)
		Me.ADD_DEL.TabIndex = 17
		Me.ADD_DEL.TabStop = False
		Me.ADD_DEL.Text = "スタックコードの追加"
		'
		'_CAN_0
		'
		Me._CAN_0.Location = New System.Drawing.Point(88, 88)
		Me._CAN_0.Name = "_CAN_0"
		Me._CAN_0.Size = New System.Drawing.Size(65, 25)
		Me._CAN_0.TabIndex = 23
		'
		'_OK_0
		'
		Me._OK_0.Location = New System.Drawing.Point(8, 88)
		Me._OK_0.Name = "_OK_0"
		Me._OK_0.Size = New System.Drawing.Size(65, 25)
		Me._OK_0.TabIndex = 22
		'
		'_DIN_9
		'
		Me._DIN_9.AcceptsReturn = True
		Me._DIN_9.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_9.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_9, CType(9, Short))
		Me._DIN_9.Location = New System.Drawing.Point(112, 56)
		Me._DIN_9.MaxLength = 0
		Me._DIN_9.Name = "_DIN_9"
		Me._DIN_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_9.Size = New System.Drawing.Size(41, 19)
		Me._DIN_9.TabIndex = 21
		Me._DIN_9.TabStop = False
		Me._DIN_9.Text = " 10"
		'
		'_DIN_8
		'
		Me._DIN_8.AcceptsReturn = True
		Me._DIN_8.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_8.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_8, CType(8, Short))
		Me._DIN_8.Location = New System.Drawing.Point(112, 24)
		Me._DIN_8.MaxLength = 0
		Me._DIN_8.Name = "_DIN_8"
		Me._DIN_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_8.Size = New System.Drawing.Size(41, 19)
		Me._DIN_8.TabIndex = 19
		Me._DIN_8.TabStop = False
		'
		'_Label12_0
		'
		Me._Label12_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label12_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label12_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.SetIndex(Me._Label12_0, CType(0, Short))
		Me._Label12_0.Location = New System.Drawing.Point(8, 56)
		Me._Label12_0.Name = "_Label12_0"
		Me._Label12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_0.Size = New System.Drawing.Size(105, 20)
		Me._Label12_0.TabIndex = 20
		Me._Label12_0.Text = "デフォルト・Ｄコード"
		Me._Label12_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label8_0
		'
		Me._Label8_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label8_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_0, CType(0, Short))
		Me._Label8_0.Location = New System.Drawing.Point(8, 24)
		Me._Label8_0.Name = "_Label8_0"
		Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_0.Size = New System.Drawing.Size(105, 20)
		Me._Label8_0.TabIndex = 18
		Me._Label8_0.Text = "スタック・コード"
		Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.ddl_HTYP)
		Me.Frame1.Controls.Add(Me._DIN_13)
		Me.Frame1.Controls.Add(Me.HS1)
		Me.Frame1.Controls.Add(Me._DIN_7)
		Me.Frame1.Controls.Add(Me._DIN_6)
		Me.Frame1.Controls.Add(Me._DIN_5)
		Me.Frame1.Controls.Add(Me._DIN_4)
		Me.Frame1.Controls.Add(Me._DIN_3)
		Me.Frame1.Controls.Add(Me._DIN_2)
		Me.Frame1.Controls.Add(Me._DIN_1)
		Me.Frame1.Controls.Add(Me._DIN_0)
		Me.Frame1.Controls.Add(Me._PCMD_0)
		Me.Frame1.Controls.Add(Me._PCMD_1)
		Me.Frame1.Controls.Add(Me._PCMD_2)
		Me.Frame1.Controls.Add(Me.CMD_OK)
		Me.Frame1.Controls.Add(Me.CMD_CAN)
		Me.Frame1.Controls.Add(Me.REPORT_CMD)
		Me.Frame1.Controls.Add(Me._PCMD_3)
		Me.Frame1.Controls.Add(Me._PCMD_4)
		Me.Frame1.Controls.Add(Me.TOROKU)
		Me.Frame1.Controls.Add(Me.NTH1)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label15)
		Me.Frame1.Controls.Add(Me._N_TYP_1)
		Me.Frame1.Controls.Add(Me._N_TYP_0)
		Me.Frame1.Controls.Add(Me.Label14)
		Me.Frame1.Controls.Add(Me._FR_TO_0)
		Me.Frame1.Controls.Add(Me._keijo_7)
		Me.Frame1.Controls.Add(Me._keijo_6)
		Me.Frame1.Controls.Add(Me._keijo_5)
		Me.Frame1.Controls.Add(Me._keijo_4)
		Me.Frame1.Controls.Add(Me._keijo_3)
		Me.Frame1.Controls.Add(Me._keijo_2)
		Me.Frame1.Controls.Add(Me._keijo_1)
		Me.Frame1.Controls.Add(Me._SLB_7)
		Me.Frame1.Controls.Add(Me._SLB_6)
		Me.Frame1.Controls.Add(Me._SLB_5)
		Me.Frame1.Controls.Add(Me._SLB_4)
		Me.Frame1.Controls.Add(Me._SLB_3)
		Me.Frame1.Controls.Add(Me._SLB_2)
		Me.Frame1.Controls.Add(Me._SLB_1)
		Me.Frame1.Controls.Add(Me._keijo_0)
		Me.Frame1.Controls.Add(Me._SLB_0)
		Me.Frame1.Controls.Add(Me._FR_TO_1)
		Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(0, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(421, 337)
		Me.Frame1.TabIndex = 8
		Me.Frame1.Text = "スタック・コード : 1234"
		'
		'_DIN_13
		'
		Me._DIN_13.AcceptsReturn = True
		Me._DIN_13.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_13.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_13, CType(13, Short))
		Me._DIN_13.Location = New System.Drawing.Point(112, 8)
		Me._DIN_13.MaxLength = 0
		Me._DIN_13.Name = "_DIN_13"
		Me._DIN_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_13.Size = New System.Drawing.Size(41, 19)
		Me._DIN_13.TabIndex = 42
		Me._DIN_13.Text = "Text1"
		'
		'HS1
		'
		Me.HS1.Cursor = System.Windows.Forms.Cursors.Default
		Me.HS1.LargeChange = 1
		Me.HS1.Location = New System.Drawing.Point(32, 239)
		Me.HS1.Maximum = 32767
		Me.HS1.Name = "HS1"
		Me.HS1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HS1.Size = New System.Drawing.Size(184, 17)
		Me.HS1.TabIndex = 25
		Me.HS1.TabStop = True
		'
		'_DIN_7
		'
		Me._DIN_7.AcceptsReturn = True
		Me._DIN_7.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_7.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_7, CType(7, Short))
		Me._DIN_7.Location = New System.Drawing.Point(136, 216)
		Me._DIN_7.MaxLength = 0
		Me._DIN_7.Name = "_DIN_7"
		Me._DIN_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_7.Size = New System.Drawing.Size(145, 19)
		Me._DIN_7.TabIndex = 7
		Me._DIN_7.TabStop = False
		Me._DIN_7.Text = " 9999"
		'
		'_DIN_6
		'
		Me._DIN_6.AcceptsReturn = True
		Me._DIN_6.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_6.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_6, CType(6, Short))
		Me._DIN_6.Location = New System.Drawing.Point(136, 192)
		Me._DIN_6.MaxLength = 0
		Me._DIN_6.Name = "_DIN_6"
		Me._DIN_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_6.Size = New System.Drawing.Size(144, 19)
		Me._DIN_6.TabIndex = 6
		Me._DIN_6.TabStop = False
		Me._DIN_6.Text = " 10"
		'
		'_DIN_5
		'
		Me._DIN_5.AcceptsReturn = True
		Me._DIN_5.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_5.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_5, CType(5, Short))
		Me._DIN_5.Location = New System.Drawing.Point(136, 168)
		Me._DIN_5.MaxLength = 0
		Me._DIN_5.Name = "_DIN_5"
		Me._DIN_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_5.Size = New System.Drawing.Size(144, 19)
		Me._DIN_5.TabIndex = 5
		Me._DIN_5.TabStop = False
		Me._DIN_5.Text = " 10"
		'
		'_DIN_4
		'
		Me._DIN_4.AcceptsReturn = True
		Me._DIN_4.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_4.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_4, CType(4, Short))
		Me._DIN_4.Location = New System.Drawing.Point(136, 144)
		Me._DIN_4.MaxLength = 0
		Me._DIN_4.Name = "_DIN_4"
		Me._DIN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_4.Size = New System.Drawing.Size(144, 19)
		Me._DIN_4.TabIndex = 4
		Me._DIN_4.TabStop = False
		Me._DIN_4.Text = " 10"
		'
		'_DIN_3
		'
		Me._DIN_3.AcceptsReturn = True
		Me._DIN_3.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_3, CType(3, Short))
		Me._DIN_3.Location = New System.Drawing.Point(136, 120)
		Me._DIN_3.MaxLength = 0
		Me._DIN_3.Name = "_DIN_3"
		Me._DIN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_3.Size = New System.Drawing.Size(144, 19)
		Me._DIN_3.TabIndex = 3
		Me._DIN_3.TabStop = False
		Me._DIN_3.Text = " 10"
		'
		'_DIN_2
		'
		Me._DIN_2.AcceptsReturn = True
		Me._DIN_2.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_2, CType(2, Short))
		Me._DIN_2.Location = New System.Drawing.Point(136, 96)
		Me._DIN_2.MaxLength = 0
		Me._DIN_2.Name = "_DIN_2"
		Me._DIN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_2.Size = New System.Drawing.Size(144, 19)
		Me._DIN_2.TabIndex = 2
		Me._DIN_2.TabStop = False
		Me._DIN_2.Text = " 10"
		'
		'_DIN_1
		'
		Me._DIN_1.AcceptsReturn = True
		Me._DIN_1.BackColor = System.Drawing.Color.White
		Me._DIN_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_1, CType(1, Short))
		Me._DIN_1.Location = New System.Drawing.Point(136, 72)
		Me._DIN_1.MaxLength = 0
		Me._DIN_1.Name = "_DIN_1"
		Me._DIN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_1.Size = New System.Drawing.Size(144, 19)
		Me._DIN_1.TabIndex = 1
		Me._DIN_1.TabStop = False
		Me._DIN_1.Text = " 10"
		'
		'_DIN_0
		'
		Me._DIN_0.AcceptsReturn = True
		Me._DIN_0.BackColor = System.Drawing.SystemColors.Window
		Me._DIN_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._DIN_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._DIN_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.DIN.SetIndex(Me._DIN_0, CType(0, Short))
		Me._DIN_0.Location = New System.Drawing.Point(136, 48)
		Me._DIN_0.MaxLength = 0
		Me._DIN_0.Name = "_DIN_0"
		Me._DIN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._DIN_0.Size = New System.Drawing.Size(144, 19)
		Me._DIN_0.TabIndex = 0
		Me._DIN_0.TabStop = False
		Me._DIN_0.Text = "99.99/9.99/1.23"
		'
		'_PCMD_0
		'
		Me._PCMD_0.Location = New System.Drawing.Point(8, 280)
		Me._PCMD_0.Name = "_PCMD_0"
		Me._PCMD_0.Size = New System.Drawing.Size(80, 25)
		Me._PCMD_0.TabIndex = 27
		'
		'_PCMD_1
		'
		Me._PCMD_1.Location = New System.Drawing.Point(104, 280)
		Me._PCMD_1.Name = "_PCMD_1"
		Me._PCMD_1.Size = New System.Drawing.Size(80, 25)
		Me._PCMD_1.TabIndex = 28
		'
		'_PCMD_2
		'
		Me._PCMD_2.Location = New System.Drawing.Point(200, 280)
		Me._PCMD_2.Name = "_PCMD_2"
		Me._PCMD_2.Size = New System.Drawing.Size(80, 25)
		Me._PCMD_2.TabIndex = 29
		'
		'CMD_OK
		'
		Me.CMD_OK.Location = New System.Drawing.Point(104, 304)
		Me.CMD_OK.Name = "CMD_OK"
		Me.CMD_OK.Size = New System.Drawing.Size(80, 25)
		Me.CMD_OK.TabIndex = 30
		'
		'CMD_CAN
		'
		Me.CMD_CAN.Location = New System.Drawing.Point(200, 304)
		Me.CMD_CAN.Name = "CMD_CAN"
		Me.CMD_CAN.Size = New System.Drawing.Size(80, 25)
		Me.CMD_CAN.TabIndex = 31
		'
		'REPORT_CMD
		'
		Me.REPORT_CMD.Location = New System.Drawing.Point(8, 304)
		Me.REPORT_CMD.Name = "REPORT_CMD"
		Me.REPORT_CMD.Size = New System.Drawing.Size(80, 25)
		Me.REPORT_CMD.TabIndex = 43
		'
		'_PCMD_3
		'
		Me._PCMD_3.Location = New System.Drawing.Point(8, 261)
		Me._PCMD_3.Name = "_PCMD_3"
		Me._PCMD_3.Size = New System.Drawing.Size(80, 20)
		Me._PCMD_3.TabIndex = 54
		'
		'_PCMD_4
		'
		Me._PCMD_4.Location = New System.Drawing.Point(104, 261)
		Me._PCMD_4.Name = "_PCMD_4"
		Me._PCMD_4.Size = New System.Drawing.Size(80, 20)
		Me._PCMD_4.TabIndex = 55
		'
		'TOROKU
		'
		Me.TOROKU.Controls.Add(Me._KYIN_5)
		Me.TOROKU.Controls.Add(Me._LB_5)
		Me.TOROKU.Controls.Add(Me._KYIN_4)
		Me.TOROKU.Controls.Add(Me._LB_4)
		Me.TOROKU.Controls.Add(Me._KYIN_1)
		Me.TOROKU.Controls.Add(Me._KYIN_3)
		Me.TOROKU.Controls.Add(Me._KYIN_2)
		Me.TOROKU.Controls.Add(Me._SIZ_OK_0)
		Me.TOROKU.Controls.Add(Me._SIZ_OK_1)
		Me.TOROKU.Controls.Add(Me._typ_13)
		Me.TOROKU.Controls.Add(Me._typ_14)
		Me.TOROKU.Controls.Add(Me._LB_3)
		Me.TOROKU.Controls.Add(Me._LB_2)
		Me.TOROKU.Controls.Add(Me._LB_1)
		Me.TOROKU.Controls.Add(Me.Label16)
		Me.TOROKU.Controls.Add(Me._Label8_1)
		Me.TOROKU.Controls.Add(Me._Htyp_0)
		Me.TOROKU.Controls.Add(Me._Htyp_1)
		Me.TOROKU.Controls.Add(Me._Htyp_2)
		Me.TOROKU.Controls.Add(Me._Htyp_3)
		Me.TOROKU.Controls.Add(Me._Htyp_4)
		Me.TOROKU.Controls.Add(Me._Htyp_5)
		Me.TOROKU.Controls.Add(Me._Htyp_6)
		Me.TOROKU.Controls.Add(Me._Htyp_7)
		Me.TOROKU.Controls.Add(Me._typ_0)
		Me.TOROKU.Controls.Add(Me._typ_1)
		Me.TOROKU.Controls.Add(Me._typ_2)
		Me.TOROKU.Controls.Add(Me._typ_3)
		Me.TOROKU.Controls.Add(Me._typ_4)
		Me.TOROKU.Controls.Add(Me._typ_5)
		Me.TOROKU.Controls.Add(Me._typ_6)
		Me.TOROKU.Controls.Add(Me._typ_7)
		Me.TOROKU.Location = New System.Drawing.Point(288, 26)
		Me.TOROKU.Name = "TOROKU"
		Me.TOROKU.Size = New System.Drawing.Size(124, 255)
		Me.TOROKU.TabIndex = 44
		Me.TOROKU.TabStop = False
		'
		'_KYIN_5
		'
		Me._KYIN_5.AcceptsReturn = True
		Me._KYIN_5.BackColor = System.Drawing.SystemColors.Window
		Me._KYIN_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._KYIN_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._KYIN_5.Location = New System.Drawing.Point(73, 205)
		Me._KYIN_5.MaxLength = 0
		Me._KYIN_5.Name = "_KYIN_5"
		Me._KYIN_5.ReadOnly = True
		Me._KYIN_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KYIN_5.Size = New System.Drawing.Size(41, 19)
		Me._KYIN_5.TabIndex = 79
		Me._KYIN_5.Text = " "
		Me._KYIN_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_LB_5
		'
		Me._LB_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LB_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LB_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._LB_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LB_5.Location = New System.Drawing.Point(8, 205)
		Me._LB_5.Name = "_LB_5"
		Me._LB_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LB_5.Size = New System.Drawing.Size(65, 19)
		Me._LB_5.TabIndex = 80
		Me._LB_5.Text = " "
		Me._LB_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KYIN_4
		'
		Me._KYIN_4.AcceptsReturn = True
		Me._KYIN_4.BackColor = System.Drawing.SystemColors.Window
		Me._KYIN_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._KYIN_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._KYIN_4.Location = New System.Drawing.Point(73, 188)
		Me._KYIN_4.MaxLength = 0
		Me._KYIN_4.Name = "_KYIN_4"
		Me._KYIN_4.ReadOnly = True
		Me._KYIN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KYIN_4.Size = New System.Drawing.Size(41, 19)
		Me._KYIN_4.TabIndex = 77
		Me._KYIN_4.Text = " "
		Me._KYIN_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_LB_4
		'
		Me._LB_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LB_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LB_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._LB_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LB_4.Location = New System.Drawing.Point(8, 188)
		Me._LB_4.Name = "_LB_4"
		Me._LB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LB_4.Size = New System.Drawing.Size(65, 19)
		Me._LB_4.TabIndex = 78
		Me._LB_4.Text = " "
		Me._LB_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KYIN_1
		'
		Me._KYIN_1.AcceptsReturn = True
		Me._KYIN_1.BackColor = System.Drawing.SystemColors.Window
		Me._KYIN_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._KYIN_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._KYIN_1.Location = New System.Drawing.Point(73, 134)
		Me._KYIN_1.MaxLength = 0
		Me._KYIN_1.Name = "_KYIN_1"
		Me._KYIN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KYIN_1.Size = New System.Drawing.Size(41, 19)
		Me._KYIN_1.TabIndex = 47
		Me._KYIN_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_KYIN_3
		'
		Me._KYIN_3.AcceptsReturn = True
		Me._KYIN_3.BackColor = System.Drawing.SystemColors.Window
		Me._KYIN_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._KYIN_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._KYIN_3.Location = New System.Drawing.Point(73, 170)
		Me._KYIN_3.MaxLength = 0
		Me._KYIN_3.Name = "_KYIN_3"
		Me._KYIN_3.ReadOnly = True
		Me._KYIN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KYIN_3.Size = New System.Drawing.Size(41, 19)
		Me._KYIN_3.TabIndex = 46
		Me._KYIN_3.Text = " "
		Me._KYIN_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_KYIN_2
		'
		Me._KYIN_2.AcceptsReturn = True
		Me._KYIN_2.BackColor = System.Drawing.SystemColors.Window
		Me._KYIN_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._KYIN_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._KYIN_2.Location = New System.Drawing.Point(73, 152)
		Me._KYIN_2.MaxLength = 0
		Me._KYIN_2.Name = "_KYIN_2"
		Me._KYIN_2.ReadOnly = True
		Me._KYIN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KYIN_2.Size = New System.Drawing.Size(41, 19)
		Me._KYIN_2.TabIndex = 45
		Me._KYIN_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_SIZ_OK_0
		'
		Me._SIZ_OK_0.Location = New System.Drawing.Point(6, 228)
		Me._SIZ_OK_0.Name = "_SIZ_OK_0"
		Me._SIZ_OK_0.Size = New System.Drawing.Size(52, 21)
		Me._SIZ_OK_0.TabIndex = 48
		'
		'_SIZ_OK_1
		'
		Me._SIZ_OK_1.Location = New System.Drawing.Point(58, 228)
		Me._SIZ_OK_1.Name = "_SIZ_OK_1"
		Me._SIZ_OK_1.Size = New System.Drawing.Size(54, 21)
		Me._SIZ_OK_1.TabIndex = 58
		'
		'_typ_13
		'
		Me._typ_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_13.Image = CType(resources.GetObject("_typ_13.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_13, CType(13, Short))
		Me._typ_13.Location = New System.Drawing.Point(92, 94)
		Me._typ_13.Name = "_typ_13"
		Me._typ_13.Size = New System.Drawing.Size(21, 21)
		Me._typ_13.TabIndex = 59
		Me._typ_13.TabStop = False
		Me._typ_13.Visible = False
		'
		'_typ_14
		'
		Me._typ_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_14.Image = CType(resources.GetObject("_typ_14.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_14, CType(14, Short))
		Me._typ_14.Location = New System.Drawing.Point(80, 94)
		Me._typ_14.Name = "_typ_14"
		Me._typ_14.Size = New System.Drawing.Size(21, 21)
		Me._typ_14.TabIndex = 60
		Me._typ_14.TabStop = False
		Me._typ_14.Visible = False
		'
		'_LB_3
		'
		Me._LB_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LB_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LB_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._LB_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LB_3.Location = New System.Drawing.Point(8, 170)
		Me._LB_3.Name = "_LB_3"
		Me._LB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LB_3.Size = New System.Drawing.Size(65, 19)
		Me._LB_3.TabIndex = 53
		Me._LB_3.Text = " "
		Me._LB_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_LB_2
		'
		Me._LB_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LB_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LB_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._LB_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LB_2.Location = New System.Drawing.Point(8, 152)
		Me._LB_2.Name = "_LB_2"
		Me._LB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LB_2.Size = New System.Drawing.Size(65, 19)
		Me._LB_2.TabIndex = 52
		Me._LB_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_LB_1
		'
		Me._LB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LB_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LB_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LB_1.Location = New System.Drawing.Point(8, 134)
		Me._LB_1.Name = "_LB_1"
		Me._LB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LB_1.Size = New System.Drawing.Size(65, 19)
		Me._LB_1.TabIndex = 51
		Me._LB_1.Text = "直 径"
		Me._LB_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(8, 118)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(106, 17)
		Me.Label16.TabIndex = 50
		Me.Label16.Text = "サ  イ  ズ (mm)"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label8_1
		'
		Me._Label8_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._Label8_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_1, CType(1, Short))
		Me._Label8_1.Location = New System.Drawing.Point(8, 20)
		Me._Label8_1.Name = "_Label8_1"
		Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_1.Size = New System.Drawing.Size(97, 17)
		Me._Label8_1.TabIndex = 49
		Me._Label8_1.Text = "形    状"
		Me._Label8_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Htyp_0
		'
		Me._Htyp_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_0.Image = CType(resources.GetObject("_Htyp_0.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_0, CType(0, Short))
		Me._Htyp_0.Location = New System.Drawing.Point(16, 42)
		Me._Htyp_0.Name = "_Htyp_0"
		Me._Htyp_0.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_0.TabIndex = 61
		Me._Htyp_0.TabStop = False
		Me._Htyp_0.Visible = False
		'
		'_Htyp_1
		'
		Me._Htyp_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_1.Image = CType(resources.GetObject("_Htyp_1.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_1, CType(1, Short))
		Me._Htyp_1.Location = New System.Drawing.Point(16, 68)
		Me._Htyp_1.Name = "_Htyp_1"
		Me._Htyp_1.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_1.TabIndex = 62
		Me._Htyp_1.TabStop = False
		Me._Htyp_1.Visible = False
		'
		'_Htyp_2
		'
		Me._Htyp_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_2.Image = CType(resources.GetObject("_Htyp_2.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_2, CType(2, Short))
		Me._Htyp_2.Location = New System.Drawing.Point(16, 94)
		Me._Htyp_2.Name = "_Htyp_2"
		Me._Htyp_2.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_2.TabIndex = 63
		Me._Htyp_2.TabStop = False
		Me._Htyp_2.Visible = False
		'
		'_Htyp_3
		'
		Me._Htyp_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_3.Image = CType(resources.GetObject("_Htyp_3.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_3, CType(3, Short))
		Me._Htyp_3.Location = New System.Drawing.Point(48, 42)
		Me._Htyp_3.Name = "_Htyp_3"
		Me._Htyp_3.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_3.TabIndex = 64
		Me._Htyp_3.TabStop = False
		Me._Htyp_3.Visible = False
		'
		'_Htyp_4
		'
		Me._Htyp_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_4.Image = CType(resources.GetObject("_Htyp_4.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_4, CType(4, Short))
		Me._Htyp_4.Location = New System.Drawing.Point(48, 68)
		Me._Htyp_4.Name = "_Htyp_4"
		Me._Htyp_4.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_4.TabIndex = 65
		Me._Htyp_4.TabStop = False
		Me._Htyp_4.Visible = False
		'
		'_Htyp_5
		'
		Me._Htyp_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_5.Image = CType(resources.GetObject("_Htyp_5.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_5, CType(5, Short))
		Me._Htyp_5.Location = New System.Drawing.Point(48, 94)
		Me._Htyp_5.Name = "_Htyp_5"
		Me._Htyp_5.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_5.TabIndex = 66
		Me._Htyp_5.TabStop = False
		Me._Htyp_5.Visible = False
		'
		'_Htyp_6
		'
		Me._Htyp_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_6.Image = CType(resources.GetObject("_Htyp_6.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_6, CType(6, Short))
		Me._Htyp_6.Location = New System.Drawing.Point(80, 42)
		Me._Htyp_6.Name = "_Htyp_6"
		Me._Htyp_6.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_6.TabIndex = 67
		Me._Htyp_6.TabStop = False
		Me._Htyp_6.Visible = False
		'
		'_Htyp_7
		'
		Me._Htyp_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Htyp_7.Image = CType(resources.GetObject("_Htyp_7.Image"), System.Drawing.Image)
		Me.Htyp.SetIndex(Me._Htyp_7, CType(7, Short))
		Me._Htyp_7.Location = New System.Drawing.Point(80, 68)
		Me._Htyp_7.Name = "_Htyp_7"
		Me._Htyp_7.Size = New System.Drawing.Size(21, 21)
		Me._Htyp_7.TabIndex = 68
		Me._Htyp_7.TabStop = False
		Me._Htyp_7.Visible = False
		'
		'_typ_0
		'
		Me._typ_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_0.Image = CType(resources.GetObject("_typ_0.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_0, CType(0, Short))
		Me._typ_0.Location = New System.Drawing.Point(16, 42)
		Me._typ_0.Name = "_typ_0"
		Me._typ_0.Size = New System.Drawing.Size(21, 21)
		Me._typ_0.TabIndex = 69
		Me._typ_0.TabStop = False
		'
		'_typ_1
		'
		Me._typ_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_1.Image = CType(resources.GetObject("_typ_1.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_1, CType(1, Short))
		Me._typ_1.Location = New System.Drawing.Point(16, 68)
		Me._typ_1.Name = "_typ_1"
		Me._typ_1.Size = New System.Drawing.Size(21, 21)
		Me._typ_1.TabIndex = 70
		Me._typ_1.TabStop = False
		'
		'_typ_2
		'
		Me._typ_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_2.Image = CType(resources.GetObject("_typ_2.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_2, CType(2, Short))
		Me._typ_2.Location = New System.Drawing.Point(16, 94)
		Me._typ_2.Name = "_typ_2"
		Me._typ_2.Size = New System.Drawing.Size(21, 21)
		Me._typ_2.TabIndex = 71
		Me._typ_2.TabStop = False
		'
		'_typ_3
		'
		Me._typ_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_3.Image = CType(resources.GetObject("_typ_3.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_3, CType(3, Short))
		Me._typ_3.Location = New System.Drawing.Point(48, 42)
		Me._typ_3.Name = "_typ_3"
		Me._typ_3.Size = New System.Drawing.Size(21, 21)
		Me._typ_3.TabIndex = 72
		Me._typ_3.TabStop = False
		'
		'_typ_4
		'
		Me._typ_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_4.Image = CType(resources.GetObject("_typ_4.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_4, CType(4, Short))
		Me._typ_4.Location = New System.Drawing.Point(48, 68)
		Me._typ_4.Name = "_typ_4"
		Me._typ_4.Size = New System.Drawing.Size(21, 21)
		Me._typ_4.TabIndex = 73
		Me._typ_4.TabStop = False
		'
		'_typ_5
		'
		Me._typ_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_5.Image = CType(resources.GetObject("_typ_5.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_5, CType(5, Short))
		Me._typ_5.Location = New System.Drawing.Point(48, 94)
		Me._typ_5.Name = "_typ_5"
		Me._typ_5.Size = New System.Drawing.Size(21, 21)
		Me._typ_5.TabIndex = 74
		Me._typ_5.TabStop = False
		'
		'_typ_6
		'
		Me._typ_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_6.Image = CType(resources.GetObject("_typ_6.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_6, CType(6, Short))
		Me._typ_6.Location = New System.Drawing.Point(80, 42)
		Me._typ_6.Name = "_typ_6"
		Me._typ_6.Size = New System.Drawing.Size(21, 21)
		Me._typ_6.TabIndex = 75
		Me._typ_6.TabStop = False
		'
		'_typ_7
		'
		Me._typ_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._typ_7.Image = CType(resources.GetObject("_typ_7.Image"), System.Drawing.Image)
		Me.typ.SetIndex(Me._typ_7, CType(7, Short))
		Me._typ_7.Location = New System.Drawing.Point(80, 68)
		Me._typ_7.Name = "_typ_7"
		Me._typ_7.Size = New System.Drawing.Size(21, 21)
		Me._typ_7.TabIndex = 76
		Me._typ_7.TabStop = False
		Me._typ_7.Visible = False
		'
		'NTH1
		'
		Me.NTH1.BackColor = System.Drawing.SystemColors.Control
		Me.NTH1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.NTH1.Cursor = System.Windows.Forms.Cursors.Default
		Me.NTH1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.NTH1.Location = New System.Drawing.Point(152, 8)
		Me.NTH1.Name = "NTH1"
		Me.NTH1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.NTH1.Size = New System.Drawing.Size(36, 18)
		Me.NTH1.TabIndex = 61
		Me.NTH1.Text = "NTH"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(89, 17)
		Me.Label1.TabIndex = 60
		Me.Label1.Text = "スタック・コード"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.Color.Blue
		Me.Label15.Location = New System.Drawing.Point(219, 240)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(13, 16)
		Me.Label15.TabIndex = 59
		Me.Label15.Text = "～"
		'
		'_N_TYP_1
		'
		Me._N_TYP_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._N_TYP_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._N_TYP_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._N_TYP_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.N_TYP.SetIndex(Me._N_TYP_1, CType(1, Short))
		Me._N_TYP_1.Location = New System.Drawing.Point(208, 32)
		Me._N_TYP_1.Name = "_N_TYP_1"
		Me._N_TYP_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N_TYP_1.Size = New System.Drawing.Size(72, 16)
		Me._N_TYP_1.TabIndex = 57
		Me._N_TYP_1.Text = "ｻｲｽﾞ指定"
		Me._N_TYP_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_N_TYP_0
		'
		Me._N_TYP_0.BackColor = System.Drawing.Color.Yellow
		Me._N_TYP_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._N_TYP_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._N_TYP_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.N_TYP.SetIndex(Me._N_TYP_0, CType(0, Short))
		Me._N_TYP_0.Location = New System.Drawing.Point(136, 32)
		Me._N_TYP_0.Name = "_N_TYP_0"
		Me._N_TYP_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N_TYP_0.Size = New System.Drawing.Size(72, 16)
		Me._N_TYP_0.TabIndex = 56
		Me._N_TYP_0.Text = "Ｄｺｰﾄﾞ指定"
		Me._N_TYP_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(24, 34)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(73, 14)
		Me.Label14.TabIndex = 41
		Me.Label14.Text = "< 層 種 別  >"
		'
		'_FR_TO_0
		'
		Me._FR_TO_0.BackColor = System.Drawing.SystemColors.Control
		Me._FR_TO_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FR_TO_0.ForeColor = System.Drawing.Color.Blue
		Me.FR_TO.SetIndex(Me._FR_TO_0, CType(0, Short))
		Me._FR_TO_0.Location = New System.Drawing.Point(12, 239)
		Me._FR_TO_0.Name = "_FR_TO_0"
		Me._FR_TO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FR_TO_0.Size = New System.Drawing.Size(24, 17)
		Me._FR_TO_0.TabIndex = 24
		Me._FR_TO_0.Text = "1"
		Me._FR_TO_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_keijo_7
		'
		Me._keijo_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_7.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_7, CType(7, Short))
		Me._keijo_7.Location = New System.Drawing.Point(115, 216)
		Me._keijo_7.Name = "_keijo_7"
		Me._keijo_7.Size = New System.Drawing.Size(23, 23)
		Me._keijo_7.TabIndex = 62
		Me._keijo_7.TabStop = False
		'
		'_keijo_6
		'
		Me._keijo_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_6.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_6, CType(6, Short))
		Me._keijo_6.Location = New System.Drawing.Point(115, 192)
		Me._keijo_6.Name = "_keijo_6"
		Me._keijo_6.Size = New System.Drawing.Size(23, 23)
		Me._keijo_6.TabIndex = 63
		Me._keijo_6.TabStop = False
		'
		'_keijo_5
		'
		Me._keijo_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_5, CType(5, Short))
		Me._keijo_5.Location = New System.Drawing.Point(115, 168)
		Me._keijo_5.Name = "_keijo_5"
		Me._keijo_5.Size = New System.Drawing.Size(23, 23)
		Me._keijo_5.TabIndex = 64
		Me._keijo_5.TabStop = False
		'
		'_keijo_4
		'
		Me._keijo_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_4, CType(4, Short))
		Me._keijo_4.Location = New System.Drawing.Point(115, 144)
		Me._keijo_4.Name = "_keijo_4"
		Me._keijo_4.Size = New System.Drawing.Size(23, 23)
		Me._keijo_4.TabIndex = 65
		Me._keijo_4.TabStop = False
		'
		'_keijo_3
		'
		Me._keijo_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_3, CType(3, Short))
		Me._keijo_3.Location = New System.Drawing.Point(115, 120)
		Me._keijo_3.Name = "_keijo_3"
		Me._keijo_3.Size = New System.Drawing.Size(23, 23)
		Me._keijo_3.TabIndex = 66
		Me._keijo_3.TabStop = False
		'
		'_keijo_2
		'
		Me._keijo_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_2, CType(2, Short))
		Me._keijo_2.Location = New System.Drawing.Point(115, 96)
		Me._keijo_2.Name = "_keijo_2"
		Me._keijo_2.Size = New System.Drawing.Size(23, 23)
		Me._keijo_2.TabIndex = 67
		Me._keijo_2.TabStop = False
		'
		'_keijo_1
		'
		Me._keijo_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_1, CType(1, Short))
		Me._keijo_1.Location = New System.Drawing.Point(115, 72)
		Me._keijo_1.Name = "_keijo_1"
		Me._keijo_1.Size = New System.Drawing.Size(23, 23)
		Me._keijo_1.TabIndex = 68
		Me._keijo_1.TabStop = False
		'
		'_SLB_7
		'
		Me._SLB_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SLB_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_7, CType(7, Short))
		Me._SLB_7.Location = New System.Drawing.Point(8, 216)
		Me._SLB_7.Name = "_SLB_7"
		Me._SLB_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_7.Size = New System.Drawing.Size(105, 21)
		Me._SLB_7.TabIndex = 16
		Me._SLB_7.Text = "ホール径 "
		'
		'_SLB_6
		'
		Me._SLB_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SLB_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_6, CType(6, Short))
		Me._SLB_6.Location = New System.Drawing.Point(8, 192)
		Me._SLB_6.Name = "_SLB_6"
		Me._SLB_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_6.Size = New System.Drawing.Size(105, 21)
		Me._SLB_6.TabIndex = 15
		Me._SLB_6.Text = "半田面レジスト"
		'
		'_SLB_5
		'
		Me._SLB_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SLB_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_5, CType(5, Short))
		Me._SLB_5.Location = New System.Drawing.Point(8, 168)
		Me._SLB_5.Name = "_SLB_5"
		Me._SLB_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_5.Size = New System.Drawing.Size(105, 21)
		Me._SLB_5.TabIndex = 14
		Me._SLB_5.Text = "半田面ランド"
		'
		'_SLB_4
		'
		Me._SLB_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._SLB_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_4, CType(4, Short))
		Me._SLB_4.Location = New System.Drawing.Point(8, 144)
		Me._SLB_4.Name = "_SLB_4"
		Me._SLB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_4.Size = New System.Drawing.Size(105, 21)
		Me._SLB_4.TabIndex = 13
		Me._SLB_4.Text = "内層面クリア"
		'
		'_SLB_3
		'
		Me._SLB_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._SLB_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_3, CType(3, Short))
		Me._SLB_3.Location = New System.Drawing.Point(8, 120)
		Me._SLB_3.Name = "_SLB_3"
		Me._SLB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_3.Size = New System.Drawing.Size(105, 21)
		Me._SLB_3.TabIndex = 12
		Me._SLB_3.Text = "内層面サーマル"
		'
		'_SLB_2
		'
		Me._SLB_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._SLB_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_2, CType(2, Short))
		Me._SLB_2.Location = New System.Drawing.Point(8, 96)
		Me._SLB_2.Name = "_SLB_2"
		Me._SLB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_2.Size = New System.Drawing.Size(105, 21)
		Me._SLB_2.TabIndex = 11
		Me._SLB_2.Text = "内層面ランド"
		'
		'_SLB_1
		'
		Me._SLB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SLB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_1, CType(1, Short))
		Me._SLB_1.Location = New System.Drawing.Point(8, 72)
		Me._SLB_1.Name = "_SLB_1"
		Me._SLB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_1.Size = New System.Drawing.Size(105, 21)
		Me._SLB_1.TabIndex = 10
		Me._SLB_1.Text = "部品面レジスト"
		'
		'_keijo_0
		'
		Me._keijo_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._keijo_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.keijo.SetIndex(Me._keijo_0, CType(0, Short))
		Me._keijo_0.Location = New System.Drawing.Point(115, 48)
		Me._keijo_0.Name = "_keijo_0"
		Me._keijo_0.Size = New System.Drawing.Size(23, 23)
		Me._keijo_0.TabIndex = 69
		Me._keijo_0.TabStop = False
		'
		'_SLB_0
		'
		Me._SLB_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SLB_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SLB_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._SLB_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SLB.SetIndex(Me._SLB_0, CType(0, Short))
		Me._SLB_0.Location = New System.Drawing.Point(8, 48)
		Me._SLB_0.Name = "_SLB_0"
		Me._SLB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SLB_0.Size = New System.Drawing.Size(105, 21)
		Me._SLB_0.TabIndex = 9
		Me._SLB_0.Text = "部品面ランド"
		'
		'_FR_TO_1
		'
		Me._FR_TO_1.BackColor = System.Drawing.SystemColors.Control
		Me._FR_TO_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FR_TO_1.ForeColor = System.Drawing.Color.Blue
		Me.FR_TO.SetIndex(Me._FR_TO_1, CType(1, Short))
		Me._FR_TO_1.Location = New System.Drawing.Point(228, 239)
		Me._FR_TO_1.Name = "_FR_TO_1"
		Me._FR_TO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FR_TO_1.Size = New System.Drawing.Size(48, 17)
		Me._FR_TO_1.TabIndex = 26
		Me._FR_TO_1.Text = "9999"
		Me._FR_TO_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'ddl_HTYP
		'
		Me.ddl_HTYP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ddl_HTYP.Items.AddRange(New Object() {"TH", "NTH"})
		Me.ddl_HTYP.Location = New System.Drawing.Point(152, 7)
		Me.ddl_HTYP.Name = "ddl_HTYP"
		Me.ddl_HTYP.Size = New System.Drawing.Size(58, 20)
		Me.ddl_HTYP.TabIndex = 74
		'
		'STC_TBL
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(811, 390)
		Me.Controls.Add(Me.COPY)
		Me.Controls.Add(Me.ADD_DEL)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(133, 116)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "STC_TBL"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "ｽﾀｯｸ・ﾃｰﾌﾞﾙの設定"
		Me.COPY.ResumeLayout(False)
		Me.COPY.PerformLayout()
		Me.ADD_DEL.ResumeLayout(False)
		Me.ADD_DEL.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.TOROKU.ResumeLayout(False)
		Me.TOROKU.PerformLayout()
		CType(Me._typ_13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Htyp_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._typ_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._keijo_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DIN, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.FR_TO, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Htyp, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.N_TYP, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SLB, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.keijo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.typ, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
