Partial Class MIRACLE_1
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MIRACLE_1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdJunction = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me._a_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_150 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_151 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_152 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_8 = New System.Windows.Forms.ToolStripMenuItem
        Me._PRI_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._PRI_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._PRI_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._PRI_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_9 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_10 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_20 = New System.Windows.Forms.ToolStripSeparator
        Me._a1_30 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_35 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_50 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_52 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_54 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_60 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_65 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_40 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_67 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_68 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_70 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_71 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_79 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_80 = New System.Windows.Forms.ToolStripSeparator
        Me._a1_90 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_Setting = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_HoleView = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_100 = New System.Windows.Forms.ToolStripSeparator
        Me._a1_89 = New System.Windows.Forms.ToolStripMenuItem
        Me._a1_200 = New System.Windows.Forms.ToolStripSeparator
        Me._a1_900 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_5 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_6 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_7 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_8 = New System.Windows.Forms.ToolStripSeparator
        Me._a2_9 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_10 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_11 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_15 = New System.Windows.Forms.ToolStripSeparator
        Me._a2_16 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_20 = New System.Windows.Forms.ToolStripSeparator
        Me._a2_30 = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_40 = New System.Windows.Forms.ToolStripMenuItem
        Me._lay_list = New System.Windows.Forms.ToolStripMenuItem
        Me._lay_normal = New System.Windows.Forms.ToolStripMenuItem
        Me._lay_lay = New System.Windows.Forms.ToolStripMenuItem
        Me._a2_50 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_5 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_6 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_7 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_10 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_20 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_21 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_30 = New System.Windows.Forms.ToolStripMenuItem
        Me._a3_32 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_5 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_9 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_10 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_11 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_12 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_14 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_15 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_16 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_20 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_22 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_23 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_24 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_25 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_27 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_28 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_comp = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_mask = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_mask_view = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_mask_change = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_mask_in = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_mask_clear = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_29 = New System.Windows.Forms.ToolStripSeparator
        Me._a5_30 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_40 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_50 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_60 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_69 = New System.Windows.Forms.ToolStripSeparator
        Me._a5_70 = New System.Windows.Forms.ToolStripMenuItem
        Me._a5_71 = New System.Windows.Forms.ToolStripMenuItem
        Me._a_6 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_10 = New System.Windows.Forms.ToolStripSeparator
        Me._a6_11 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_15 = New System.Windows.Forms.ToolStripSeparator
        Me._a6_20 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_30 = New System.Windows.Forms.ToolStripMenuItem
        Me._a6_40 = New System.Windows.Forms.ToolStripMenuItem
        Me.DecimalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChengeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Extension = New System.Windows.Forms.ToolStripMenuItem
        Me.DXF_IN = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.imlNormal2 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.menu_name = New System.Windows.Forms.ToolStripStatusLabel
        Me.msg = New System.Windows.Forms.ToolStripStatusLabel
        Me.msg1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.bairitu = New System.Windows.Forms.ToolStripStatusLabel
        Me.bai_txt = New System.Windows.Forms.ToolStripStatusLabel
        Me.ZH_LB = New System.Windows.Forms.ToolStripStatusLabel
        Me.zahyo_xy = New System.Windows.Forms.ToolStripStatusLabel
        Me.tss_llchange = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tbrButton = New ExtToolStrip
        Me.Open = New System.Windows.Forms.ToolStripSplitButton
        Me._tbrButton_Button1_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu12 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu4 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu5 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu6 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu7 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu8 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu11 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu9 = New System.Windows.Forms.ToolStripMenuItem
        Me._tbrButton_Button1_ButtonMenu10 = New System.Windows.Forms.ToolStripMenuItem
        Me.Print = New System.Windows.Forms.ToolStripButton
        Me.Save = New System.Windows.Forms.ToolStripButton
        Me._tbrButton_Button4 = New System.Windows.Forms.ToolStripSeparator
        Me.ZoomInRyou = New System.Windows.Forms.ToolStripButton
        Me.ZoomIn = New System.Windows.Forms.ToolStripButton
        Me.ZoomOut = New System.Windows.Forms.ToolStripButton
        Me.View = New System.Windows.Forms.ToolStripButton
        Me.ViewMode = New System.Windows.Forms.ToolStripButton
        Me._3D = New System.Windows.Forms.ToolStripButton
        Me._3D_PARTS = New System.Windows.Forms.ToolStripButton
        Me._tbrButton_Button11 = New System.Windows.Forms.ToolStripSeparator
        Me.Conduction = New System.Windows.Forms.ToolStripButton
        Me._Property = New System.Windows.Forms.ToolStripButton
        Me.Net = New System.Windows.Forms.ToolStripButton
        Me.NetLST = New System.Windows.Forms.ToolStripButton
        Me.Rats = New System.Windows.Forms.ToolStripButton
        Me.PartNet = New System.Windows.Forms.ToolStripButton
        Me.SigNet = New System.Windows.Forms.ToolStripButton
        Me.VGDisp = New System.Windows.Forms.ToolStripButton
        Me.Parts = New System.Windows.Forms.ToolStripButton
        Me.Find = New System.Windows.Forms.ToolStripButton
        Me.FindParts = New System.Windows.Forms.ToolStripButton
        Me._tbrButton_Button22 = New System.Windows.Forms.ToolStripSeparator
        Me.Aperture = New System.Windows.Forms.ToolStripButton
        Me.Measure = New System.Windows.Forms.ToolStripButton
        Me.Edit = New System.Windows.Forms.ToolStripButton
        Me.SurfaceChange = New System.Windows.Forms.ToolStripButton
        Me.DefColChange = New System.Windows.Forms.ToolStripButton
        Me.Capture = New System.Windows.Forms.ToolStripButton
        Me.Comparison = New System.Windows.Forms.ToolStripButton
        Me._tbrButton_Button26 = New System.Windows.Forms.ToolStripSeparator
        Me.SIMYU = New System.Windows.Forms.ToolStripButton
        Me.Plist = New System.Windows.Forms.ToolStripButton
        Me.PartCol = New System.Windows.Forms.ToolStripButton
        Me.PartOnOff = New System.Windows.Forms.ToolStripButton
        Me.HoleOnOff = New System.Windows.Forms.ToolStripButton
        Me._tbrButton_Button16_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me.F_COL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._F_COL_0 = New System.Windows.Forms.Label
        Me.L_COL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._L_COL_0 = New System.Windows.Forms.Label
        Me.PRI = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a1 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a2 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a3 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a5 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.a6 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.sou = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me._sou_0 = New System.Windows.Forms.CheckBox
        Me.L = New System.Windows.Forms.Label
        Me.F = New System.Windows.Forms.Label
        Me.vs1 = New System.Windows.Forms.VScrollBar
        Me.lstViewLay = New System.Windows.Forms.ListBox
        Me.DISP_ON = New System.Windows.Forms.Button
        Me.DISP_OFF = New System.Windows.Forms.Button
        Me.BH_T = New CBButton
        Me.BH_B = New CBButton
        Me.yoko = New System.Windows.Forms.Panel
        Me.pnl_LayListChenge = New System.Windows.Forms.Panel
        Me._btnLay_2 = New System.Windows.Forms.Button
        Me._btnLay_1 = New System.Windows.Forms.Button
        Me._btnLay_0 = New System.Windows.Forms.Button
        Me.sldRef = New System.Windows.Forms.TrackBar
        Me.FRDisp = New System.Windows.Forms.Button
        Me.cmd_kyusyu = New System.Windows.Forms.Button
        Me.ue = New System.Windows.Forms.Panel
        Me.SSTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.GRD_CMB = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GDI_CMD = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._GDI_CMD_0 = New System.Windows.Forms.Label
        Me._GDI_CMD_1 = New System.Windows.Forms.Label
        Me.GRDframe = New System.Windows.Forms.Panel
        Me.ViewLayerPanel = New System.Windows.Forms.Panel
        Me.LayerList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me._CMS_LayerList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._ll_cms_add = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_cms_allview = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_sel_view = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_name_change = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_cms_del = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_sepa = New System.Windows.Forms.ToolStripSeparator
        Me._ll_sig_add = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_CheckMode = New System.Windows.Forms.ToolStripMenuItem
        Me._ll_sepa2 = New System.Windows.Forms.ToolStripSeparator
        Me._ll_Property = New System.Windows.Forms.ToolStripMenuItem
        Me.VLP_SubPanel = New System.Windows.Forms.Panel
        Me.sldRef2 = New System.Windows.Forms.TrackBar
        Me.btn_ldldel = New System.Windows.Forms.Button
        Me.btn_ldladd = New System.Windows.Forms.Button
        Me.cmb_ldllist = New System.Windows.Forms.ComboBox
        Me.BH_B2 = New CBButton
        Me.BH_T2 = New CBButton
        Me.pWk_dw = New System.Windows.Forms.Panel
        Me.OpenFileTab = New System.Windows.Forms.TabControl
        Me.sita = New System.Windows.Forms.Panel
        Me.WSCL1 = New System.Windows.Forms.HScrollBar
        Me.OPRT = New System.Windows.Forms.Label
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Line3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.HBAR = New System.Windows.Forms.Panel
        Me.HSCL1 = New System.Windows.Forms.VScrollBar
        Me.MainMenuTab = New PCBMainMenu_TAB
        Me.pnl_NetDisp = New System.Windows.Forms.Panel
        Me._net_3 = New System.Windows.Forms.Button
        Me._net_2 = New System.Windows.Forms.Button
        Me._net_1 = New System.Windows.Forms.Button
        Me._net_0 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.tbrButton.SuspendLayout()
        CType(Me.F_COL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L_COL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.yoko.SuspendLayout()
        Me.pnl_LayListChenge.SuspendLayout()
        CType(Me.sldRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GDI_CMD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRDframe.SuspendLayout()
        Me.ViewLayerPanel.SuspendLayout()
        Me._CMS_LayerList.SuspendLayout()
        Me.VLP_SubPanel.SuspendLayout()
        CType(Me.sldRef2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pWk_dw.SuspendLayout()
        Me.sita.SuspendLayout()
        Me.HBAR.SuspendLayout()
        Me.pnl_NetDisp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'cmdJunction
        '
        Me.cmdJunction.BackColor = System.Drawing.SystemColors.Control
        Me.cmdJunction.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdJunction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdJunction.Image = CType(resources.GetObject("cmdJunction.Image"), System.Drawing.Image)
        Me.cmdJunction.Location = New System.Drawing.Point(0, 106)
        Me.cmdJunction.Name = "cmdJunction"
        Me.cmdJunction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdJunction.Size = New System.Drawing.Size(136, 25)
        Me.cmdJunction.TabIndex = 32
        Me.cmdJunction.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdJunction, "層群表示と各層表示を切り替えます")
        Me.cmdJunction.UseVisualStyleBackColor = True
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a_0, Me._a_1, Me._a_2, Me._a_3, Me._a_4, Me._a_5, Me._a_6, Me.ToolStripMenuItem_Extension})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 103)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainMenu1.Size = New System.Drawing.Size(1179, 24)
        Me.MainMenu1.TabIndex = 34
        '
        '_a_0
        '
        Me.a.SetIndex(Me._a_0, CType(0, Short))
        Me._a_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a1_0, Me._a1_150, Me._a1_151, Me._a1_152, Me._a1_1, Me._a1_8, Me._a1_9, Me._a1_10, Me._a1_20, Me._a1_30, Me._a1_35, Me._a1_50, Me._a1_52, Me._a1_54, Me._a1_60, Me._a1_65, Me._a1_40, Me._a1_67, Me._a1_68, Me._a1_70, Me._a1_71, Me._a1_79, Me._a1_80, Me._a1_90, Me._a1_Setting, Me._a1_HoleView, Me._a1_100, Me._a1_89, Me._a1_200, Me._a1_900})
        Me._a_0.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_0.Name = "_a_0"
        Me._a_0.Size = New System.Drawing.Size(67, 20)
        Me._a_0.Text = "ファイル(&F)"
        '
        '_a1_0
        '
        Me.a1.SetIndex(Me._a1_0, CType(0, Short))
        Me._a1_0.Name = "_a1_0"
        Me._a1_0.Size = New System.Drawing.Size(267, 22)
        Me._a1_0.Text = "新規基板作成(&K)..."
        '
        '_a1_150
        '
        Me.a1.SetIndex(Me._a1_150, CType(150, Short))
        Me._a1_150.Name = "_a1_150"
        Me._a1_150.Size = New System.Drawing.Size(267, 22)
        Me._a1_150.Text = "開く(&E)..."
        '
        '_a1_151
        '
        Me.a1.SetIndex(Me._a1_151, CType(151, Short))
        Me._a1_151.Name = "_a1_151"
        Me._a1_151.Size = New System.Drawing.Size(267, 22)
        Me._a1_151.Text = "保存(&R)..."
        '
        '_a1_152
        '
        Me.a1.SetIndex(Me._a1_152, CType(152, Short))
        Me._a1_152.Name = "_a1_152"
        Me._a1_152.Size = New System.Drawing.Size(267, 22)
        Me._a1_152.Text = "上書き保存"
        '
        '_a1_1
        '
        Me.a1.SetIndex(Me._a1_1, CType(1, Short))
        Me._a1_1.Name = "_a1_1"
        Me._a1_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me._a1_1.Size = New System.Drawing.Size(267, 22)
        Me._a1_1.Text = "基板データの解凍・読込み(&O)..."
        '
        '_a1_8
        '
        Me.a1.SetIndex(Me._a1_8, CType(8, Short))
        Me._a1_8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._PRI_0, Me._PRI_1, Me._PRI_2, Me._PRI_3})
        Me._a1_8.Enabled = False
        Me._a1_8.Name = "_a1_8"
        Me._a1_8.Size = New System.Drawing.Size(267, 22)
        Me._a1_8.Text = "イメージ印刷(&P)"
        '
        '_PRI_0
        '
        Me.PRI.SetIndex(Me._PRI_0, CType(0, Short))
        Me._PRI_0.Name = "_PRI_0"
        Me._PRI_0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me._PRI_0.Size = New System.Drawing.Size(245, 22)
        Me._PRI_0.Text = "全体画面イメージ印刷(&P)..."
        '
        '_PRI_1
        '
        Me._PRI_1.Enabled = False
        Me.PRI.SetIndex(Me._PRI_1, CType(1, Short))
        Me._PRI_1.Name = "_PRI_1"
        Me._PRI_1.Size = New System.Drawing.Size(245, 22)
        Me._PRI_1.Text = "部分表示印刷"
        Me._PRI_1.Visible = False
        '
        '_PRI_2
        '
        Me.PRI.SetIndex(Me._PRI_2, CType(2, Short))
        Me._PRI_2.Name = "_PRI_2"
        Me._PRI_2.Size = New System.Drawing.Size(245, 22)
        Me._PRI_2.Text = "連 続 印 刷(&C)..."
        '
        '_PRI_3
        '
        Me._PRI_3.Enabled = False
        Me.PRI.SetIndex(Me._PRI_3, CType(3, Short))
        Me._PRI_3.Name = "_PRI_3"
        Me._PRI_3.Size = New System.Drawing.Size(245, 22)
        Me._PRI_3.Text = "展開図印刷"
        Me._PRI_3.Visible = False
        '
        '_a1_9
        '
        Me.a1.SetIndex(Me._a1_9, CType(9, Short))
        Me._a1_9.Name = "_a1_9"
        Me._a1_9.Size = New System.Drawing.Size(267, 22)
        Me._a1_9.Text = "穴図出力(&H)..."
        Me._a1_9.Visible = False
        '
        '_a1_10
        '
        Me.a1.SetIndex(Me._a1_10, CType(10, Short))
        Me._a1_10.Name = "_a1_10"
        Me._a1_10.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me._a1_10.Size = New System.Drawing.Size(267, 22)
        Me._a1_10.Text = "基板データの圧縮・保存(&S)..."
        '
        '_a1_20
        '
        Me._a1_20.Name = "_a1_20"
        Me._a1_20.Size = New System.Drawing.Size(264, 6)
        '
        '_a1_30
        '
        Me.a1.SetIndex(Me._a1_30, CType(30, Short))
        Me._a1_30.Name = "_a1_30"
        Me._a1_30.Size = New System.Drawing.Size(267, 22)
        Me._a1_30.Text = "PWSデータ入力(&W)..."
        Me._a1_30.Visible = False
        '
        '_a1_35
        '
        Me.a1.SetIndex(Me._a1_35, CType(35, Short))
        Me._a1_35.Name = "_a1_35"
        Me._a1_35.Size = New System.Drawing.Size(267, 22)
        Me._a1_35.Text = "BDデータ入力(&B)..."
        Me._a1_35.Visible = False
        '
        '_a1_50
        '
        Me.a1.SetIndex(Me._a1_50, CType(50, Short))
        Me._a1_50.Name = "_a1_50"
        Me._a1_50.Size = New System.Drawing.Size(267, 22)
        Me._a1_50.Text = "デザインファイル入力(&D)..."
        Me._a1_50.Visible = False
        '
        '_a1_52
        '
        Me.a1.SetIndex(Me._a1_52, CType(52, Short))
        Me._a1_52.Name = "_a1_52"
        Me._a1_52.Size = New System.Drawing.Size(267, 22)
        Me._a1_52.Text = "EXPデータ入力(&T)..."
        Me._a1_52.Visible = False
        '
        '_a1_54
        '
        Me.a1.SetIndex(Me._a1_54, CType(54, Short))
        Me._a1_54.Name = "_a1_54"
        Me._a1_54.Size = New System.Drawing.Size(267, 22)
        Me._a1_54.Text = "ALGデータ入力(&C)..."
        Me._a1_54.Visible = False
        '
        '_a1_60
        '
        Me.a1.SetIndex(Me._a1_60, CType(60, Short))
        Me._a1_60.Name = "_a1_60"
        Me._a1_60.Size = New System.Drawing.Size(267, 22)
        Me._a1_60.Text = "ガーバーデータ入力(&G)..."
        '
        '_a1_65
        '
        Me.a1.SetIndex(Me._a1_65, CType(65, Short))
        Me._a1_65.Name = "_a1_65"
        Me._a1_65.Size = New System.Drawing.Size(267, 22)
        Me._a1_65.Text = "ガーバーデータ入力（追加）(&A)..."
        '
        '_a1_40
        '
        Me.a1.SetIndex(Me._a1_40, CType(40, Short))
        Me._a1_40.Name = "_a1_40"
        Me._a1_40.Size = New System.Drawing.Size(267, 22)
        Me._a1_40.Text = "ＮＣデータ入力(&N)..."
        Me._a1_40.Visible = False
        '
        '_a1_67
        '
        Me.a1.SetIndex(Me._a1_67, CType(67, Short))
        Me._a1_67.Name = "_a1_67"
        Me._a1_67.Size = New System.Drawing.Size(267, 22)
        Me._a1_67.Text = "マウントデータ入力(&M)..."
        Me._a1_67.Visible = False
        '
        '_a1_68
        '
        Me.a1.SetIndex(Me._a1_68, CType(68, Short))
        Me._a1_68.Name = "_a1_68"
        Me._a1_68.Size = New System.Drawing.Size(267, 22)
        Me._a1_68.Text = "マウントデータ出力(&U)..."
        Me._a1_68.Visible = False
        '
        '_a1_70
        '
        Me.a1.SetIndex(Me._a1_70, CType(70, Short))
        Me._a1_70.Name = "_a1_70"
        Me._a1_70.Size = New System.Drawing.Size(267, 22)
        Me._a1_70.Text = "DXFファイル入力(&F)..."
        Me._a1_70.Visible = False
        '
        '_a1_71
        '
        Me.a1.SetIndex(Me._a1_71, CType(71, Short))
        Me._a1_71.Name = "_a1_71"
        Me._a1_71.Size = New System.Drawing.Size(267, 22)
        Me._a1_71.Text = "DXFファイル出力(&F)..."
        '
        '_a1_79
        '
        Me.a1.SetIndex(Me._a1_79, CType(79, Short))
        Me._a1_79.Name = "_a1_79"
        Me._a1_79.Size = New System.Drawing.Size(267, 22)
        Me._a1_79.Text = "イメージデータ入力(&I)..."
        '
        '_a1_80
        '
        Me._a1_80.Name = "_a1_80"
        Me._a1_80.Size = New System.Drawing.Size(264, 6)
        '
        '_a1_90
        '
        Me.a1.SetIndex(Me._a1_90, CType(90, Short))
        Me._a1_90.Name = "_a1_90"
        Me._a1_90.Size = New System.Drawing.Size(267, 22)
        Me._a1_90.Text = "層名称の設定(&L)..."
        '
        '_a1_Setting
        '
        Me._a1_Setting.Name = "_a1_Setting"
        Me._a1_Setting.Size = New System.Drawing.Size(267, 22)
        Me._a1_Setting.Text = "環境設定"
        '
        '_a1_HoleView
        '
        Me._a1_HoleView.Enabled = False
        Me._a1_HoleView.Name = "_a1_HoleView"
        Me._a1_HoleView.Size = New System.Drawing.Size(267, 22)
        Me._a1_HoleView.Text = "貫通範囲のマーク表示"
        '
        '_a1_100
        '
        Me._a1_100.Name = "_a1_100"
        Me._a1_100.Size = New System.Drawing.Size(264, 6)
        '
        '_a1_89
        '
        Me.a1.SetIndex(Me._a1_89, CType(89, Short))
        Me._a1_89.Name = "_a1_89"
        Me._a1_89.Size = New System.Drawing.Size(267, 22)
        Me._a1_89.Text = "基板を閉じる"
        Me._a1_89.Visible = False
        '
        '_a1_200
        '
        Me._a1_200.Name = "_a1_200"
        Me._a1_200.Size = New System.Drawing.Size(264, 6)
        '
        '_a1_900
        '
        Me.a1.SetIndex(Me._a1_900, CType(900, Short))
        Me._a1_900.Name = "_a1_900"
        Me._a1_900.Size = New System.Drawing.Size(267, 22)
        Me._a1_900.Text = "処理終了(&X)"
        '
        '_a_1
        '
        Me._a_1.Enabled = False
        Me.a.SetIndex(Me._a_1, CType(1, Short))
        Me._a_1.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_1.Name = "_a_1"
        Me._a_1.Size = New System.Drawing.Size(67, 20)
        Me._a_1.Text = "   編  集   "
        Me._a_1.Visible = False
        '
        '_a_2
        '
        Me.a.SetIndex(Me._a_2, CType(2, Short))
        Me._a_2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a2_0, Me._a2_1, Me._a2_2, Me._a2_3, Me._a2_4, Me._a2_5, Me._a2_6, Me._a2_7, Me._a2_8, Me._a2_9, Me._a2_10, Me._a2_11, Me._a2_15, Me._a2_16, Me._a2_20, Me._a2_30, Me._a2_40, Me._a2_50})
        Me._a_2.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_2.Name = "_a_2"
        Me._a_2.Size = New System.Drawing.Size(58, 20)
        Me._a_2.Text = "表示(&V)"
        '
        '_a2_0
        '
        Me.a2.SetIndex(Me._a2_0, CType(0, Short))
        Me._a2_0.Name = "_a2_0"
        Me._a2_0.Size = New System.Drawing.Size(261, 22)
        Me._a2_0.Text = "拡  大 (+)"
        '
        '_a2_1
        '
        Me.a2.SetIndex(Me._a2_1, CType(1, Short))
        Me._a2_1.Name = "_a2_1"
        Me._a2_1.Size = New System.Drawing.Size(261, 22)
        Me._a2_1.Text = "縮  小 (-)"
        '
        '_a2_2
        '
        Me.a2.SetIndex(Me._a2_2, CType(2, Short))
        Me._a2_2.Name = "_a2_2"
        Me._a2_2.Size = New System.Drawing.Size(261, 22)
        Me._a2_2.Text = "領域拡大(&A)"
        '
        '_a2_3
        '
        Me.a2.SetIndex(Me._a2_3, CType(3, Short))
        Me._a2_3.Name = "_a2_3"
        Me._a2_3.Size = New System.Drawing.Size(261, 22)
        Me._a2_3.Text = "再表示 (H)"
        '
        '_a2_4
        '
        Me.a2.SetIndex(Me._a2_4, CType(4, Short))
        Me._a2_4.Name = "_a2_4"
        Me._a2_4.Size = New System.Drawing.Size(261, 22)
        Me._a2_4.Text = "線幅なし表示 (L)"
        '
        '_a2_5
        '
        Me.a2.SetIndex(Me._a2_5, CType(5, Short))
        Me._a2_5.Name = "_a2_5"
        Me._a2_5.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me._a2_5.Size = New System.Drawing.Size(261, 22)
        Me._a2_5.Text = "HOME位置で表示 (Home)"
        '
        '_a2_6
        '
        Me.a2.SetIndex(Me._a2_6, CType(6, Short))
        Me._a2_6.Name = "_a2_6"
        Me._a2_6.Size = New System.Drawing.Size(261, 22)
        Me._a2_6.Text = "３次元表示(&D)"
        '
        '_a2_7
        '
        Me.a2.SetIndex(Me._a2_7, CType(7, Short))
        Me._a2_7.Name = "_a2_7"
        Me._a2_7.Size = New System.Drawing.Size(261, 22)
        Me._a2_7.Text = "差分表示"
        Me._a2_7.Visible = False
        '
        '_a2_8
        '
        Me._a2_8.Name = "_a2_8"
        Me._a2_8.Size = New System.Drawing.Size(258, 6)
        Me._a2_8.Visible = False
        '
        '_a2_9
        '
        Me.a2.SetIndex(Me._a2_9, CType(9, Short))
        Me._a2_9.Name = "_a2_9"
        Me._a2_9.Size = New System.Drawing.Size(261, 22)
        Me._a2_9.Text = "表示層群の設定"
        Me._a2_9.Visible = False
        '
        '_a2_10
        '
        Me.a2.SetIndex(Me._a2_10, CType(10, Short))
        Me._a2_10.Name = "_a2_10"
        Me._a2_10.Size = New System.Drawing.Size(261, 22)
        Me._a2_10.Text = "現在画面をHOME位置に設定 "
        Me._a2_10.Visible = False
        '
        '_a2_11
        '
        Me.a2.SetIndex(Me._a2_11, CType(11, Short))
        Me._a2_11.Name = "_a2_11"
        Me._a2_11.Size = New System.Drawing.Size(261, 22)
        Me._a2_11.Text = "層ブリンク表示(&Y)"
        Me._a2_11.Visible = False
        '
        '_a2_15
        '
        Me._a2_15.Name = "_a2_15"
        Me._a2_15.Size = New System.Drawing.Size(258, 6)
        '
        '_a2_16
        '
        Me.a2.SetIndex(Me._a2_16, CType(16, Short))
        Me._a2_16.Name = "_a2_16"
        Me._a2_16.Size = New System.Drawing.Size(261, 22)
        Me._a2_16.Text = "半田面視表示"
        '
        '_a2_20
        '
        Me._a2_20.Name = "_a2_20"
        Me._a2_20.Size = New System.Drawing.Size(258, 6)
        '
        '_a2_30
        '
        Me.a2.SetIndex(Me._a2_30, CType(30, Short))
        Me._a2_30.Name = "_a2_30"
        Me._a2_30.Size = New System.Drawing.Size(261, 22)
        Me._a2_30.Text = "ツールバー(&T)"
        '
        '_a2_40
        '
        Me.a2.SetIndex(Me._a2_40, CType(40, Short))
        Me._a2_40.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._lay_list, Me._lay_normal, Me._lay_lay})
        Me._a2_40.Name = "_a2_40"
        Me._a2_40.Size = New System.Drawing.Size(261, 22)
        Me._a2_40.Text = "表示層バー"
        '
        '_lay_list
        '
        Me._lay_list.Checked = True
        Me._lay_list.CheckState = System.Windows.Forms.CheckState.Checked
        Me._lay_list.Name = "_lay_list"
        Me._lay_list.Size = New System.Drawing.Size(147, 22)
        Me._lay_list.Text = "表示層群リスト"
        '
        '_lay_normal
        '
        Me._lay_normal.Name = "_lay_normal"
        Me._lay_normal.Size = New System.Drawing.Size(147, 22)
        Me._lay_normal.Text = "論理層ボタン"
        '
        '_lay_lay
        '
        Me._lay_lay.Name = "_lay_lay"
        Me._lay_lay.Size = New System.Drawing.Size(147, 22)
        Me._lay_lay.Text = "レイヤーリスト"
        Me._lay_lay.Visible = False
        '
        '_a2_50
        '
        Me.a2.SetIndex(Me._a2_50, CType(50, Short))
        Me._a2_50.Name = "_a2_50"
        Me._a2_50.Size = New System.Drawing.Size(261, 22)
        Me._a2_50.Text = "ステイタスバー"
        Me._a2_50.Visible = False
        '
        '_a_3
        '
        Me.a.SetIndex(Me._a_3, CType(3, Short))
        Me._a_3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a3_0, Me._a3_1, Me._a3_2, Me._a3_3, Me._a3_4, Me._a3_5, Me._a3_6, Me._a3_7, Me._a3_10, Me._a3_20, Me._a3_21, Me._a3_30, Me._a3_32})
        Me._a_3.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_3.Name = "_a_3"
        Me._a_3.Size = New System.Drawing.Size(54, 20)
        Me._a_3.Text = "情報(&I)"
        '
        '_a3_0
        '
        Me.a3.SetIndex(Me._a3_0, CType(0, Short))
        Me._a3_0.Name = "_a3_0"
        Me._a3_0.Size = New System.Drawing.Size(209, 22)
        Me._a3_0.Text = "同電位＆端子情報表示(&C)"
        '
        '_a3_1
        '
        Me.a3.SetIndex(Me._a3_1, CType(1, Short))
        Me._a3_1.Name = "_a3_1"
        Me._a3_1.Size = New System.Drawing.Size(209, 22)
        Me._a3_1.Text = "図形属性表示(&P)"
        '
        '_a3_2
        '
        Me.a3.SetIndex(Me._a3_2, CType(2, Short))
        Me._a3_2.Name = "_a3_2"
        Me._a3_2.Size = New System.Drawing.Size(209, 22)
        Me._a3_2.Text = "ネット情報による検索(&N)"
        '
        '_a3_3
        '
        Me.a3.SetIndex(Me._a3_3, CType(3, Short))
        Me._a3_3.Name = "_a3_3"
        Me._a3_3.Size = New System.Drawing.Size(209, 22)
        Me._a3_3.Text = "ラッツネスト(&R)"
        '
        '_a3_4
        '
        Me.a3.SetIndex(Me._a3_4, CType(4, Short))
        Me._a3_4.Name = "_a3_4"
        Me._a3_4.Size = New System.Drawing.Size(209, 22)
        Me._a3_4.Text = "部品ネット表示"
        '
        '_a3_5
        '
        Me.a3.SetIndex(Me._a3_5, CType(5, Short))
        Me._a3_5.Name = "_a3_5"
        Me._a3_5.Size = New System.Drawing.Size(209, 22)
        Me._a3_5.Text = "信号ネット表示(&G)"
        '
        '_a3_6
        '
        Me.a3.SetIndex(Me._a3_6, CType(6, Short))
        Me._a3_6.Name = "_a3_6"
        Me._a3_6.Size = New System.Drawing.Size(209, 22)
        Me._a3_6.Text = "Ｖ・Ｇ端子表示(&V)"
        '
        '_a3_7
        '
        Me.a3.SetIndex(Me._a3_7, CType(7, Short))
        Me._a3_7.Name = "_a3_7"
        Me._a3_7.Size = New System.Drawing.Size(209, 22)
        Me._a3_7.Text = "使用部品一覧表(&U)..."
        '
        '_a3_10
        '
        Me.a3.SetIndex(Me._a3_10, CType(10, Short))
        Me._a3_10.Name = "_a3_10"
        Me._a3_10.Size = New System.Drawing.Size(209, 22)
        Me._a3_10.Text = "ネット情報表示(&L)"
        '
        '_a3_20
        '
        Me.a3.SetIndex(Me._a3_20, CType(20, Short))
        Me._a3_20.Name = "_a3_20"
        Me._a3_20.Size = New System.Drawing.Size(209, 22)
        Me._a3_20.Text = "配置部品検索(&F)"
        '
        '_a3_21
        '
        Me.a3.SetIndex(Me._a3_21, CType(21, Short))
        Me._a3_21.Name = "_a3_21"
        Me._a3_21.Size = New System.Drawing.Size(209, 22)
        Me._a3_21.Text = "部品名検索(&B)"
        '
        '_a3_30
        '
        Me.a3.SetIndex(Me._a3_30, CType(30, Short))
        Me._a3_30.Name = "_a3_30"
        Me._a3_30.Size = New System.Drawing.Size(209, 22)
        Me._a3_30.Text = "基板レポート(&K)"
        '
        '_a3_32
        '
        Me.a3.SetIndex(Me._a3_32, CType(32, Short))
        Me._a3_32.Name = "_a3_32"
        Me._a3_32.Size = New System.Drawing.Size(209, 22)
        Me._a3_32.Text = "Dコード＆STコード検索(&S)"
        '
        '_a_4
        '
        Me._a_4.Enabled = False
        Me.a.SetIndex(Me._a_4, CType(4, Short))
        Me._a_4.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_4.Name = "_a_4"
        Me._a_4.Size = New System.Drawing.Size(73, 20)
        Me._a_4.Text = "   Ｄコード   "
        Me._a_4.Visible = False
        '
        '_a_5
        '
        Me.a.SetIndex(Me._a_5, CType(5, Short))
        Me._a_5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a5_9, Me._a5_10, Me._a5_11, Me._a5_12, Me._a5_14, Me._a5_15, Me._a5_16, Me._a5_20, Me._a5_22, Me._a5_23, Me._a5_24, Me._a5_25, Me._a5_27, Me._a5_28, Me._a5_comp, Me._a5_mask, Me._a5_29, Me._a5_30, Me._a5_40, Me._a5_50, Me._a5_60, Me._a5_69, Me._a5_70, Me._a5_71})
        Me._a_5.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_5.Name = "_a_5"
        Me._a_5.Size = New System.Drawing.Size(83, 20)
        Me._a_5.Text = "補助機能(&A)"
        '
        '_a5_9
        '
        Me.a5.SetIndex(Me._a5_9, CType(9, Short))
        Me._a5_9.Name = "_a5_9"
        Me._a5_9.Size = New System.Drawing.Size(244, 22)
        Me._a5_9.Text = "フラッシュデータからランド生成(&F)"
        '
        '_a5_10
        '
        Me.a5.SetIndex(Me._a5_10, CType(10, Short))
        Me._a5_10.Name = "_a5_10"
        Me._a5_10.Size = New System.Drawing.Size(244, 22)
        Me._a5_10.Text = "距離測定(&M)"
        '
        '_a5_11
        '
        Me.a5.SetIndex(Me._a5_11, CType(11, Short))
        Me._a5_11.Name = "_a5_11"
        Me._a5_11.Size = New System.Drawing.Size(244, 22)
        Me._a5_11.Text = "バッチＤＲＣ処理(&R)..."
        Me._a5_11.Visible = False
        '
        '_a5_12
        '
        Me.a5.SetIndex(Me._a5_12, CType(12, Short))
        Me._a5_12.Name = "_a5_12"
        Me._a5_12.Size = New System.Drawing.Size(244, 22)
        Me._a5_12.Text = "銅箔の面積計算(&O)..."
        Me._a5_12.Visible = False
        '
        '_a5_14
        '
        Me.a5.SetIndex(Me._a5_14, CType(14, Short))
        Me._a5_14.Name = "_a5_14"
        Me._a5_14.Size = New System.Drawing.Size(244, 22)
        Me._a5_14.Text = "物理層の設定(&P)..."
        Me._a5_14.Visible = False
        '
        '_a5_15
        '
        Me.a5.SetIndex(Me._a5_15, CType(15, Short))
        Me._a5_15.Name = "_a5_15"
        Me._a5_15.Size = New System.Drawing.Size(244, 22)
        Me._a5_15.Text = "アパーチャ・テーブル設定(&A)..."
        '
        '_a5_16
        '
        Me.a5.SetIndex(Me._a5_16, CType(16, Short))
        Me._a5_16.Name = "_a5_16"
        Me._a5_16.Size = New System.Drawing.Size(244, 22)
        Me._a5_16.Text = "スタック・テーブル設定(&S)..."
        '
        '_a5_20
        '
        Me.a5.SetIndex(Me._a5_20, CType(20, Short))
        Me._a5_20.Name = "_a5_20"
        Me._a5_20.Size = New System.Drawing.Size(244, 22)
        Me._a5_20.Text = "表示層群の設定(&L)..."
        Me._a5_20.Visible = False
        '
        '_a5_22
        '
        Me.a5.SetIndex(Me._a5_22, CType(22, Short))
        Me._a5_22.Name = "_a5_22"
        Me._a5_22.Size = New System.Drawing.Size(244, 22)
        Me._a5_22.Text = "現在画面をHOME位置に設定(&H)"
        Me._a5_22.Visible = False
        '
        '_a5_23
        '
        Me._a5_23.CheckOnClick = True
        Me.a5.SetIndex(Me._a5_23, CType(23, Short))
        Me._a5_23.Name = "_a5_23"
        Me._a5_23.Size = New System.Drawing.Size(244, 22)
        Me._a5_23.Text = "電源・グランド面有効"
        '
        '_a5_24
        '
        Me.a5.SetIndex(Me._a5_24, CType(24, Short))
        Me._a5_24.Name = "_a5_24"
        Me._a5_24.Size = New System.Drawing.Size(244, 22)
        Me._a5_24.Text = "クロスカーソル(&U)"
        '
        '_a5_25
        '
        Me.a5.SetIndex(Me._a5_25, CType(25, Short))
        Me._a5_25.Name = "_a5_25"
        Me._a5_25.Size = New System.Drawing.Size(244, 22)
        Me._a5_25.Text = "表示設定(&F)..."
        '
        '_a5_27
        '
        Me.a5.SetIndex(Me._a5_27, CType(27, Short))
        Me._a5_27.Name = "_a5_27"
        Me._a5_27.Size = New System.Drawing.Size(244, 22)
        Me._a5_27.Text = "層名称設定(&N)..."
        Me._a5_27.Visible = False
        '
        '_a5_28
        '
        Me.a5.SetIndex(Me._a5_28, CType(28, Short))
        Me._a5_28.Name = "_a5_28"
        Me._a5_28.Size = New System.Drawing.Size(244, 22)
        Me._a5_28.Text = "部品表入力(&B)..."
        '
        '_a5_comp
        '
        Me._a5_comp.Name = "_a5_comp"
        Me._a5_comp.Size = New System.Drawing.Size(244, 22)
        Me._a5_comp.Text = "基板データ照合"
        '
        '_a5_mask
        '
        Me._a5_mask.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a5_mask_view, Me._a5_mask_change, Me._a5_mask_in, Me._a5_mask_clear})
        Me._a5_mask.Name = "_a5_mask"
        Me._a5_mask.Size = New System.Drawing.Size(244, 22)
        Me._a5_mask.Text = "マスク処理"
        Me._a5_mask.Visible = False
        '
        '_a5_mask_view
        '
        Me._a5_mask_view.Name = "_a5_mask_view"
        Me._a5_mask_view.Size = New System.Drawing.Size(159, 22)
        Me._a5_mask_view.Text = "マスク処理の表示"
        '
        '_a5_mask_change
        '
        Me._a5_mask_change.Name = "_a5_mask_change"
        Me._a5_mask_change.Size = New System.Drawing.Size(159, 22)
        Me._a5_mask_change.Text = "マスク反転"
        '
        '_a5_mask_in
        '
        Me._a5_mask_in.Name = "_a5_mask_in"
        Me._a5_mask_in.Size = New System.Drawing.Size(159, 22)
        Me._a5_mask_in.Text = "マスク入力"
        '
        '_a5_mask_clear
        '
        Me._a5_mask_clear.Name = "_a5_mask_clear"
        Me._a5_mask_clear.Size = New System.Drawing.Size(159, 22)
        Me._a5_mask_clear.Text = "マスククリア"
        '
        '_a5_29
        '
        Me._a5_29.Name = "_a5_29"
        Me._a5_29.Size = New System.Drawing.Size(241, 6)
        '
        '_a5_30
        '
        Me.a5.SetIndex(Me._a5_30, CType(30, Short))
        Me._a5_30.Name = "_a5_30"
        Me._a5_30.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me._a5_30.Size = New System.Drawing.Size(244, 22)
        Me._a5_30.Text = "画面取込＆保存(&C)"
        '
        '_a5_40
        '
        Me.a5.SetIndex(Me._a5_40, CType(40, Short))
        Me._a5_40.Name = "_a5_40"
        Me._a5_40.Size = New System.Drawing.Size(244, 22)
        Me._a5_40.Text = "カットの登録(&T)"
        '
        '_a5_50
        '
        Me.a5.SetIndex(Me._a5_50, CType(50, Short))
        Me._a5_50.Name = "_a5_50"
        Me._a5_50.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me._a5_50.Size = New System.Drawing.Size(244, 22)
        Me._a5_50.Text = "取込画面イメージの編集(&E)"
        '
        '_a5_60
        '
        Me.a5.SetIndex(Me._a5_60, CType(60, Short))
        Me._a5_60.Name = "_a5_60"
        Me._a5_60.Size = New System.Drawing.Size(244, 22)
        Me._a5_60.Text = "画面取込＆編集(&D)"
        '
        '_a5_69
        '
        Me._a5_69.Name = "_a5_69"
        Me._a5_69.Size = New System.Drawing.Size(241, 6)
        '
        '_a5_70
        '
        Me.a5.SetIndex(Me._a5_70, CType(70, Short))
        Me._a5_70.Name = "_a5_70"
        Me._a5_70.Size = New System.Drawing.Size(244, 22)
        Me._a5_70.Text = "シミュレーション(&I)..."
        '
        '_a5_71
        '
        Me.a5.SetIndex(Me._a5_71, CType(71, Short))
        Me._a5_71.Name = "_a5_71"
        Me._a5_71.Size = New System.Drawing.Size(244, 22)
        Me._a5_71.Text = "部品表入力(&B)..."
        '
        '_a_6
        '
        Me.a.SetIndex(Me._a_6, CType(6, Short))
        Me._a_6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._a6_0, Me._a6_1, Me._a6_2, Me._a6_3, Me._a6_4, Me._a6_10, Me._a6_11, Me._a6_15, Me._a6_20, Me._a6_30, Me._a6_40, Me.DecimalToolStripMenuItem, Me.ChengeToolStripMenuItem})
        Me._a_6.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me._a_6.Name = "_a_6"
        Me._a_6.Size = New System.Drawing.Size(65, 20)
        Me._a_6.Text = "ヘルプ(&H)"
        '
        '_a6_0
        '
        Me.a6.SetIndex(Me._a6_0, CType(0, Short))
        Me._a6_0.Name = "_a6_0"
        Me._a6_0.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me._a6_0.Size = New System.Drawing.Size(255, 22)
        Me._a6_0.Text = "マニュアル(&M)"
        '
        '_a6_1
        '
        Me.a6.SetIndex(Me._a6_1, CType(1, Short))
        Me._a6_1.Name = "_a6_1"
        Me._a6_1.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me._a6_1.Size = New System.Drawing.Size(255, 22)
        Me._a6_1.Text = "バージョン情報(&V)"
        '
        '_a6_2
        '
        Me.a6.SetIndex(Me._a6_2, CType(2, Short))
        Me._a6_2.Name = "_a6_2"
        Me._a6_2.Size = New System.Drawing.Size(255, 22)
        Me._a6_2.Text = "ＰＩＣﾃﾞｰﾀ登録図表示(Debug)"
        Me._a6_2.Visible = False
        '
        '_a6_3
        '
        Me.a6.SetIndex(Me._a6_3, CType(3, Short))
        Me._a6_3.Name = "_a6_3"
        Me._a6_3.Size = New System.Drawing.Size(255, 22)
        Me._a6_3.Text = "MAPﾃﾞｰﾀ登録図表示(Debug)"
        Me._a6_3.Visible = False
        '
        '_a6_4
        '
        Me.a6.SetIndex(Me._a6_4, CType(4, Short))
        Me._a6_4.Name = "_a6_4"
        Me._a6_4.Size = New System.Drawing.Size(255, 22)
        Me._a6_4.Text = "ＰＩＣ・ＭＡＰﾃﾞｰﾀ再登録(Debug)"
        Me._a6_4.Visible = False
        '
        '_a6_10
        '
        Me._a6_10.Name = "_a6_10"
        Me._a6_10.Size = New System.Drawing.Size(252, 6)
        '
        '_a6_11
        '
        Me._a6_11.CheckOnClick = True
        Me.a6.SetIndex(Me._a6_11, CType(11, Short))
        Me._a6_11.Name = "_a6_11"
        Me._a6_11.Size = New System.Drawing.Size(255, 22)
        Me._a6_11.Text = "自動アップデートの有効"
        Me._a6_11.Visible = False
        '
        '_a6_15
        '
        Me._a6_15.Name = "_a6_15"
        Me._a6_15.Size = New System.Drawing.Size(252, 6)
        Me._a6_15.Visible = False
        '
        '_a6_20
        '
        Me.a6.SetIndex(Me._a6_20, CType(20, Short))
        Me._a6_20.Name = "_a6_20"
        Me._a6_20.Size = New System.Drawing.Size(255, 22)
        Me._a6_20.Text = "PELRANO Web ページ(&W)"
        '
        '_a6_30
        '
        Me.a6.SetIndex(Me._a6_30, CType(30, Short))
        Me._a6_30.Name = "_a6_30"
        Me._a6_30.Size = New System.Drawing.Size(255, 22)
        Me._a6_30.Text = "ビットマップ表示無"
        Me._a6_30.Visible = False
        '
        '_a6_40
        '
        Me.a6.SetIndex(Me._a6_40, CType(40, Short))
        Me._a6_40.Name = "_a6_40"
        Me._a6_40.Size = New System.Drawing.Size(255, 22)
        Me._a6_40.Text = "ピック表示無"
        Me._a6_40.Visible = False
        '
        'DecimalToolStripMenuItem
        '
        Me.DecimalToolStripMenuItem.CheckOnClick = True
        Me.DecimalToolStripMenuItem.Name = "DecimalToolStripMenuItem"
        Me.DecimalToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.DecimalToolStripMenuItem.Text = "小数点以下対応"
        Me.DecimalToolStripMenuItem.Visible = False
        '
        'ChengeToolStripMenuItem
        '
        Me.ChengeToolStripMenuItem.Name = "ChengeToolStripMenuItem"
        Me.ChengeToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.ChengeToolStripMenuItem.Text = "切り替え"
        Me.ChengeToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem_Extension
        '
        Me.ToolStripMenuItem_Extension.Name = "ToolStripMenuItem_Extension"
        Me.ToolStripMenuItem_Extension.Size = New System.Drawing.Size(43, 20)
        Me.ToolStripMenuItem_Extension.Text = "拡張"
        Me.ToolStripMenuItem_Extension.Visible = False
        '
        'DXF_IN
        '
        Me.DXF_IN.Name = "DXF_IN"
        Me.DXF_IN.Size = New System.Drawing.Size(32, 19)
        '
        'Timer6
        '
        Me.Timer6.Interval = 60000
        '
        'Timer3
        '
        Me.Timer3.Interval = 900
        '
        'imlNormal2
        '
        Me.imlNormal2.ImageStream = CType(resources.GetObject("imlNormal2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlNormal2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imlNormal2.Images.SetKeyName(0, "Open")
        Me.imlNormal2.Images.SetKeyName(1, "Print")
        Me.imlNormal2.Images.SetKeyName(2, "Save")
        Me.imlNormal2.Images.SetKeyName(3, "ZoomInRyou")
        Me.imlNormal2.Images.SetKeyName(4, "ZoomIn")
        Me.imlNormal2.Images.SetKeyName(5, "ZoomOut")
        Me.imlNormal2.Images.SetKeyName(6, "View")
        Me.imlNormal2.Images.SetKeyName(7, "ViewMode")
        Me.imlNormal2.Images.SetKeyName(8, "3D")
        Me.imlNormal2.Images.SetKeyName(9, "Conduction")
        Me.imlNormal2.Images.SetKeyName(10, "Property")
        Me.imlNormal2.Images.SetKeyName(11, "Net")
        Me.imlNormal2.Images.SetKeyName(12, "Rats")
        Me.imlNormal2.Images.SetKeyName(13, "VGDisp")
        Me.imlNormal2.Images.SetKeyName(14, "Parts")
        Me.imlNormal2.Images.SetKeyName(15, "Find")
        Me.imlNormal2.Images.SetKeyName(16, "Measure")
        Me.imlNormal2.Images.SetKeyName(17, "Aperture")
        Me.imlNormal2.Images.SetKeyName(18, "Edit")
        Me.imlNormal2.Images.SetKeyName(19, "FindParts")
        Me.imlNormal2.Images.SetKeyName(20, "NetLST")
        Me.imlNormal2.Images.SetKeyName(21, "SIMYU")
        Me.imlNormal2.Images.SetKeyName(22, "Plist")
        Me.imlNormal2.Images.SetKeyName(23, "PartNet")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_name, Me.msg, Me.msg1, Me.bairitu, Me.bai_txt, Me.ZH_LB, Me.zahyo_xy, Me.tss_llchange})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 625)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1179, 22)
        Me.StatusStrip1.TabIndex = 37
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'menu_name
        '
        Me.menu_name.AutoSize = False
        Me.menu_name.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.menu_name.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.menu_name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.menu_name.Name = "menu_name"
        Me.menu_name.Size = New System.Drawing.Size(88, 17)
        Me.menu_name.Text = "メニュー名表示欄"
        '
        'msg
        '
        Me.msg.AutoSize = False
        Me.msg.BackColor = System.Drawing.Color.White
        Me.msg.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.msg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.msg.Name = "msg"
        Me.msg.Size = New System.Drawing.Size(300, 17)
        Me.msg.Text = "   この部分に、左マウスの操作が表示されます。"
        Me.msg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'msg1
        '
        Me.msg1.AutoSize = False
        Me.msg1.BackColor = System.Drawing.Color.White
        Me.msg1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.msg1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.msg1.Name = "msg1"
        Me.msg1.Size = New System.Drawing.Size(300, 17)
        Me.msg1.Text = "   この部分に、左マウスの操作が表示されます。"
        Me.msg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bairitu
        '
        Me.bairitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.bairitu.Name = "bairitu"
        Me.bairitu.Size = New System.Drawing.Size(31, 17)
        Me.bairitu.Text = "倍率"
        '
        'bai_txt
        '
        Me.bai_txt.AutoSize = False
        Me.bai_txt.BackColor = System.Drawing.Color.White
        Me.bai_txt.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.bai_txt.ForeColor = System.Drawing.Color.Black
        Me.bai_txt.Name = "bai_txt"
        Me.bai_txt.Size = New System.Drawing.Size(50, 17)
        Me.bai_txt.Text = "1"
        '
        'ZH_LB
        '
        Me.ZH_LB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ZH_LB.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ZH_LB.Name = "ZH_LB"
        Me.ZH_LB.Size = New System.Drawing.Size(47, 17)
        Me.ZH_LB.Text = "座標値"
        '
        'zahyo_xy
        '
        Me.zahyo_xy.AutoSize = False
        Me.zahyo_xy.BackColor = System.Drawing.Color.White
        Me.zahyo_xy.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.zahyo_xy.ForeColor = System.Drawing.Color.Black
        Me.zahyo_xy.Name = "zahyo_xy"
        Me.zahyo_xy.Size = New System.Drawing.Size(130, 17)
        '
        'tss_llchange
        '
        Me.tss_llchange.BackColor = System.Drawing.SystemColors.Control
        Me.tss_llchange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tss_llchange.Font = New System.Drawing.Font("Wingdings 3", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.tss_llchange.Name = "tss_llchange"
        Me.tss_llchange.Size = New System.Drawing.Size(18, 17)
        Me.tss_llchange.Text = "D"
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 800
        '
        'Timer4
        '
        Me.Timer4.Interval = 300
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'tbrButton
        '
        Me.tbrButton.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbrButton.ImageList = Me.imlNormal2
        Me.tbrButton.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Open, Me.Print, Me.Save, Me._tbrButton_Button4, Me.ZoomInRyou, Me.ZoomIn, Me.ZoomOut, Me.View, Me.ViewMode, Me._3D, Me._3D_PARTS, Me._tbrButton_Button11, Me.Conduction, Me._Property, Me.Net, Me.NetLST, Me.Rats, Me.PartNet, Me.SigNet, Me.VGDisp, Me.Parts, Me.Find, Me.FindParts, Me._tbrButton_Button22, Me.Aperture, Me.Measure, Me.Edit, Me.SurfaceChange, Me.DefColChange, Me.Capture, Me.Comparison, Me._tbrButton_Button26, Me.SIMYU, Me.Plist, Me.PartCol, Me.PartOnOff, Me.HoleOnOff})
        Me.tbrButton.Location = New System.Drawing.Point(0, 127)
        Me.tbrButton.Name = "tbrButton"
        Me.tbrButton.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbrButton.Size = New System.Drawing.Size(1179, 34)
        Me.tbrButton.TabIndex = 33
        '
        'Open
        '
        Me.Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Open.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._tbrButton_Button1_ButtonMenu1, Me._tbrButton_Button1_ButtonMenu12, Me._tbrButton_Button1_ButtonMenu2, Me._tbrButton_Button1_ButtonMenu3, Me._tbrButton_Button1_ButtonMenu4, Me._tbrButton_Button1_ButtonMenu5, Me._tbrButton_Button1_ButtonMenu6, Me._tbrButton_Button1_ButtonMenu7, Me._tbrButton_Button1_ButtonMenu8, Me._tbrButton_Button1_ButtonMenu11, Me._tbrButton_Button1_ButtonMenu9, Me._tbrButton_Button1_ButtonMenu10})
        Me.Open.Image = CType(resources.GetObject("Open.Image"), System.Drawing.Image)
        Me.Open.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Open.Name = "Open"
        Me.Open.Size = New System.Drawing.Size(40, 31)
        Me.Open.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Open.ToolTipText = "基板データの解凍・読込み"
        '
        '_tbrButton_Button1_ButtonMenu1
        '
        Me._tbrButton_Button1_ButtonMenu1.Name = "_tbrButton_Button1_ButtonMenu1"
        Me._tbrButton_Button1_ButtonMenu1.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu1.Text = "PWSデータ入力"
        Me._tbrButton_Button1_ButtonMenu1.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu12
        '
        Me._tbrButton_Button1_ButtonMenu12.Name = "_tbrButton_Button1_ButtonMenu12"
        Me._tbrButton_Button1_ButtonMenu12.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu12.Text = "BDデータ入力"
        Me._tbrButton_Button1_ButtonMenu12.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu2
        '
        Me._tbrButton_Button1_ButtonMenu2.Name = "_tbrButton_Button1_ButtonMenu2"
        Me._tbrButton_Button1_ButtonMenu2.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu2.Text = "NCデータ入力"
        Me._tbrButton_Button1_ButtonMenu2.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu3
        '
        Me._tbrButton_Button1_ButtonMenu3.Name = "_tbrButton_Button1_ButtonMenu3"
        Me._tbrButton_Button1_ButtonMenu3.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu3.Text = "デザインファイル入力"
        Me._tbrButton_Button1_ButtonMenu3.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu4
        '
        Me._tbrButton_Button1_ButtonMenu4.Name = "_tbrButton_Button1_ButtonMenu4"
        Me._tbrButton_Button1_ButtonMenu4.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu4.Text = "EXPデータ入力"
        Me._tbrButton_Button1_ButtonMenu4.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu5
        '
        Me._tbrButton_Button1_ButtonMenu5.Name = "_tbrButton_Button1_ButtonMenu5"
        Me._tbrButton_Button1_ButtonMenu5.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu5.Text = "ALGデータ入力"
        Me._tbrButton_Button1_ButtonMenu5.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu6
        '
        Me._tbrButton_Button1_ButtonMenu6.Name = "_tbrButton_Button1_ButtonMenu6"
        Me._tbrButton_Button1_ButtonMenu6.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu6.Text = "ガーバーデータ入力"
        '
        '_tbrButton_Button1_ButtonMenu7
        '
        Me._tbrButton_Button1_ButtonMenu7.Name = "_tbrButton_Button1_ButtonMenu7"
        Me._tbrButton_Button1_ButtonMenu7.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu7.Text = "ガーバーデータ入力（追加）"
        '
        '_tbrButton_Button1_ButtonMenu8
        '
        Me._tbrButton_Button1_ButtonMenu8.Name = "_tbrButton_Button1_ButtonMenu8"
        Me._tbrButton_Button1_ButtonMenu8.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu8.Text = "マウントデータ入力"
        Me._tbrButton_Button1_ButtonMenu8.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu11
        '
        Me._tbrButton_Button1_ButtonMenu11.Name = "_tbrButton_Button1_ButtonMenu11"
        Me._tbrButton_Button1_ButtonMenu11.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu11.Text = "DXFファイル入力"
        Me._tbrButton_Button1_ButtonMenu11.Visible = False
        '
        '_tbrButton_Button1_ButtonMenu9
        '
        Me._tbrButton_Button1_ButtonMenu9.Name = "_tbrButton_Button1_ButtonMenu9"
        Me._tbrButton_Button1_ButtonMenu9.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu9.Text = "イメージデータ入力"
        '
        '_tbrButton_Button1_ButtonMenu10
        '
        Me._tbrButton_Button1_ButtonMenu10.Name = "_tbrButton_Button1_ButtonMenu10"
        Me._tbrButton_Button1_ButtonMenu10.Size = New System.Drawing.Size(208, 22)
        Me._tbrButton_Button1_ButtonMenu10.Text = "基板データの解凍・読込み"
        '
        'Print
        '
        Me.Print.AutoSize = False
        Me.Print.Image = CType(resources.GetObject("Print.Image"), System.Drawing.Image)
        Me.Print.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(33, 31)
        Me.Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Print.ToolTipText = "全体画面イメージ印刷"
        '
        'Save
        '
        Me.Save.AutoSize = False
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(33, 31)
        Me.Save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Save.ToolTipText = "基板データの圧縮・保存"
        '
        '_tbrButton_Button4
        '
        Me._tbrButton_Button4.Name = "_tbrButton_Button4"
        Me._tbrButton_Button4.Size = New System.Drawing.Size(6, 34)
        '
        'ZoomInRyou
        '
        Me.ZoomInRyou.AutoSize = False
        Me.ZoomInRyou.Image = CType(resources.GetObject("ZoomInRyou.Image"), System.Drawing.Image)
        Me.ZoomInRyou.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ZoomInRyou.Name = "ZoomInRyou"
        Me.ZoomInRyou.Size = New System.Drawing.Size(33, 31)
        Me.ZoomInRyou.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ZoomInRyou.ToolTipText = "領域拡大"
        '
        'ZoomIn
        '
        Me.ZoomIn.AutoSize = False
        Me.ZoomIn.Image = CType(resources.GetObject("ZoomIn.Image"), System.Drawing.Image)
        Me.ZoomIn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ZoomIn.Name = "ZoomIn"
        Me.ZoomIn.Size = New System.Drawing.Size(33, 31)
        Me.ZoomIn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ZoomIn.ToolTipText = "拡大"
        '
        'ZoomOut
        '
        Me.ZoomOut.AutoSize = False
        Me.ZoomOut.Image = CType(resources.GetObject("ZoomOut.Image"), System.Drawing.Image)
        Me.ZoomOut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ZoomOut.Name = "ZoomOut"
        Me.ZoomOut.Size = New System.Drawing.Size(33, 31)
        Me.ZoomOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ZoomOut.ToolTipText = "縮小"
        '
        'View
        '
        Me.View.AutoSize = False
        Me.View.Image = CType(resources.GetObject("View.Image"), System.Drawing.Image)
        Me.View.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.View.Name = "View"
        Me.View.Size = New System.Drawing.Size(33, 31)
        Me.View.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.View.ToolTipText = "再表示"
        '
        'ViewMode
        '
        Me.ViewMode.AutoSize = False
        Me.ViewMode.Image = CType(resources.GetObject("ViewMode.Image"), System.Drawing.Image)
        Me.ViewMode.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ViewMode.Name = "ViewMode"
        Me.ViewMode.Size = New System.Drawing.Size(33, 31)
        Me.ViewMode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ViewMode.ToolTipText = "線幅なし表示"
        '
        '_3D
        '
        Me._3D.AutoSize = False
        Me._3D.Image = CType(resources.GetObject("_3D.Image"), System.Drawing.Image)
        Me._3D.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._3D.Name = "_3D"
        Me._3D.Size = New System.Drawing.Size(33, 31)
        Me._3D.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._3D.ToolTipText = "３次元表示"
        '
        '_3D_PARTS
        '
        Me._3D_PARTS.AutoSize = False
        Me._3D_PARTS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me._3D_PARTS.Image = CType(resources.GetObject("_3D_PARTS.Image"), System.Drawing.Image)
        Me._3D_PARTS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._3D_PARTS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me._3D_PARTS.Name = "_3D_PARTS"
        Me._3D_PARTS.Size = New System.Drawing.Size(33, 31)
        Me._3D_PARTS.Text = "ToolStripButton1"
        Me._3D_PARTS.ToolTipText = "部品３D表示"
        Me._3D_PARTS.Visible = False
        '
        '_tbrButton_Button11
        '
        Me._tbrButton_Button11.Name = "_tbrButton_Button11"
        Me._tbrButton_Button11.Size = New System.Drawing.Size(6, 34)
        '
        'Conduction
        '
        Me.Conduction.AutoSize = False
        Me.Conduction.Image = CType(resources.GetObject("Conduction.Image"), System.Drawing.Image)
        Me.Conduction.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Conduction.Name = "Conduction"
        Me.Conduction.Size = New System.Drawing.Size(33, 31)
        Me.Conduction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Conduction.ToolTipText = "同電位＆端子情報表示"
        '
        '_Property
        '
        Me._Property.AutoSize = False
        Me._Property.Image = CType(resources.GetObject("_Property.Image"), System.Drawing.Image)
        Me._Property.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Property.Name = "_Property"
        Me._Property.Size = New System.Drawing.Size(33, 31)
        Me._Property.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Property.ToolTipText = "図形属性表示"
        '
        'Net
        '
        Me.Net.AutoSize = False
        Me.Net.Image = CType(resources.GetObject("Net.Image"), System.Drawing.Image)
        Me.Net.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Net.Name = "Net"
        Me.Net.Size = New System.Drawing.Size(33, 31)
        Me.Net.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Net.ToolTipText = "ネット情報による検索"
        '
        'NetLST
        '
        Me.NetLST.AutoSize = False
        Me.NetLST.Image = CType(resources.GetObject("NetLST.Image"), System.Drawing.Image)
        Me.NetLST.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NetLST.Name = "NetLST"
        Me.NetLST.Size = New System.Drawing.Size(33, 31)
        Me.NetLST.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NetLST.ToolTipText = "ネットリスト"
        '
        'Rats
        '
        Me.Rats.AutoSize = False
        Me.Rats.Image = CType(resources.GetObject("Rats.Image"), System.Drawing.Image)
        Me.Rats.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Rats.Name = "Rats"
        Me.Rats.Size = New System.Drawing.Size(46, 31)
        Me.Rats.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Rats.ToolTipText = "ラッツネスト"
        '
        'PartNet
        '
        Me.PartNet.AutoSize = False
        Me.PartNet.Image = CType(resources.GetObject("PartNet.Image"), System.Drawing.Image)
        Me.PartNet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PartNet.Name = "PartNet"
        Me.PartNet.Size = New System.Drawing.Size(33, 31)
        Me.PartNet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PartNet.ToolTipText = "部品ネット表示"
        '
        'SigNet
        '
        Me.SigNet.AutoSize = False
        Me.SigNet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SigNet.Image = CType(resources.GetObject("SigNet.Image"), System.Drawing.Image)
        Me.SigNet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SigNet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SigNet.Name = "SigNet"
        Me.SigNet.Size = New System.Drawing.Size(33, 31)
        Me.SigNet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SigNet.ToolTipText = "信号ネット表示"
        '
        'VGDisp
        '
        Me.VGDisp.AutoSize = False
        Me.VGDisp.Image = CType(resources.GetObject("VGDisp.Image"), System.Drawing.Image)
        Me.VGDisp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VGDisp.Name = "VGDisp"
        Me.VGDisp.Size = New System.Drawing.Size(33, 31)
        Me.VGDisp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.VGDisp.ToolTipText = "Ｖ・Ｇ端子表示"
        '
        'Parts
        '
        Me.Parts.AutoSize = False
        Me.Parts.Image = CType(resources.GetObject("Parts.Image"), System.Drawing.Image)
        Me.Parts.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Parts.Name = "Parts"
        Me.Parts.Size = New System.Drawing.Size(33, 31)
        Me.Parts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Parts.ToolTipText = "使用部品一覧表"
        '
        'Find
        '
        Me.Find.AutoSize = False
        Me.Find.Image = CType(resources.GetObject("Find.Image"), System.Drawing.Image)
        Me.Find.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Find.Name = "Find"
        Me.Find.Size = New System.Drawing.Size(33, 31)
        Me.Find.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Find.ToolTipText = "配置部品検索"
        '
        'FindParts
        '
        Me.FindParts.AutoSize = False
        Me.FindParts.Image = CType(resources.GetObject("FindParts.Image"), System.Drawing.Image)
        Me.FindParts.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FindParts.Name = "FindParts"
        Me.FindParts.Size = New System.Drawing.Size(33, 31)
        Me.FindParts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindParts.ToolTipText = "部品名検索"
        '
        '_tbrButton_Button22
        '
        Me._tbrButton_Button22.Name = "_tbrButton_Button22"
        Me._tbrButton_Button22.Size = New System.Drawing.Size(6, 34)
        '
        'Aperture
        '
        Me.Aperture.AutoSize = False
        Me.Aperture.Image = CType(resources.GetObject("Aperture.Image"), System.Drawing.Image)
        Me.Aperture.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Aperture.Name = "Aperture"
        Me.Aperture.Size = New System.Drawing.Size(33, 31)
        Me.Aperture.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Aperture.ToolTipText = "アパーチャ・テーブル設定"
        '
        'Measure
        '
        Me.Measure.AutoSize = False
        Me.Measure.Image = CType(resources.GetObject("Measure.Image"), System.Drawing.Image)
        Me.Measure.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Measure.Name = "Measure"
        Me.Measure.Size = New System.Drawing.Size(33, 31)
        Me.Measure.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Measure.ToolTipText = "距離測定"
        '
        'Edit
        '
        Me.Edit.AutoSize = False
        Me.Edit.Image = CType(resources.GetObject("Edit.Image"), System.Drawing.Image)
        Me.Edit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Edit.Name = "Edit"
        Me.Edit.Size = New System.Drawing.Size(33, 31)
        Me.Edit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SurfaceChange
        '
        Me.SurfaceChange.AutoSize = False
        Me.SurfaceChange.Image = CType(resources.GetObject("SurfaceChange.Image"), System.Drawing.Image)
        Me.SurfaceChange.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SurfaceChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SurfaceChange.Name = "SurfaceChange"
        Me.SurfaceChange.Size = New System.Drawing.Size(33, 31)
        Me.SurfaceChange.ToolTipText = "輪郭の塗り切替"
        Me.SurfaceChange.Visible = False
        '
        'DefColChange
        '
        Me.DefColChange.Image = CType(resources.GetObject("DefColChange.Image"), System.Drawing.Image)
        Me.DefColChange.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DefColChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DefColChange.Name = "DefColChange"
        Me.DefColChange.Size = New System.Drawing.Size(28, 31)
        Me.DefColChange.Visible = False
        '
        'Capture
        '
        Me.Capture.Image = CType(resources.GetObject("Capture.Image"), System.Drawing.Image)
        Me.Capture.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Capture.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Capture.Name = "Capture"
        Me.Capture.Size = New System.Drawing.Size(28, 31)
        Me.Capture.Visible = False
        '
        'Comparison
        '
        Me.Comparison.AutoSize = False
        Me.Comparison.Image = CType(resources.GetObject("Comparison.Image"), System.Drawing.Image)
        Me.Comparison.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Comparison.Name = "Comparison"
        Me.Comparison.Size = New System.Drawing.Size(33, 31)
        Me.Comparison.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Comparison.ToolTipText = "基板データ照合"
        '
        '_tbrButton_Button26
        '
        Me._tbrButton_Button26.Name = "_tbrButton_Button26"
        Me._tbrButton_Button26.Size = New System.Drawing.Size(6, 34)
        '
        'SIMYU
        '
        Me.SIMYU.AutoSize = False
        Me.SIMYU.ImageIndex = 21
        Me.SIMYU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SIMYU.Name = "SIMYU"
        Me.SIMYU.Size = New System.Drawing.Size(33, 31)
        Me.SIMYU.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SIMYU.ToolTipText = "伝送線路解析シミュレーション"
        '
        'Plist
        '
        Me.Plist.AutoSize = False
        Me.Plist.ImageIndex = 22
        Me.Plist.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Plist.Name = "Plist"
        Me.Plist.Size = New System.Drawing.Size(33, 31)
        Me.Plist.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Plist.ToolTipText = "ネットファイルよりシミュレーション用の部品情報を入力します"
        '
        'PartCol
        '
        Me.PartCol.AutoSize = False
        Me.PartCol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PartCol.Image = CType(resources.GetObject("PartCol.Image"), System.Drawing.Image)
        Me.PartCol.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PartCol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PartCol.Name = "PartCol"
        Me.PartCol.Size = New System.Drawing.Size(33, 31)
        Me.PartCol.Text = "ToolStripButton1"
        Me.PartCol.Visible = False
        '
        'PartOnOff
        '
        Me.PartOnOff.AutoSize = False
        Me.PartOnOff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PartOnOff.Image = CType(resources.GetObject("PartOnOff.Image"), System.Drawing.Image)
        Me.PartOnOff.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PartOnOff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PartOnOff.Name = "PartOnOff"
        Me.PartOnOff.Size = New System.Drawing.Size(33, 31)
        Me.PartOnOff.Text = "ToolStripButton2"
        Me.PartOnOff.Visible = False
        '
        'HoleOnOff
        '
        Me.HoleOnOff.AutoSize = False
        Me.HoleOnOff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HoleOnOff.Image = CType(resources.GetObject("HoleOnOff.Image"), System.Drawing.Image)
        Me.HoleOnOff.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HoleOnOff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HoleOnOff.Name = "HoleOnOff"
        Me.HoleOnOff.Size = New System.Drawing.Size(33, 31)
        Me.HoleOnOff.ToolTipText = "ホール径表示On/Off"
        '
        '_tbrButton_Button16_ButtonMenu1
        '
        Me._tbrButton_Button16_ButtonMenu1.Name = "_tbrButton_Button16_ButtonMenu1"
        Me._tbrButton_Button16_ButtonMenu1.Size = New System.Drawing.Size(152, 22)
        '
        'F_COL
        '
        '
        '_F_COL_0
        '
        Me._F_COL_0.BackColor = System.Drawing.Color.Black
        Me._F_COL_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._F_COL_0.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._F_COL_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F_COL.SetIndex(Me._F_COL_0, CType(0, Short))
        Me._F_COL_0.Location = New System.Drawing.Point(105, 190)
        Me._F_COL_0.Name = "_F_COL_0"
        Me._F_COL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._F_COL_0.Size = New System.Drawing.Size(17, 13)
        Me._F_COL_0.TabIndex = 7
        '
        'L_COL
        '
        '
        '_L_COL_0
        '
        Me._L_COL_0.BackColor = System.Drawing.Color.Black
        Me._L_COL_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._L_COL_0.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._L_COL_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_COL.SetIndex(Me._L_COL_0, CType(0, Short))
        Me._L_COL_0.Location = New System.Drawing.Point(105, 158)
        Me._L_COL_0.Name = "_L_COL_0"
        Me._L_COL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L_COL_0.Size = New System.Drawing.Size(17, 33)
        Me._L_COL_0.TabIndex = 6
        '
        'PRI
        '
        '
        'sou
        '
        '
        '_sou_0
        '
        Me._sou_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._sou_0.BackColor = System.Drawing.SystemColors.ControlLight
        Me._sou_0.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.sou.SetIndex(Me._sou_0, CType(0, Short))
        Me._sou_0.Location = New System.Drawing.Point(0, 158)
        Me._sou_0.Name = "_sou_0"
        Me._sou_0.Size = New System.Drawing.Size(105, 46)
        Me._sou_0.TabIndex = 183
        Me._sou_0.Text = "255"
        Me._sou_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._sou_0.UseVisualStyleBackColor = True
        '
        'L
        '
        Me.L.BackColor = System.Drawing.Color.Red
        Me.L.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.L.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L.Location = New System.Drawing.Point(30, 202)
        Me.L.Name = "L"
        Me.L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L.Size = New System.Drawing.Size(13, 33)
        Me.L.TabIndex = 8
        Me.L.Visible = False
        '
        'F
        '
        Me.F.BackColor = System.Drawing.Color.Cyan
        Me.F.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.F.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F.Location = New System.Drawing.Point(30, 234)
        Me.F.Name = "F"
        Me.F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F.Size = New System.Drawing.Size(13, 13)
        Me.F.TabIndex = 9
        Me.F.Visible = False
        '
        'vs1
        '
        Me.vs1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.vs1.Location = New System.Drawing.Point(125, 162)
        Me.vs1.Maximum = 264
        Me.vs1.Minimum = 1
        Me.vs1.Name = "vs1"
        Me.vs1.Size = New System.Drawing.Size(14, 279)
        Me.vs1.TabIndex = 4
        Me.vs1.Value = 1
        Me.vs1.Visible = False
        '
        'lstViewLay
        '
        Me.lstViewLay.BackColor = System.Drawing.SystemColors.Window
        Me.lstViewLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstViewLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstViewLay.ItemHeight = 12
        Me.lstViewLay.Items.AddRange(New Object() {"表示層群名"})
        Me.lstViewLay.Location = New System.Drawing.Point(0, 250)
        Me.lstViewLay.Name = "lstViewLay"
        Me.lstViewLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstViewLay.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstViewLay.Size = New System.Drawing.Size(129, 16)
        Me.lstViewLay.TabIndex = 31
        '
        'DISP_ON
        '
        Me.DISP_ON.BackColor = System.Drawing.SystemColors.Control
        Me.DISP_ON.Image = CType(resources.GetObject("DISP_ON.Image"), System.Drawing.Image)
        Me.DISP_ON.Location = New System.Drawing.Point(0, 134)
        Me.DISP_ON.Name = "DISP_ON"
        Me.DISP_ON.Size = New System.Drawing.Size(70, 25)
        Me.DISP_ON.TabIndex = 185
        Me.DISP_ON.UseVisualStyleBackColor = True
        '
        'DISP_OFF
        '
        Me.DISP_OFF.BackColor = System.Drawing.SystemColors.Control
        Me.DISP_OFF.Image = CType(resources.GetObject("DISP_OFF.Image"), System.Drawing.Image)
        Me.DISP_OFF.Location = New System.Drawing.Point(70, 134)
        Me.DISP_OFF.Name = "DISP_OFF"
        Me.DISP_OFF.Size = New System.Drawing.Size(70, 25)
        Me.DISP_OFF.TabIndex = 186
        Me.DISP_OFF.UseVisualStyleBackColor = True
        '
        'BH_T
        '
        Me.BH_T.Appearance = System.Windows.Forms.Appearance.Button
        Me.BH_T.BackColor = System.Drawing.SystemColors.Control
        Me.BH_T.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.BH_T.Location = New System.Drawing.Point(0, 0)
        Me.BH_T.Name = "BH_T"
        Me.BH_T.Size = New System.Drawing.Size(136, 25)
        Me.BH_T.TabIndex = 187
        Me.BH_T.Text = "部品面回路名"
        Me.BH_T.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BH_T.UseVisualStyleBackColor = True
        '
        'BH_B
        '
        Me.BH_B.Appearance = System.Windows.Forms.Appearance.Button
        Me.BH_B.BackColor = System.Drawing.SystemColors.Control
        Me.BH_B.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.BH_B.Location = New System.Drawing.Point(0, 25)
        Me.BH_B.Name = "BH_B"
        Me.BH_B.Size = New System.Drawing.Size(136, 25)
        Me.BH_B.TabIndex = 188
        Me.BH_B.Text = "半田面回路名"
        Me.BH_B.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BH_B.UseVisualStyleBackColor = True
        '
        'yoko
        '
        Me.yoko.BackColor = System.Drawing.SystemColors.Control
        Me.yoko.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.yoko.Controls.Add(Me.pnl_LayListChenge)
        Me.yoko.Controls.Add(Me._F_COL_0)
        Me.yoko.Controls.Add(Me._L_COL_0)
        Me.yoko.Controls.Add(Me.sldRef)
        Me.yoko.Controls.Add(Me.lstViewLay)
        Me.yoko.Controls.Add(Me.FRDisp)
        Me.yoko.Controls.Add(Me.BH_B)
        Me.yoko.Controls.Add(Me.BH_T)
        Me.yoko.Controls.Add(Me.DISP_OFF)
        Me.yoko.Controls.Add(Me.DISP_ON)
        Me.yoko.Controls.Add(Me._sou_0)
        Me.yoko.Controls.Add(Me.cmdJunction)
        Me.yoko.Controls.Add(Me.vs1)
        Me.yoko.Controls.Add(Me.L)
        Me.yoko.Controls.Add(Me.F)
        Me.yoko.Controls.Add(Me.cmd_kyusyu)
        Me.yoko.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.yoko.Dock = System.Windows.Forms.DockStyle.Right
        Me.yoko.Enabled = False
        Me.yoko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.yoko.Location = New System.Drawing.Point(0, 38)
        Me.yoko.Name = "yoko"
        Me.yoko.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.yoko.Size = New System.Drawing.Size(140, 426)
        Me.yoko.TabIndex = 0
        Me.yoko.TabStop = True
        '
        'pnl_LayListChenge
        '
        Me.pnl_LayListChenge.Controls.Add(Me._btnLay_2)
        Me.pnl_LayListChenge.Controls.Add(Me._btnLay_1)
        Me.pnl_LayListChenge.Controls.Add(Me._btnLay_0)
        Me.pnl_LayListChenge.Location = New System.Drawing.Point(3, 289)
        Me.pnl_LayListChenge.Name = "pnl_LayListChenge"
        Me.pnl_LayListChenge.Size = New System.Drawing.Size(140, 25)
        Me.pnl_LayListChenge.TabIndex = 117
        Me.pnl_LayListChenge.Visible = False
        '
        '_btnLay_2
        '
        Me._btnLay_2.Dock = System.Windows.Forms.DockStyle.Left
        Me._btnLay_2.Location = New System.Drawing.Point(92, 0)
        Me._btnLay_2.Name = "_btnLay_2"
        Me._btnLay_2.Size = New System.Drawing.Size(46, 25)
        Me._btnLay_2.TabIndex = 3
        Me._btnLay_2.UseVisualStyleBackColor = True
        '
        '_btnLay_1
        '
        Me._btnLay_1.Dock = System.Windows.Forms.DockStyle.Left
        Me._btnLay_1.Location = New System.Drawing.Point(46, 0)
        Me._btnLay_1.Name = "_btnLay_1"
        Me._btnLay_1.Size = New System.Drawing.Size(46, 25)
        Me._btnLay_1.TabIndex = 2
        Me._btnLay_1.UseVisualStyleBackColor = True
        '
        '_btnLay_0
        '
        Me._btnLay_0.Dock = System.Windows.Forms.DockStyle.Left
        Me._btnLay_0.Location = New System.Drawing.Point(0, 0)
        Me._btnLay_0.Name = "_btnLay_0"
        Me._btnLay_0.Size = New System.Drawing.Size(46, 25)
        Me._btnLay_0.TabIndex = 1
        Me._btnLay_0.UseVisualStyleBackColor = True
        '
        'sldRef
        '
        Me.sldRef.AutoSize = False
        Me.sldRef.LargeChange = 1
        Me.sldRef.Location = New System.Drawing.Point(0, 51)
        Me.sldRef.Name = "sldRef"
        Me.sldRef.Size = New System.Drawing.Size(136, 19)
        Me.sldRef.TabIndex = 191
        Me.sldRef.Value = 5
        '
        'FRDisp
        '
        Me.FRDisp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.FRDisp.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FRDisp.Location = New System.Drawing.Point(0, 76)
        Me.FRDisp.Name = "FRDisp"
        Me.FRDisp.Size = New System.Drawing.Size(136, 25)
        Me.FRDisp.TabIndex = 190
        Me.FRDisp.Text = "半田面視表示"
        Me.FRDisp.UseVisualStyleBackColor = True
        '
        'cmd_kyusyu
        '
        Me.cmd_kyusyu.Enabled = False
        Me.cmd_kyusyu.Location = New System.Drawing.Point(16, 514)
        Me.cmd_kyusyu.Name = "cmd_kyusyu"
        Me.cmd_kyusyu.Size = New System.Drawing.Size(39, 26)
        Me.cmd_kyusyu.TabIndex = 192
        Me.cmd_kyusyu.UseVisualStyleBackColor = True
        Me.cmd_kyusyu.Visible = False
        '
        'ue
        '
        Me.ue.BackColor = System.Drawing.SystemColors.Control
        Me.ue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ue.Enabled = False
        Me.ue.Location = New System.Drawing.Point(2, 24)
        Me.ue.Name = "ue"
        Me.ue.Size = New System.Drawing.Size(938, 33)
        Me.ue.TabIndex = 36
        Me.ue.Visible = False
        '
        'SSTimer
        '
        '
        'Timer7
        '
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 23)
        '
        'GRD_CMB
        '
        Me.GRD_CMB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRD_CMB.FormattingEnabled = True
        Me.GRD_CMB.Location = New System.Drawing.Point(0, 16)
        Me.GRD_CMB.Name = "GRD_CMB"
        Me.GRD_CMB.Size = New System.Drawing.Size(200, 20)
        Me.GRD_CMB.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(1, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 12)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "グリッド表示"
        '
        'GDI_CMD
        '
        '
        '_GDI_CMD_0
        '
        Me._GDI_CMD_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GDI_CMD_0.BackColor = System.Drawing.SystemColors.Control
        Me._GDI_CMD_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._GDI_CMD_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._GDI_CMD_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GDI_CMD.SetIndex(Me._GDI_CMD_0, CType(0, Short))
        Me._GDI_CMD_0.Location = New System.Drawing.Point(137, 1)
        Me._GDI_CMD_0.Name = "_GDI_CMD_0"
        Me._GDI_CMD_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._GDI_CMD_0.Size = New System.Drawing.Size(32, 16)
        Me._GDI_CMD_0.TabIndex = 107
        Me._GDI_CMD_0.Text = "表示"
        Me._GDI_CMD_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_GDI_CMD_1
        '
        Me._GDI_CMD_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GDI_CMD_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GDI_CMD_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._GDI_CMD_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._GDI_CMD_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GDI_CMD.SetIndex(Me._GDI_CMD_1, CType(1, Short))
        Me._GDI_CMD_1.Location = New System.Drawing.Point(169, 1)
        Me._GDI_CMD_1.Name = "_GDI_CMD_1"
        Me._GDI_CMD_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._GDI_CMD_1.Size = New System.Drawing.Size(32, 16)
        Me._GDI_CMD_1.TabIndex = 108
        Me._GDI_CMD_1.Text = "消去"
        Me._GDI_CMD_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GRDframe
        '
        Me.GRDframe.BackColor = System.Drawing.SystemColors.Control
        Me.GRDframe.Controls.Add(Me.Label1)
        Me.GRDframe.Controls.Add(Me._GDI_CMD_1)
        Me.GRDframe.Controls.Add(Me.GRD_CMB)
        Me.GRDframe.Controls.Add(Me._GDI_CMD_0)
        Me.GRDframe.Location = New System.Drawing.Point(950, 24)
        Me.GRDframe.Name = "GRDframe"
        Me.GRDframe.Size = New System.Drawing.Size(200, 34)
        Me.GRDframe.TabIndex = 109
        '
        'ViewLayerPanel
        '
        Me.ViewLayerPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ViewLayerPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ViewLayerPanel.Controls.Add(Me.LayerList)
        Me.ViewLayerPanel.Controls.Add(Me.VLP_SubPanel)
        Me.ViewLayerPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ViewLayerPanel.Location = New System.Drawing.Point(140, 38)
        Me.ViewLayerPanel.Name = "ViewLayerPanel"
        Me.ViewLayerPanel.Size = New System.Drawing.Size(279, 426)
        Me.ViewLayerPanel.TabIndex = 0
        Me.ViewLayerPanel.Visible = False
        '
        'LayerList
        '
        Me.LayerList.AllowDrop = True
        Me.LayerList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.LayerList.ContextMenuStrip = Me._CMS_LayerList
        Me.LayerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerList.FullRowSelect = True
        Me.LayerList.Location = New System.Drawing.Point(0, 58)
        Me.LayerList.MultiSelect = False
        Me.LayerList.Name = "LayerList"
        Me.LayerList.OwnerDraw = True
        Me.LayerList.Size = New System.Drawing.Size(275, 364)
        Me.LayerList.TabIndex = 0
        Me.LayerList.UseCompatibleStateImageBehavior = False
        Me.LayerList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "GroupName"
        Me.ColumnHeader1.Width = 172
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "View"
        Me.ColumnHeader2.Width = 39
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Color"
        Me.ColumnHeader3.Width = 39
        '
        '_CMS_LayerList
        '
        Me._CMS_LayerList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._ll_cms_add, Me._ll_cms_allview, Me._ll_sel_view, Me._ll_name_change, Me._ll_cms_del, Me._ll_sepa, Me._ll_sig_add, Me._ll_CheckMode, Me._ll_sepa2, Me._ll_Property})
        Me._CMS_LayerList.Name = "_CMS_LayerList"
        Me._CMS_LayerList.Size = New System.Drawing.Size(181, 192)
        '
        '_ll_cms_add
        '
        Me._ll_cms_add.Name = "_ll_cms_add"
        Me._ll_cms_add.Size = New System.Drawing.Size(180, 22)
        Me._ll_cms_add.Text = "追加"
        '
        '_ll_cms_allview
        '
        Me._ll_cms_allview.Name = "_ll_cms_allview"
        Me._ll_cms_allview.Size = New System.Drawing.Size(180, 22)
        Me._ll_cms_allview.Text = "全て表示"
        '
        '_ll_sel_view
        '
        Me._ll_sel_view.Name = "_ll_sel_view"
        Me._ll_sel_view.Size = New System.Drawing.Size(180, 22)
        Me._ll_sel_view.Text = "選択層以外の非表示"
        '
        '_ll_name_change
        '
        Me._ll_name_change.Name = "_ll_name_change"
        Me._ll_name_change.Size = New System.Drawing.Size(180, 22)
        Me._ll_name_change.Text = "名前の変更"
        '
        '_ll_cms_del
        '
        Me._ll_cms_del.Name = "_ll_cms_del"
        Me._ll_cms_del.Size = New System.Drawing.Size(180, 22)
        Me._ll_cms_del.Text = "削除"
        '
        '_ll_sepa
        '
        Me._ll_sepa.Name = "_ll_sepa"
        Me._ll_sepa.Size = New System.Drawing.Size(177, 6)
        '
        '_ll_sig_add
        '
        Me._ll_sig_add.Name = "_ll_sig_add"
        Me._ll_sig_add.Size = New System.Drawing.Size(180, 22)
        Me._ll_sig_add.Text = "選択データの追加"
        '
        '_ll_CheckMode
        '
        Me._ll_CheckMode.Name = "_ll_CheckMode"
        Me._ll_CheckMode.Size = New System.Drawing.Size(180, 22)
        Me._ll_CheckMode.Text = "チェックデータの追加"
        '
        '_ll_sepa2
        '
        Me._ll_sepa2.Name = "_ll_sepa2"
        Me._ll_sepa2.Size = New System.Drawing.Size(177, 6)
        '
        '_ll_Property
        '
        Me._ll_Property.Name = "_ll_Property"
        Me._ll_Property.Size = New System.Drawing.Size(180, 22)
        Me._ll_Property.Text = "プロパティ"
        '
        'VLP_SubPanel
        '
        Me.VLP_SubPanel.Controls.Add(Me.sldRef2)
        Me.VLP_SubPanel.Controls.Add(Me.btn_ldldel)
        Me.VLP_SubPanel.Controls.Add(Me.btn_ldladd)
        Me.VLP_SubPanel.Controls.Add(Me.cmb_ldllist)
        Me.VLP_SubPanel.Controls.Add(Me.BH_B2)
        Me.VLP_SubPanel.Controls.Add(Me.BH_T2)
        Me.VLP_SubPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.VLP_SubPanel.Location = New System.Drawing.Point(0, 0)
        Me.VLP_SubPanel.Name = "VLP_SubPanel"
        Me.VLP_SubPanel.Size = New System.Drawing.Size(275, 58)
        Me.VLP_SubPanel.TabIndex = 0
        Me.VLP_SubPanel.Visible = False
        '
        'sldRef2
        '
        Me.sldRef2.AutoSize = False
        Me.sldRef2.LargeChange = 1
        Me.sldRef2.Location = New System.Drawing.Point(185, 33)
        Me.sldRef2.Name = "sldRef2"
        Me.sldRef2.Size = New System.Drawing.Size(86, 19)
        Me.sldRef2.TabIndex = 191
        Me.sldRef2.Value = 5
        '
        'btn_ldldel
        '
        Me.btn_ldldel.BackColor = System.Drawing.SystemColors.Control
        Me.btn_ldldel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.btn_ldldel.Location = New System.Drawing.Point(233, 5)
        Me.btn_ldldel.Name = "btn_ldldel"
        Me.btn_ldldel.Size = New System.Drawing.Size(38, 19)
        Me.btn_ldldel.TabIndex = 188
        Me.btn_ldldel.Text = "削除"
        Me.btn_ldldel.UseVisualStyleBackColor = True
        '
        'btn_ldladd
        '
        Me.btn_ldladd.BackColor = System.Drawing.SystemColors.Control
        Me.btn_ldladd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.btn_ldladd.Location = New System.Drawing.Point(192, 5)
        Me.btn_ldladd.Name = "btn_ldladd"
        Me.btn_ldladd.Size = New System.Drawing.Size(38, 19)
        Me.btn_ldladd.TabIndex = 188
        Me.btn_ldladd.Text = "追加"
        Me.btn_ldladd.UseVisualStyleBackColor = True
        '
        'cmb_ldllist
        '
        Me.cmb_ldllist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ldllist.FormattingEnabled = True
        Me.cmb_ldllist.Location = New System.Drawing.Point(4, 5)
        Me.cmb_ldllist.Name = "cmb_ldllist"
        Me.cmb_ldllist.Size = New System.Drawing.Size(185, 20)
        Me.cmb_ldllist.TabIndex = 42
        '
        'BH_B2
        '
        Me.BH_B2.Appearance = System.Windows.Forms.Appearance.Button
        Me.BH_B2.BackColor = System.Drawing.SystemColors.Control
        Me.BH_B2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.BH_B2.Location = New System.Drawing.Point(93, 29)
        Me.BH_B2.Name = "BH_B2"
        Me.BH_B2.Size = New System.Drawing.Size(90, 25)
        Me.BH_B2.TabIndex = 188
        Me.BH_B2.Text = "半田面参照名"
        Me.BH_B2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BH_B2.UseVisualStyleBackColor = True
        '
        'BH_T2
        '
        Me.BH_T2.Appearance = System.Windows.Forms.Appearance.Button
        Me.BH_T2.BackColor = System.Drawing.SystemColors.Control
        Me.BH_T2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.BH_T2.Location = New System.Drawing.Point(3, 29)
        Me.BH_T2.Name = "BH_T2"
        Me.BH_T2.Size = New System.Drawing.Size(90, 25)
        Me.BH_T2.TabIndex = 187
        Me.BH_T2.Text = "部品面参照名"
        Me.BH_T2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BH_T2.UseVisualStyleBackColor = True
        '
        'pWk_dw
        '
        Me.pWk_dw.BackColor = System.Drawing.Color.Silver
        Me.pWk_dw.Controls.Add(Me.OpenFileTab)
        Me.pWk_dw.Controls.Add(Me.sita)
        Me.pWk_dw.Controls.Add(Me.HBAR)
        Me.pWk_dw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pWk_dw.Location = New System.Drawing.Point(0, 161)
        Me.pWk_dw.Name = "pWk_dw"
        Me.pWk_dw.Size = New System.Drawing.Size(1179, 464)
        Me.pWk_dw.TabIndex = 111
        '
        'OpenFileTab
        '
        Me.OpenFileTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OpenFileTab.ItemSize = New System.Drawing.Size(0, 18)
        Me.OpenFileTab.Location = New System.Drawing.Point(0, 0)
        Me.OpenFileTab.Name = "OpenFileTab"
        Me.OpenFileTab.SelectedIndex = 0
        Me.OpenFileTab.Size = New System.Drawing.Size(1159, 441)
        Me.OpenFileTab.TabIndex = 13
        '
        'sita
        '
        Me.sita.BackColor = System.Drawing.SystemColors.Control
        Me.sita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sita.Controls.Add(Me.WSCL1)
        Me.sita.Controls.Add(Me.OPRT)
        Me.sita.Controls.Add(Me.ShapeContainer1)
        Me.sita.Cursor = System.Windows.Forms.Cursors.Default
        Me.sita.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sita.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.sita.Location = New System.Drawing.Point(0, 441)
        Me.sita.Name = "sita"
        Me.sita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sita.Size = New System.Drawing.Size(1159, 23)
        Me.sita.TabIndex = 12
        Me.sita.TabStop = True
        '
        'WSCL1
        '
        Me.WSCL1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.WSCL1.LargeChange = 1
        Me.WSCL1.Location = New System.Drawing.Point(0, 2)
        Me.WSCL1.Maximum = 8
        Me.WSCL1.Name = "WSCL1"
        Me.WSCL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WSCL1.Size = New System.Drawing.Size(649, 16)
        Me.WSCL1.TabIndex = 12
        Me.WSCL1.Value = 4
        '
        'OPRT
        '
        Me.OPRT.AutoSize = True
        Me.OPRT.BackColor = System.Drawing.SystemColors.Control
        Me.OPRT.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPRT.ForeColor = System.Drawing.Color.Blue
        Me.OPRT.Location = New System.Drawing.Point(10, 20)
        Me.OPRT.Name = "OPRT"
        Me.OPRT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPRT.Size = New System.Drawing.Size(38, 12)
        Me.OPRT.TabIndex = 23
        Me.OPRT.Text = "Label1"
        Me.OPRT.Visible = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line3})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1155, 19)
        Me.ShapeContainer1.TabIndex = 36
        Me.ShapeContainer1.TabStop = False
        '
        'Line3
        '
        Me.Line3.Name = "Line3"
        Me.Line3.Visible = False
        Me.Line3.X1 = 4
        Me.Line3.X2 = 653
        Me.Line3.Y1 = 20
        Me.Line3.Y2 = 20
        '
        'HBAR
        '
        Me.HBAR.BackColor = System.Drawing.SystemColors.Control
        Me.HBAR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HBAR.Controls.Add(Me.HSCL1)
        Me.HBAR.Cursor = System.Windows.Forms.Cursors.Default
        Me.HBAR.Dock = System.Windows.Forms.DockStyle.Right
        Me.HBAR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HBAR.Location = New System.Drawing.Point(1159, 0)
        Me.HBAR.Name = "HBAR"
        Me.HBAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HBAR.Size = New System.Drawing.Size(20, 464)
        Me.HBAR.TabIndex = 11
        Me.HBAR.TabStop = True
        Me.HBAR.Visible = False
        '
        'HSCL1
        '
        Me.HSCL1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HSCL1.LargeChange = 1
        Me.HSCL1.Location = New System.Drawing.Point(0, 0)
        Me.HSCL1.Maximum = 8
        Me.HSCL1.Name = "HSCL1"
        Me.HSCL1.Size = New System.Drawing.Size(16, 334)
        Me.HSCL1.TabIndex = 11
        Me.HSCL1.Value = 4
        '
        'MainMenuTab
        '
        Me.MainMenuTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainMenuTab.Location = New System.Drawing.Point(0, 0)
        Me.MainMenuTab.Name = "MainMenuTab"
        Me.MainMenuTab.SelectMenuIndex = 0
        Me.MainMenuTab.SelectTabIndex = 0
        Me.MainMenuTab.Size = New System.Drawing.Size(1179, 103)
        Me.MainMenuTab.TabIndex = 113
        Me.MainMenuTab.Visible = False
        '
        'pnl_NetDisp
        '
        Me.pnl_NetDisp.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_NetDisp.Controls.Add(Me._net_3)
        Me.pnl_NetDisp.Controls.Add(Me._net_2)
        Me.pnl_NetDisp.Controls.Add(Me._net_1)
        Me.pnl_NetDisp.Controls.Add(Me._net_0)
        Me.pnl_NetDisp.Location = New System.Drawing.Point(0, 0)
        Me.pnl_NetDisp.Name = "pnl_NetDisp"
        Me.pnl_NetDisp.Size = New System.Drawing.Size(140, 35)
        Me.pnl_NetDisp.TabIndex = 116
        Me.pnl_NetDisp.Visible = False
        '
        '_net_3
        '
        Me._net_3.Dock = System.Windows.Forms.DockStyle.Left
        Me._net_3.Location = New System.Drawing.Point(105, 0)
        Me._net_3.Name = "_net_3"
        Me._net_3.Size = New System.Drawing.Size(35, 35)
        Me._net_3.TabIndex = 3
        Me._net_3.Text = "領"
        Me._net_3.UseVisualStyleBackColor = True
        '
        '_net_2
        '
        Me._net_2.Dock = System.Windows.Forms.DockStyle.Left
        Me._net_2.Location = New System.Drawing.Point(70, 0)
        Me._net_2.Name = "_net_2"
        Me._net_2.Size = New System.Drawing.Size(35, 35)
        Me._net_2.TabIndex = 2
        Me._net_2.Text = "信"
        Me._net_2.UseVisualStyleBackColor = True
        '
        '_net_1
        '
        Me._net_1.Dock = System.Windows.Forms.DockStyle.Left
        Me._net_1.Location = New System.Drawing.Point(35, 0)
        Me._net_1.Name = "_net_1"
        Me._net_1.Size = New System.Drawing.Size(35, 35)
        Me._net_1.TabIndex = 1
        Me._net_1.Text = "部"
        Me._net_1.UseVisualStyleBackColor = True
        '
        '_net_0
        '
        Me._net_0.Dock = System.Windows.Forms.DockStyle.Left
        Me._net_0.Location = New System.Drawing.Point(0, 0)
        Me._net_0.Name = "_net_0"
        Me._net_0.Size = New System.Drawing.Size(35, 35)
        Me._net_0.TabIndex = 0
        Me._net_0.Text = "全"
        Me._net_0.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.yoko)
        Me.Panel1.Controls.Add(Me.ViewLayerPanel)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(760, 161)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(419, 464)
        Me.Panel1.TabIndex = 118
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.pnl_NetDisp)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(419, 38)
        Me.Panel2.TabIndex = 1
        '
        'MIRACLE_1
        '
        Me.AllowDrop = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1179, 647)
        Me.Controls.Add(Me.GRDframe)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pWk_dw)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tbrButton)
        Me.Controls.Add(Me.ue)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.MainMenuTab)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(66, 75)
        Me.Name = "MIRACLE_1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tbrButton.ResumeLayout(False)
        Me.tbrButton.PerformLayout()
        CType(Me.F_COL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L_COL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.a6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.yoko.ResumeLayout(False)
        Me.pnl_LayListChenge.ResumeLayout(False)
        CType(Me.sldRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GDI_CMD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRDframe.ResumeLayout(False)
        Me.GRDframe.PerformLayout()
        Me.ViewLayerPanel.ResumeLayout(False)
        Me._CMS_LayerList.ResumeLayout(False)
        Me.VLP_SubPanel.ResumeLayout(False)
        CType(Me.sldRef2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pWk_dw.ResumeLayout(False)
        Me.sita.ResumeLayout(False)
        Me.sita.PerformLayout()
        Me.HBAR.ResumeLayout(False)
        Me.pnl_NetDisp.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
