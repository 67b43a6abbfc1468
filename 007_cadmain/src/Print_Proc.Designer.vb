Partial Class Print_Proc
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "1"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "基板外形"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "", System.Drawing.SystemColors.WindowText, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)))}, -1)
		Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "1"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "基板外形"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "1", System.Drawing.SystemColors.WindowText, System.Drawing.Color.White, New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)))}, -1)
		Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1", "基板外形"}, -1)
		Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1", "基板外形"}, -1)
		Me.CMD_PRE = New System.Windows.Forms.Button
		Me.CMD_END = New System.Windows.Forms.Button
		Me.CMD_PRI = New System.Windows.Forms.Button
		Me._CMD_L_S_0 = New System.Windows.Forms.Button
		Me._CMD_L_S_1 = New System.Windows.Forms.Button
		Me.CMD_COLOR = New System.Windows.Forms.Button
		Me.CMD_HPGL = New System.Windows.Forms.Button
		Me.cmdDefault = New System.Windows.Forms.Button
		Me._box_0 = New System.Windows.Forms.ComboBox
		Me._box_1 = New System.Windows.Forms.ComboBox
		Me._box_2 = New System.Windows.Forms.ComboBox
		Me.chkComment = New System.Windows.Forms.CheckBox
		Me.chkLayout = New System.Windows.Forms.CheckBox
		Me.chkHPGL = New System.Windows.Forms.CheckBox
		Me.lblHTbl = New System.Windows.Forms.Label
		Me.cmbHTbl = New System.Windows.Forms.ComboBox
		Me.ZumenList_FRM = New System.Windows.Forms.GroupBox
		Me.Pmark_Frm = New System.Windows.Forms.GroupBox
		Me.PCK = New System.Windows.Forms.CheckBox
		Me.CMD_Chenge = New System.Windows.Forms.CheckBox
		Me.OFBAI_Frm = New System.Windows.Forms.GroupBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.Ref_S = New System.Windows.Forms.TextBox
		Me.LOFX = New System.Windows.Forms.TextBox
		Me.LOFY = New System.Windows.Forms.TextBox
		Me.LBAICombo = New System.Windows.Forms.ComboBox
		Me.Cmd_ListAllSet = New System.Windows.Forms.Button
		Me.CMD_ListSet = New System.Windows.Forms.Button
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.CMD_Del = New System.Windows.Forms.Button
		Me.CMD_Edit = New System.Windows.Forms.Button
		Me.CMD_New = New System.Windows.Forms.Button
		Me.ListONCnt = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.ZumenList = New System.Windows.Forms.ListView
		Me.OutSW = New System.Windows.Forms.ColumnHeader
		Me.Color_Frm = New System.Windows.Forms.GroupBox
		Me.SetColor = New System.Windows.Forms.Label
		Me.CMD_DispCol = New System.Windows.Forms.Button
		Me.CMD_ColSet = New System.Windows.Forms.Button
		Me.CMD_ColCan = New System.Windows.Forms.Button
		Me.ColorList = New System.Windows.Forms.ListView
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
		Me.Pen_Frm = New System.Windows.Forms.GroupBox
		Me._ParaIO_1 = New System.Windows.Forms.Button
		Me._ParaIO_0 = New System.Windows.Forms.Button
		Me.txtPenBox = New System.Windows.Forms.TextBox
		Me.cmdOne = New System.Windows.Forms.Button
		Me.CMD_PenCan = New System.Windows.Forms.Button
		Me.CMD_PenSet = New System.Windows.Forms.Button
		Me.PenList = New System.Windows.Forms.ListView
		Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
		Me.HOLE_Pname = New System.Windows.Forms.GroupBox
		Me.PMark_Fname = New System.Windows.Forms.Label
		Me.picLayout = New System.Windows.Forms.Panel
		Me._lblZumen_0 = New System.Windows.Forms.Label
		Me.lblSize = New System.Windows.Forms.Label
		Me.ZumenSet_FRM = New System.Windows.Forms.GroupBox
		Me.Layer_TXT = New System.Windows.Forms.TextBox
		Me.Label34 = New System.Windows.Forms.Label
		Me.LayerCombo = New System.Windows.Forms.ComboBox
		Me.LayerList = New System.Windows.Forms.ListView
		Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
		Me.CMD_Cancel = New System.Windows.Forms.Button
		Me.CMD_Set = New System.Windows.Forms.Button
		Me.CMD_LayDel = New System.Windows.Forms.Button
		Me.CMD_LayAdd = New System.Windows.Forms.Button
		Me.Label333 = New System.Windows.Forms.Label
		Me.PartCombo = New System.Windows.Forms.ComboBox
		Me.HoleCombo = New System.Windows.Forms.ComboBox
		Me.Label33 = New System.Windows.Forms.Label
		Me.MirrorCombo = New System.Windows.Forms.ComboBox
		Me.OFY_TXT = New System.Windows.Forms.TextBox
		Me.OFX_TXT = New System.Windows.Forms.TextBox
		Me.RatsuCombo = New System.Windows.Forms.ComboBox
		Me.BuhinCombo = New System.Windows.Forms.ComboBox
		Me.SenCombo = New System.Windows.Forms.ComboBox
		Me.BaiCombo = New System.Windows.Forms.ComboBox
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Name_TXT = New System.Windows.Forms.TextBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.PutTarget = New System.Windows.Forms.ComboBox
		Me.chkSuppress = New System.Windows.Forms.CheckBox
		Me.PRIPARA = New System.Windows.Forms.GroupBox
		Me.SOUNM = New System.Windows.Forms.ComboBox
		Me.SLayerList = New System.Windows.Forms.ListView
		Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
		Me.cmbRef = New System.Windows.Forms.ComboBox
		Me.Z_NAME = New System.Windows.Forms.TextBox
		Me.SENHB = New System.Windows.Forms.ComboBox
		Me._OFXY_1 = New System.Windows.Forms.TextBox
		Me._OFXY_0 = New System.Windows.Forms.TextBox
		Me.BAIRT = New System.Windows.Forms.ComboBox
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.AnaDisp = New System.Windows.Forms.CheckBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.RND_F = New System.Windows.Forms.GroupBox
		Me.SRC = New System.Windows.Forms.Button
		Me._ZH_1 = New System.Windows.Forms.TextBox
		Me._ZH_0 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me._LBL_18 = New System.Windows.Forms.Label
		Me._ZH_2 = New System.Windows.Forms.TextBox
		Me._M_SYU_1 = New System.Windows.Forms.Label
		Me._M_SYU_0 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.chkCDis = New System.Windows.Forms.CheckBox
		Me.ThrueFrm = New System.Windows.Forms.GroupBox
		Me.ThrList = New System.Windows.Forms.CheckedListBox
		Me.MK1 = New System.Windows.Forms.GroupBox
		Me.CheckNTH = New System.Windows.Forms.CheckBox
		Me.Label2 = New System.Windows.Forms.Label
		Me._Comment_6 = New System.Windows.Forms.TextBox
		Me._Comment_5 = New System.Windows.Forms.TextBox
		Me._Comment_4 = New System.Windows.Forms.TextBox
		Me._Comment_3 = New System.Windows.Forms.TextBox
		Me._Comment_2 = New System.Windows.Forms.TextBox
		Me._Comment_1 = New System.Windows.Forms.TextBox
		Me._Comment_0 = New System.Windows.Forms.TextBox
		Me.v2 = New System.Windows.Forms.VScrollBar
		Me.MARK = New System.Windows.Forms.Panel
		Me._MARKAB_5 = New System.Windows.Forms.Label
		Me._MARKAB_4 = New System.Windows.Forms.Label
		Me._MARKAB_3 = New System.Windows.Forms.Label
		Me._MARKAB_2 = New System.Windows.Forms.Label
		Me._MARKAB_6 = New System.Windows.Forms.Label
		Me._MARKAB_1 = New System.Windows.Forms.Label
		Me._MARKAB_0 = New System.Windows.Forms.Label
		Me.MK = New System.Windows.Forms.Label
		Me._NTHM_6 = New System.Windows.Forms.Label
		Me._NTHM_5 = New System.Windows.Forms.Label
		Me._NTHM_4 = New System.Windows.Forms.Label
		Me._NTHM_3 = New System.Windows.Forms.Label
		Me._NTHM_2 = New System.Windows.Forms.Label
		Me._NTHM_1 = New System.Windows.Forms.Label
		Me._NTHM_0 = New System.Windows.Forms.Label
		Me._SUU_6 = New System.Windows.Forms.Label
		Me._SUU_5 = New System.Windows.Forms.Label
		Me._SUU_4 = New System.Windows.Forms.Label
		Me._SUU_3 = New System.Windows.Forms.Label
		Me._SUU_2 = New System.Windows.Forms.Label
		Me._SUU_1 = New System.Windows.Forms.Label
		Me._SUU_0 = New System.Windows.Forms.Label
		Me._KEI_6 = New System.Windows.Forms.Label
		Me._KEI_5 = New System.Windows.Forms.Label
		Me._KEI_4 = New System.Windows.Forms.Label
		Me._KEI_3 = New System.Windows.Forms.Label
		Me._KEI_2 = New System.Windows.Forms.Label
		Me._KEI_1 = New System.Windows.Forms.Label
		Me._KEI_0 = New System.Windows.Forms.Label
		Me._Label10_0 = New System.Windows.Forms.Label
		Me._Label8_0 = New System.Windows.Forms.Label
		Me.lb = New System.Windows.Forms.Label
		Me.MK0 = New System.Windows.Forms.GroupBox
		Me.CheckNTH2 = New System.Windows.Forms.CheckBox
		Me._Comment2_4 = New System.Windows.Forms.TextBox
		Me._Comment2_3 = New System.Windows.Forms.TextBox
		Me._Comment2_2 = New System.Windows.Forms.TextBox
		Me._Comment2_1 = New System.Windows.Forms.TextBox
		Me._Comment2_0 = New System.Windows.Forms.TextBox
		Me._IM_4 = New System.Windows.Forms.PictureBox
		Me._IM_3 = New System.Windows.Forms.PictureBox
		Me._IM_2 = New System.Windows.Forms.PictureBox
		Me._IM_1 = New System.Windows.Forms.PictureBox
		Me._IM_0 = New System.Windows.Forms.PictureBox
		Me.V0 = New System.Windows.Forms.VScrollBar
		Me._NTH_4 = New System.Windows.Forms.Label
		Me._NTH_3 = New System.Windows.Forms.Label
		Me._NTH_2 = New System.Windows.Forms.Label
		Me._NTH_1 = New System.Windows.Forms.Label
		Me._NTH_0 = New System.Windows.Forms.Label
		Me._N0_4 = New System.Windows.Forms.Label
		Me._N0_3 = New System.Windows.Forms.Label
		Me._N0_2 = New System.Windows.Forms.Label
		Me._N0_1 = New System.Windows.Forms.Label
		Me._N0_0 = New System.Windows.Forms.Label
		Me._SUU0_4 = New System.Windows.Forms.Label
		Me._SUU0_3 = New System.Windows.Forms.Label
		Me._SUU0_2 = New System.Windows.Forms.Label
		Me._SUU0_1 = New System.Windows.Forms.Label
		Me._KEI0_4 = New System.Windows.Forms.Label
		Me._KEI0_3 = New System.Windows.Forms.Label
		Me._KEI0_2 = New System.Windows.Forms.Label
		Me._KEI0_1 = New System.Windows.Forms.Label
		Me._SUU0_0 = New System.Windows.Forms.Label
		Me._KEI0_0 = New System.Windows.Forms.Label
		Me._Label10_1 = New System.Windows.Forms.Label
		Me._Label9_1 = New System.Windows.Forms.Label
		Me._Label8_1 = New System.Windows.Forms.Label
		Me.MK01 = New System.Windows.Forms.GroupBox
		Me._IM0_4 = New System.Windows.Forms.PictureBox
		Me._IM0_3 = New System.Windows.Forms.PictureBox
		Me._IM0_2 = New System.Windows.Forms.PictureBox
		Me._IM0_1 = New System.Windows.Forms.PictureBox
		Me._IM0_0 = New System.Windows.Forms.PictureBox
		Me.V01 = New System.Windows.Forms.VScrollBar
		Me._N01_4 = New System.Windows.Forms.Label
		Me._N01_3 = New System.Windows.Forms.Label
		Me._N01_2 = New System.Windows.Forms.Label
		Me._N01_1 = New System.Windows.Forms.Label
		Me._N01_0 = New System.Windows.Forms.Label
		Me._Label10_2 = New System.Windows.Forms.Label
		Me.MK2 = New System.Windows.Forms.GroupBox
		Me.MARK2 = New System.Windows.Forms.Panel
		Me.LB2 = New System.Windows.Forms.Label
		Me.V3 = New System.Windows.Forms.HScrollBar
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.SouAsLayer = New System.Windows.Forms.CheckBox
		Me.LayerNameAdd = New System.Windows.Forms.CheckBox
		Me.CheckPart_LND = New System.Windows.Forms.CheckBox
		Me.Waku_Only = New System.Windows.Forms.CheckBox
		Me.ZumenList_FRM.SuspendLayout()
		Me.Pmark_Frm.SuspendLayout()
		Me.OFBAI_Frm.SuspendLayout()
		Me.Color_Frm.SuspendLayout()
		Me.Pen_Frm.SuspendLayout()
		Me.HOLE_Pname.SuspendLayout()
		Me.picLayout.SuspendLayout()
		Me.ZumenSet_FRM.SuspendLayout()
		Me.PRIPARA.SuspendLayout()
		Me.RND_F.SuspendLayout()
		Me.ThrueFrm.SuspendLayout()
		Me.MK1.SuspendLayout()
		Me.MARK.SuspendLayout()
		Me.MK0.SuspendLayout()
		CType(Me._IM_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MK01.SuspendLayout()
		CType(Me._IM0_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM0_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM0_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM0_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._IM0_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MK2.SuspendLayout()
		Me.MARK2.SuspendLayout()
		Me.SuspendLayout()
		'
		'CMD_PRE
		'
		Me.CMD_PRE.ForeColor = System.Drawing.Color.Black
		Me.CMD_PRE.Location = New System.Drawing.Point(297, 12)
		Me.CMD_PRE.Name = "CMD_PRE"
		Me.CMD_PRE.Size = New System.Drawing.Size(90, 25)
		Me.CMD_PRE.TabIndex = 381
		Me.CMD_PRE.Text = "プリンタ設定"
		'
		'CMD_END
		'
		Me.CMD_END.ForeColor = System.Drawing.Color.Black
		Me.CMD_END.Location = New System.Drawing.Point(677, 12)
		Me.CMD_END.Name = "CMD_END"
		Me.CMD_END.Size = New System.Drawing.Size(90, 25)
		Me.CMD_END.TabIndex = 378
		Me.CMD_END.Text = "終了"
		'
		'CMD_PRI
		'
		Me.CMD_PRI.ForeColor = System.Drawing.Color.Black
		Me.CMD_PRI.Location = New System.Drawing.Point(582, 12)
		Me.CMD_PRI.Name = "CMD_PRI"
		Me.CMD_PRI.Size = New System.Drawing.Size(90, 25)
		Me.CMD_PRI.TabIndex = 377
		Me.CMD_PRI.Text = "印刷実行"
		'
		'_CMD_L_S_0
		'
		Me._CMD_L_S_0.Location = New System.Drawing.Point(12, 12)
		Me._CMD_L_S_0.Name = "_CMD_L_S_0"
		Me._CMD_L_S_0.Size = New System.Drawing.Size(90, 25)
		Me._CMD_L_S_0.TabIndex = 379
		Me._CMD_L_S_0.Text = "パラメータ読込"
		Me._CMD_L_S_0.Visible = False
		'
		'_CMD_L_S_1
		'
		Me._CMD_L_S_1.Location = New System.Drawing.Point(107, 12)
		Me._CMD_L_S_1.Name = "_CMD_L_S_1"
		Me._CMD_L_S_1.Size = New System.Drawing.Size(90, 25)
		Me._CMD_L_S_1.TabIndex = 380
		Me._CMD_L_S_1.Text = "パラメータ書込"
		Me._CMD_L_S_1.Visible = False
		'
		'CMD_COLOR
		'
		Me.CMD_COLOR.ForeColor = System.Drawing.Color.Black
		Me.CMD_COLOR.Location = New System.Drawing.Point(392, 12)
		Me.CMD_COLOR.Name = "CMD_COLOR"
		Me.CMD_COLOR.Size = New System.Drawing.Size(90, 25)
		Me.CMD_COLOR.TabIndex = 382
		Me.CMD_COLOR.Text = "カラー設定"
		'
		'CMD_HPGL
		'
		Me.CMD_HPGL.ForeColor = System.Drawing.Color.Black
		Me.CMD_HPGL.Location = New System.Drawing.Point(487, 12)
		Me.CMD_HPGL.Name = "CMD_HPGL"
		Me.CMD_HPGL.Size = New System.Drawing.Size(90, 25)
		Me.CMD_HPGL.TabIndex = 383
		Me.CMD_HPGL.Text = "HPGL"
		'
		'cmdDefault
		'
		Me.cmdDefault.Location = New System.Drawing.Point(202, 12)
		Me.cmdDefault.Name = "cmdDefault"
		Me.cmdDefault.Size = New System.Drawing.Size(90, 25)
		Me.cmdDefault.TabIndex = 384
		Me.cmdDefault.Text = "デフォルトに設定"
		Me.cmdDefault.Visible = False
		'
		'_box_0
		'
		Me._box_0.BackColor = System.Drawing.Color.White
		Me._box_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._box_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._box_0.Items.AddRange(New Object() {"カラー印刷", "白 黒 印刷"})
		Me._box_0.Location = New System.Drawing.Point(12, 43)
		Me._box_0.Name = "_box_0"
		Me._box_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._box_0.Size = New System.Drawing.Size(89, 20)
		Me._box_0.TabIndex = 385
		Me._box_0.TabStop = False
		Me._box_0.Text = "カラー印刷"
		'
		'_box_1
		'
		Me._box_1.BackColor = System.Drawing.Color.White
		Me._box_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._box_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._box_1.Location = New System.Drawing.Point(107, 43)
		Me._box_1.Name = "_box_1"
		Me._box_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._box_1.Size = New System.Drawing.Size(177, 20)
		Me._box_1.Sorted = True
		Me._box_1.TabIndex = 386
		Me._box_1.TabStop = False
		Me._box_1.Text = "  A4"
		'
		'_box_2
		'
		Me._box_2.BackColor = System.Drawing.Color.White
		Me._box_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._box_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._box_2.Items.AddRange(New Object() {"縦方向", "横方向"})
		Me._box_2.Location = New System.Drawing.Point(297, 43)
		Me._box_2.Name = "_box_2"
		Me._box_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._box_2.Size = New System.Drawing.Size(65, 20)
		Me._box_2.TabIndex = 387
		Me._box_2.TabStop = False
		Me._box_2.Text = "縦方向"
		'
		'chkComment
		'
		Me.chkComment.BackColor = System.Drawing.SystemColors.Control
		Me.chkComment.Checked = True
		Me.chkComment.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkComment.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkComment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkComment.Location = New System.Drawing.Point(368, 45)
		Me.chkComment.Name = "chkComment"
		Me.chkComment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkComment.Size = New System.Drawing.Size(83, 17)
		Me.chkComment.TabIndex = 388
		Me.chkComment.Text = "コメント出力"
		Me.chkComment.UseVisualStyleBackColor = False
		'
		'chkLayout
		'
		Me.chkLayout.BackColor = System.Drawing.SystemColors.Control
		Me.chkLayout.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLayout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLayout.Location = New System.Drawing.Point(457, 45)
		Me.chkLayout.Name = "chkLayout"
		Me.chkLayout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLayout.Size = New System.Drawing.Size(169, 17)
		Me.chkLayout.TabIndex = 389
		Me.chkLayout.Text = "１枚の用紙に複数図面印刷"
		Me.chkLayout.UseVisualStyleBackColor = False
		Me.chkLayout.Visible = False
		'
		'chkHPGL
		'
		Me.chkHPGL.BackColor = System.Drawing.SystemColors.Control
		Me.chkHPGL.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHPGL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkHPGL.Location = New System.Drawing.Point(615, 45)
		Me.chkHPGL.Name = "chkHPGL"
		Me.chkHPGL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHPGL.Size = New System.Drawing.Size(97, 17)
		Me.chkHPGL.TabIndex = 390
		Me.chkHPGL.Text = "HP_GL 出力"
		Me.chkHPGL.UseVisualStyleBackColor = False
		'
		'lblHTbl
		'
		Me.lblHTbl.BackColor = System.Drawing.SystemColors.Control
		Me.lblHTbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHTbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHTbl.Location = New System.Drawing.Point(582, 65)
		Me.lblHTbl.Name = "lblHTbl"
		Me.lblHTbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHTbl.Size = New System.Drawing.Size(89, 17)
		Me.lblHTbl.TabIndex = 391
		Me.lblHTbl.Text = "ホール表の位置"
		Me.lblHTbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmbHTbl
		'
		Me.cmbHTbl.BackColor = System.Drawing.SystemColors.Window
		Me.cmbHTbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbHTbl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbHTbl.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbHTbl.Items.AddRange(New Object() {"右上", "右下", "左上", "左下", "上右", "上左"})
		Me.cmbHTbl.Location = New System.Drawing.Point(582, 85)
		Me.cmbHTbl.Name = "cmbHTbl"
		Me.cmbHTbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbHTbl.Size = New System.Drawing.Size(89, 20)
		Me.cmbHTbl.TabIndex = 392
		Me.cmbHTbl.Visible = False
		'
		'ZumenList_FRM
		'
		Me.ZumenList_FRM.Controls.Add(Me.Pmark_Frm)
		Me.ZumenList_FRM.Controls.Add(Me.CMD_Chenge)
		Me.ZumenList_FRM.Controls.Add(Me.OFBAI_Frm)
		Me.ZumenList_FRM.Controls.Add(Me.CMD_Del)
		Me.ZumenList_FRM.Controls.Add(Me.CMD_Edit)
		Me.ZumenList_FRM.Controls.Add(Me.CMD_New)
		Me.ZumenList_FRM.Controls.Add(Me.ListONCnt)
		Me.ZumenList_FRM.Controls.Add(Me.Label28)
		Me.ZumenList_FRM.Controls.Add(Me.ZumenList)
		Me.ZumenList_FRM.Location = New System.Drawing.Point(12, 114)
		Me.ZumenList_FRM.Name = "ZumenList_FRM"
		Me.ZumenList_FRM.Size = New System.Drawing.Size(407, 330)
		Me.ZumenList_FRM.TabIndex = 394
		Me.ZumenList_FRM.TabStop = False
		Me.ZumenList_FRM.Text = "図面一覧"
		'
		'Pmark_Frm
		'
		Me.Pmark_Frm.Controls.Add(Me.PCK)
		Me.Pmark_Frm.ForeColor = System.Drawing.Color.Black
		Me.Pmark_Frm.Location = New System.Drawing.Point(326, 213)
		Me.Pmark_Frm.Name = "Pmark_Frm"
		Me.Pmark_Frm.Size = New System.Drawing.Size(74, 34)
		Me.Pmark_Frm.TabIndex = 290
		Me.Pmark_Frm.TabStop = False
		Me.Pmark_Frm.Text = "部品マーク"
		'
		'PCK
		'
		Me.PCK.AutoSize = True
		Me.PCK.Location = New System.Drawing.Point(9, 14)
		Me.PCK.Name = "PCK"
		Me.PCK.Size = New System.Drawing.Size(48, 16)
		Me.PCK.TabIndex = 0
		Me.PCK.Text = "印刷"
		Me.PCK.UseVisualStyleBackColor = True
		'
		'CMD_Chenge
		'
		Me.CMD_Chenge.Appearance = System.Windows.Forms.Appearance.Button
		Me.CMD_Chenge.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_Chenge.Location = New System.Drawing.Point(326, 149)
		Me.CMD_Chenge.Name = "CMD_Chenge"
		Me.CMD_Chenge.Size = New System.Drawing.Size(73, 25)
		Me.CMD_Chenge.TabIndex = 402
		Me.CMD_Chenge.Text = "交換"
		Me.CMD_Chenge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CMD_Chenge.UseVisualStyleBackColor = False
		'
		'OFBAI_Frm
		'
		Me.OFBAI_Frm.BackColor = System.Drawing.SystemColors.Control
		Me.OFBAI_Frm.Controls.Add(Me.Label8)
		Me.OFBAI_Frm.Controls.Add(Me.Ref_S)
		Me.OFBAI_Frm.Controls.Add(Me.LOFX)
		Me.OFBAI_Frm.Controls.Add(Me.LOFY)
		Me.OFBAI_Frm.Controls.Add(Me.LBAICombo)
		Me.OFBAI_Frm.Controls.Add(Me.Cmd_ListAllSet)
		Me.OFBAI_Frm.Controls.Add(Me.CMD_ListSet)
		Me.OFBAI_Frm.Controls.Add(Me.Label31)
		Me.OFBAI_Frm.Controls.Add(Me.Label23)
		Me.OFBAI_Frm.Controls.Add(Me.Label24)
		Me.OFBAI_Frm.Controls.Add(Me.Label25)
		Me.OFBAI_Frm.Controls.Add(Me.Label26)
		Me.OFBAI_Frm.Controls.Add(Me.Label27)
		Me.OFBAI_Frm.ForeColor = System.Drawing.SystemColors.Highlight
		Me.OFBAI_Frm.Location = New System.Drawing.Point(6, 247)
		Me.OFBAI_Frm.Name = "OFBAI_Frm"
		Me.OFBAI_Frm.Padding = New System.Windows.Forms.Padding(0)
		Me.OFBAI_Frm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OFBAI_Frm.Size = New System.Drawing.Size(393, 63)
		Me.OFBAI_Frm.TabIndex = 401
		Me.OFBAI_Frm.TabStop = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(168, 38)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(79, 17)
		Me.Label8.TabIndex = 359
		Me.Label8.Text = "参照名サイズ"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Ref_S
		'
		Me.Ref_S.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Ref_S.Location = New System.Drawing.Point(247, 34)
		Me.Ref_S.Name = "Ref_S"
		Me.Ref_S.Size = New System.Drawing.Size(43, 22)
		Me.Ref_S.TabIndex = 358
		'
		'LOFX
		'
		Me.LOFX.AcceptsReturn = True
		Me.LOFX.BackColor = System.Drawing.SystemColors.Window
		Me.LOFX.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.LOFX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LOFX.Location = New System.Drawing.Point(72, 12)
		Me.LOFX.MaxLength = 8
		Me.LOFX.Name = "LOFX"
		Me.LOFX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LOFX.Size = New System.Drawing.Size(60, 19)
		Me.LOFX.TabIndex = 273
		Me.LOFX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'LOFY
		'
		Me.LOFY.AcceptsReturn = True
		Me.LOFY.BackColor = System.Drawing.SystemColors.Window
		Me.LOFY.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.LOFY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LOFY.Location = New System.Drawing.Point(72, 28)
		Me.LOFY.MaxLength = 8
		Me.LOFY.Name = "LOFY"
		Me.LOFY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LOFY.Size = New System.Drawing.Size(60, 19)
		Me.LOFY.TabIndex = 272
		Me.LOFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'LBAICombo
		'
		Me.LBAICombo.BackColor = System.Drawing.SystemColors.Window
		Me.LBAICombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBAICombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LBAICombo.Items.AddRange(New Object() {"０．５", "１．０", "１．５", "２．０", "２．５", "３．０", "３．５", "４．０", "５．０", "自動"})
		Me.LBAICombo.Location = New System.Drawing.Point(225, 12)
		Me.LBAICombo.Name = "LBAICombo"
		Me.LBAICombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBAICombo.Size = New System.Drawing.Size(65, 20)
		Me.LBAICombo.TabIndex = 271
		Me.LBAICombo.Text = "１．０"
		'
		'Cmd_ListAllSet
		'
		Me.Cmd_ListAllSet.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_ListAllSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_ListAllSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_ListAllSet.Location = New System.Drawing.Point(320, 10)
		Me.Cmd_ListAllSet.Name = "Cmd_ListAllSet"
		Me.Cmd_ListAllSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_ListAllSet.Size = New System.Drawing.Size(65, 24)
		Me.Cmd_ListAllSet.TabIndex = 270
		Me.Cmd_ListAllSet.Text = "一括設定"
		Me.Cmd_ListAllSet.UseVisualStyleBackColor = False
		'
		'CMD_ListSet
		'
		Me.CMD_ListSet.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_ListSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_ListSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_ListSet.Location = New System.Drawing.Point(320, 34)
		Me.CMD_ListSet.Name = "CMD_ListSet"
		Me.CMD_ListSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_ListSet.Size = New System.Drawing.Size(65, 24)
		Me.CMD_ListSet.TabIndex = 269
		Me.CMD_ListSet.Text = "個別設定"
		Me.CMD_ListSet.UseVisualStyleBackColor = False
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.SystemColors.Control
		Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label31.Location = New System.Drawing.Point(292, 16)
		Me.Label31.Name = "Label31"
		Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label31.Size = New System.Drawing.Size(17, 17)
		Me.Label31.TabIndex = 357
		Me.Label31.Text = "倍"
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(8, 12)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(65, 17)
		Me.Label23.TabIndex = 278
		Me.Label23.Text = "オフセットX"
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label24.Location = New System.Drawing.Point(8, 28)
		Me.Label24.Name = "Label24"
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(65, 17)
		Me.Label24.TabIndex = 277
		Me.Label24.Text = "オフセットY"
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.SystemColors.Control
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(133, 14)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(25, 17)
		Me.Label25.TabIndex = 276
		Me.Label25.Text = "mm"
		'
		'Label26
		'
		Me.Label26.BackColor = System.Drawing.SystemColors.Control
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(133, 30)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(25, 17)
		Me.Label26.TabIndex = 275
		Me.Label26.Text = "mm"
		'
		'Label27
		'
		Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label27.Location = New System.Drawing.Point(193, 12)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(33, 17)
		Me.Label27.TabIndex = 274
		Me.Label27.Text = "倍率"
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'CMD_Del
		'
		Me.CMD_Del.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_Del.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_Del.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_Del.Location = New System.Drawing.Point(326, 118)
		Me.CMD_Del.Name = "CMD_Del"
		Me.CMD_Del.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_Del.Size = New System.Drawing.Size(73, 25)
		Me.CMD_Del.TabIndex = 400
		Me.CMD_Del.Text = "削　除"
		Me.CMD_Del.UseVisualStyleBackColor = False
		'
		'CMD_Edit
		'
		Me.CMD_Edit.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_Edit.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_Edit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_Edit.Location = New System.Drawing.Point(326, 86)
		Me.CMD_Edit.Name = "CMD_Edit"
		Me.CMD_Edit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_Edit.Size = New System.Drawing.Size(73, 25)
		Me.CMD_Edit.TabIndex = 399
		Me.CMD_Edit.Text = "編　集"
		Me.CMD_Edit.UseVisualStyleBackColor = False
		'
		'CMD_New
		'
		Me.CMD_New.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_New.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_New.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_New.Location = New System.Drawing.Point(326, 54)
		Me.CMD_New.Name = "CMD_New"
		Me.CMD_New.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_New.Size = New System.Drawing.Size(73, 25)
		Me.CMD_New.TabIndex = 398
		Me.CMD_New.Text = "新規登録"
		Me.CMD_New.UseVisualStyleBackColor = False
		'
		'ListONCnt
		'
		Me.ListONCnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ListONCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.ListONCnt.Cursor = System.Windows.Forms.Cursors.Default
		Me.ListONCnt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ListONCnt.Location = New System.Drawing.Point(326, 34)
		Me.ListONCnt.Name = "ListONCnt"
		Me.ListONCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ListONCnt.Size = New System.Drawing.Size(73, 17)
		Me.ListONCnt.TabIndex = 397
		Me.ListONCnt.Text = "-"
		Me.ListONCnt.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label28.Location = New System.Drawing.Point(326, 18)
		Me.Label28.Name = "Label28"
		Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label28.Size = New System.Drawing.Size(73, 26)
		Me.Label28.TabIndex = 396
		Me.Label28.Text = "出力図面数"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'ZumenList
		'
		Me.ZumenList.CheckBoxes = True
		Me.ZumenList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OutSW})
		Me.ZumenList.FullRowSelect = True
		Me.ZumenList.GridLines = True
		Me.ZumenList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.ZumenList.HideSelection = False
		Me.ZumenList.Location = New System.Drawing.Point(6, 13)
		Me.ZumenList.MultiSelect = False
		Me.ZumenList.Name = "ZumenList"
		Me.ZumenList.Size = New System.Drawing.Size(314, 227)
		Me.ZumenList.TabIndex = 395
		Me.ZumenList.TileSize = New System.Drawing.Size(314, 19)
		Me.ZumenList.UseCompatibleStateImageBehavior = False
		Me.ZumenList.View = System.Windows.Forms.View.Details
		'
		'OutSW
		'
		Me.OutSW.Text = "出力　図面名称"
		Me.OutSW.Width = 310
		'
		'Color_Frm
		'
		Me.Color_Frm.Controls.Add(Me.SetColor)
		Me.Color_Frm.Controls.Add(Me.CMD_DispCol)
		Me.Color_Frm.Controls.Add(Me.CMD_ColSet)
		Me.Color_Frm.Controls.Add(Me.CMD_ColCan)
		Me.Color_Frm.Controls.Add(Me.ColorList)
		Me.Color_Frm.Location = New System.Drawing.Point(12, 456)
		Me.Color_Frm.Name = "Color_Frm"
		Me.Color_Frm.Size = New System.Drawing.Size(341, 336)
		Me.Color_Frm.TabIndex = 395
		Me.Color_Frm.TabStop = False
		Me.Color_Frm.Text = "カラー設定"
		'
		'SetColor
		'
		Me.SetColor.BackColor = System.Drawing.Color.White
		Me.SetColor.Cursor = System.Windows.Forms.Cursors.Default
		Me.SetColor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SetColor.Location = New System.Drawing.Point(251, 216)
		Me.SetColor.Name = "SetColor"
		Me.SetColor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SetColor.Size = New System.Drawing.Size(83, 114)
		Me.SetColor.TabIndex = 205
		Me.SetColor.Text = "カラーパレットで設定された色がここに設定されます。ただし、設計時にしか見ることはできません"
		Me.SetColor.Visible = False
		'
		'CMD_DispCol
		'
		Me.CMD_DispCol.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_DispCol.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_DispCol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_DispCol.Location = New System.Drawing.Point(253, 98)
		Me.CMD_DispCol.Name = "CMD_DispCol"
		Me.CMD_DispCol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_DispCol.Size = New System.Drawing.Size(81, 25)
		Me.CMD_DispCol.TabIndex = 204
		Me.CMD_DispCol.Text = "表示色設定"
		Me.CMD_DispCol.UseVisualStyleBackColor = False
		'
		'CMD_ColSet
		'
		Me.CMD_ColSet.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_ColSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_ColSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_ColSet.Location = New System.Drawing.Point(253, 18)
		Me.CMD_ColSet.Name = "CMD_ColSet"
		Me.CMD_ColSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_ColSet.Size = New System.Drawing.Size(81, 25)
		Me.CMD_ColSet.TabIndex = 203
		Me.CMD_ColSet.Text = "設　定"
		Me.CMD_ColSet.UseVisualStyleBackColor = False
		'
		'CMD_ColCan
		'
		Me.CMD_ColCan.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_ColCan.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_ColCan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_ColCan.Location = New System.Drawing.Point(253, 50)
		Me.CMD_ColCan.Name = "CMD_ColCan"
		Me.CMD_ColCan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_ColCan.Size = New System.Drawing.Size(81, 25)
		Me.CMD_ColCan.TabIndex = 202
		Me.CMD_ColCan.Text = "キャンセル"
		Me.CMD_ColCan.UseVisualStyleBackColor = False
		'
		'ColorList
		'
		Me.ColorList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
		Me.ColorList.FullRowSelect = True
		Me.ColorList.GridLines = True
		ListViewItem1.UseItemStyleForSubItems = False
		Me.ColorList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
		Me.ColorList.Location = New System.Drawing.Point(6, 18)
		Me.ColorList.Name = "ColorList"
		Me.ColorList.Size = New System.Drawing.Size(241, 312)
		Me.ColorList.TabIndex = 0
		Me.ColorList.UseCompatibleStateImageBehavior = False
		Me.ColorList.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "層番号"
		Me.ColumnHeader2.Width = 51
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Text = "層名称"
		Me.ColumnHeader3.Width = 111
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Text = "印刷色"
		Me.ColumnHeader4.Width = 76
		'
		'Pen_Frm
		'
		Me.Pen_Frm.Controls.Add(Me._ParaIO_1)
		Me.Pen_Frm.Controls.Add(Me._ParaIO_0)
		Me.Pen_Frm.Controls.Add(Me.txtPenBox)
		Me.Pen_Frm.Controls.Add(Me.cmdOne)
		Me.Pen_Frm.Controls.Add(Me.CMD_PenCan)
		Me.Pen_Frm.Controls.Add(Me.CMD_PenSet)
		Me.Pen_Frm.Controls.Add(Me.PenList)
		Me.Pen_Frm.Location = New System.Drawing.Point(359, 457)
		Me.Pen_Frm.Name = "Pen_Frm"
		Me.Pen_Frm.Size = New System.Drawing.Size(334, 335)
		Me.Pen_Frm.TabIndex = 401
		Me.Pen_Frm.TabStop = False
		Me.Pen_Frm.Text = "ペン設定"
		'
		'_ParaIO_1
		'
		Me._ParaIO_1.BackColor = System.Drawing.SystemColors.Control
		Me._ParaIO_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._ParaIO_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ParaIO_1.Location = New System.Drawing.Point(256, 218)
		Me._ParaIO_1.Name = "_ParaIO_1"
		Me._ParaIO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ParaIO_1.Size = New System.Drawing.Size(73, 25)
		Me._ParaIO_1.TabIndex = 380
		Me._ParaIO_1.Text = "パラ・保存"
		Me._ParaIO_1.UseVisualStyleBackColor = False
		'
		'_ParaIO_0
		'
		Me._ParaIO_0.BackColor = System.Drawing.SystemColors.Control
		Me._ParaIO_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ParaIO_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._ParaIO_0.Location = New System.Drawing.Point(256, 187)
		Me._ParaIO_0.Name = "_ParaIO_0"
		Me._ParaIO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ParaIO_0.Size = New System.Drawing.Size(73, 25)
		Me._ParaIO_0.TabIndex = 379
		Me._ParaIO_0.Text = "パラ・読込"
		Me._ParaIO_0.UseVisualStyleBackColor = False
		'
		'txtPenBox
		'
		Me.txtPenBox.Location = New System.Drawing.Point(174, 43)
		Me.txtPenBox.Name = "txtPenBox"
		Me.txtPenBox.Size = New System.Drawing.Size(76, 19)
		Me.txtPenBox.TabIndex = 378
		Me.txtPenBox.Visible = False
		'
		'cmdOne
		'
		Me.cmdOne.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOne.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOne.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOne.Location = New System.Drawing.Point(256, 116)
		Me.cmdOne.Name = "cmdOne"
		Me.cmdOne.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOne.Size = New System.Drawing.Size(73, 25)
		Me.cmdOne.TabIndex = 377
		Me.cmdOne.Text = "単一ペン"
		Me.cmdOne.UseVisualStyleBackColor = False
		'
		'CMD_PenCan
		'
		Me.CMD_PenCan.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_PenCan.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_PenCan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_PenCan.Location = New System.Drawing.Point(256, 52)
		Me.CMD_PenCan.Name = "CMD_PenCan"
		Me.CMD_PenCan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_PenCan.Size = New System.Drawing.Size(73, 25)
		Me.CMD_PenCan.TabIndex = 376
		Me.CMD_PenCan.Text = "キャンセル"
		Me.CMD_PenCan.UseVisualStyleBackColor = False
		'
		'CMD_PenSet
		'
		Me.CMD_PenSet.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_PenSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_PenSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_PenSet.Location = New System.Drawing.Point(256, 20)
		Me.CMD_PenSet.Name = "CMD_PenSet"
		Me.CMD_PenSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_PenSet.Size = New System.Drawing.Size(73, 25)
		Me.CMD_PenSet.TabIndex = 375
		Me.CMD_PenSet.Text = "設　定"
		Me.CMD_PenSet.UseVisualStyleBackColor = False
		'
		'PenList
		'
		Me.PenList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
		Me.PenList.FullRowSelect = True
		Me.PenList.GridLines = True
		Me.PenList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem2})
		Me.PenList.Location = New System.Drawing.Point(9, 20)
		Me.PenList.Name = "PenList"
		Me.PenList.Size = New System.Drawing.Size(241, 312)
		Me.PenList.TabIndex = 1
		Me.PenList.UseCompatibleStateImageBehavior = False
		Me.PenList.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader5
		'
		Me.ColumnHeader5.Text = "層番号"
		Me.ColumnHeader5.Width = 51
		'
		'ColumnHeader6
		'
		Me.ColumnHeader6.Text = "層名称"
		Me.ColumnHeader6.Width = 111
		'
		'ColumnHeader7
		'
		Me.ColumnHeader7.Text = "ペン番号"
		Me.ColumnHeader7.Width = 76
		'
		'HOLE_Pname
		'
		Me.HOLE_Pname.Controls.Add(Me.PMark_Fname)
		Me.HOLE_Pname.Location = New System.Drawing.Point(12, 69)
		Me.HOLE_Pname.Name = "HOLE_Pname"
		Me.HOLE_Pname.Size = New System.Drawing.Size(459, 39)
		Me.HOLE_Pname.TabIndex = 402
		Me.HOLE_Pname.TabStop = False
		Me.HOLE_Pname.Text = "マーク部品指定"
		Me.HOLE_Pname.Visible = False
		'
		'PMark_Fname
		'
		Me.PMark_Fname.AutoEllipsis = True
		Me.PMark_Fname.BackColor = System.Drawing.SystemColors.Control
		Me.PMark_Fname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PMark_Fname.Cursor = System.Windows.Forms.Cursors.Default
		Me.PMark_Fname.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PMark_Fname.Location = New System.Drawing.Point(8, 14)
		Me.PMark_Fname.Name = "PMark_Fname"
		Me.PMark_Fname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PMark_Fname.Size = New System.Drawing.Size(447, 19)
		Me.PMark_Fname.TabIndex = 373
		'
		'picLayout
		'
		Me.picLayout.BackColor = System.Drawing.SystemColors.Control
		Me.picLayout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picLayout.Controls.Add(Me._lblZumen_0)
		Me.picLayout.Controls.Add(Me.lblSize)
		Me.picLayout.Cursor = System.Windows.Forms.Cursors.Default
		Me.picLayout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picLayout.Location = New System.Drawing.Point(359, 809)
		Me.picLayout.Name = "picLayout"
		Me.picLayout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picLayout.Size = New System.Drawing.Size(312, 333)
		Me.picLayout.TabIndex = 403
		Me.picLayout.TabStop = True
		Me.picLayout.Visible = False
		'
		'_lblZumen_0
		'
		Me._lblZumen_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._lblZumen_0.Location = New System.Drawing.Point(93, 198)
		Me._lblZumen_0.Name = "_lblZumen_0"
		Me._lblZumen_0.Size = New System.Drawing.Size(57, 17)
		Me._lblZumen_0.TabIndex = 405
		Me._lblZumen_0.Text = "図面名称"
		Me._lblZumen_0.Visible = False
		'
		'lblSize
		'
		Me.lblSize.AutoSize = True
		Me.lblSize.BackColor = System.Drawing.Color.Transparent
		Me.lblSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblSize.Location = New System.Drawing.Point(3, 1)
		Me.lblSize.Name = "lblSize"
		Me.lblSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSize.Size = New System.Drawing.Size(49, 12)
		Me.lblSize.TabIndex = 404
		Me.lblSize.Text = "幅×高さ"
		'
		'ZumenSet_FRM
		'
		Me.ZumenSet_FRM.Controls.Add(Me.Layer_TXT)
		Me.ZumenSet_FRM.Controls.Add(Me.Label34)
		Me.ZumenSet_FRM.Controls.Add(Me.LayerCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.LayerList)
		Me.ZumenSet_FRM.Controls.Add(Me.CMD_Cancel)
		Me.ZumenSet_FRM.Controls.Add(Me.CMD_Set)
		Me.ZumenSet_FRM.Controls.Add(Me.CMD_LayDel)
		Me.ZumenSet_FRM.Controls.Add(Me.CMD_LayAdd)
		Me.ZumenSet_FRM.Controls.Add(Me.Label333)
		Me.ZumenSet_FRM.Controls.Add(Me.PartCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.HoleCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.Label33)
		Me.ZumenSet_FRM.Controls.Add(Me.MirrorCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.OFY_TXT)
		Me.ZumenSet_FRM.Controls.Add(Me.OFX_TXT)
		Me.ZumenSet_FRM.Controls.Add(Me.RatsuCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.BuhinCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.SenCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.BaiCombo)
		Me.ZumenSet_FRM.Controls.Add(Me.Label30)
		Me.ZumenSet_FRM.Controls.Add(Me.Label21)
		Me.ZumenSet_FRM.Controls.Add(Me.Label20)
		Me.ZumenSet_FRM.Controls.Add(Me.Label19)
		Me.ZumenSet_FRM.Controls.Add(Me.Label18)
		Me.ZumenSet_FRM.Controls.Add(Me.Label17)
		Me.ZumenSet_FRM.Controls.Add(Me.Label16)
		Me.ZumenSet_FRM.Controls.Add(Me.Label15)
		Me.ZumenSet_FRM.Controls.Add(Me.Label14)
		Me.ZumenSet_FRM.Controls.Add(Me.Label13)
		Me.ZumenSet_FRM.Controls.Add(Me.Name_TXT)
		Me.ZumenSet_FRM.Controls.Add(Me.Label12)
		Me.ZumenSet_FRM.Location = New System.Drawing.Point(721, 471)
		Me.ZumenSet_FRM.Name = "ZumenSet_FRM"
		Me.ZumenSet_FRM.Size = New System.Drawing.Size(487, 303)
		Me.ZumenSet_FRM.TabIndex = 404
		Me.ZumenSet_FRM.TabStop = False
		Me.ZumenSet_FRM.Text = "図面編集"
		'
		'Layer_TXT
		'
		Me.Layer_TXT.Location = New System.Drawing.Point(68, 270)
		Me.Layer_TXT.Name = "Layer_TXT"
		Me.Layer_TXT.Size = New System.Drawing.Size(196, 19)
		Me.Layer_TXT.TabIndex = 395
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label34.Location = New System.Drawing.Point(19, 270)
		Me.Label34.Name = "Label34"
		Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label34.Size = New System.Drawing.Size(54, 20)
		Me.Label34.TabIndex = 394
		Me.Label34.Text = "レイヤ名"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'LayerCombo
		'
		Me.LayerCombo.BackColor = System.Drawing.SystemColors.Window
		Me.LayerCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LayerCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.LayerCombo.Location = New System.Drawing.Point(71, 90)
		Me.LayerCombo.Name = "LayerCombo"
		Me.LayerCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LayerCombo.Size = New System.Drawing.Size(141, 20)
		Me.LayerCombo.TabIndex = 392
		Me.LayerCombo.TabStop = False
		Me.LayerCombo.Text = " 層名称選択"
		Me.LayerCombo.Visible = False
		'
		'LayerList
		'
		Me.LayerList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9})
		Me.LayerList.FullRowSelect = True
		Me.LayerList.GridLines = True
		Me.LayerList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.LayerList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem3})
		Me.LayerList.Location = New System.Drawing.Point(19, 46)
		Me.LayerList.MultiSelect = False
		Me.LayerList.Name = "LayerList"
		Me.LayerList.Size = New System.Drawing.Size(212, 206)
		Me.LayerList.TabIndex = 391
		Me.LayerList.UseCompatibleStateImageBehavior = False
		Me.LayerList.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader8
		'
		Me.ColumnHeader8.Text = "層番号"
		Me.ColumnHeader8.Width = 51
		'
		'ColumnHeader9
		'
		Me.ColumnHeader9.Text = "層名称"
		Me.ColumnHeader9.Width = 157
		'
		'CMD_Cancel
		'
		Me.CMD_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_Cancel.Location = New System.Drawing.Point(370, 270)
		Me.CMD_Cancel.Name = "CMD_Cancel"
		Me.CMD_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_Cancel.Size = New System.Drawing.Size(73, 25)
		Me.CMD_Cancel.TabIndex = 390
		Me.CMD_Cancel.Text = "キャンセル"
		Me.CMD_Cancel.UseVisualStyleBackColor = False
		'
		'CMD_Set
		'
		Me.CMD_Set.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_Set.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_Set.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_Set.Location = New System.Drawing.Point(292, 270)
		Me.CMD_Set.Name = "CMD_Set"
		Me.CMD_Set.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_Set.Size = New System.Drawing.Size(65, 25)
		Me.CMD_Set.TabIndex = 389
		Me.CMD_Set.Text = "設　定"
		Me.CMD_Set.UseVisualStyleBackColor = False
		'
		'CMD_LayDel
		'
		Me.CMD_LayDel.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_LayDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_LayDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_LayDel.Location = New System.Drawing.Point(238, 74)
		Me.CMD_LayDel.Name = "CMD_LayDel"
		Me.CMD_LayDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_LayDel.Size = New System.Drawing.Size(41, 25)
		Me.CMD_LayDel.TabIndex = 386
		Me.CMD_LayDel.Text = "削除"
		Me.CMD_LayDel.UseVisualStyleBackColor = False
		'
		'CMD_LayAdd
		'
		Me.CMD_LayAdd.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_LayAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_LayAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_LayAdd.Location = New System.Drawing.Point(238, 43)
		Me.CMD_LayAdd.Name = "CMD_LayAdd"
		Me.CMD_LayAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_LayAdd.Size = New System.Drawing.Size(41, 25)
		Me.CMD_LayAdd.TabIndex = 385
		Me.CMD_LayAdd.Text = "追加"
		Me.CMD_LayAdd.UseVisualStyleBackColor = False
		'
		'Label333
		'
		Me.Label333.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label333.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label333.ForeColor = System.Drawing.Color.Black
		Me.Label333.Location = New System.Drawing.Point(285, 235)
		Me.Label333.Name = "Label333"
		Me.Label333.Size = New System.Drawing.Size(72, 20)
		Me.Label333.TabIndex = 383
		Me.Label333.Text = "印刷部品"
		Me.Label333.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PartCombo
		'
		Me.PartCombo.FormattingEnabled = True
		Me.PartCombo.Location = New System.Drawing.Point(363, 236)
		Me.PartCombo.Name = "PartCombo"
		Me.PartCombo.Size = New System.Drawing.Size(77, 20)
		Me.PartCombo.TabIndex = 382
		Me.PartCombo.Text = "全部品"
		'
		'HoleCombo
		'
		Me.HoleCombo.FormattingEnabled = True
		Me.HoleCombo.Items.AddRange(New Object() {"なし", "あり"})
		Me.HoleCombo.Location = New System.Drawing.Point(363, 211)
		Me.HoleCombo.Name = "HoleCombo"
		Me.HoleCombo.Size = New System.Drawing.Size(101, 20)
		Me.HoleCombo.TabIndex = 381
		Me.HoleCombo.Text = "なし"
		'
		'Label33
		'
		Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label33.Location = New System.Drawing.Point(285, 210)
		Me.Label33.Name = "Label33"
		Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label33.Size = New System.Drawing.Size(72, 20)
		Me.Label33.TabIndex = 380
		Me.Label33.Text = "穴印刷"
		Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'MirrorCombo
		'
		Me.MirrorCombo.BackColor = System.Drawing.SystemColors.Window
		Me.MirrorCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.MirrorCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.MirrorCombo.Items.AddRange(New Object() {"なし", "あり"})
		Me.MirrorCombo.Location = New System.Drawing.Point(363, 135)
		Me.MirrorCombo.Name = "MirrorCombo"
		Me.MirrorCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MirrorCombo.Size = New System.Drawing.Size(89, 20)
		Me.MirrorCombo.TabIndex = 367
		Me.MirrorCombo.Text = "なし"
		'
		'OFY_TXT
		'
		Me.OFY_TXT.AcceptsReturn = True
		Me.OFY_TXT.BackColor = System.Drawing.SystemColors.Window
		Me.OFY_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.OFY_TXT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OFY_TXT.Location = New System.Drawing.Point(363, 185)
		Me.OFY_TXT.MaxLength = 8
		Me.OFY_TXT.Name = "OFY_TXT"
		Me.OFY_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OFY_TXT.Size = New System.Drawing.Size(89, 19)
		Me.OFY_TXT.TabIndex = 369
		Me.OFY_TXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'OFX_TXT
		'
		Me.OFX_TXT.AcceptsReturn = True
		Me.OFX_TXT.BackColor = System.Drawing.SystemColors.Window
		Me.OFX_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.OFX_TXT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OFX_TXT.Location = New System.Drawing.Point(363, 160)
		Me.OFX_TXT.MaxLength = 8
		Me.OFX_TXT.Name = "OFX_TXT"
		Me.OFX_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OFX_TXT.Size = New System.Drawing.Size(89, 19)
		Me.OFX_TXT.TabIndex = 368
		Me.OFX_TXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'RatsuCombo
		'
		Me.RatsuCombo.BackColor = System.Drawing.SystemColors.Window
		Me.RatsuCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.RatsuCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RatsuCombo.Items.AddRange(New Object() {"なし", "電源グランドあり", "電源グランドなし"})
		Me.RatsuCombo.Location = New System.Drawing.Point(363, 112)
		Me.RatsuCombo.Name = "RatsuCombo"
		Me.RatsuCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RatsuCombo.Size = New System.Drawing.Size(115, 20)
		Me.RatsuCombo.TabIndex = 366
		Me.RatsuCombo.Text = "なし"
		'
		'BuhinCombo
		'
		Me.BuhinCombo.BackColor = System.Drawing.SystemColors.Window
		Me.BuhinCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.BuhinCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BuhinCombo.Items.AddRange(New Object() {"なし", "部品面", "半田面", "両面"})
		Me.BuhinCombo.Location = New System.Drawing.Point(363, 88)
		Me.BuhinCombo.Name = "BuhinCombo"
		Me.BuhinCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BuhinCombo.Size = New System.Drawing.Size(115, 20)
		Me.BuhinCombo.TabIndex = 365
		Me.BuhinCombo.Text = "なし"
		'
		'SenCombo
		'
		Me.SenCombo.BackColor = System.Drawing.SystemColors.Window
		Me.SenCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.SenCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SenCombo.Items.AddRange(New Object() {"なし", "アウトライン", "塗り潰し"})
		Me.SenCombo.Location = New System.Drawing.Point(363, 66)
		Me.SenCombo.Name = "SenCombo"
		Me.SenCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SenCombo.Size = New System.Drawing.Size(115, 20)
		Me.SenCombo.TabIndex = 364
		Me.SenCombo.Text = "なし"
		'
		'BaiCombo
		'
		Me.BaiCombo.BackColor = System.Drawing.SystemColors.Window
		Me.BaiCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.BaiCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BaiCombo.Items.AddRange(New Object() {"０．５", "１．０", "１．５", "２．０", "２．５", "３．０", "３．５", "４．０", "５．０", "自動"})
		Me.BaiCombo.Location = New System.Drawing.Point(364, 43)
		Me.BaiCombo.Name = "BaiCombo"
		Me.BaiCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BaiCombo.Size = New System.Drawing.Size(57, 20)
		Me.BaiCombo.TabIndex = 363
		Me.BaiCombo.Text = "１．０"
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.SystemColors.Control
		Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label30.Location = New System.Drawing.Point(423, 46)
		Me.Label30.Name = "Label30"
		Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label30.Size = New System.Drawing.Size(58, 17)
		Me.Label30.TabIndex = 379
		Me.Label30.Text = "倍"
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(285, 135)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(72, 20)
		Me.Label21.TabIndex = 378
		Me.Label21.Text = "ミラー出力"
		Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.SystemColors.Control
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(453, 189)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(25, 17)
		Me.Label20.TabIndex = 377
		Me.Label20.Text = "mm"
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(453, 163)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(25, 17)
		Me.Label19.TabIndex = 376
		Me.Label19.Text = "mm"
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(285, 185)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(72, 18)
		Me.Label18.TabIndex = 375
		Me.Label18.Text = "オフセットY"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(285, 160)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(72, 18)
		Me.Label17.TabIndex = 374
		Me.Label17.Text = "オフセットX"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(285, 112)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(72, 20)
		Me.Label16.TabIndex = 373
		Me.Label16.Text = "布線図出力"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(285, 89)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(72, 21)
		Me.Label15.TabIndex = 372
		Me.Label15.Text = "部品参照名"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(285, 68)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(73, 21)
		Me.Label14.TabIndex = 371
		Me.Label14.Text = "線幅"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(285, 43)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(72, 20)
		Me.Label13.TabIndex = 370
		Me.Label13.Text = "倍率"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Name_TXT
		'
		Me.Name_TXT.AcceptsReturn = True
		Me.Name_TXT.BackColor = System.Drawing.SystemColors.Window
		Me.Name_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Name_TXT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Name_TXT.Location = New System.Drawing.Point(78, 18)
		Me.Name_TXT.MaxLength = 40
		Me.Name_TXT.Name = "Name_TXT"
		Me.Name_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Name_TXT.Size = New System.Drawing.Size(374, 19)
		Me.Name_TXT.TabIndex = 155
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(21, 18)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(57, 19)
		Me.Label12.TabIndex = 154
		Me.Label12.Text = "図面名称"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'PutTarget
		'
		Me.PutTarget.FormattingEnabled = True
		Me.PutTarget.Location = New System.Drawing.Point(508, 81)
		Me.PutTarget.Name = "PutTarget"
		Me.PutTarget.Size = New System.Drawing.Size(68, 20)
		Me.PutTarget.TabIndex = 405
		Me.PutTarget.Text = "PutTarget"
		'
		'chkSuppress
		'
		Me.chkSuppress.BackColor = System.Drawing.SystemColors.Control
		Me.chkSuppress.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSuppress.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSuppress.Location = New System.Drawing.Point(701, 45)
		Me.chkSuppress.Name = "chkSuppress"
		Me.chkSuppress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSuppress.Size = New System.Drawing.Size(118, 17)
		Me.chkSuppress.TabIndex = 390
		Me.chkSuppress.Text = "内層ランドサプレス"
		Me.chkSuppress.UseVisualStyleBackColor = False
		'
		'PRIPARA
		'
		Me.PRIPARA.BackColor = System.Drawing.SystemColors.Control
		Me.PRIPARA.Controls.Add(Me.SOUNM)
		Me.PRIPARA.Controls.Add(Me.SLayerList)
		Me.PRIPARA.Controls.Add(Me.cmbRef)
		Me.PRIPARA.Controls.Add(Me.Z_NAME)
		Me.PRIPARA.Controls.Add(Me.SENHB)
		Me.PRIPARA.Controls.Add(Me._OFXY_1)
		Me.PRIPARA.Controls.Add(Me._OFXY_0)
		Me.PRIPARA.Controls.Add(Me.BAIRT)
		Me.PRIPARA.Controls.Add(Me.Label32)
		Me.PRIPARA.Controls.Add(Me.Label7)
		Me.PRIPARA.Controls.Add(Me.Label5)
		Me.PRIPARA.Controls.Add(Me.Label1)
		Me.PRIPARA.Controls.Add(Me.AnaDisp)
		Me.PRIPARA.Controls.Add(Me.Label4)
		Me.PRIPARA.Controls.Add(Me.Label3)
		Me.PRIPARA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PRIPARA.Location = New System.Drawing.Point(750, 112)
		Me.PRIPARA.Name = "PRIPARA"
		Me.PRIPARA.Padding = New System.Windows.Forms.Padding(0)
		Me.PRIPARA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PRIPARA.Size = New System.Drawing.Size(379, 194)
		Me.PRIPARA.TabIndex = 406
		Me.PRIPARA.TabStop = False
		Me.PRIPARA.Visible = False
		'
		'SOUNM
		'
		Me.SOUNM.BackColor = System.Drawing.SystemColors.Window
		Me.SOUNM.Cursor = System.Windows.Forms.Cursors.Default
		Me.SOUNM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.SOUNM.Location = New System.Drawing.Point(61, 54)
		Me.SOUNM.Name = "SOUNM"
		Me.SOUNM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SOUNM.Size = New System.Drawing.Size(120, 20)
		Me.SOUNM.TabIndex = 22
		Me.SOUNM.TabStop = False
		Me.SOUNM.Text = " 層名称選択"
		Me.SOUNM.Visible = False
		'
		'SLayerList
		'
		Me.SLayerList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11})
		Me.SLayerList.FullRowSelect = True
		Me.SLayerList.GridLines = True
		Me.SLayerList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem4})
		Me.SLayerList.Location = New System.Drawing.Point(6, 13)
		Me.SLayerList.MultiSelect = False
		Me.SLayerList.Name = "SLayerList"
		Me.SLayerList.Size = New System.Drawing.Size(182, 146)
		Me.SLayerList.TabIndex = 392
		Me.SLayerList.UseCompatibleStateImageBehavior = False
		Me.SLayerList.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader10
		'
		Me.ColumnHeader10.Text = "層番号"
		Me.ColumnHeader10.Width = 51
		'
		'ColumnHeader11
		'
		Me.ColumnHeader11.Text = "層名称"
		Me.ColumnHeader11.Width = 120
		'
		'cmbRef
		'
		Me.cmbRef.BackColor = System.Drawing.SystemColors.Window
		Me.cmbRef.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbRef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbRef.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbRef.Items.AddRange(New Object() {"部品参照名を印刷しない", "部品面参照名のみ印刷する", "半田面参照名のみ印刷する", "部品参照名を印刷する"})
		Me.cmbRef.Location = New System.Drawing.Point(194, 144)
		Me.cmbRef.Name = "cmbRef"
		Me.cmbRef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbRef.Size = New System.Drawing.Size(178, 20)
		Me.cmbRef.TabIndex = 134
		Me.cmbRef.Visible = False
		'
		'Z_NAME
		'
		Me.Z_NAME.AcceptsReturn = True
		Me.Z_NAME.BackColor = System.Drawing.SystemColors.Window
		Me.Z_NAME.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Z_NAME.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Z_NAME.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.Z_NAME.Location = New System.Drawing.Point(194, 35)
		Me.Z_NAME.MaxLength = 0
		Me.Z_NAME.Name = "Z_NAME"
		Me.Z_NAME.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Z_NAME.Size = New System.Drawing.Size(177, 19)
		Me.Z_NAME.TabIndex = 30
		Me.Z_NAME.Text = " 図面１"
		'
		'SENHB
		'
		Me.SENHB.BackColor = System.Drawing.SystemColors.Window
		Me.SENHB.Cursor = System.Windows.Forms.Cursors.Default
		Me.SENHB.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SENHB.Location = New System.Drawing.Point(283, 72)
		Me.SENHB.Name = "SENHB"
		Me.SENHB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SENHB.Size = New System.Drawing.Size(89, 20)
		Me.SENHB.TabIndex = 29
		Me.SENHB.TabStop = False
		Me.SENHB.Text = " 線幅 表示"
		'
		'_OFXY_1
		'
		Me._OFXY_1.AcceptsReturn = True
		Me._OFXY_1.BackColor = System.Drawing.SystemColors.Window
		Me._OFXY_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._OFXY_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._OFXY_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._OFXY_1.Location = New System.Drawing.Point(283, 122)
		Me._OFXY_1.MaxLength = 0
		Me._OFXY_1.Name = "_OFXY_1"
		Me._OFXY_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OFXY_1.Size = New System.Drawing.Size(49, 19)
		Me._OFXY_1.TabIndex = 28
		Me._OFXY_1.Text = "   0.0"
		'
		'_OFXY_0
		'
		Me._OFXY_0.AcceptsReturn = True
		Me._OFXY_0.BackColor = System.Drawing.SystemColors.Window
		Me._OFXY_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._OFXY_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._OFXY_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._OFXY_0.Location = New System.Drawing.Point(196, 122)
		Me._OFXY_0.MaxLength = 0
		Me._OFXY_0.Name = "_OFXY_0"
		Me._OFXY_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OFXY_0.Size = New System.Drawing.Size(49, 19)
		Me._OFXY_0.TabIndex = 27
		Me._OFXY_0.Text = "   0.0"
		'
		'BAIRT
		'
		Me.BAIRT.BackColor = System.Drawing.SystemColors.Window
		Me.BAIRT.Cursor = System.Windows.Forms.Cursors.Default
		Me.BAIRT.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BAIRT.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.BAIRT.Location = New System.Drawing.Point(194, 72)
		Me.BAIRT.Name = "BAIRT"
		Me.BAIRT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BAIRT.Size = New System.Drawing.Size(65, 20)
		Me.BAIRT.TabIndex = 24
		Me.BAIRT.TabStop = False
		Me.BAIRT.Text = "  縮尺倍率"
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.SystemColors.Control
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label32.Location = New System.Drawing.Point(264, 76)
		Me.Label32.Name = "Label32"
		Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label32.Size = New System.Drawing.Size(17, 17)
		Me.Label32.TabIndex = 358
		Me.Label32.Text = "倍"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(337, 124)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(25, 17)
		Me.Label7.TabIndex = 48
		Me.Label7.Text = "mm"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(248, 124)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(25, 17)
		Me.Label5.TabIndex = 47
		Me.Label5.Text = "mm"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(194, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(121, 19)
		Me.Label1.TabIndex = 31
		Me.Label1.Text = "図 面 名 称"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'AnaDisp
		'
		Me.AnaDisp.BackColor = System.Drawing.SystemColors.Control
		Me.AnaDisp.Cursor = System.Windows.Forms.Cursors.Default
		Me.AnaDisp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AnaDisp.Location = New System.Drawing.Point(196, 54)
		Me.AnaDisp.Name = "AnaDisp"
		Me.AnaDisp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AnaDisp.Size = New System.Drawing.Size(118, 17)
		Me.AnaDisp.TabIndex = 390
		Me.AnaDisp.Text = "穴印刷"
		Me.AnaDisp.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(283, 104)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(65, 17)
		Me.Label4.TabIndex = 26
		Me.Label4.Text = "オフセットＹ"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(194, 104)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(65, 17)
		Me.Label3.TabIndex = 25
		Me.Label3.Text = "オフセットＸ"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Check1
		'
		Me.Check1.AutoSize = True
		Me.Check1.Checked = True
		Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check1.Location = New System.Drawing.Point(1135, 221)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(146, 16)
		Me.Check1.TabIndex = 393
		Me.Check1.Text = "基板領域は全データ対象"
		Me.Check1.UseVisualStyleBackColor = True
		'
		'RND_F
		'
		Me.RND_F.BackColor = System.Drawing.SystemColors.Control
		Me.RND_F.Controls.Add(Me.SRC)
		Me.RND_F.Controls.Add(Me._ZH_1)
		Me.RND_F.Controls.Add(Me._ZH_0)
		Me.RND_F.Controls.Add(Me.Label6)
		Me.RND_F.Controls.Add(Me._LBL_18)
		Me.RND_F.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RND_F.Location = New System.Drawing.Point(677, 68)
		Me.RND_F.Name = "RND_F"
		Me.RND_F.Padding = New System.Windows.Forms.Padding(0)
		Me.RND_F.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RND_F.Size = New System.Drawing.Size(354, 41)
		Me.RND_F.TabIndex = 407
		Me.RND_F.TabStop = False
		Me.RND_F.Text = "  ランドの貫通範囲                       マーク種別   マーク印刷倍率"
		'
		'SRC
		'
		Me.SRC.BackColor = System.Drawing.SystemColors.Control
		Me.SRC.Cursor = System.Windows.Forms.Cursors.Default
		Me.SRC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SRC.Location = New System.Drawing.Point(163, 4)
		Me.SRC.Name = "SRC"
		Me.SRC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SRC.Size = New System.Drawing.Size(23, 35)
		Me.SRC.TabIndex = 126
		Me.SRC.Text = "検索"
		Me.SRC.UseVisualStyleBackColor = False
		'
		'_ZH_1
		'
		Me._ZH_1.AcceptsReturn = True
		Me._ZH_1.BackColor = System.Drawing.SystemColors.Window
		Me._ZH_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._ZH_1.Location = New System.Drawing.Point(135, 19)
		Me._ZH_1.MaxLength = 0
		Me._ZH_1.Name = "_ZH_1"
		Me._ZH_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_1.Size = New System.Drawing.Size(23, 19)
		Me._ZH_1.TabIndex = 82
		Me._ZH_1.TabStop = False
		Me._ZH_1.Text = " 4"
		Me._ZH_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_ZH_0
		'
		Me._ZH_0.AcceptsReturn = True
		Me._ZH_0.BackColor = System.Drawing.SystemColors.Window
		Me._ZH_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._ZH_0.Location = New System.Drawing.Point(108, 19)
		Me._ZH_0.MaxLength = 0
		Me._ZH_0.Name = "_ZH_0"
		Me._ZH_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_0.Size = New System.Drawing.Size(19, 19)
		Me._ZH_0.TabIndex = 80
		Me._ZH_0.TabStop = False
		Me._ZH_0.Text = " 1"
		Me._ZH_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(128, 21)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(7, 14)
		Me.Label6.TabIndex = 81
		Me.Label6.Text = "-"
		'
		'_LBL_18
		'
		Me._LBL_18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._LBL_18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._LBL_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._LBL_18.ForeColor = System.Drawing.SystemColors.ControlText
		Me._LBL_18.Location = New System.Drawing.Point(4, 18)
		Me._LBL_18.Name = "_LBL_18"
		Me._LBL_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LBL_18.Size = New System.Drawing.Size(98, 18)
		Me._LBL_18.TabIndex = 79
		Me._LBL_18.Text = "物理層番号"
		Me._LBL_18.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_ZH_2
		'
		Me._ZH_2.AcceptsReturn = True
		Me._ZH_2.BackColor = System.Drawing.SystemColors.Window
		Me._ZH_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_2.Location = New System.Drawing.Point(167, 41)
		Me._ZH_2.MaxLength = 0
		Me._ZH_2.Name = "_ZH_2"
		Me._ZH_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_2.Size = New System.Drawing.Size(29, 19)
		Me._ZH_2.TabIndex = 112
		Me._ZH_2.Text = " 1.0"
		'
		'_M_SYU_1
		'
		Me._M_SYU_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._M_SYU_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._M_SYU_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._M_SYU_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._M_SYU_1.Location = New System.Drawing.Point(143, 19)
		Me._M_SYU_1.Name = "_M_SYU_1"
		Me._M_SYU_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._M_SYU_1.Size = New System.Drawing.Size(33, 18)
		Me._M_SYU_1.TabIndex = 115
		Me._M_SYU_1.Text = "A-z"
		Me._M_SYU_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_M_SYU_0
		'
		Me._M_SYU_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._M_SYU_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._M_SYU_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._M_SYU_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._M_SYU_0.Location = New System.Drawing.Point(111, 19)
		Me._M_SYU_0.Name = "_M_SYU_0"
		Me._M_SYU_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._M_SYU_0.Size = New System.Drawing.Size(33, 18)
		Me._M_SYU_0.TabIndex = 114
		Me._M_SYU_0.Text = "部品"
		Me._M_SYU_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(111, 41)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(57, 18)
		Me.Label11.TabIndex = 111
		Me.Label11.Text = "印刷倍率"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'chkCDis
		'
		Me.chkCDis.BackColor = System.Drawing.SystemColors.Control
		Me.chkCDis.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCDis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCDis.Location = New System.Drawing.Point(814, 43)
		Me.chkCDis.Name = "chkCDis"
		Me.chkCDis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCDis.Size = New System.Drawing.Size(81, 17)
		Me.chkCDis.TabIndex = 408
		Me.chkCDis.Text = "表示画面"
		Me.chkCDis.UseVisualStyleBackColor = False
		Me.chkCDis.Visible = False
		'
		'ThrueFrm
		'
		Me.ThrueFrm.BackColor = System.Drawing.SystemColors.Control
		Me.ThrueFrm.Controls.Add(Me.ThrList)
		Me.ThrueFrm.Controls.Add(Me._ZH_2)
		Me.ThrueFrm.Controls.Add(Me._M_SYU_0)
		Me.ThrueFrm.Controls.Add(Me._M_SYU_1)
		Me.ThrueFrm.Controls.Add(Me.Label11)
		Me.ThrueFrm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ThrueFrm.Location = New System.Drawing.Point(1057, 45)
		Me.ThrueFrm.Name = "ThrueFrm"
		Me.ThrueFrm.Padding = New System.Windows.Forms.Padding(0)
		Me.ThrueFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ThrueFrm.Size = New System.Drawing.Size(225, 65)
		Me.ThrueFrm.TabIndex = 409
		Me.ThrueFrm.TabStop = False
		Me.ThrueFrm.Text = "ホール出力設定"
		'
		'ThrList
		'
		Me.ThrList.BackColor = System.Drawing.SystemColors.Window
		Me.ThrList.Cursor = System.Windows.Forms.Cursors.Default
		Me.ThrList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ThrList.Items.AddRange(New Object() {"1-6", "1-4", "2-6", "3-4"})
		Me.ThrList.Location = New System.Drawing.Point(8, 16)
		Me.ThrList.Name = "ThrList"
		Me.ThrList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ThrList.Size = New System.Drawing.Size(97, 46)
		Me.ThrList.TabIndex = 378
		'
		'MK1
		'
		Me.MK1.BackColor = System.Drawing.SystemColors.Control
		Me.MK1.Controls.Add(Me.CheckNTH)
		Me.MK1.Controls.Add(Me.Label2)
		Me.MK1.Controls.Add(Me._Comment_6)
		Me.MK1.Controls.Add(Me._Comment_5)
		Me.MK1.Controls.Add(Me._Comment_4)
		Me.MK1.Controls.Add(Me._Comment_3)
		Me.MK1.Controls.Add(Me._Comment_2)
		Me.MK1.Controls.Add(Me._Comment_1)
		Me.MK1.Controls.Add(Me._Comment_0)
		Me.MK1.Controls.Add(Me.v2)
		Me.MK1.Controls.Add(Me.MARK)
		Me.MK1.Controls.Add(Me._NTHM_6)
		Me.MK1.Controls.Add(Me._NTHM_5)
		Me.MK1.Controls.Add(Me._NTHM_4)
		Me.MK1.Controls.Add(Me._NTHM_3)
		Me.MK1.Controls.Add(Me._NTHM_2)
		Me.MK1.Controls.Add(Me._NTHM_1)
		Me.MK1.Controls.Add(Me._NTHM_0)
		Me.MK1.Controls.Add(Me._SUU_6)
		Me.MK1.Controls.Add(Me._SUU_5)
		Me.MK1.Controls.Add(Me._SUU_4)
		Me.MK1.Controls.Add(Me._SUU_3)
		Me.MK1.Controls.Add(Me._SUU_2)
		Me.MK1.Controls.Add(Me._SUU_1)
		Me.MK1.Controls.Add(Me._SUU_0)
		Me.MK1.Controls.Add(Me._KEI_6)
		Me.MK1.Controls.Add(Me._KEI_5)
		Me.MK1.Controls.Add(Me._KEI_4)
		Me.MK1.Controls.Add(Me._KEI_3)
		Me.MK1.Controls.Add(Me._KEI_2)
		Me.MK1.Controls.Add(Me._KEI_1)
		Me.MK1.Controls.Add(Me._KEI_0)
		Me.MK1.Controls.Add(Me._Label10_0)
		Me.MK1.Controls.Add(Me._Label8_0)
		Me.MK1.Controls.Add(Me.lb)
		Me.MK1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MK1.Location = New System.Drawing.Point(756, 321)
		Me.MK1.Name = "MK1"
		Me.MK1.Padding = New System.Windows.Forms.Padding(0)
		Me.MK1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MK1.Size = New System.Drawing.Size(312, 210)
		Me.MK1.TabIndex = 410
		Me.MK1.TabStop = False
		Me.MK1.Text = "穴図のマーク設定"
		Me.MK1.Visible = False
		'
		'CheckNTH
		'
		Me.CheckNTH.AutoSize = True
		Me.CheckNTH.Checked = True
		Me.CheckNTH.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckNTH.Location = New System.Drawing.Point(90, 188)
		Me.CheckNTH.Name = "CheckNTH"
		Me.CheckNTH.Size = New System.Drawing.Size(99, 16)
		Me.CheckNTH.TabIndex = 377
		Me.CheckNTH.Text = "NTHを印字する"
		Me.CheckNTH.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(178, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(115, 19)
		Me.Label2.TabIndex = 376
		Me.Label2.Text = "コメント"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Comment_6
		'
		Me._Comment_6.Location = New System.Drawing.Point(178, 160)
		Me._Comment_6.Name = "_Comment_6"
		Me._Comment_6.Size = New System.Drawing.Size(115, 19)
		Me._Comment_6.TabIndex = 375
		'
		'_Comment_5
		'
		Me._Comment_5.Location = New System.Drawing.Point(178, 140)
		Me._Comment_5.Name = "_Comment_5"
		Me._Comment_5.Size = New System.Drawing.Size(115, 19)
		Me._Comment_5.TabIndex = 374
		'
		'_Comment_4
		'
		Me._Comment_4.Location = New System.Drawing.Point(178, 120)
		Me._Comment_4.Name = "_Comment_4"
		Me._Comment_4.Size = New System.Drawing.Size(115, 19)
		Me._Comment_4.TabIndex = 373
		'
		'_Comment_3
		'
		Me._Comment_3.Location = New System.Drawing.Point(178, 100)
		Me._Comment_3.Name = "_Comment_3"
		Me._Comment_3.Size = New System.Drawing.Size(115, 19)
		Me._Comment_3.TabIndex = 372
		'
		'_Comment_2
		'
		Me._Comment_2.Location = New System.Drawing.Point(178, 80)
		Me._Comment_2.Name = "_Comment_2"
		Me._Comment_2.Size = New System.Drawing.Size(115, 19)
		Me._Comment_2.TabIndex = 371
		'
		'_Comment_1
		'
		Me._Comment_1.Location = New System.Drawing.Point(178, 60)
		Me._Comment_1.Name = "_Comment_1"
		Me._Comment_1.Size = New System.Drawing.Size(115, 19)
		Me._Comment_1.TabIndex = 370
		'
		'_Comment_0
		'
		Me._Comment_0.Location = New System.Drawing.Point(178, 40)
		Me._Comment_0.Name = "_Comment_0"
		Me._Comment_0.Size = New System.Drawing.Size(115, 19)
		Me._Comment_0.TabIndex = 369
		'
		'v2
		'
		Me.v2.Cursor = System.Windows.Forms.Cursors.Default
		Me.v2.LargeChange = 1
		Me.v2.Location = New System.Drawing.Point(297, 42)
		Me.v2.Maximum = 32767
		Me.v2.Name = "v2"
		Me.v2.Size = New System.Drawing.Size(13, 143)
		Me.v2.TabIndex = 57
		Me.v2.Visible = False
		'
		'MARK
		'
		Me.MARK.BackColor = System.Drawing.SystemColors.Window
		Me.MARK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.MARK.Controls.Add(Me._MARKAB_5)
		Me.MARK.Controls.Add(Me._MARKAB_4)
		Me.MARK.Controls.Add(Me._MARKAB_3)
		Me.MARK.Controls.Add(Me._MARKAB_2)
		Me.MARK.Controls.Add(Me._MARKAB_6)
		Me.MARK.Controls.Add(Me._MARKAB_1)
		Me.MARK.Controls.Add(Me._MARKAB_0)
		Me.MARK.Controls.Add(Me.MK)
		Me.MARK.Cursor = System.Windows.Forms.Cursors.Default
		Me.MARK.ForeColor = System.Drawing.Color.Black
		Me.MARK.Location = New System.Drawing.Point(144, 40)
		Me.MARK.Name = "MARK"
		Me.MARK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MARK.Size = New System.Drawing.Size(29, 145)
		Me.MARK.TabIndex = 56
		Me.MARK.TabStop = True
		'
		'_MARKAB_5
		'
		Me._MARKAB_5.AutoSize = True
		Me._MARKAB_5.Location = New System.Drawing.Point(0, 100)
		Me._MARKAB_5.Name = "_MARKAB_5"
		Me._MARKAB_5.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_5.TabIndex = 77
		Me._MARKAB_5.Text = "A"
		'
		'_MARKAB_4
		'
		Me._MARKAB_4.AutoSize = True
		Me._MARKAB_4.Location = New System.Drawing.Point(0, 80)
		Me._MARKAB_4.Name = "_MARKAB_4"
		Me._MARKAB_4.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_4.TabIndex = 77
		Me._MARKAB_4.Text = "A"
		'
		'_MARKAB_3
		'
		Me._MARKAB_3.AutoSize = True
		Me._MARKAB_3.Location = New System.Drawing.Point(0, 60)
		Me._MARKAB_3.Name = "_MARKAB_3"
		Me._MARKAB_3.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_3.TabIndex = 76
		Me._MARKAB_3.Text = "A"
		'
		'_MARKAB_2
		'
		Me._MARKAB_2.AutoSize = True
		Me._MARKAB_2.Location = New System.Drawing.Point(0, 40)
		Me._MARKAB_2.Name = "_MARKAB_2"
		Me._MARKAB_2.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_2.TabIndex = 75
		Me._MARKAB_2.Text = "A"
		'
		'_MARKAB_6
		'
		Me._MARKAB_6.AutoSize = True
		Me._MARKAB_6.Location = New System.Drawing.Point(0, 120)
		Me._MARKAB_6.Name = "_MARKAB_6"
		Me._MARKAB_6.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_6.TabIndex = 74
		Me._MARKAB_6.Text = "A"
		'
		'_MARKAB_1
		'
		Me._MARKAB_1.AutoSize = True
		Me._MARKAB_1.Location = New System.Drawing.Point(0, 20)
		Me._MARKAB_1.Name = "_MARKAB_1"
		Me._MARKAB_1.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_1.TabIndex = 74
		Me._MARKAB_1.Text = "A"
		'
		'_MARKAB_0
		'
		Me._MARKAB_0.AutoSize = True
		Me._MARKAB_0.Location = New System.Drawing.Point(0, 2)
		Me._MARKAB_0.Name = "_MARKAB_0"
		Me._MARKAB_0.Size = New System.Drawing.Size(13, 12)
		Me._MARKAB_0.TabIndex = 73
		Me._MARKAB_0.Text = "A"
		'
		'MK
		'
		Me.MK.BackColor = System.Drawing.Color.Transparent
		Me.MK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.MK.Cursor = System.Windows.Forms.Cursors.Default
		Me.MK.ForeColor = System.Drawing.Color.Black
		Me.MK.Location = New System.Drawing.Point(-1, -1)
		Me.MK.Name = "MK"
		Me.MK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MK.Size = New System.Drawing.Size(25, 21)
		Me.MK.TabIndex = 72
		'
		'_NTHM_6
		'
		Me._NTHM_6.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_6.Location = New System.Drawing.Point(110, 164)
		Me._NTHM_6.Name = "_NTHM_6"
		Me._NTHM_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_6.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_6.TabIndex = 368
		Me._NTHM_6.Text = "NTH"
		Me._NTHM_6.Visible = False
		'
		'_NTHM_5
		'
		Me._NTHM_5.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_5.Location = New System.Drawing.Point(110, 144)
		Me._NTHM_5.Name = "_NTHM_5"
		Me._NTHM_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_5.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_5.TabIndex = 367
		Me._NTHM_5.Text = "NTH"
		Me._NTHM_5.Visible = False
		'
		'_NTHM_4
		'
		Me._NTHM_4.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_4.Location = New System.Drawing.Point(110, 124)
		Me._NTHM_4.Name = "_NTHM_4"
		Me._NTHM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_4.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_4.TabIndex = 366
		Me._NTHM_4.Text = "NTH"
		Me._NTHM_4.Visible = False
		'
		'_NTHM_3
		'
		Me._NTHM_3.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_3.Location = New System.Drawing.Point(110, 104)
		Me._NTHM_3.Name = "_NTHM_3"
		Me._NTHM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_3.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_3.TabIndex = 365
		Me._NTHM_3.Text = "NTH"
		Me._NTHM_3.Visible = False
		'
		'_NTHM_2
		'
		Me._NTHM_2.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_2.Location = New System.Drawing.Point(110, 84)
		Me._NTHM_2.Name = "_NTHM_2"
		Me._NTHM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_2.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_2.TabIndex = 364
		Me._NTHM_2.Text = "NTH"
		Me._NTHM_2.Visible = False
		'
		'_NTHM_1
		'
		Me._NTHM_1.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_1.Location = New System.Drawing.Point(110, 64)
		Me._NTHM_1.Name = "_NTHM_1"
		Me._NTHM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_1.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_1.TabIndex = 363
		Me._NTHM_1.Text = "NTH"
		Me._NTHM_1.Visible = False
		'
		'_NTHM_0
		'
		Me._NTHM_0.BackColor = System.Drawing.SystemColors.Control
		Me._NTHM_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTHM_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTHM_0.Location = New System.Drawing.Point(110, 44)
		Me._NTHM_0.Name = "_NTHM_0"
		Me._NTHM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTHM_0.Size = New System.Drawing.Size(28, 11)
		Me._NTHM_0.TabIndex = 362
		Me._NTHM_0.Text = "NTH"
		Me._NTHM_0.Visible = False
		'
		'_SUU_6
		'
		Me._SUU_6.BackColor = System.Drawing.Color.White
		Me._SUU_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_6.Location = New System.Drawing.Point(56, 160)
		Me._SUU_6.Name = "_SUU_6"
		Me._SUU_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_6.Size = New System.Drawing.Size(49, 21)
		Me._SUU_6.TabIndex = 71
		Me._SUU_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_5
		'
		Me._SUU_5.BackColor = System.Drawing.Color.White
		Me._SUU_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_5.Location = New System.Drawing.Point(56, 140)
		Me._SUU_5.Name = "_SUU_5"
		Me._SUU_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_5.Size = New System.Drawing.Size(49, 21)
		Me._SUU_5.TabIndex = 70
		Me._SUU_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_4
		'
		Me._SUU_4.BackColor = System.Drawing.Color.White
		Me._SUU_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_4.Location = New System.Drawing.Point(56, 120)
		Me._SUU_4.Name = "_SUU_4"
		Me._SUU_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_4.Size = New System.Drawing.Size(49, 21)
		Me._SUU_4.TabIndex = 69
		Me._SUU_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_3
		'
		Me._SUU_3.BackColor = System.Drawing.Color.White
		Me._SUU_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_3.Location = New System.Drawing.Point(56, 100)
		Me._SUU_3.Name = "_SUU_3"
		Me._SUU_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_3.Size = New System.Drawing.Size(49, 21)
		Me._SUU_3.TabIndex = 68
		Me._SUU_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_2
		'
		Me._SUU_2.BackColor = System.Drawing.Color.White
		Me._SUU_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_2.Location = New System.Drawing.Point(56, 80)
		Me._SUU_2.Name = "_SUU_2"
		Me._SUU_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_2.Size = New System.Drawing.Size(49, 21)
		Me._SUU_2.TabIndex = 67
		Me._SUU_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_1
		'
		Me._SUU_1.BackColor = System.Drawing.Color.White
		Me._SUU_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_1.Location = New System.Drawing.Point(56, 60)
		Me._SUU_1.Name = "_SUU_1"
		Me._SUU_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_1.Size = New System.Drawing.Size(49, 21)
		Me._SUU_1.TabIndex = 66
		Me._SUU_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU_0
		'
		Me._SUU_0.BackColor = System.Drawing.Color.White
		Me._SUU_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU_0.Location = New System.Drawing.Point(56, 40)
		Me._SUU_0.Name = "_SUU_0"
		Me._SUU_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU_0.Size = New System.Drawing.Size(49, 21)
		Me._SUU_0.TabIndex = 65
		Me._SUU_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_6
		'
		Me._KEI_6.BackColor = System.Drawing.Color.White
		Me._KEI_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_6.Location = New System.Drawing.Point(8, 160)
		Me._KEI_6.Name = "_KEI_6"
		Me._KEI_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_6.Size = New System.Drawing.Size(49, 21)
		Me._KEI_6.TabIndex = 64
		Me._KEI_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_5
		'
		Me._KEI_5.BackColor = System.Drawing.Color.White
		Me._KEI_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_5.Location = New System.Drawing.Point(8, 140)
		Me._KEI_5.Name = "_KEI_5"
		Me._KEI_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_5.Size = New System.Drawing.Size(49, 21)
		Me._KEI_5.TabIndex = 63
		Me._KEI_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_4
		'
		Me._KEI_4.BackColor = System.Drawing.Color.White
		Me._KEI_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_4.Location = New System.Drawing.Point(8, 120)
		Me._KEI_4.Name = "_KEI_4"
		Me._KEI_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_4.Size = New System.Drawing.Size(49, 21)
		Me._KEI_4.TabIndex = 62
		Me._KEI_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_3
		'
		Me._KEI_3.BackColor = System.Drawing.Color.White
		Me._KEI_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_3.Location = New System.Drawing.Point(8, 100)
		Me._KEI_3.Name = "_KEI_3"
		Me._KEI_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_3.Size = New System.Drawing.Size(49, 21)
		Me._KEI_3.TabIndex = 61
		Me._KEI_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_2
		'
		Me._KEI_2.BackColor = System.Drawing.Color.White
		Me._KEI_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_2.Location = New System.Drawing.Point(8, 80)
		Me._KEI_2.Name = "_KEI_2"
		Me._KEI_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_2.Size = New System.Drawing.Size(49, 21)
		Me._KEI_2.TabIndex = 60
		Me._KEI_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_1
		'
		Me._KEI_1.BackColor = System.Drawing.Color.White
		Me._KEI_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_1.Location = New System.Drawing.Point(8, 60)
		Me._KEI_1.Name = "_KEI_1"
		Me._KEI_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_1.Size = New System.Drawing.Size(49, 21)
		Me._KEI_1.TabIndex = 59
		Me._KEI_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI_0
		'
		Me._KEI_0.BackColor = System.Drawing.Color.White
		Me._KEI_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI_0.Location = New System.Drawing.Point(8, 40)
		Me._KEI_0.Name = "_KEI_0"
		Me._KEI_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI_0.Size = New System.Drawing.Size(49, 21)
		Me._KEI_0.TabIndex = 58
		Me._KEI_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label10_0
		'
		Me._Label10_0.BackColor = System.Drawing.Color.White
		Me._Label10_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_0.Location = New System.Drawing.Point(137, 16)
		Me._Label10_0.Name = "_Label10_0"
		Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_0.Size = New System.Drawing.Size(41, 19)
		Me._Label10_0.TabIndex = 55
		Me._Label10_0.Text = "マーク"
		Me._Label10_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label8_0
		'
		Me._Label8_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label8_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label8_0.Location = New System.Drawing.Point(56, 16)
		Me._Label8_0.Name = "_Label8_0"
		Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_0.Size = New System.Drawing.Size(49, 19)
		Me._Label8_0.TabIndex = 54
		Me._Label8_0.Text = "個数"
		Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lb
		'
		Me.lb.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lb.Cursor = System.Windows.Forms.Cursors.Default
		Me.lb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lb.Location = New System.Drawing.Point(8, 16)
		Me.lb.Name = "lb"
		Me.lb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lb.Size = New System.Drawing.Size(49, 19)
		Me.lb.TabIndex = 53
		Me.lb.Text = "穴径"
		Me.lb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MK0
		'
		Me.MK0.BackColor = System.Drawing.SystemColors.Control
		Me.MK0.Controls.Add(Me.CheckNTH2)
		Me.MK0.Controls.Add(Me._Comment2_4)
		Me.MK0.Controls.Add(Me._Comment2_3)
		Me.MK0.Controls.Add(Me._Comment2_2)
		Me.MK0.Controls.Add(Me._Comment2_1)
		Me.MK0.Controls.Add(Me._Comment2_0)
		Me.MK0.Controls.Add(Me._IM_4)
		Me.MK0.Controls.Add(Me._IM_3)
		Me.MK0.Controls.Add(Me._IM_2)
		Me.MK0.Controls.Add(Me._IM_1)
		Me.MK0.Controls.Add(Me._IM_0)
		Me.MK0.Controls.Add(Me.V0)
		Me.MK0.Controls.Add(Me._NTH_4)
		Me.MK0.Controls.Add(Me._NTH_3)
		Me.MK0.Controls.Add(Me._NTH_2)
		Me.MK0.Controls.Add(Me._NTH_1)
		Me.MK0.Controls.Add(Me._NTH_0)
		Me.MK0.Controls.Add(Me._N0_4)
		Me.MK0.Controls.Add(Me._N0_3)
		Me.MK0.Controls.Add(Me._N0_2)
		Me.MK0.Controls.Add(Me._N0_1)
		Me.MK0.Controls.Add(Me._N0_0)
		Me.MK0.Controls.Add(Me._SUU0_4)
		Me.MK0.Controls.Add(Me._SUU0_3)
		Me.MK0.Controls.Add(Me._SUU0_2)
		Me.MK0.Controls.Add(Me._SUU0_1)
		Me.MK0.Controls.Add(Me._KEI0_4)
		Me.MK0.Controls.Add(Me._KEI0_3)
		Me.MK0.Controls.Add(Me._KEI0_2)
		Me.MK0.Controls.Add(Me._KEI0_1)
		Me.MK0.Controls.Add(Me._SUU0_0)
		Me.MK0.Controls.Add(Me._KEI0_0)
		Me.MK0.Controls.Add(Me._Label10_1)
		Me.MK0.Controls.Add(Me._Label9_1)
		Me.MK0.Controls.Add(Me._Label8_1)
		Me.MK0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MK0.Location = New System.Drawing.Point(433, 111)
		Me.MK0.Name = "MK0"
		Me.MK0.Padding = New System.Windows.Forms.Padding(0)
		Me.MK0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MK0.Size = New System.Drawing.Size(307, 275)
		Me.MK0.TabIndex = 411
		Me.MK0.TabStop = False
		Me.MK0.Text = "部品より穴図マーク設定"
		'
		'CheckNTH2
		'
		Me.CheckNTH2.AutoSize = True
		Me.CheckNTH2.Checked = True
		Me.CheckNTH2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckNTH2.Location = New System.Drawing.Point(21, 256)
		Me.CheckNTH2.Name = "CheckNTH2"
		Me.CheckNTH2.Size = New System.Drawing.Size(99, 16)
		Me.CheckNTH2.TabIndex = 378
		Me.CheckNTH2.Text = "NTHを印字する"
		Me.CheckNTH2.UseVisualStyleBackColor = True
		'
		'_Comment2_4
		'
		Me._Comment2_4.Location = New System.Drawing.Point(170, 220)
		Me._Comment2_4.Name = "_Comment2_4"
		Me._Comment2_4.Size = New System.Drawing.Size(115, 19)
		Me._Comment2_4.TabIndex = 374
		'
		'_Comment2_3
		'
		Me._Comment2_3.Location = New System.Drawing.Point(170, 176)
		Me._Comment2_3.Name = "_Comment2_3"
		Me._Comment2_3.Size = New System.Drawing.Size(115, 19)
		Me._Comment2_3.TabIndex = 373
		'
		'_Comment2_2
		'
		Me._Comment2_2.Location = New System.Drawing.Point(170, 132)
		Me._Comment2_2.Name = "_Comment2_2"
		Me._Comment2_2.Size = New System.Drawing.Size(115, 19)
		Me._Comment2_2.TabIndex = 372
		'
		'_Comment2_1
		'
		Me._Comment2_1.Location = New System.Drawing.Point(170, 88)
		Me._Comment2_1.Name = "_Comment2_1"
		Me._Comment2_1.Size = New System.Drawing.Size(115, 19)
		Me._Comment2_1.TabIndex = 371
		'
		'_Comment2_0
		'
		Me._Comment2_0.Location = New System.Drawing.Point(170, 44)
		Me._Comment2_0.Name = "_Comment2_0"
		Me._Comment2_0.Size = New System.Drawing.Size(115, 19)
		Me._Comment2_0.TabIndex = 370
		'
		'_IM_4
		'
		Me._IM_4.BackColor = System.Drawing.Color.White
		Me._IM_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM_4.Location = New System.Drawing.Point(126, 216)
		Me._IM_4.Name = "_IM_4"
		Me._IM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM_4.Size = New System.Drawing.Size(43, 43)
		Me._IM_4.TabIndex = 102
		Me._IM_4.TabStop = False
		'
		'_IM_3
		'
		Me._IM_3.BackColor = System.Drawing.Color.White
		Me._IM_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM_3.Location = New System.Drawing.Point(126, 172)
		Me._IM_3.Name = "_IM_3"
		Me._IM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM_3.Size = New System.Drawing.Size(43, 43)
		Me._IM_3.TabIndex = 101
		Me._IM_3.TabStop = False
		'
		'_IM_2
		'
		Me._IM_2.BackColor = System.Drawing.Color.White
		Me._IM_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM_2.Location = New System.Drawing.Point(126, 128)
		Me._IM_2.Name = "_IM_2"
		Me._IM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM_2.Size = New System.Drawing.Size(43, 43)
		Me._IM_2.TabIndex = 100
		Me._IM_2.TabStop = False
		'
		'_IM_1
		'
		Me._IM_1.BackColor = System.Drawing.Color.White
		Me._IM_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM_1.Location = New System.Drawing.Point(126, 84)
		Me._IM_1.Name = "_IM_1"
		Me._IM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM_1.Size = New System.Drawing.Size(43, 43)
		Me._IM_1.TabIndex = 99
		Me._IM_1.TabStop = False
		'
		'_IM_0
		'
		Me._IM_0.BackColor = System.Drawing.Color.White
		Me._IM_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM_0.Location = New System.Drawing.Point(126, 42)
		Me._IM_0.Name = "_IM_0"
		Me._IM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM_0.Size = New System.Drawing.Size(43, 41)
		Me._IM_0.TabIndex = 98
		Me._IM_0.TabStop = False
		'
		'V0
		'
		Me.V0.Cursor = System.Windows.Forms.Cursors.Default
		Me.V0.LargeChange = 1
		Me.V0.Location = New System.Drawing.Point(288, 42)
		Me.V0.Maximum = 32767
		Me.V0.Minimum = 1
		Me.V0.Name = "V0"
		Me.V0.Size = New System.Drawing.Size(15, 217)
		Me.V0.TabIndex = 87
		Me.V0.TabStop = True
		Me.V0.Value = 1
		Me.V0.Visible = False
		'
		'_NTH_4
		'
		Me._NTH_4.BackColor = System.Drawing.SystemColors.Control
		Me._NTH_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTH_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTH_4.Location = New System.Drawing.Point(32, 242)
		Me._NTH_4.Name = "_NTH_4"
		Me._NTH_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTH_4.Size = New System.Drawing.Size(28, 11)
		Me._NTH_4.TabIndex = 361
		Me._NTH_4.Text = "NTH"
		'
		'_NTH_3
		'
		Me._NTH_3.BackColor = System.Drawing.SystemColors.Control
		Me._NTH_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTH_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTH_3.Location = New System.Drawing.Point(32, 198)
		Me._NTH_3.Name = "_NTH_3"
		Me._NTH_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTH_3.Size = New System.Drawing.Size(28, 11)
		Me._NTH_3.TabIndex = 360
		Me._NTH_3.Text = "NTH"
		'
		'_NTH_2
		'
		Me._NTH_2.BackColor = System.Drawing.SystemColors.Control
		Me._NTH_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTH_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTH_2.Location = New System.Drawing.Point(32, 154)
		Me._NTH_2.Name = "_NTH_2"
		Me._NTH_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTH_2.Size = New System.Drawing.Size(28, 11)
		Me._NTH_2.TabIndex = 359
		Me._NTH_2.Text = "NTH"
		'
		'_NTH_1
		'
		Me._NTH_1.BackColor = System.Drawing.SystemColors.Control
		Me._NTH_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTH_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTH_1.Location = New System.Drawing.Point(32, 110)
		Me._NTH_1.Name = "_NTH_1"
		Me._NTH_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTH_1.Size = New System.Drawing.Size(28, 11)
		Me._NTH_1.TabIndex = 358
		Me._NTH_1.Text = "NTH"
		'
		'_NTH_0
		'
		Me._NTH_0.BackColor = System.Drawing.SystemColors.Control
		Me._NTH_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._NTH_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._NTH_0.Location = New System.Drawing.Point(32, 66)
		Me._NTH_0.Name = "_NTH_0"
		Me._NTH_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._NTH_0.Size = New System.Drawing.Size(28, 11)
		Me._NTH_0.TabIndex = 357
		Me._NTH_0.Text = "NTH"
		'
		'_N0_4
		'
		Me._N0_4.BackColor = System.Drawing.SystemColors.Control
		Me._N0_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._N0_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N0_4.Location = New System.Drawing.Point(2, 226)
		Me._N0_4.Name = "_N0_4"
		Me._N0_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N0_4.Size = New System.Drawing.Size(17, 11)
		Me._N0_4.TabIndex = 121
		Me._N0_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N0_3
		'
		Me._N0_3.BackColor = System.Drawing.SystemColors.Control
		Me._N0_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._N0_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N0_3.Location = New System.Drawing.Point(2, 180)
		Me._N0_3.Name = "_N0_3"
		Me._N0_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N0_3.Size = New System.Drawing.Size(17, 11)
		Me._N0_3.TabIndex = 120
		Me._N0_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N0_2
		'
		Me._N0_2.BackColor = System.Drawing.SystemColors.Control
		Me._N0_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._N0_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N0_2.Location = New System.Drawing.Point(2, 138)
		Me._N0_2.Name = "_N0_2"
		Me._N0_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N0_2.Size = New System.Drawing.Size(17, 11)
		Me._N0_2.TabIndex = 119
		Me._N0_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N0_1
		'
		Me._N0_1.BackColor = System.Drawing.SystemColors.Control
		Me._N0_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._N0_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N0_1.Location = New System.Drawing.Point(2, 92)
		Me._N0_1.Name = "_N0_1"
		Me._N0_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N0_1.Size = New System.Drawing.Size(17, 11)
		Me._N0_1.TabIndex = 118
		Me._N0_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N0_0
		'
		Me._N0_0.BackColor = System.Drawing.SystemColors.Control
		Me._N0_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._N0_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N0_0.Location = New System.Drawing.Point(2, 48)
		Me._N0_0.Name = "_N0_0"
		Me._N0_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N0_0.Size = New System.Drawing.Size(17, 11)
		Me._N0_0.TabIndex = 117
		Me._N0_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU0_4
		'
		Me._SUU0_4.BackColor = System.Drawing.Color.White
		Me._SUU0_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU0_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU0_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU0_4.Location = New System.Drawing.Point(76, 220)
		Me._SUU0_4.Name = "_SUU0_4"
		Me._SUU0_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU0_4.Size = New System.Drawing.Size(49, 21)
		Me._SUU0_4.TabIndex = 97
		Me._SUU0_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU0_3
		'
		Me._SUU0_3.BackColor = System.Drawing.Color.White
		Me._SUU0_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU0_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU0_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU0_3.Location = New System.Drawing.Point(76, 176)
		Me._SUU0_3.Name = "_SUU0_3"
		Me._SUU0_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU0_3.Size = New System.Drawing.Size(49, 21)
		Me._SUU0_3.TabIndex = 96
		Me._SUU0_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU0_2
		'
		Me._SUU0_2.BackColor = System.Drawing.Color.White
		Me._SUU0_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU0_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU0_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU0_2.Location = New System.Drawing.Point(76, 132)
		Me._SUU0_2.Name = "_SUU0_2"
		Me._SUU0_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU0_2.Size = New System.Drawing.Size(49, 21)
		Me._SUU0_2.TabIndex = 95
		Me._SUU0_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU0_1
		'
		Me._SUU0_1.BackColor = System.Drawing.Color.White
		Me._SUU0_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU0_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU0_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU0_1.Location = New System.Drawing.Point(76, 88)
		Me._SUU0_1.Name = "_SUU0_1"
		Me._SUU0_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU0_1.Size = New System.Drawing.Size(49, 21)
		Me._SUU0_1.TabIndex = 94
		Me._SUU0_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI0_4
		'
		Me._KEI0_4.BackColor = System.Drawing.Color.White
		Me._KEI0_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI0_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI0_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI0_4.Location = New System.Drawing.Point(20, 220)
		Me._KEI0_4.Name = "_KEI0_4"
		Me._KEI0_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI0_4.Size = New System.Drawing.Size(55, 21)
		Me._KEI0_4.TabIndex = 93
		Me._KEI0_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI0_3
		'
		Me._KEI0_3.BackColor = System.Drawing.Color.White
		Me._KEI0_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI0_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI0_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI0_3.Location = New System.Drawing.Point(20, 176)
		Me._KEI0_3.Name = "_KEI0_3"
		Me._KEI0_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI0_3.Size = New System.Drawing.Size(55, 21)
		Me._KEI0_3.TabIndex = 92
		Me._KEI0_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI0_2
		'
		Me._KEI0_2.BackColor = System.Drawing.Color.White
		Me._KEI0_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI0_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI0_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI0_2.Location = New System.Drawing.Point(20, 132)
		Me._KEI0_2.Name = "_KEI0_2"
		Me._KEI0_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI0_2.Size = New System.Drawing.Size(55, 21)
		Me._KEI0_2.TabIndex = 91
		Me._KEI0_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI0_1
		'
		Me._KEI0_1.BackColor = System.Drawing.Color.White
		Me._KEI0_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI0_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI0_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI0_1.Location = New System.Drawing.Point(20, 88)
		Me._KEI0_1.Name = "_KEI0_1"
		Me._KEI0_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI0_1.Size = New System.Drawing.Size(55, 21)
		Me._KEI0_1.TabIndex = 90
		Me._KEI0_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_SUU0_0
		'
		Me._SUU0_0.BackColor = System.Drawing.Color.White
		Me._SUU0_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._SUU0_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._SUU0_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._SUU0_0.Location = New System.Drawing.Point(76, 44)
		Me._SUU0_0.Name = "_SUU0_0"
		Me._SUU0_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SUU0_0.Size = New System.Drawing.Size(49, 21)
		Me._SUU0_0.TabIndex = 89
		Me._SUU0_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_KEI0_0
		'
		Me._KEI0_0.BackColor = System.Drawing.Color.White
		Me._KEI0_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._KEI0_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._KEI0_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._KEI0_0.Location = New System.Drawing.Point(20, 44)
		Me._KEI0_0.Name = "_KEI0_0"
		Me._KEI0_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._KEI0_0.Size = New System.Drawing.Size(55, 21)
		Me._KEI0_0.TabIndex = 88
		Me._KEI0_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label10_1
		'
		Me._Label10_1.BackColor = System.Drawing.Color.White
		Me._Label10_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_1.Location = New System.Drawing.Point(125, 18)
		Me._Label10_1.Name = "_Label10_1"
		Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_1.Size = New System.Drawing.Size(43, 19)
		Me._Label10_1.TabIndex = 86
		Me._Label10_1.Text = "マーク"
		Me._Label10_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label9_1
		'
		Me._Label9_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label9_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label9_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label9_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label9_1.Location = New System.Drawing.Point(76, 18)
		Me._Label9_1.Name = "_Label9_1"
		Me._Label9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label9_1.Size = New System.Drawing.Size(49, 19)
		Me._Label9_1.TabIndex = 85
		Me._Label9_1.Text = "個 数"
		Me._Label9_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label8_1
		'
		Me._Label8_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label8_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label8_1.Location = New System.Drawing.Point(20, 18)
		Me._Label8_1.Name = "_Label8_1"
		Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_1.Size = New System.Drawing.Size(55, 19)
		Me._Label8_1.TabIndex = 84
		Me._Label8_1.Text = "穴 径"
		Me._Label8_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MK01
		'
		Me.MK01.BackColor = System.Drawing.SystemColors.Control
		Me.MK01.Controls.Add(Me._IM0_4)
		Me.MK01.Controls.Add(Me._IM0_3)
		Me.MK01.Controls.Add(Me._IM0_2)
		Me.MK01.Controls.Add(Me._IM0_1)
		Me.MK01.Controls.Add(Me._IM0_0)
		Me.MK01.Controls.Add(Me.V01)
		Me.MK01.Controls.Add(Me._N01_4)
		Me.MK01.Controls.Add(Me._N01_3)
		Me.MK01.Controls.Add(Me._N01_2)
		Me.MK01.Controls.Add(Me._N01_1)
		Me.MK01.Controls.Add(Me._N01_0)
		Me.MK01.Controls.Add(Me._Label10_2)
		Me.MK01.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MK01.Location = New System.Drawing.Point(1074, 312)
		Me.MK01.Name = "MK01"
		Me.MK01.Padding = New System.Windows.Forms.Padding(0)
		Me.MK01.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MK01.Size = New System.Drawing.Size(89, 263)
		Me.MK01.TabIndex = 412
		Me.MK01.TabStop = False
		Me.MK01.Text = "部品選択"
		Me.MK01.Visible = False
		'
		'_IM0_4
		'
		Me._IM0_4.BackColor = System.Drawing.SystemColors.Window
		Me._IM0_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM0_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM0_4.Location = New System.Drawing.Point(19, 216)
		Me._IM0_4.Name = "_IM0_4"
		Me._IM0_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM0_4.Size = New System.Drawing.Size(43, 43)
		Me._IM0_4.TabIndex = 110
		Me._IM0_4.TabStop = False
		'
		'_IM0_3
		'
		Me._IM0_3.BackColor = System.Drawing.Color.White
		Me._IM0_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM0_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM0_3.Location = New System.Drawing.Point(19, 172)
		Me._IM0_3.Name = "_IM0_3"
		Me._IM0_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM0_3.Size = New System.Drawing.Size(43, 43)
		Me._IM0_3.TabIndex = 109
		Me._IM0_3.TabStop = False
		'
		'_IM0_2
		'
		Me._IM0_2.BackColor = System.Drawing.Color.White
		Me._IM0_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM0_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM0_2.Location = New System.Drawing.Point(19, 128)
		Me._IM0_2.Name = "_IM0_2"
		Me._IM0_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM0_2.Size = New System.Drawing.Size(43, 43)
		Me._IM0_2.TabIndex = 108
		Me._IM0_2.TabStop = False
		'
		'_IM0_1
		'
		Me._IM0_1.BackColor = System.Drawing.Color.White
		Me._IM0_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM0_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM0_1.Location = New System.Drawing.Point(19, 84)
		Me._IM0_1.Name = "_IM0_1"
		Me._IM0_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM0_1.Size = New System.Drawing.Size(43, 43)
		Me._IM0_1.TabIndex = 107
		Me._IM0_1.TabStop = False
		'
		'_IM0_0
		'
		Me._IM0_0.BackColor = System.Drawing.Color.White
		Me._IM0_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._IM0_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._IM0_0.Location = New System.Drawing.Point(19, 40)
		Me._IM0_0.Name = "_IM0_0"
		Me._IM0_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._IM0_0.Size = New System.Drawing.Size(43, 43)
		Me._IM0_0.TabIndex = 106
		Me._IM0_0.TabStop = False
		'
		'V01
		'
		Me.V01.Cursor = System.Windows.Forms.Cursors.Default
		Me.V01.LargeChange = 1
		Me.V01.Location = New System.Drawing.Point(68, 44)
		Me.V01.Maximum = 32767
		Me.V01.Minimum = 1
		Me.V01.Name = "V01"
		Me.V01.Size = New System.Drawing.Size(15, 213)
		Me.V01.TabIndex = 105
		Me.V01.TabStop = True
		Me.V01.Value = 1
		Me.V01.Visible = False
		'
		'_N01_4
		'
		Me._N01_4.BackColor = System.Drawing.SystemColors.Control
		Me._N01_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._N01_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N01_4.Location = New System.Drawing.Point(3, 233)
		Me._N01_4.Name = "_N01_4"
		Me._N01_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N01_4.Size = New System.Drawing.Size(17, 11)
		Me._N01_4.TabIndex = 116
		Me._N01_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N01_3
		'
		Me._N01_3.BackColor = System.Drawing.SystemColors.Control
		Me._N01_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._N01_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N01_3.Location = New System.Drawing.Point(3, 189)
		Me._N01_3.Name = "_N01_3"
		Me._N01_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N01_3.Size = New System.Drawing.Size(17, 11)
		Me._N01_3.TabIndex = 115
		Me._N01_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N01_2
		'
		Me._N01_2.BackColor = System.Drawing.SystemColors.Control
		Me._N01_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._N01_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N01_2.Location = New System.Drawing.Point(3, 145)
		Me._N01_2.Name = "_N01_2"
		Me._N01_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N01_2.Size = New System.Drawing.Size(17, 11)
		Me._N01_2.TabIndex = 114
		Me._N01_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N01_1
		'
		Me._N01_1.BackColor = System.Drawing.SystemColors.Control
		Me._N01_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._N01_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N01_1.Location = New System.Drawing.Point(3, 101)
		Me._N01_1.Name = "_N01_1"
		Me._N01_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N01_1.Size = New System.Drawing.Size(17, 11)
		Me._N01_1.TabIndex = 113
		Me._N01_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_N01_0
		'
		Me._N01_0.BackColor = System.Drawing.SystemColors.Control
		Me._N01_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._N01_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._N01_0.Location = New System.Drawing.Point(3, 57)
		Me._N01_0.Name = "_N01_0"
		Me._N01_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._N01_0.Size = New System.Drawing.Size(17, 11)
		Me._N01_0.TabIndex = 112
		Me._N01_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Label10_2
		'
		Me._Label10_2.BackColor = System.Drawing.Color.White
		Me._Label10_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label10_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_2.Location = New System.Drawing.Point(6, 18)
		Me._Label10_2.Name = "_Label10_2"
		Me._Label10_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_2.Size = New System.Drawing.Size(67, 19)
		Me._Label10_2.TabIndex = 111
		Me._Label10_2.Text = "マーク"
		Me._Label10_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MK2
		'
		Me.MK2.BackColor = System.Drawing.SystemColors.Control
		Me.MK2.Controls.Add(Me.MARK2)
		Me.MK2.Controls.Add(Me.V3)
		Me.MK2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MK2.Location = New System.Drawing.Point(1188, 270)
		Me.MK2.Name = "MK2"
		Me.MK2.Padding = New System.Windows.Forms.Padding(0)
		Me.MK2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MK2.Size = New System.Drawing.Size(53, 261)
		Me.MK2.TabIndex = 413
		Me.MK2.TabStop = False
		Me.MK2.Text = "選 択"
		Me.MK2.Visible = False
		'
		'MARK2
		'
		Me.MARK2.BackColor = System.Drawing.Color.White
		Me.MARK2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.MARK2.Controls.Add(Me.LB2)
		Me.MARK2.Cursor = System.Windows.Forms.Cursors.Default
		Me.MARK2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MARK2.Location = New System.Drawing.Point(8, 12)
		Me.MARK2.Name = "MARK2"
		Me.MARK2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MARK2.Size = New System.Drawing.Size(35, 222)
		Me.MARK2.TabIndex = 51
		Me.MARK2.TabStop = True
		'
		'LB2
		'
		Me.LB2.BackColor = System.Drawing.Color.Transparent
		Me.LB2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LB2.Cursor = System.Windows.Forms.Cursors.Default
		Me.LB2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LB2.Location = New System.Drawing.Point(1, 4)
		Me.LB2.Name = "LB2"
		Me.LB2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LB2.Size = New System.Drawing.Size(29, 27)
		Me.LB2.TabIndex = 73
		'
		'V3
		'
		Me.V3.Cursor = System.Windows.Forms.Cursors.Default
		Me.V3.LargeChange = 1
		Me.V3.Location = New System.Drawing.Point(4, 240)
		Me.V3.Maximum = 7
		Me.V3.Minimum = 1
		Me.V3.Name = "V3"
		Me.V3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.V3.Size = New System.Drawing.Size(47, 17)
		Me.V3.TabIndex = 50
		Me.V3.Value = 1
		'
		'SouAsLayer
		'
		Me.SouAsLayer.AutoSize = True
		Me.SouAsLayer.Location = New System.Drawing.Point(860, 21)
		Me.SouAsLayer.Name = "SouAsLayer"
		Me.SouAsLayer.Size = New System.Drawing.Size(100, 16)
		Me.SouAsLayer.TabIndex = 414
		Me.SouAsLayer.Text = "層別レイヤ出力"
		Me.SouAsLayer.UseVisualStyleBackColor = True
		'
		'LayerNameAdd
		'
		Me.LayerNameAdd.AutoSize = True
		Me.LayerNameAdd.Location = New System.Drawing.Point(890, 43)
		Me.LayerNameAdd.Name = "LayerNameAdd"
		Me.LayerNameAdd.Size = New System.Drawing.Size(133, 16)
		Me.LayerNameAdd.TabIndex = 416
		Me.LayerNameAdd.Text = "レイヤ名に層名称付加"
		Me.LayerNameAdd.UseVisualStyleBackColor = True
		'
		'CheckPart_LND
		'
		Me.CheckPart_LND.Location = New System.Drawing.Point(977, 12)
		Me.CheckPart_LND.Name = "CheckPart_LND"
		Me.CheckPart_LND.Size = New System.Drawing.Size(134, 17)
		Me.CheckPart_LND.TabIndex = 417
		Me.CheckPart_LND.Text = "部品ランドのみ印刷"
		Me.CheckPart_LND.UseVisualStyleBackColor = True
		'
		'Waku_Only
		'
		Me.Waku_Only.Location = New System.Drawing.Point(1110, 11)
		Me.Waku_Only.Name = "Waku_Only"
		Me.Waku_Only.Size = New System.Drawing.Size(108, 21)
		Me.Waku_Only.TabIndex = 418
		Me.Waku_Only.Text = "輪郭線のみ"
		Me.Waku_Only.UseVisualStyleBackColor = True
		'
		'Print_Proc
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(1280, 749)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Waku_Only)
		Me.Controls.Add(Me.CheckPart_LND)
		Me.Controls.Add(Me.LayerNameAdd)
		Me.Controls.Add(Me.SouAsLayer)
		Me.Controls.Add(Me.ZumenSet_FRM)
		Me.Controls.Add(Me.MK2)
		Me.Controls.Add(Me.MK01)
		Me.Controls.Add(Me.MK0)
		Me.Controls.Add(Me.MK1)
		Me.Controls.Add(Me.ThrueFrm)
		Me.Controls.Add(Me.chkCDis)
		Me.Controls.Add(Me.RND_F)
		Me.Controls.Add(Me.PRIPARA)
		Me.Controls.Add(Me.PutTarget)
		Me.Controls.Add(Me.picLayout)
		Me.Controls.Add(Me.HOLE_Pname)
		Me.Controls.Add(Me.Pen_Frm)
		Me.Controls.Add(Me.Color_Frm)
		Me.Controls.Add(Me.ZumenList_FRM)
		Me.Controls.Add(Me.cmbHTbl)
		Me.Controls.Add(Me.lblHTbl)
		Me.Controls.Add(Me.chkSuppress)
		Me.Controls.Add(Me.chkHPGL)
		Me.Controls.Add(Me.chkLayout)
		Me.Controls.Add(Me.chkComment)
		Me.Controls.Add(Me._box_2)
		Me.Controls.Add(Me._box_1)
		Me.Controls.Add(Me._box_0)
		Me.Controls.Add(Me.CMD_PRE)
		Me.Controls.Add(Me.CMD_END)
		Me.Controls.Add(Me.CMD_PRI)
		Me.Controls.Add(Me._CMD_L_S_0)
		Me.Controls.Add(Me._CMD_L_S_1)
		Me.Controls.Add(Me.CMD_COLOR)
		Me.Controls.Add(Me.CMD_HPGL)
		Me.Controls.Add(Me.cmdDefault)
		Me.Name = "Print_Proc"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ZumenList_FRM.ResumeLayout(False)
		Me.Pmark_Frm.ResumeLayout(False)
		Me.Pmark_Frm.PerformLayout()
		Me.OFBAI_Frm.ResumeLayout(False)
		Me.OFBAI_Frm.PerformLayout()
		Me.Color_Frm.ResumeLayout(False)
		Me.Pen_Frm.ResumeLayout(False)
		Me.Pen_Frm.PerformLayout()
		Me.HOLE_Pname.ResumeLayout(False)
		Me.picLayout.ResumeLayout(False)
		Me.picLayout.PerformLayout()
		Me.ZumenSet_FRM.ResumeLayout(False)
		Me.ZumenSet_FRM.PerformLayout()
		Me.PRIPARA.ResumeLayout(False)
		Me.PRIPARA.PerformLayout()
		Me.RND_F.ResumeLayout(False)
		Me.RND_F.PerformLayout()
		Me.ThrueFrm.ResumeLayout(False)
		Me.ThrueFrm.PerformLayout()
		Me.MK1.ResumeLayout(False)
		Me.MK1.PerformLayout()
		Me.MARK.ResumeLayout(False)
		Me.MARK.PerformLayout()
		Me.MK0.ResumeLayout(False)
		Me.MK0.PerformLayout()
		CType(Me._IM_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MK01.ResumeLayout(False)
		CType(Me._IM0_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM0_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM0_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM0_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._IM0_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MK2.ResumeLayout(False)
		Me.MARK2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
