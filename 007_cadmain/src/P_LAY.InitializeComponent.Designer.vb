Partial Class P_LAY
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P_LAY))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._SNAME_1 = New System.Windows.Forms.ComboBox
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me.WK = New Microsoft.VisualBasic.PowerPacks.RectangleShape
		Me.fraPlay = New System.Windows.Forms.Panel
		Me._SNAME_0 = New System.Windows.Forms.ComboBox
		Me._TP_BT_0 = New System.Windows.Forms.ComboBox
		Me.VS1 = New System.Windows.Forms.VScrollBar
		Me._TP_BT_1 = New System.Windows.Forms.ComboBox
		Me.RONRI = New System.Windows.Forms.TabControl
		Me._RONRI_TabPage0 = New System.Windows.Forms.TabPage
		Me._R_NO_0 = New System.Windows.Forms.Label
		Me._R_NO_1 = New System.Windows.Forms.Label
		Me._R_NO_2 = New System.Windows.Forms.Label
		Me._R_NO_3 = New System.Windows.Forms.Label
		Me._R_NO_4 = New System.Windows.Forms.Label
		Me._R_NO_5 = New System.Windows.Forms.Label
		Me._R_NO_6 = New System.Windows.Forms.Label
		Me._RONRI_TabPage1 = New System.Windows.Forms.TabPage
		Me._R_NM_6 = New System.Windows.Forms.Label
		Me._R_NM_5 = New System.Windows.Forms.Label
		Me._R_NM_4 = New System.Windows.Forms.Label
		Me._R_NM_3 = New System.Windows.Forms.Label
		Me._R_NM_2 = New System.Windows.Forms.Label
		Me._R_NM_1 = New System.Windows.Forms.Label
		Me._R_NM_0 = New System.Windows.Forms.Label
		Me.imgSwap = New System.Windows.Forms.PictureBox
		Me.lblSwap = New System.Windows.Forms.Label
		Me._FC_6 = New System.Windows.Forms.Label
		Me._FC_5 = New System.Windows.Forms.Label
		Me._FC_4 = New System.Windows.Forms.Label
		Me._FC_3 = New System.Windows.Forms.Label
		Me._FC_2 = New System.Windows.Forms.Label
		Me._FC_1 = New System.Windows.Forms.Label
		Me._FC_0 = New System.Windows.Forms.Label
		Me._LC_6 = New System.Windows.Forms.Label
		Me._LC_5 = New System.Windows.Forms.Label
		Me._LC_4 = New System.Windows.Forms.Label
		Me._LC_3 = New System.Windows.Forms.Label
		Me._LC_2 = New System.Windows.Forms.Label
		Me._LC_1 = New System.Windows.Forms.Label
		Me._LC_0 = New System.Windows.Forms.Label
		Me._PN_L_6 = New System.Windows.Forms.Label
		Me._PN_L_5 = New System.Windows.Forms.Label
		Me._PN_L_4 = New System.Windows.Forms.Label
		Me._PN_L_3 = New System.Windows.Forms.Label
		Me._PN_L_2 = New System.Windows.Forms.Label
		Me._PN_L_1 = New System.Windows.Forms.Label
		Me.GR_L = New System.Windows.Forms.Label
		Me._NAI_L_3 = New System.Windows.Forms.Label
		Me._NAI_L_2 = New System.Windows.Forms.Label
		Me._NAI_L_1 = New System.Windows.Forms.Label
		Me._NAI_L_0 = New System.Windows.Forms.Label
		Me._PN_L_0 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.DialogColor = New System.Windows.Forms.ColorDialog
		Me.DialogPrint = New System.Windows.Forms.PrintDialog
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.CMD_PL = New System.Windows.Forms.Panel
		Me.ParaGet = New System.Windows.Forms.Button
		Me.P_SOU = New System.Windows.Forms.ComboBox
		Me.PL_UPD = New System.Windows.Forms.Button
		Me._sou_3 = New System.Windows.Forms.Button
		Me._sou_2 = New System.Windows.Forms.Button
		Me._FM_cmd_0 = New System.Windows.Forms.Button
		Me._FM_cmd_1 = New System.Windows.Forms.Button
		Me.Cmd_Rpt = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.P_TO_L = New System.Windows.Forms.GroupBox
		Me.lblFCL = New System.Windows.Forms.PictureBox
		Me.lblLCL = New System.Windows.Forms.PictureBox
		Me.CMD_CAN = New System.Windows.Forms.Button
		Me.CMD_OK = New System.Windows.Forms.Button
		Me._NO_1 = New System.Windows.Forms.TextBox
		Me._NO_0 = New System.Windows.Forms.TextBox
		Me.lblHFCL = New System.Windows.Forms.Label
		Me.lblHLCL = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.COL_PALD = New System.Windows.Forms.GroupBox
		Me._col_15 = New System.Windows.Forms.Label
		Me._col_7 = New System.Windows.Forms.Label
		Me._col_4 = New System.Windows.Forms.Label
		Me._col_14 = New System.Windows.Forms.Label
		Me._col_13 = New System.Windows.Forms.Label
		Me._col_12 = New System.Windows.Forms.Label
		Me._col_11 = New System.Windows.Forms.Label
		Me._col_10 = New System.Windows.Forms.Label
		Me._col_9 = New System.Windows.Forms.Label
		Me._col_6 = New System.Windows.Forms.Label
		Me._col_5 = New System.Windows.Forms.Label
		Me._col_3 = New System.Windows.Forms.Label
		Me._col_2 = New System.Windows.Forms.Label
		Me._col_1 = New System.Windows.Forms.Label
		Me.FC = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LC = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.NAI_L = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.NO = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.PN_L = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.R_NM = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.R_NO = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.SNAME = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.TP_BT = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.col = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.fraPlay.SuspendLayout()
		Me.RONRI.SuspendLayout()
		Me._RONRI_TabPage0.SuspendLayout()
		Me._RONRI_TabPage1.SuspendLayout()
		CType(Me.imgSwap, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.CMD_PL.SuspendLayout()
		Me.P_TO_L.SuspendLayout()
		CType(Me.lblFCL, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblLCL, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.COL_PALD.SuspendLayout()
		CType(Me.FC, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LC, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NAI_L, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NO, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PN_L, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.R_NM, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.R_NO, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SNAME, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TP_BT, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.col, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'_SNAME_1
		'
		Me._SNAME_1.BackColor = System.Drawing.SystemColors.Window
		Me._SNAME_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._SNAME_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SNAME.SetIndex(Me._SNAME_1, CType(1, Short))
		Me._SNAME_1.Location = New System.Drawing.Point(16, 76)
		Me._SNAME_1.Name = "_SNAME_1"
		Me._SNAME_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SNAME_1.Size = New System.Drawing.Size(207, 20)
		Me._SNAME_1.TabIndex = 3
		Me._SNAME_1.Text = "論理層名の選択"
		Me.ToolTip1.SetToolTip(Me._SNAME_1, "カスタム層１から２０はDRC層です")
		Me._SNAME_1.Visible = False
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(3, 15)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.WK})
		Me.ShapeContainer1.Size = New System.Drawing.Size(147, 47)
		Me.ShapeContainer1.TabIndex = 35
		Me.ShapeContainer1.TabStop = False
		'
		'WK
		'
		Me.WK.BackColor = System.Drawing.SystemColors.Window
		Me.WK.BorderColor = System.Drawing.Color.Yellow
		Me.WK.BorderWidth = 2
		Me.WK.FillColor = System.Drawing.Color.Red
		Me.WK.Location = New System.Drawing.Point(8, 34)
		Me.WK.Name = "WK"
		Me.WK.Size = New System.Drawing.Size(22, 22)
		'
		'fraPlay
		'
		Me.fraPlay.BackColor = System.Drawing.SystemColors.Control
		Me.fraPlay.Controls.Add(Me._SNAME_0)
		Me.fraPlay.Controls.Add(Me._TP_BT_0)
		Me.fraPlay.Controls.Add(Me.VS1)
		Me.fraPlay.Controls.Add(Me._TP_BT_1)
		Me.fraPlay.Controls.Add(Me.RONRI)
		Me.fraPlay.Controls.Add(Me.imgSwap)
		Me.fraPlay.Controls.Add(Me.lblSwap)
		Me.fraPlay.Controls.Add(Me._FC_6)
		Me.fraPlay.Controls.Add(Me._FC_5)
		Me.fraPlay.Controls.Add(Me._FC_4)
		Me.fraPlay.Controls.Add(Me._FC_3)
		Me.fraPlay.Controls.Add(Me._FC_2)
		Me.fraPlay.Controls.Add(Me._FC_1)
		Me.fraPlay.Controls.Add(Me._FC_0)
		Me.fraPlay.Controls.Add(Me._LC_6)
		Me.fraPlay.Controls.Add(Me._LC_5)
		Me.fraPlay.Controls.Add(Me._LC_4)
		Me.fraPlay.Controls.Add(Me._LC_3)
		Me.fraPlay.Controls.Add(Me._LC_2)
		Me.fraPlay.Controls.Add(Me._LC_1)
		Me.fraPlay.Controls.Add(Me._LC_0)
		Me.fraPlay.Controls.Add(Me._PN_L_6)
		Me.fraPlay.Controls.Add(Me._PN_L_5)
		Me.fraPlay.Controls.Add(Me._PN_L_4)
		Me.fraPlay.Controls.Add(Me._PN_L_3)
		Me.fraPlay.Controls.Add(Me._PN_L_2)
		Me.fraPlay.Controls.Add(Me._PN_L_1)
		Me.fraPlay.Controls.Add(Me.GR_L)
		Me.fraPlay.Controls.Add(Me._NAI_L_3)
		Me.fraPlay.Controls.Add(Me._NAI_L_2)
		Me.fraPlay.Controls.Add(Me._NAI_L_1)
		Me.fraPlay.Controls.Add(Me._NAI_L_0)
		Me.fraPlay.Controls.Add(Me._PN_L_0)
		Me.fraPlay.Controls.Add(Me.Label9)
		Me.fraPlay.Controls.Add(Me.Label3)
		Me.fraPlay.Controls.Add(Me.Label2)
		Me.fraPlay.Controls.Add(Me.Label1)
		Me.fraPlay.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraPlay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPlay.Location = New System.Drawing.Point(8, 8)
		Me.fraPlay.Name = "fraPlay"
		Me.fraPlay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPlay.Size = New System.Drawing.Size(401, 281)
		Me.fraPlay.TabIndex = 39
		'
		'_SNAME_0
		'
		Me._SNAME_0.BackColor = System.Drawing.SystemColors.Window
		Me._SNAME_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._SNAME_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._SNAME_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SNAME.SetIndex(Me._SNAME_0, CType(0, Short))
		Me._SNAME_0.Location = New System.Drawing.Point(120, 224)
		Me._SNAME_0.Name = "_SNAME_0"
		Me._SNAME_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SNAME_0.Size = New System.Drawing.Size(193, 20)
		Me._SNAME_0.TabIndex = 88
		Me._SNAME_0.Visible = False
		'
		'_TP_BT_0
		'
		Me._TP_BT_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._TP_BT_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._TP_BT_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TP_BT.SetIndex(Me._TP_BT_0, CType(0, Short))
		Me._TP_BT_0.Location = New System.Drawing.Point(64, 248)
		Me._TP_BT_0.Name = "_TP_BT_0"
		Me._TP_BT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TP_BT_0.Size = New System.Drawing.Size(89, 20)
		Me._TP_BT_0.TabIndex = 87
		Me._TP_BT_0.Visible = False
		'
		'VS1
		'
		Me.VS1.Cursor = System.Windows.Forms.Cursors.Default
		Me.VS1.LargeChange = 1
		Me.VS1.Location = New System.Drawing.Point(380, 52)
		Me.VS1.Maximum = 32767
		Me.VS1.Name = "VS1"
		Me.VS1.Size = New System.Drawing.Size(14, 98)
		Me.VS1.TabIndex = 86
		Me.VS1.TabStop = True
		Me.VS1.Visible = False
		'
		'_TP_BT_1
		'
		Me._TP_BT_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._TP_BT_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._TP_BT_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TP_BT.SetIndex(Me._TP_BT_1, CType(1, Short))
		Me._TP_BT_1.Location = New System.Drawing.Point(32, 149)
		Me._TP_BT_1.Name = "_TP_BT_1"
		Me._TP_BT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TP_BT_1.Size = New System.Drawing.Size(89, 20)
		Me._TP_BT_1.TabIndex = 64
		Me._TP_BT_1.Text = " 半 田 面"
		'
		'RONRI
		'
		Me.RONRI.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.RONRI.Controls.Add(Me._RONRI_TabPage0)
		Me.RONRI.Controls.Add(Me._RONRI_TabPage1)
		Me.RONRI.ForeColor = System.Drawing.Color.Blue
		Me.RONRI.ItemSize = New System.Drawing.Size(42, 21)
		Me.RONRI.Location = New System.Drawing.Point(120, 24)
		Me.RONRI.Name = "RONRI"
		Me.RONRI.SelectedIndex = 1
		Me.RONRI.Size = New System.Drawing.Size(201, 197)
		Me.RONRI.TabIndex = 43
		'
		'_RONRI_TabPage0
		'
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_0)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_1)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_2)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_3)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_4)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_5)
		Me._RONRI_TabPage0.Controls.Add(Me._R_NO_6)
		Me._RONRI_TabPage0.Location = New System.Drawing.Point(4, 4)
		Me._RONRI_TabPage0.Name = "_RONRI_TabPage0"
		Me._RONRI_TabPage0.Size = New System.Drawing.Size(193, 168)
		Me._RONRI_TabPage0.TabIndex = 0
		Me._RONRI_TabPage0.Text = "論理層番号"
		'
		'_R_NO_0
		'
		Me._R_NO_0.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_0, CType(0, Short))
		Me._R_NO_0.Location = New System.Drawing.Point(4, 4)
		Me._R_NO_0.Name = "_R_NO_0"
		Me._R_NO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_0.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_0.TabIndex = 57
		'
		'_R_NO_1
		'
		Me._R_NO_1.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_1, CType(1, Short))
		Me._R_NO_1.Location = New System.Drawing.Point(4, 28)
		Me._R_NO_1.Name = "_R_NO_1"
		Me._R_NO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_1.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_1.TabIndex = 55
		'
		'_R_NO_2
		'
		Me._R_NO_2.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_2, CType(2, Short))
		Me._R_NO_2.Location = New System.Drawing.Point(4, 52)
		Me._R_NO_2.Name = "_R_NO_2"
		Me._R_NO_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_2.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_2.TabIndex = 54
		'
		'_R_NO_3
		'
		Me._R_NO_3.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_3, CType(3, Short))
		Me._R_NO_3.Location = New System.Drawing.Point(4, 76)
		Me._R_NO_3.Name = "_R_NO_3"
		Me._R_NO_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_3.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_3.TabIndex = 53
		'
		'_R_NO_4
		'
		Me._R_NO_4.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_4, CType(4, Short))
		Me._R_NO_4.Location = New System.Drawing.Point(4, 100)
		Me._R_NO_4.Name = "_R_NO_4"
		Me._R_NO_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_4.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_4.TabIndex = 52
		'
		'_R_NO_5
		'
		Me._R_NO_5.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_5, CType(5, Short))
		Me._R_NO_5.Location = New System.Drawing.Point(4, 124)
		Me._R_NO_5.Name = "_R_NO_5"
		Me._R_NO_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_5.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_5.TabIndex = 51
		'
		'_R_NO_6
		'
		Me._R_NO_6.BackColor = System.Drawing.SystemColors.Window
		Me._R_NO_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NO_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NO_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NO.SetIndex(Me._R_NO_6, CType(6, Short))
		Me._R_NO_6.Location = New System.Drawing.Point(4, 148)
		Me._R_NO_6.Name = "_R_NO_6"
		Me._R_NO_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NO_6.Size = New System.Drawing.Size(193, 24)
		Me._R_NO_6.TabIndex = 50
		'
		'_RONRI_TabPage1
		'
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_6)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_5)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_4)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_3)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_2)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_1)
		Me._RONRI_TabPage1.Controls.Add(Me._R_NM_0)
		Me._RONRI_TabPage1.Location = New System.Drawing.Point(4, 4)
		Me._RONRI_TabPage1.Name = "_RONRI_TabPage1"
		Me._RONRI_TabPage1.Size = New System.Drawing.Size(193, 168)
		Me._RONRI_TabPage1.TabIndex = 1
		Me._RONRI_TabPage1.Text = "論理層名"
		'
		'_R_NM_6
		'
		Me._R_NM_6.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_6, CType(6, Short))
		Me._R_NM_6.Location = New System.Drawing.Point(4, 148)
		Me._R_NM_6.Name = "_R_NM_6"
		Me._R_NM_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_6.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_6.TabIndex = 44
		'
		'_R_NM_5
		'
		Me._R_NM_5.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_5, CType(5, Short))
		Me._R_NM_5.Location = New System.Drawing.Point(4, 124)
		Me._R_NM_5.Name = "_R_NM_5"
		Me._R_NM_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_5.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_5.TabIndex = 45
		'
		'_R_NM_4
		'
		Me._R_NM_4.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_4, CType(4, Short))
		Me._R_NM_4.Location = New System.Drawing.Point(4, 100)
		Me._R_NM_4.Name = "_R_NM_4"
		Me._R_NM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_4.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_4.TabIndex = 46
		'
		'_R_NM_3
		'
		Me._R_NM_3.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_3, CType(3, Short))
		Me._R_NM_3.Location = New System.Drawing.Point(4, 76)
		Me._R_NM_3.Name = "_R_NM_3"
		Me._R_NM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_3.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_3.TabIndex = 47
		'
		'_R_NM_2
		'
		Me._R_NM_2.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_2, CType(2, Short))
		Me._R_NM_2.Location = New System.Drawing.Point(4, 52)
		Me._R_NM_2.Name = "_R_NM_2"
		Me._R_NM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_2.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_2.TabIndex = 48
		'
		'_R_NM_1
		'
		Me._R_NM_1.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_1, CType(1, Short))
		Me._R_NM_1.Location = New System.Drawing.Point(4, 28)
		Me._R_NM_1.Name = "_R_NM_1"
		Me._R_NM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_1.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_1.TabIndex = 49
		'
		'_R_NM_0
		'
		Me._R_NM_0.BackColor = System.Drawing.SystemColors.Window
		Me._R_NM_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._R_NM_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._R_NM_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.R_NM.SetIndex(Me._R_NM_0, CType(0, Short))
		Me._R_NM_0.Location = New System.Drawing.Point(4, 4)
		Me._R_NM_0.Name = "_R_NM_0"
		Me._R_NM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._R_NM_0.Size = New System.Drawing.Size(193, 24)
		Me._R_NM_0.TabIndex = 56
		'
		'imgSwap
		'
		Me.imgSwap.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgSwap.Image = CType(resources.GetObject("imgSwap.Image"), System.Drawing.Image)
		Me.imgSwap.Location = New System.Drawing.Point(8, 192)
		Me.imgSwap.Name = "imgSwap"
		Me.imgSwap.Size = New System.Drawing.Size(27, 27)
		Me.imgSwap.TabIndex = 89
		Me.imgSwap.TabStop = False
		'
		'lblSwap
		'
		Me.lblSwap.BackColor = System.Drawing.SystemColors.Control
		Me.lblSwap.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSwap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSwap.Location = New System.Drawing.Point(36, 202)
		Me.lblSwap.Name = "lblSwap"
		Me.lblSwap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSwap.Size = New System.Drawing.Size(81, 17)
		Me.lblSwap.TabIndex = 89
		Me.lblSwap.Text = "物理層交換"
		'
		'_FC_6
		'
		Me._FC_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_6, CType(6, Short))
		Me._FC_6.Location = New System.Drawing.Point(352, 172)
		Me._FC_6.Name = "_FC_6"
		Me._FC_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_6.Size = New System.Drawing.Size(24, 24)
		Me._FC_6.TabIndex = 85
		Me._FC_6.Visible = False
		'
		'_FC_5
		'
		Me._FC_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_5, CType(5, Short))
		Me._FC_5.Location = New System.Drawing.Point(352, 148)
		Me._FC_5.Name = "_FC_5"
		Me._FC_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_5.Size = New System.Drawing.Size(24, 24)
		Me._FC_5.TabIndex = 84
		Me._FC_5.Visible = False
		'
		'_FC_4
		'
		Me._FC_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_4, CType(4, Short))
		Me._FC_4.Location = New System.Drawing.Point(352, 124)
		Me._FC_4.Name = "_FC_4"
		Me._FC_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_4.Size = New System.Drawing.Size(24, 24)
		Me._FC_4.TabIndex = 83
		Me._FC_4.Visible = False
		'
		'_FC_3
		'
		Me._FC_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_3, CType(3, Short))
		Me._FC_3.Location = New System.Drawing.Point(352, 100)
		Me._FC_3.Name = "_FC_3"
		Me._FC_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_3.Size = New System.Drawing.Size(24, 24)
		Me._FC_3.TabIndex = 82
		Me._FC_3.Visible = False
		'
		'_FC_2
		'
		Me._FC_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_2, CType(2, Short))
		Me._FC_2.Location = New System.Drawing.Point(352, 76)
		Me._FC_2.Name = "_FC_2"
		Me._FC_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_2.Size = New System.Drawing.Size(24, 24)
		Me._FC_2.TabIndex = 81
		Me._FC_2.Visible = False
		'
		'_FC_1
		'
		Me._FC_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_1, CType(1, Short))
		Me._FC_1.Location = New System.Drawing.Point(352, 52)
		Me._FC_1.Name = "_FC_1"
		Me._FC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_1.Size = New System.Drawing.Size(24, 24)
		Me._FC_1.TabIndex = 80
		Me._FC_1.Visible = False
		'
		'_FC_0
		'
		Me._FC_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._FC_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._FC_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FC_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FC.SetIndex(Me._FC_0, CType(0, Short))
		Me._FC_0.Location = New System.Drawing.Point(352, 28)
		Me._FC_0.Name = "_FC_0"
		Me._FC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FC_0.Size = New System.Drawing.Size(24, 24)
		Me._FC_0.TabIndex = 79
		'
		'_LC_6
		'
		Me._LC_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_6, CType(6, Short))
		Me._LC_6.Location = New System.Drawing.Point(328, 172)
		Me._LC_6.Name = "_LC_6"
		Me._LC_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_6.Size = New System.Drawing.Size(24, 24)
		Me._LC_6.TabIndex = 78
		Me._LC_6.Visible = False
		'
		'_LC_5
		'
		Me._LC_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_5, CType(5, Short))
		Me._LC_5.Location = New System.Drawing.Point(328, 148)
		Me._LC_5.Name = "_LC_5"
		Me._LC_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_5.Size = New System.Drawing.Size(24, 24)
		Me._LC_5.TabIndex = 77
		Me._LC_5.Visible = False
		'
		'_LC_4
		'
		Me._LC_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_4, CType(4, Short))
		Me._LC_4.Location = New System.Drawing.Point(328, 124)
		Me._LC_4.Name = "_LC_4"
		Me._LC_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_4.Size = New System.Drawing.Size(24, 24)
		Me._LC_4.TabIndex = 76
		Me._LC_4.Visible = False
		'
		'_LC_3
		'
		Me._LC_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_3, CType(3, Short))
		Me._LC_3.Location = New System.Drawing.Point(328, 100)
		Me._LC_3.Name = "_LC_3"
		Me._LC_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_3.Size = New System.Drawing.Size(24, 24)
		Me._LC_3.TabIndex = 75
		Me._LC_3.Visible = False
		'
		'_LC_2
		'
		Me._LC_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_2, CType(2, Short))
		Me._LC_2.Location = New System.Drawing.Point(328, 76)
		Me._LC_2.Name = "_LC_2"
		Me._LC_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_2.Size = New System.Drawing.Size(24, 24)
		Me._LC_2.TabIndex = 74
		Me._LC_2.Visible = False
		'
		'_LC_1
		'
		Me._LC_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_1, CType(1, Short))
		Me._LC_1.Location = New System.Drawing.Point(328, 52)
		Me._LC_1.Name = "_LC_1"
		Me._LC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_1.Size = New System.Drawing.Size(24, 24)
		Me._LC_1.TabIndex = 73
		Me._LC_1.Visible = False
		'
		'_LC_0
		'
		Me._LC_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LC_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LC_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LC_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LC.SetIndex(Me._LC_0, CType(0, Short))
		Me._LC_0.Location = New System.Drawing.Point(328, 28)
		Me._LC_0.Name = "_LC_0"
		Me._LC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LC_0.Size = New System.Drawing.Size(24, 24)
		Me._LC_0.TabIndex = 72
		'
		'_PN_L_6
		'
		Me._PN_L_6.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_6, CType(6, Short))
		Me._PN_L_6.Location = New System.Drawing.Point(4, 175)
		Me._PN_L_6.Name = "_PN_L_6"
		Me._PN_L_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_6.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_6.TabIndex = 71
		Me._PN_L_6.Text = "1"
		Me._PN_L_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_6.Visible = False
		'
		'_PN_L_5
		'
		Me._PN_L_5.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_5, CType(5, Short))
		Me._PN_L_5.Location = New System.Drawing.Point(4, 151)
		Me._PN_L_5.Name = "_PN_L_5"
		Me._PN_L_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_5.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_5.TabIndex = 70
		Me._PN_L_5.Text = "1"
		Me._PN_L_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_5.Visible = False
		'
		'_PN_L_4
		'
		Me._PN_L_4.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_4, CType(4, Short))
		Me._PN_L_4.Location = New System.Drawing.Point(4, 127)
		Me._PN_L_4.Name = "_PN_L_4"
		Me._PN_L_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_4.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_4.TabIndex = 69
		Me._PN_L_4.Text = "1"
		Me._PN_L_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_4.Visible = False
		'
		'_PN_L_3
		'
		Me._PN_L_3.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_3, CType(3, Short))
		Me._PN_L_3.Location = New System.Drawing.Point(4, 103)
		Me._PN_L_3.Name = "_PN_L_3"
		Me._PN_L_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_3.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_3.TabIndex = 68
		Me._PN_L_3.Text = "1"
		Me._PN_L_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_3.Visible = False
		'
		'_PN_L_2
		'
		Me._PN_L_2.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_2, CType(2, Short))
		Me._PN_L_2.Location = New System.Drawing.Point(4, 79)
		Me._PN_L_2.Name = "_PN_L_2"
		Me._PN_L_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_2.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_2.TabIndex = 67
		Me._PN_L_2.Text = "1"
		Me._PN_L_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_2.Visible = False
		'
		'_PN_L_1
		'
		Me._PN_L_1.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_1, CType(1, Short))
		Me._PN_L_1.Location = New System.Drawing.Point(4, 55)
		Me._PN_L_1.Name = "_PN_L_1"
		Me._PN_L_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_1.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_1.TabIndex = 66
		Me._PN_L_1.Text = "1"
		Me._PN_L_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._PN_L_1.Visible = False
		'
		'GR_L
		'
		Me.GR_L.BackColor = System.Drawing.Color.White
		Me.GR_L.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GR_L.Cursor = System.Windows.Forms.Cursors.Default
		Me.GR_L.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GR_L.Location = New System.Drawing.Point(32, 173)
		Me.GR_L.Name = "GR_L"
		Me.GR_L.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GR_L.Size = New System.Drawing.Size(81, 21)
		Me.GR_L.TabIndex = 65
		Me.GR_L.Text = "ｸﾞﾗﾌｨｯｸ面"
		Me.GR_L.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_NAI_L_3
		'
		Me._NAI_L_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._NAI_L_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._NAI_L_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._NAI_L_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.NAI_L.SetIndex(Me._NAI_L_3, CType(3, Short))
		Me._NAI_L_3.Location = New System.Drawing.Point(32, 125)
		Me._NAI_L_3.Name = "_NAI_L_3"
		Me._NAI_L_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NAI_L_3.Size = New System.Drawing.Size(81, 21)
		Me._NAI_L_3.TabIndex = 63
		Me._NAI_L_3.Text = "内 層 面"
		Me._NAI_L_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._NAI_L_3.Visible = False
		'
		'_NAI_L_2
		'
		Me._NAI_L_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._NAI_L_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._NAI_L_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._NAI_L_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.NAI_L.SetIndex(Me._NAI_L_2, CType(2, Short))
		Me._NAI_L_2.Location = New System.Drawing.Point(32, 101)
		Me._NAI_L_2.Name = "_NAI_L_2"
		Me._NAI_L_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NAI_L_2.Size = New System.Drawing.Size(81, 21)
		Me._NAI_L_2.TabIndex = 62
		Me._NAI_L_2.Text = "内 層 面"
		Me._NAI_L_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._NAI_L_2.Visible = False
		'
		'_NAI_L_1
		'
		Me._NAI_L_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._NAI_L_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._NAI_L_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._NAI_L_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.NAI_L.SetIndex(Me._NAI_L_1, CType(1, Short))
		Me._NAI_L_1.Location = New System.Drawing.Point(32, 77)
		Me._NAI_L_1.Name = "_NAI_L_1"
		Me._NAI_L_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NAI_L_1.Size = New System.Drawing.Size(81, 21)
		Me._NAI_L_1.TabIndex = 61
		Me._NAI_L_1.Text = "内 層 面"
		Me._NAI_L_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._NAI_L_1.Visible = False
		'
		'_NAI_L_0
		'
		Me._NAI_L_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._NAI_L_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._NAI_L_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._NAI_L_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.NAI_L.SetIndex(Me._NAI_L_0, CType(0, Short))
		Me._NAI_L_0.Location = New System.Drawing.Point(32, 53)
		Me._NAI_L_0.Name = "_NAI_L_0"
		Me._NAI_L_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NAI_L_0.Size = New System.Drawing.Size(81, 21)
		Me._NAI_L_0.TabIndex = 60
		Me._NAI_L_0.Text = "内 層 面"
		Me._NAI_L_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_PN_L_0
		'
		Me._PN_L_0.BackColor = System.Drawing.SystemColors.Control
		Me._PN_L_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._PN_L_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PN_L.SetIndex(Me._PN_L_0, CType(0, Short))
		Me._PN_L_0.Location = New System.Drawing.Point(4, 31)
		Me._PN_L_0.Name = "_PN_L_0"
		Me._PN_L_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PN_L_0.Size = New System.Drawing.Size(24, 17)
		Me._PN_L_0.TabIndex = 59
		Me._PN_L_0.Text = "P1"
		Me._PN_L_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(32, 29)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(81, 21)
		Me.Label9.TabIndex = 58
		Me.Label9.Text = "部 品 面"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(320, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(73, 20)
		Me.Label3.TabIndex = 42
		Me.Label3.Text = "論理層色"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(120, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(201, 20)
		Me.Label2.TabIndex = 41
		Me.Label2.Text = "論理層番号・層名"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(0, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(121, 20)
		Me.Label1.TabIndex = 40
		Me.Label1.Text = "物 理 層"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Timer1
		'
		Me.Timer1.Interval = 500
		'
		'CMD_PL
		'
		Me.CMD_PL.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_PL.Controls.Add(Me.ParaGet)
		Me.CMD_PL.Controls.Add(Me.P_SOU)
		Me.CMD_PL.Controls.Add(Me.PL_UPD)
		Me.CMD_PL.Controls.Add(Me._sou_3)
		Me.CMD_PL.Controls.Add(Me._sou_2)
		Me.CMD_PL.Controls.Add(Me._FM_cmd_0)
		Me.CMD_PL.Controls.Add(Me._FM_cmd_1)
		Me.CMD_PL.Controls.Add(Me.Cmd_Rpt)
		Me.CMD_PL.Controls.Add(Me.Label5)
		Me.CMD_PL.Controls.Add(Me.Label4)
		Me.CMD_PL.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_PL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_PL.Location = New System.Drawing.Point(24, 296)
		Me.CMD_PL.Name = "CMD_PL"
		Me.CMD_PL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_PL.Size = New System.Drawing.Size(393, 73)
		Me.CMD_PL.TabIndex = 0
		'
		'ParaGet
		'
		Me.ParaGet.Enabled = False
		Me.ParaGet.Location = New System.Drawing.Point(192, 40)
		Me.ParaGet.Name = "ParaGet"
		Me.ParaGet.Size = New System.Drawing.Size(97, 23)
		Me.ParaGet.TabIndex = 38
		Me.ParaGet.Text = "他基板から読む"
		'
		'P_SOU
		'
		Me.P_SOU.BackColor = System.Drawing.SystemColors.Window
		Me.P_SOU.Cursor = System.Windows.Forms.Cursors.Default
		Me.P_SOU.ForeColor = System.Drawing.SystemColors.WindowText
		Me.P_SOU.Location = New System.Drawing.Point(128, 16)
		Me.P_SOU.Name = "P_SOU"
		Me.P_SOU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.P_SOU.Size = New System.Drawing.Size(57, 20)
		Me.P_SOU.TabIndex = 16
		Me.P_SOU.Text = "  4層"
		Me.P_SOU.Visible = False
		'
		'PL_UPD
		'
		Me.PL_UPD.Enabled = False
		Me.PL_UPD.Location = New System.Drawing.Point(192, 16)
		Me.PL_UPD.Name = "PL_UPD"
		Me.PL_UPD.Size = New System.Drawing.Size(97, 23)
		Me.PL_UPD.TabIndex = 17
		Me.PL_UPD.Text = "物理層変更"
		'
		'_sou_3
		'
		Me._sou_3.Enabled = False
		Me._sou_3.ForeColor = System.Drawing.Color.Blue
		Me._sou_3.Location = New System.Drawing.Point(60, 40)
		Me._sou_3.Name = "_sou_3"
		Me._sou_3.Size = New System.Drawing.Size(45, 23)
		Me._sou_3.TabIndex = 6
		Me._sou_3.Text = "削除"
		'
		'_sou_2
		'
		Me._sou_2.Enabled = False
		Me._sou_2.ForeColor = System.Drawing.Color.Red
		Me._sou_2.Location = New System.Drawing.Point(16, 40)
		Me._sou_2.Name = "_sou_2"
		Me._sou_2.Size = New System.Drawing.Size(45, 23)
		Me._sou_2.TabIndex = 5
		Me._sou_2.Text = "追加"
		'
		'_FM_cmd_0
		'
		Me._FM_cmd_0.ForeColor = System.Drawing.Color.Blue
		Me._FM_cmd_0.Location = New System.Drawing.Point(304, 16)
		Me._FM_cmd_0.Name = "_FM_cmd_0"
		Me._FM_cmd_0.Size = New System.Drawing.Size(73, 23)
		Me._FM_cmd_0.TabIndex = 8
		Me._FM_cmd_0.Text = "設定OK"
		'
		'_FM_cmd_1
		'
		Me._FM_cmd_1.ForeColor = System.Drawing.Color.Magenta
		Me._FM_cmd_1.Location = New System.Drawing.Point(304, 40)
		Me._FM_cmd_1.Name = "_FM_cmd_1"
		Me._FM_cmd_1.Size = New System.Drawing.Size(73, 23)
		Me._FM_cmd_1.TabIndex = 9
		Me._FM_cmd_1.Text = "キャンセル"
		'
		'Cmd_Rpt
		'
		Me.Cmd_Rpt.Location = New System.Drawing.Point(128, 40)
		Me.Cmd_Rpt.Name = "Cmd_Rpt"
		Me.Cmd_Rpt.Size = New System.Drawing.Size(57, 23)
		Me.Cmd_Rpt.TabIndex = 37
		Me.Cmd_Rpt.Text = "レポート"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label5.Location = New System.Drawing.Point(16, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(89, 20)
		Me.Label5.TabIndex = 7
		Me.Label5.Text = "論 理 層"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label4.Location = New System.Drawing.Point(16, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(81, 20)
		Me.Label4.TabIndex = 4
		Me.Label4.Text = "  内 層 面"
		Me.Label4.Visible = False
		'
		'P_TO_L
		'
		Me.P_TO_L.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.P_TO_L.Controls.Add(Me.lblFCL)
		Me.P_TO_L.Controls.Add(Me.lblLCL)
		Me.P_TO_L.Controls.Add(Me.CMD_CAN)
		Me.P_TO_L.Controls.Add(Me.CMD_OK)
		Me.P_TO_L.Controls.Add(Me._SNAME_1)
		Me.P_TO_L.Controls.Add(Me._NO_1)
		Me.P_TO_L.Controls.Add(Me._NO_0)
		Me.P_TO_L.Controls.Add(Me.lblHFCL)
		Me.P_TO_L.Controls.Add(Me.lblHLCL)
		Me.P_TO_L.Controls.Add(Me.Label8)
		Me.P_TO_L.Controls.Add(Me.Label7)
		Me.P_TO_L.Controls.Add(Me.Label6)
		Me.P_TO_L.ForeColor = System.Drawing.SystemColors.ControlText
		Me.P_TO_L.Location = New System.Drawing.Point(415, 148)
		Me.P_TO_L.Name = "P_TO_L"
		Me.P_TO_L.Padding = New System.Windows.Forms.Padding(0)
		Me.P_TO_L.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.P_TO_L.Size = New System.Drawing.Size(393, 105)
		Me.P_TO_L.TabIndex = 10
		Me.P_TO_L.TabStop = False
		Me.P_TO_L.Text = "物理層対応の論理層定義"
		Me.P_TO_L.Visible = False
		'
		'lblFCL
		'
		Me.lblFCL.BackColor = System.Drawing.SystemColors.Control
		Me.lblFCL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblFCL.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFCL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFCL.Location = New System.Drawing.Point(360, 48)
		Me.lblFCL.Name = "lblFCL"
		Me.lblFCL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFCL.Size = New System.Drawing.Size(17, 17)
		Me.lblFCL.TabIndex = 36
		Me.lblFCL.TabStop = False
		'
		'lblLCL
		'
		Me.lblLCL.BackColor = System.Drawing.SystemColors.Control
		Me.lblLCL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLCL.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLCL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLCL.Location = New System.Drawing.Point(360, 24)
		Me.lblLCL.Name = "lblLCL"
		Me.lblLCL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLCL.Size = New System.Drawing.Size(17, 17)
		Me.lblLCL.TabIndex = 35
		Me.lblLCL.TabStop = False
		'
		'CMD_CAN
		'
		Me.CMD_CAN.ForeColor = System.Drawing.Color.Magenta
		Me.CMD_CAN.Location = New System.Drawing.Point(312, 72)
		Me.CMD_CAN.Name = "CMD_CAN"
		Me.CMD_CAN.Size = New System.Drawing.Size(65, 25)
		Me.CMD_CAN.TabIndex = 15
		Me.CMD_CAN.Text = "閉じる"
		'
		'CMD_OK
		'
		Me.CMD_OK.ForeColor = System.Drawing.Color.Blue
		Me.CMD_OK.Location = New System.Drawing.Point(240, 72)
		Me.CMD_OK.Name = "CMD_OK"
		Me.CMD_OK.Size = New System.Drawing.Size(65, 25)
		Me.CMD_OK.TabIndex = 14
		Me.CMD_OK.Text = "OK"
		Me.CMD_OK.Visible = False
		'
		'_NO_1
		'
		Me._NO_1.AcceptsReturn = True
		Me._NO_1.BackColor = System.Drawing.SystemColors.Window
		Me._NO_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._NO_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._NO_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.NO.SetIndex(Me._NO_1, CType(1, Short))
		Me._NO_1.Location = New System.Drawing.Point(160, 24)
		Me._NO_1.MaxLength = 4
		Me._NO_1.Name = "_NO_1"
		Me._NO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NO_1.Size = New System.Drawing.Size(60, 19)
		Me._NO_1.TabIndex = 2
		Me._NO_1.Text = " "
		'
		'_NO_0
		'
		Me._NO_0.AcceptsReturn = True
		Me._NO_0.BackColor = System.Drawing.SystemColors.Window
		Me._NO_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._NO_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._NO_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.NO.SetIndex(Me._NO_0, CType(0, Short))
		Me._NO_0.Location = New System.Drawing.Point(64, 24)
		Me._NO_0.MaxLength = 3
		Me._NO_0.Name = "_NO_0"
		Me._NO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NO_0.Size = New System.Drawing.Size(49, 19)
		Me._NO_0.TabIndex = 1
		Me._NO_0.Text = "1"
		'
		'lblHFCL
		'
		Me.lblHFCL.BackColor = System.Drawing.Color.White
		Me.lblHFCL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblHFCL.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHFCL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHFCL.Location = New System.Drawing.Point(240, 48)
		Me.lblHFCL.Name = "lblHFCL"
		Me.lblHFCL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHFCL.Size = New System.Drawing.Size(113, 17)
		Me.lblHFCL.TabIndex = 19
		Me.lblHFCL.Text = "フラッシュ表示色"
		Me.lblHFCL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblHFCL.Visible = False
		'
		'lblHLCL
		'
		Me.lblHLCL.BackColor = System.Drawing.Color.White
		Me.lblHLCL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblHLCL.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHLCL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHLCL.Location = New System.Drawing.Point(240, 24)
		Me.lblHLCL.Name = "lblHLCL"
		Me.lblHLCL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHLCL.Size = New System.Drawing.Size(113, 17)
		Me.lblHLCL.TabIndex = 18
		Me.lblHLCL.Text = "ライン表示色"
		Me.lblHLCL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblHLCL.Visible = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(16, 56)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(113, 17)
		Me.Label8.TabIndex = 13
		Me.Label8.Text = "論理層名の選択"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(112, 20)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(49, 29)
		Me.Label7.TabIndex = 12
		Me.Label7.Text = "論理層番号"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(16, 20)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(49, 29)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "物理層番号"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'COL_PALD
		'
		Me.COL_PALD.Controls.Add(Me._col_15)
		Me.COL_PALD.Controls.Add(Me._col_7)
		Me.COL_PALD.Controls.Add(Me._col_4)
		Me.COL_PALD.Controls.Add(Me._col_14)
		Me.COL_PALD.Controls.Add(Me._col_13)
		Me.COL_PALD.Controls.Add(Me._col_12)
		Me.COL_PALD.Controls.Add(Me._col_11)
		Me.COL_PALD.Controls.Add(Me._col_10)
		Me.COL_PALD.Controls.Add(Me._col_9)
		Me.COL_PALD.Controls.Add(Me._col_6)
		Me.COL_PALD.Controls.Add(Me._col_5)
		Me.COL_PALD.Controls.Add(Me._col_3)
		Me.COL_PALD.Controls.Add(Me._col_2)
		Me.COL_PALD.Controls.Add(Me._col_1)
		Me.COL_PALD.Controls.Add(Me.ShapeContainer1)
		Me.COL_PALD.Location = New System.Drawing.Point(496, 296)
		Me.COL_PALD.Name = "COL_PALD"
		Me.COL_PALD.Size = New System.Drawing.Size(153, 65)
		Me.COL_PALD.TabIndex = 20
		Me.COL_PALD.TabStop = False
		Me.COL_PALD.Visible = False
		'
		'_col_15
		'
		Me._col_15.BackColor = System.Drawing.Color.White
		Me._col_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_15, CType(15, Short))
		Me._col_15.Location = New System.Drawing.Point(128, 35)
		Me._col_15.Name = "_col_15"
		Me._col_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_15.Size = New System.Drawing.Size(20, 20)
		Me._col_15.TabIndex = 34
		'
		'_col_7
		'
		Me._col_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._col_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_7, CType(7, Short))
		Me._col_7.Location = New System.Drawing.Point(128, 16)
		Me._col_7.Name = "_col_7"
		Me._col_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_7.Size = New System.Drawing.Size(20, 20)
		Me._col_7.TabIndex = 33
		'
		'_col_4
		'
		Me._col_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._col_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_4, CType(4, Short))
		Me._col_4.Location = New System.Drawing.Point(68, 16)
		Me._col_4.Name = "_col_4"
		Me._col_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_4.Size = New System.Drawing.Size(20, 20)
		Me._col_4.TabIndex = 32
		'
		'_col_14
		'
		Me._col_14.BackColor = System.Drawing.Color.Yellow
		Me._col_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_14, CType(14, Short))
		Me._col_14.Location = New System.Drawing.Point(108, 35)
		Me._col_14.Name = "_col_14"
		Me._col_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_14.Size = New System.Drawing.Size(20, 20)
		Me._col_14.TabIndex = 31
		'
		'_col_13
		'
		Me._col_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._col_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_13, CType(13, Short))
		Me._col_13.Location = New System.Drawing.Point(88, 35)
		Me._col_13.Name = "_col_13"
		Me._col_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_13.Size = New System.Drawing.Size(20, 20)
		Me._col_13.TabIndex = 30
		'
		'_col_12
		'
		Me._col_12.BackColor = System.Drawing.Color.Red
		Me._col_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_12, CType(12, Short))
		Me._col_12.Location = New System.Drawing.Point(68, 35)
		Me._col_12.Name = "_col_12"
		Me._col_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_12.Size = New System.Drawing.Size(20, 20)
		Me._col_12.TabIndex = 29
		'
		'_col_11
		'
		Me._col_11.BackColor = System.Drawing.Color.Cyan
		Me._col_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_11, CType(11, Short))
		Me._col_11.Location = New System.Drawing.Point(48, 35)
		Me._col_11.Name = "_col_11"
		Me._col_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_11.Size = New System.Drawing.Size(20, 20)
		Me._col_11.TabIndex = 28
		'
		'_col_10
		'
		Me._col_10.BackColor = System.Drawing.Color.Green
		Me._col_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_10, CType(10, Short))
		Me._col_10.Location = New System.Drawing.Point(28, 35)
		Me._col_10.Name = "_col_10"
		Me._col_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_10.Size = New System.Drawing.Size(20, 20)
		Me._col_10.TabIndex = 27
		'
		'_col_9
		'
		Me._col_9.BackColor = System.Drawing.Color.Blue
		Me._col_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_9, CType(9, Short))
		Me._col_9.Location = New System.Drawing.Point(8, 35)
		Me._col_9.Name = "_col_9"
		Me._col_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_9.Size = New System.Drawing.Size(20, 20)
		Me._col_9.TabIndex = 26
		'
		'_col_6
		'
		Me._col_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._col_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_6, CType(6, Short))
		Me._col_6.Location = New System.Drawing.Point(108, 16)
		Me._col_6.Name = "_col_6"
		Me._col_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_6.Size = New System.Drawing.Size(20, 20)
		Me._col_6.TabIndex = 25
		'
		'_col_5
		'
		Me._col_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._col_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_5, CType(5, Short))
		Me._col_5.Location = New System.Drawing.Point(88, 16)
		Me._col_5.Name = "_col_5"
		Me._col_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_5.Size = New System.Drawing.Size(20, 20)
		Me._col_5.TabIndex = 24
		'
		'_col_3
		'
		Me._col_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._col_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_3, CType(3, Short))
		Me._col_3.Location = New System.Drawing.Point(48, 16)
		Me._col_3.Name = "_col_3"
		Me._col_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_3.Size = New System.Drawing.Size(20, 20)
		Me._col_3.TabIndex = 23
		'
		'_col_2
		'
		Me._col_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._col_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_2, CType(2, Short))
		Me._col_2.Location = New System.Drawing.Point(28, 16)
		Me._col_2.Name = "_col_2"
		Me._col_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_2.Size = New System.Drawing.Size(20, 20)
		Me._col_2.TabIndex = 22
		'
		'_col_1
		'
		Me._col_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._col_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._col_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._col_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.col.SetIndex(Me._col_1, CType(1, Short))
		Me._col_1.Location = New System.Drawing.Point(8, 16)
		Me._col_1.Name = "_col_1"
		Me._col_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._col_1.Size = New System.Drawing.Size(20, 20)
		Me._col_1.TabIndex = 21
		'
		'P_LAY
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(787, 401)
		Me.Controls.Add(Me.fraPlay)
		Me.Controls.Add(Me.CMD_PL)
		Me.Controls.Add(Me.P_TO_L)
		Me.Controls.Add(Me.COL_PALD)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(141, 177)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "P_LAY"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "物理層の設定"
		Me.fraPlay.ResumeLayout(False)
		Me.RONRI.ResumeLayout(False)
		Me._RONRI_TabPage0.ResumeLayout(False)
		Me._RONRI_TabPage1.ResumeLayout(False)
		CType(Me.imgSwap, System.ComponentModel.ISupportInitialize).EndInit()
		Me.CMD_PL.ResumeLayout(False)
		Me.P_TO_L.ResumeLayout(False)
		Me.P_TO_L.PerformLayout()
		CType(Me.lblFCL, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblLCL, System.ComponentModel.ISupportInitialize).EndInit()
		Me.COL_PALD.ResumeLayout(False)
		CType(Me.FC, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LC, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NAI_L, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NO, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PN_L, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.R_NM, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.R_NO, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SNAME, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TP_BT, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.col, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
