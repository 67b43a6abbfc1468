Partial Class CLIP
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'それは、Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って、変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CLIP))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me._StripMenu_File = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Initialize = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load1 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load2 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load3 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load4 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load5 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load6 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load7 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Load8 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_UnZip = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_ZipTo = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_ZipFile = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_ZipMail = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_MailSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me._StripMenu_Mode = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_EditMode = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_InputMode = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_WaitTask = New System.Windows.Forms.ToolStripMenuItem
        Me._f1_5 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_CADIn = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_GaberIn = New System.Windows.Forms.ToolStripMenuItem
        Me._StripMenu_Display = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_WinTool = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_WinColor = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_WinBar = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_StatusBar = New System.Windows.Forms.ToolStripMenuItem
        Me._f2_3 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_Zoom = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom100 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom200 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom300 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom400 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom500 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom050 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Zoom025 = New System.Windows.Forms.ToolStripMenuItem
        Me._f2_5 = New System.Windows.Forms.ToolStripSeparator
        Me._Menu_Moniter1 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter2 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter3 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter4 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter5 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter6 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter7 = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Moniter8 = New System.Windows.Forms.ToolStripMenuItem
        Me._StripMenu_Setting = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_LabelCol = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Nega = New System.Windows.Forms.ToolStripMenuItem
        Me._StripMenu_Utility = New System.Windows.Forms.ToolStripMenuItem
        Me._StripMenu_Help = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Help = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_Version = New System.Windows.Forms.ToolStripMenuItem
        Me._Menu_StripMenu = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.印刷ToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.上書き保存ToolStripButton = New System.Windows.Forms.ToolStripButton
        Me._pic_Capture = New System.Windows.Forms.PictureBox
        Me._StatusBar = New System.Windows.Forms.StatusStrip
        Me._ssl_Mode = New System.Windows.Forms.ToolStripStatusLabel
        Me._ssl_Page = New System.Windows.Forms.ToolStripStatusLabel
        Me._ssl_Name = New System.Windows.Forms.ToolStripStatusLabel
        Me._ssl_Help = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me._pnl_ToolBox = New System.Windows.Forms.Panel
        Me._tool_PageInitialize = New System.Windows.Forms.CheckBox
        Me._tool_PageList = New System.Windows.Forms.CheckBox
        Me._tool_CutDelete = New System.Windows.Forms.CheckBox
        Me._tool_CutMove = New System.Windows.Forms.CheckBox
        Me._tool_Label = New System.Windows.Forms.CheckBox
        Me._tool_AreaDelete = New System.Windows.Forms.CheckBox
        Me._tool_DelLabel = New System.Windows.Forms.CheckBox
        Me._tool_Paste = New System.Windows.Forms.CheckBox
        Me._tool_Cut = New System.Windows.Forms.CheckBox
        Me._tool_EditLabel = New System.Windows.Forms.CheckBox
        Me._tool_Undo = New System.Windows.Forms.CheckBox
        Me._tool_Fill = New System.Windows.Forms.CheckBox
        Me._tool_FillCircle = New System.Windows.Forms.CheckBox
        Me._tool_FillRectangle = New System.Windows.Forms.CheckBox
        Me._tool_PathLine = New System.Windows.Forms.CheckBox
        Me._tool_Rectangle = New System.Windows.Forms.CheckBox
        Me._tool_Circle = New System.Windows.Forms.CheckBox
        Me._tool_Line = New System.Windows.Forms.CheckBox
        Me._btn_tClose = New System.Windows.Forms.Button
        Me._lbl_ToolBox = New System.Windows.Forms.Label
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._pnl_ColorPalette = New System.Windows.Forms.Panel
        Me._lbl_Palette15 = New System.Windows.Forms.Label
        Me._lbl_Palette7 = New System.Windows.Forms.Label
        Me._lbl_Palette14 = New System.Windows.Forms.Label
        Me._lbl_Palette6 = New System.Windows.Forms.Label
        Me._lbl_Palette13 = New System.Windows.Forms.Label
        Me._lbl_Palette5 = New System.Windows.Forms.Label
        Me._lbl_Palette12 = New System.Windows.Forms.Label
        Me._lbl_Palette11 = New System.Windows.Forms.Label
        Me._lbl_Palette10 = New System.Windows.Forms.Label
        Me._lbl_Palette4 = New System.Windows.Forms.Label
        Me._lbl_Palette3 = New System.Windows.Forms.Label
        Me._lbl_Palette2 = New System.Windows.Forms.Label
        Me._lbl_Palette9 = New System.Windows.Forms.Label
        Me._lbl_Palette1 = New System.Windows.Forms.Label
        Me._lbl_Palette8 = New System.Windows.Forms.Label
        Me._lbl_Palette0 = New System.Windows.Forms.Label
        Me._lbl_SysCol = New System.Windows.Forms.Label
        Me._btn_cClose = New System.Windows.Forms.Button
        Me._lbl_ColorPalette = New System.Windows.Forms.Label
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LN_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LN_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LN_2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LN_3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._pnl_LabelSelect = New System.Windows.Forms.Panel
        Me._vs_Label = New System.Windows.Forms.VScrollBar
        Me._btn_lClose = New System.Windows.Forms.Button
        Me._lbl_LabelSelect = New System.Windows.Forms.Label
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me._shp_Label = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._pic_Label0 = New System.Windows.Forms.PictureBox
        Me._pic_Label1 = New System.Windows.Forms.PictureBox
        Me._pic_Label9 = New System.Windows.Forms.PictureBox
        Me._pic_Label7 = New System.Windows.Forms.PictureBox
        Me._pic_Label6 = New System.Windows.Forms.PictureBox
        Me._pic_Label5 = New System.Windows.Forms.PictureBox
        Me._pic_Label4 = New System.Windows.Forms.PictureBox
        Me._pic_Label3 = New System.Windows.Forms.PictureBox
        Me._pic_Label2 = New System.Windows.Forms.PictureBox
        Me._pic_Label8 = New System.Windows.Forms.PictureBox
        Me._timer_cap = New System.Windows.Forms.Timer(Me.components)
        Me._timer_zip = New System.Windows.Forms.Timer(Me.components)
        Me._il_LabelList = New System.Windows.Forms.ImageList(Me.components)
        Me._pnl_StringEdit = New System.Windows.Forms.Panel
        Me._btn_StringCancel = New System.Windows.Forms.Button
        Me._btn_StringSet = New System.Windows.Forms.Button
        Me._txt_StringEdit = New System.Windows.Forms.TextBox
        Me._lbl_StringEdit = New System.Windows.Forms.Label
        Me._pnl_LS_lt = New System.Windows.Forms.Panel
        Me._pnl_LS_ct = New System.Windows.Forms.Panel
        Me._pnl_LS_rt = New System.Windows.Forms.Panel
        Me._pnl_LS_lc = New System.Windows.Forms.Panel
        Me._pnl_LS_rc = New System.Windows.Forms.Panel
        Me._pnl_LS_lb = New System.Windows.Forms.Panel
        Me._pnl_LS_cb = New System.Windows.Forms.Panel
        Me._pnl_LS_rb = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MSG_B = New System.Windows.Forms.Panel
        Me.MSG = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me._Menu_StripMenu.SuspendLayout()
        CType(Me._pic_Capture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._StatusBar.SuspendLayout()
        Me._pnl_ToolBox.SuspendLayout()
        Me._pnl_ColorPalette.SuspendLayout()
        Me._pnl_LabelSelect.SuspendLayout()
        CType(Me._pic_Label0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._pnl_StringEdit.SuspendLayout()
        Me.MSG_B.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StripMenu_File, Me._StripMenu_Mode, Me._StripMenu_Display, Me._StripMenu_Setting, Me._StripMenu_Utility, Me._StripMenu_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(748, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '_StripMenu_File
        '
        Me._StripMenu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_Initialize, Me._Menu_Load, Me._Menu_Save, Me.ToolStripSeparator1, Me._Menu_UnZip, Me._Menu_ZipTo, Me._Menu_MailSetting, Me.ToolStripSeparator2, Me._Menu_Print, Me.ToolStripSeparator3, Me._Menu_Exit})
        Me._StripMenu_File.Name = "_StripMenu_File"
        Me._StripMenu_File.Size = New System.Drawing.Size(85, 22)
        Me._StripMenu_File.Text = "ファイル(&F)"
        '
        '_Menu_Initialize
        '
        Me._Menu_Initialize.Name = "_Menu_Initialize"
        Me._Menu_Initialize.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me._Menu_Initialize.Size = New System.Drawing.Size(263, 22)
        Me._Menu_Initialize.Text = "画面初期化"
        '
        '_Menu_Load
        '
        Me._Menu_Load.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_Load1, Me._Menu_Load2, Me._Menu_Load3, Me._Menu_Load4, Me._Menu_Load5, Me._Menu_Load6, Me._Menu_Load7, Me._Menu_Load8})
        Me._Menu_Load.Enabled = False
        Me._Menu_Load.Name = "_Menu_Load"
        Me._Menu_Load.Size = New System.Drawing.Size(263, 22)
        Me._Menu_Load.Text = "読込み（イメージ情報） (&R)"
        Me._Menu_Load.Visible = False
        '
        '_Menu_Load1
        '
        Me._Menu_Load1.Name = "_Menu_Load1"
        Me._Menu_Load1.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load1.Text = "画面　１"
        '
        '_Menu_Load2
        '
        Me._Menu_Load2.Name = "_Menu_Load2"
        Me._Menu_Load2.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load2.Text = "画面　２"
        Me._Menu_Load2.Visible = False
        '
        '_Menu_Load3
        '
        Me._Menu_Load3.Name = "_Menu_Load3"
        Me._Menu_Load3.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load3.Text = "画面　３"
        Me._Menu_Load3.Visible = False
        '
        '_Menu_Load4
        '
        Me._Menu_Load4.Name = "_Menu_Load4"
        Me._Menu_Load4.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load4.Text = "画面　４"
        Me._Menu_Load4.Visible = False
        '
        '_Menu_Load5
        '
        Me._Menu_Load5.Name = "_Menu_Load5"
        Me._Menu_Load5.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load5.Text = "画面　５"
        Me._Menu_Load5.Visible = False
        '
        '_Menu_Load6
        '
        Me._Menu_Load6.Name = "_Menu_Load6"
        Me._Menu_Load6.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load6.Text = "画面　６"
        Me._Menu_Load6.Visible = False
        '
        '_Menu_Load7
        '
        Me._Menu_Load7.Name = "_Menu_Load7"
        Me._Menu_Load7.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load7.Text = "画面　７"
        Me._Menu_Load7.Visible = False
        '
        '_Menu_Load8
        '
        Me._Menu_Load8.Name = "_Menu_Load8"
        Me._Menu_Load8.Size = New System.Drawing.Size(124, 22)
        Me._Menu_Load8.Text = "画面　８"
        Me._Menu_Load8.Visible = False
        '
        '_Menu_Save
        '
        Me._Menu_Save.Enabled = False
        Me._Menu_Save.Name = "_Menu_Save"
        Me._Menu_Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me._Menu_Save.Size = New System.Drawing.Size(263, 22)
        Me._Menu_Save.Text = "保存(イメージ情報)"
        Me._Menu_Save.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(260, 6)
        '
        '_Menu_UnZip
        '
        Me._Menu_UnZip.Name = "_Menu_UnZip"
        Me._Menu_UnZip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me._Menu_UnZip.Size = New System.Drawing.Size(263, 22)
        Me._Menu_UnZip.Text = "圧縮データ読込み ＆ 解凍"
        '
        '_Menu_ZipTo
        '
        Me._Menu_ZipTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_ZipFile, Me._Menu_ZipMail})
        Me._Menu_ZipTo.Enabled = False
        Me._Menu_ZipTo.Name = "_Menu_ZipTo"
        Me._Menu_ZipTo.Size = New System.Drawing.Size(263, 22)
        Me._Menu_ZipTo.Text = "表示データの圧縮(&F)"
        '
        '_Menu_ZipFile
        '
        Me._Menu_ZipFile.Name = "_Menu_ZipFile"
        Me._Menu_ZipFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me._Menu_ZipFile.Size = New System.Drawing.Size(182, 22)
        Me._Menu_ZipFile.Text = "保存する"
        '
        '_Menu_ZipMail
        '
        Me._Menu_ZipMail.Name = "_Menu_ZipMail"
        Me._Menu_ZipMail.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me._Menu_ZipMail.Size = New System.Drawing.Size(182, 22)
        Me._Menu_ZipMail.Text = "メールする"
        '
        '_Menu_MailSetting
        '
        Me._Menu_MailSetting.Name = "_Menu_MailSetting"
        Me._Menu_MailSetting.Size = New System.Drawing.Size(263, 22)
        Me._Menu_MailSetting.Text = "インターネット・メール設定"
        Me._Menu_MailSetting.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(260, 6)
        '
        '_Menu_Print
        '
        Me._Menu_Print.Name = "_Menu_Print"
        Me._Menu_Print.Size = New System.Drawing.Size(263, 22)
        Me._Menu_Print.Text = "イメージ印刷"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(260, 6)
        '
        '_Menu_Exit
        '
        Me._Menu_Exit.Name = "_Menu_Exit"
        Me._Menu_Exit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me._Menu_Exit.Size = New System.Drawing.Size(263, 22)
        Me._Menu_Exit.Text = "終了"
        '
        '_StripMenu_Mode
        '
        Me._StripMenu_Mode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_EditMode, Me._Menu_InputMode, Me._f1_5, Me._Menu_CADIn, Me._Menu_GaberIn})
        Me._StripMenu_Mode.Name = "_StripMenu_Mode"
        Me._StripMenu_Mode.Size = New System.Drawing.Size(140, 22)
        Me._StripMenu_Mode.Text = "  処理モード選択(&M)  "
        '
        '_Menu_EditMode
        '
        Me._Menu_EditMode.Enabled = False
        Me._Menu_EditMode.Name = "_Menu_EditMode"
        Me._Menu_EditMode.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me._Menu_EditMode.Size = New System.Drawing.Size(247, 22)
        Me._Menu_EditMode.Text = "編集モード"
        Me._Menu_EditMode.Visible = False
        '
        '_Menu_InputMode
        '
        Me._Menu_InputMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_WaitTask})
        Me._Menu_InputMode.Name = "_Menu_InputMode"
        Me._Menu_InputMode.Size = New System.Drawing.Size(247, 22)
        Me._Menu_InputMode.Text = "画面取り込モード"
        '
        '_Menu_WaitTask
        '
        Me._Menu_WaitTask.Name = "_Menu_WaitTask"
        Me._Menu_WaitTask.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me._Menu_WaitTask.Size = New System.Drawing.Size(263, 22)
        Me._Menu_WaitTask.Text = "タスク・バーで待機する "
        '
        '_f1_5
        '
        Me._f1_5.Name = "_f1_5"
        Me._f1_5.Size = New System.Drawing.Size(244, 6)
        Me._f1_5.Visible = False
        '
        '_Menu_CADIn
        '
        Me._Menu_CADIn.Name = "_Menu_CADIn"
        Me._Menu_CADIn.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me._Menu_CADIn.Size = New System.Drawing.Size(247, 22)
        Me._Menu_CADIn.Text = "ＣＡＤＬＵＳ  ＩＮ へ "
        Me._Menu_CADIn.Visible = False
        '
        '_Menu_GaberIn
        '
        Me._Menu_GaberIn.Name = "_Menu_GaberIn"
        Me._Menu_GaberIn.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me._Menu_GaberIn.Size = New System.Drawing.Size(247, 22)
        Me._Menu_GaberIn.Text = "ガーバー ＩＮ へ "
        Me._Menu_GaberIn.Visible = False
        '
        '_StripMenu_Display
        '
        Me._StripMenu_Display.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_WinTool, Me._Menu_WinColor, Me._Menu_WinBar, Me._Menu_StatusBar, Me._f2_3, Me._Menu_Zoom, Me._f2_5, Me._Menu_Moniter1, Me._Menu_Moniter2, Me._Menu_Moniter3, Me._Menu_Moniter4, Me._Menu_Moniter5, Me._Menu_Moniter6, Me._Menu_Moniter7, Me._Menu_Moniter8})
        Me._StripMenu_Display.Name = "_StripMenu_Display"
        Me._StripMenu_Display.Size = New System.Drawing.Size(86, 22)
        Me._StripMenu_Display.Text = "  表  示(&V)  "
        '
        '_Menu_WinTool
        '
        Me._Menu_WinTool.Checked = True
        Me._Menu_WinTool.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Menu_WinTool.Enabled = False
        Me._Menu_WinTool.Name = "_Menu_WinTool"
        Me._Menu_WinTool.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me._Menu_WinTool.Size = New System.Drawing.Size(211, 22)
        Me._Menu_WinTool.Text = "ツールボックス "
        '
        '_Menu_WinColor
        '
        Me._Menu_WinColor.Enabled = False
        Me._Menu_WinColor.Name = "_Menu_WinColor"
        Me._Menu_WinColor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me._Menu_WinColor.Size = New System.Drawing.Size(211, 22)
        Me._Menu_WinColor.Text = "カラーパレット "
        '
        '_Menu_WinBar
        '
        Me._Menu_WinBar.Checked = True
        Me._Menu_WinBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Menu_WinBar.Name = "_Menu_WinBar"
        Me._Menu_WinBar.Size = New System.Drawing.Size(211, 22)
        Me._Menu_WinBar.Text = "ツールバー"
        '
        '_Menu_StatusBar
        '
        Me._Menu_StatusBar.Checked = True
        Me._Menu_StatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Menu_StatusBar.Name = "_Menu_StatusBar"
        Me._Menu_StatusBar.Size = New System.Drawing.Size(211, 22)
        Me._Menu_StatusBar.Text = "ステータスバー"
        '
        '_f2_3
        '
        Me._f2_3.Name = "_f2_3"
        Me._f2_3.Size = New System.Drawing.Size(208, 6)
        '
        '_Menu_Zoom
        '
        Me._Menu_Zoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_Zoom100, Me._Menu_Zoom200, Me._Menu_Zoom300, Me._Menu_Zoom400, Me._Menu_Zoom500, Me._Menu_Zoom050, Me._Menu_Zoom025})
        Me._Menu_Zoom.Enabled = False
        Me._Menu_Zoom.Name = "_Menu_Zoom"
        Me._Menu_Zoom.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Zoom.Text = "拡大・縮小 (+,-)"
        Me._Menu_Zoom.Visible = False
        '
        '_Menu_Zoom100
        '
        Me._Menu_Zoom100.Checked = True
        Me._Menu_Zoom100.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Menu_Zoom100.Name = "_Menu_Zoom100"
        Me._Menu_Zoom100.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom100.Text = "１．０倍"
        '
        '_Menu_Zoom200
        '
        Me._Menu_Zoom200.Name = "_Menu_Zoom200"
        Me._Menu_Zoom200.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom200.Text = "２．０倍"
        '
        '_Menu_Zoom300
        '
        Me._Menu_Zoom300.Name = "_Menu_Zoom300"
        Me._Menu_Zoom300.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom300.Text = "３．０倍"
        '
        '_Menu_Zoom400
        '
        Me._Menu_Zoom400.Name = "_Menu_Zoom400"
        Me._Menu_Zoom400.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom400.Text = "４．０倍"
        '
        '_Menu_Zoom500
        '
        Me._Menu_Zoom500.Name = "_Menu_Zoom500"
        Me._Menu_Zoom500.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom500.Text = "５．０倍"
        '
        '_Menu_Zoom050
        '
        Me._Menu_Zoom050.Name = "_Menu_Zoom050"
        Me._Menu_Zoom050.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom050.Text = "０．５倍"
        '
        '_Menu_Zoom025
        '
        Me._Menu_Zoom025.Name = "_Menu_Zoom025"
        Me._Menu_Zoom025.Size = New System.Drawing.Size(136, 22)
        Me._Menu_Zoom025.Text = "０．２５倍"
        '
        '_f2_5
        '
        Me._f2_5.Name = "_f2_5"
        Me._f2_5.Size = New System.Drawing.Size(208, 6)
        '
        '_Menu_Moniter1
        '
        Me._Menu_Moniter1.Name = "_Menu_Moniter1"
        Me._Menu_Moniter1.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter1.Text = "画面　１"
        Me._Menu_Moniter1.Visible = False
        '
        '_Menu_Moniter2
        '
        Me._Menu_Moniter2.Name = "_Menu_Moniter2"
        Me._Menu_Moniter2.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter2.Text = "画面　２"
        Me._Menu_Moniter2.Visible = False
        '
        '_Menu_Moniter3
        '
        Me._Menu_Moniter3.Name = "_Menu_Moniter3"
        Me._Menu_Moniter3.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter3.Text = "画面　３"
        Me._Menu_Moniter3.Visible = False
        '
        '_Menu_Moniter4
        '
        Me._Menu_Moniter4.Name = "_Menu_Moniter4"
        Me._Menu_Moniter4.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter4.Text = "画面　４"
        Me._Menu_Moniter4.Visible = False
        '
        '_Menu_Moniter5
        '
        Me._Menu_Moniter5.Name = "_Menu_Moniter5"
        Me._Menu_Moniter5.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter5.Text = "画面　５"
        Me._Menu_Moniter5.Visible = False
        '
        '_Menu_Moniter6
        '
        Me._Menu_Moniter6.Name = "_Menu_Moniter6"
        Me._Menu_Moniter6.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter6.Text = "画面　６"
        Me._Menu_Moniter6.Visible = False
        '
        '_Menu_Moniter7
        '
        Me._Menu_Moniter7.Name = "_Menu_Moniter7"
        Me._Menu_Moniter7.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter7.Text = "画面　７"
        Me._Menu_Moniter7.Visible = False
        '
        '_Menu_Moniter8
        '
        Me._Menu_Moniter8.Name = "_Menu_Moniter8"
        Me._Menu_Moniter8.Size = New System.Drawing.Size(211, 22)
        Me._Menu_Moniter8.Text = "画面　８"
        Me._Menu_Moniter8.Visible = False
        '
        '_StripMenu_Setting
        '
        Me._StripMenu_Setting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_LabelCol, Me._Menu_Nega})
        Me._StripMenu_Setting.Name = "_StripMenu_Setting"
        Me._StripMenu_Setting.Size = New System.Drawing.Size(86, 22)
        Me._StripMenu_Setting.Text = "  設  定(&S)  "
        '
        '_Menu_LabelCol
        '
        Me._Menu_LabelCol.Name = "_Menu_LabelCol"
        Me._Menu_LabelCol.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me._Menu_LabelCol.Size = New System.Drawing.Size(259, 22)
        Me._Menu_LabelCol.Text = "ラベル・ハンドル色指定 "
        '
        '_Menu_Nega
        '
        Me._Menu_Nega.Name = "_Menu_Nega"
        Me._Menu_Nega.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me._Menu_Nega.Size = New System.Drawing.Size(259, 22)
        Me._Menu_Nega.Text = "配色の反転"
        '
        '_StripMenu_Utility
        '
        Me._StripMenu_Utility.Enabled = False
        Me._StripMenu_Utility.Name = "_StripMenu_Utility"
        Me._StripMenu_Utility.Size = New System.Drawing.Size(139, 22)
        Me._StripMenu_Utility.Text = "  ユーティリティ(&U)  "
        Me._StripMenu_Utility.Visible = False
        '
        '_StripMenu_Help
        '
        Me._StripMenu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_Help, Me._Menu_Version})
        Me._StripMenu_Help.Name = "_StripMenu_Help"
        Me._StripMenu_Help.Size = New System.Drawing.Size(91, 22)
        Me._StripMenu_Help.Text = "  ヘルプ(&H)  "
        '
        '_Menu_Help
        '
        Me._Menu_Help.Name = "_Menu_Help"
        Me._Menu_Help.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me._Menu_Help.Size = New System.Drawing.Size(215, 22)
        Me._Menu_Help.Text = "操作説明  "
        '
        '_Menu_Version
        '
        Me._Menu_Version.Name = "_Menu_Version"
        Me._Menu_Version.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me._Menu_Version.Size = New System.Drawing.Size(215, 22)
        Me._Menu_Version.Text = "バージョン情報  "
        Me._Menu_Version.Visible = False
        '
        '_Menu_StripMenu
        '
        Me._Menu_StripMenu.AutoSize = False
        Me._Menu_StripMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me._Menu_StripMenu.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me._Menu_StripMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.印刷ToolStripButton, Me.上書き保存ToolStripButton})
        Me._Menu_StripMenu.Location = New System.Drawing.Point(0, 26)
        Me._Menu_StripMenu.Name = "_Menu_StripMenu"
        Me._Menu_StripMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me._Menu_StripMenu.Size = New System.Drawing.Size(748, 34)
        Me._Menu_StripMenu.TabIndex = 1
        Me._Menu_StripMenu.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(34, 31)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        '
        '印刷ToolStripButton
        '
        Me.印刷ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.印刷ToolStripButton.Image = CType(resources.GetObject("印刷ToolStripButton.Image"), System.Drawing.Image)
        Me.印刷ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.印刷ToolStripButton.Name = "印刷ToolStripButton"
        Me.印刷ToolStripButton.Size = New System.Drawing.Size(34, 31)
        Me.印刷ToolStripButton.Text = "印刷"
        '
        '上書き保存ToolStripButton
        '
        Me.上書き保存ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.上書き保存ToolStripButton.Image = CType(resources.GetObject("上書き保存ToolStripButton.Image"), System.Drawing.Image)
        Me.上書き保存ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.上書き保存ToolStripButton.Name = "上書き保存ToolStripButton"
        Me.上書き保存ToolStripButton.Size = New System.Drawing.Size(34, 31)
        Me.上書き保存ToolStripButton.Text = "上書き保存"
        '
        '_pic_Capture
        '
        Me._pic_Capture.BackColor = System.Drawing.Color.White
        Me._pic_Capture.Dock = System.Windows.Forms.DockStyle.Fill
        Me._pic_Capture.Location = New System.Drawing.Point(0, 60)
        Me._pic_Capture.Name = "_pic_Capture"
        Me._pic_Capture.Size = New System.Drawing.Size(748, 410)
        Me._pic_Capture.TabIndex = 2
        Me._pic_Capture.TabStop = False
        '
        '_StatusBar
        '
        Me._StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._ssl_Mode, Me._ssl_Page, Me._ssl_Name, Me._ssl_Help, Me.ToolStripProgressBar1})
        Me._StatusBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me._StatusBar.Location = New System.Drawing.Point(0, 470)
        Me._StatusBar.Name = "_StatusBar"
        Me._StatusBar.Size = New System.Drawing.Size(748, 23)
        Me._StatusBar.TabIndex = 3
        Me._StatusBar.Text = "StatusStrip1"
        '
        '_ssl_Mode
        '
        Me._ssl_Mode.BackColor = System.Drawing.Color.White
        Me._ssl_Mode.Name = "_ssl_Mode"
        Me._ssl_Mode.Size = New System.Drawing.Size(68, 18)
        Me._ssl_Mode.Text = "_ssl_Mode"
        '
        '_ssl_Page
        '
        Me._ssl_Page.BackColor = System.Drawing.Color.White
        Me._ssl_Page.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me._ssl_Page.Name = "_ssl_Page"
        Me._ssl_Page.Size = New System.Drawing.Size(136, 18)
        Me._ssl_Page.Text = "ToolStripStatusLabel2"
        '
        '_ssl_Name
        '
        Me._ssl_Name.BackColor = System.Drawing.Color.White
        Me._ssl_Name.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me._ssl_Name.Name = "_ssl_Name"
        Me._ssl_Name.Size = New System.Drawing.Size(136, 18)
        Me._ssl_Name.Text = "ToolStripStatusLabel1"
        '
        '_ssl_Help
        '
        Me._ssl_Help.BackColor = System.Drawing.Color.White
        Me._ssl_Help.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me._ssl_Help.Name = "_ssl_Help"
        Me._ssl_Help.Size = New System.Drawing.Size(136, 18)
        Me._ssl_Help.Text = "ToolStripStatusLabel1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 17)
        '
        '_pnl_ToolBox
        '
        Me._pnl_ToolBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pnl_ToolBox.Controls.Add(Me._tool_PageInitialize)
        Me._pnl_ToolBox.Controls.Add(Me._tool_PageList)
        Me._pnl_ToolBox.Controls.Add(Me._tool_CutDelete)
        Me._pnl_ToolBox.Controls.Add(Me._tool_CutMove)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Label)
        Me._pnl_ToolBox.Controls.Add(Me._tool_AreaDelete)
        Me._pnl_ToolBox.Controls.Add(Me._tool_DelLabel)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Paste)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Cut)
        Me._pnl_ToolBox.Controls.Add(Me._tool_EditLabel)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Undo)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Fill)
        Me._pnl_ToolBox.Controls.Add(Me._tool_FillCircle)
        Me._pnl_ToolBox.Controls.Add(Me._tool_FillRectangle)
        Me._pnl_ToolBox.Controls.Add(Me._tool_PathLine)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Rectangle)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Circle)
        Me._pnl_ToolBox.Controls.Add(Me._tool_Line)
        Me._pnl_ToolBox.Controls.Add(Me._btn_tClose)
        Me._pnl_ToolBox.Controls.Add(Me._lbl_ToolBox)
        Me._pnl_ToolBox.Controls.Add(Me.ShapeContainer1)
        Me._pnl_ToolBox.Location = New System.Drawing.Point(34, 99)
        Me._pnl_ToolBox.Name = "_pnl_ToolBox"
        Me._pnl_ToolBox.Size = New System.Drawing.Size(75, 344)
        Me._pnl_ToolBox.TabIndex = 4
        '
        '_tool_PageInitialize
        '
        Me._tool_PageInitialize.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_PageInitialize.BackColor = System.Drawing.Color.DarkGray
        Me._tool_PageInitialize.Image = CType(resources.GetObject("_tool_PageInitialize.Image"), System.Drawing.Image)
        Me._tool_PageInitialize.Location = New System.Drawing.Point(35, 302)
        Me._tool_PageInitialize.Name = "_tool_PageInitialize"
        Me._tool_PageInitialize.Size = New System.Drawing.Size(36, 36)
        Me._tool_PageInitialize.TabIndex = 3
        Me._tool_PageInitialize.UseVisualStyleBackColor = False
        '
        '_tool_PageList
        '
        Me._tool_PageList.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_PageList.BackColor = System.Drawing.Color.DarkGray
        Me._tool_PageList.Image = CType(resources.GetObject("_tool_PageList.Image"), System.Drawing.Image)
        Me._tool_PageList.Location = New System.Drawing.Point(0, 302)
        Me._tool_PageList.Name = "_tool_PageList"
        Me._tool_PageList.Size = New System.Drawing.Size(36, 36)
        Me._tool_PageList.TabIndex = 2
        Me._tool_PageList.UseVisualStyleBackColor = False
        '
        '_tool_CutDelete
        '
        Me._tool_CutDelete.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_CutDelete.BackColor = System.Drawing.Color.DarkGray
        Me._tool_CutDelete.Image = CType(resources.GetObject("_tool_CutDelete.Image"), System.Drawing.Image)
        Me._tool_CutDelete.Location = New System.Drawing.Point(35, 267)
        Me._tool_CutDelete.Name = "_tool_CutDelete"
        Me._tool_CutDelete.Size = New System.Drawing.Size(36, 36)
        Me._tool_CutDelete.TabIndex = 3
        Me._tool_CutDelete.UseVisualStyleBackColor = False
        '
        '_tool_CutMove
        '
        Me._tool_CutMove.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_CutMove.BackColor = System.Drawing.Color.DarkGray
        Me._tool_CutMove.Image = CType(resources.GetObject("_tool_CutMove.Image"), System.Drawing.Image)
        Me._tool_CutMove.Location = New System.Drawing.Point(0, 267)
        Me._tool_CutMove.Name = "_tool_CutMove"
        Me._tool_CutMove.Size = New System.Drawing.Size(36, 36)
        Me._tool_CutMove.TabIndex = 2
        Me._tool_CutMove.UseVisualStyleBackColor = False
        '
        '_tool_Label
        '
        Me._tool_Label.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Label.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Label.Image = CType(resources.GetObject("_tool_Label.Image"), System.Drawing.Image)
        Me._tool_Label.Location = New System.Drawing.Point(0, 162)
        Me._tool_Label.Name = "_tool_Label"
        Me._tool_Label.Size = New System.Drawing.Size(36, 36)
        Me._tool_Label.TabIndex = 2
        Me._tool_Label.UseVisualStyleBackColor = False
        '
        '_tool_AreaDelete
        '
        Me._tool_AreaDelete.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_AreaDelete.BackColor = System.Drawing.Color.DarkGray
        Me._tool_AreaDelete.Image = CType(resources.GetObject("_tool_AreaDelete.Image"), System.Drawing.Image)
        Me._tool_AreaDelete.Location = New System.Drawing.Point(35, 197)
        Me._tool_AreaDelete.Name = "_tool_AreaDelete"
        Me._tool_AreaDelete.Size = New System.Drawing.Size(36, 36)
        Me._tool_AreaDelete.TabIndex = 3
        Me._tool_AreaDelete.UseVisualStyleBackColor = False
        '
        '_tool_DelLabel
        '
        Me._tool_DelLabel.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_DelLabel.BackColor = System.Drawing.Color.DarkGray
        Me._tool_DelLabel.Image = CType(resources.GetObject("_tool_DelLabel.Image"), System.Drawing.Image)
        Me._tool_DelLabel.Location = New System.Drawing.Point(35, 162)
        Me._tool_DelLabel.Name = "_tool_DelLabel"
        Me._tool_DelLabel.Size = New System.Drawing.Size(36, 36)
        Me._tool_DelLabel.TabIndex = 3
        Me._tool_DelLabel.UseVisualStyleBackColor = False
        '
        '_tool_Paste
        '
        Me._tool_Paste.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Paste.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Paste.Image = CType(resources.GetObject("_tool_Paste.Image"), System.Drawing.Image)
        Me._tool_Paste.Location = New System.Drawing.Point(35, 232)
        Me._tool_Paste.Name = "_tool_Paste"
        Me._tool_Paste.Size = New System.Drawing.Size(36, 36)
        Me._tool_Paste.TabIndex = 3
        Me._tool_Paste.UseVisualStyleBackColor = False
        '
        '_tool_Cut
        '
        Me._tool_Cut.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Cut.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Cut.Image = CType(resources.GetObject("_tool_Cut.Image"), System.Drawing.Image)
        Me._tool_Cut.Location = New System.Drawing.Point(0, 232)
        Me._tool_Cut.Name = "_tool_Cut"
        Me._tool_Cut.Size = New System.Drawing.Size(36, 36)
        Me._tool_Cut.TabIndex = 2
        Me._tool_Cut.UseVisualStyleBackColor = False
        '
        '_tool_EditLabel
        '
        Me._tool_EditLabel.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_EditLabel.BackColor = System.Drawing.Color.DarkGray
        Me._tool_EditLabel.Image = CType(resources.GetObject("_tool_EditLabel.Image"), System.Drawing.Image)
        Me._tool_EditLabel.Location = New System.Drawing.Point(0, 197)
        Me._tool_EditLabel.Name = "_tool_EditLabel"
        Me._tool_EditLabel.Size = New System.Drawing.Size(36, 36)
        Me._tool_EditLabel.TabIndex = 2
        Me._tool_EditLabel.UseVisualStyleBackColor = False
        '
        '_tool_Undo
        '
        Me._tool_Undo.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Undo.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Undo.Image = CType(resources.GetObject("_tool_Undo.Image"), System.Drawing.Image)
        Me._tool_Undo.Location = New System.Drawing.Point(35, 122)
        Me._tool_Undo.Name = "_tool_Undo"
        Me._tool_Undo.Size = New System.Drawing.Size(36, 36)
        Me._tool_Undo.TabIndex = 3
        Me._tool_Undo.UseVisualStyleBackColor = False
        '
        '_tool_Fill
        '
        Me._tool_Fill.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Fill.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Fill.Image = CType(resources.GetObject("_tool_Fill.Image"), System.Drawing.Image)
        Me._tool_Fill.Location = New System.Drawing.Point(0, 122)
        Me._tool_Fill.Name = "_tool_Fill"
        Me._tool_Fill.Size = New System.Drawing.Size(36, 36)
        Me._tool_Fill.TabIndex = 2
        Me._tool_Fill.UseVisualStyleBackColor = False
        '
        '_tool_FillCircle
        '
        Me._tool_FillCircle.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_FillCircle.BackColor = System.Drawing.Color.DarkGray
        Me._tool_FillCircle.Image = CType(resources.GetObject("_tool_FillCircle.Image"), System.Drawing.Image)
        Me._tool_FillCircle.Location = New System.Drawing.Point(35, 52)
        Me._tool_FillCircle.Name = "_tool_FillCircle"
        Me._tool_FillCircle.Size = New System.Drawing.Size(36, 36)
        Me._tool_FillCircle.TabIndex = 3
        Me._tool_FillCircle.UseVisualStyleBackColor = False
        '
        '_tool_FillRectangle
        '
        Me._tool_FillRectangle.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_FillRectangle.BackColor = System.Drawing.Color.DarkGray
        Me._tool_FillRectangle.Image = CType(resources.GetObject("_tool_FillRectangle.Image"), System.Drawing.Image)
        Me._tool_FillRectangle.Location = New System.Drawing.Point(35, 87)
        Me._tool_FillRectangle.Name = "_tool_FillRectangle"
        Me._tool_FillRectangle.Size = New System.Drawing.Size(36, 36)
        Me._tool_FillRectangle.TabIndex = 3
        Me._tool_FillRectangle.UseVisualStyleBackColor = False
        '
        '_tool_PathLine
        '
        Me._tool_PathLine.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_PathLine.BackColor = System.Drawing.Color.DarkGray
        Me._tool_PathLine.Image = CType(resources.GetObject("_tool_PathLine.Image"), System.Drawing.Image)
        Me._tool_PathLine.Location = New System.Drawing.Point(0, 52)
        Me._tool_PathLine.Name = "_tool_PathLine"
        Me._tool_PathLine.Size = New System.Drawing.Size(36, 36)
        Me._tool_PathLine.TabIndex = 2
        Me._tool_PathLine.UseVisualStyleBackColor = False
        '
        '_tool_Rectangle
        '
        Me._tool_Rectangle.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Rectangle.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Rectangle.Image = CType(resources.GetObject("_tool_Rectangle.Image"), System.Drawing.Image)
        Me._tool_Rectangle.Location = New System.Drawing.Point(0, 87)
        Me._tool_Rectangle.Name = "_tool_Rectangle"
        Me._tool_Rectangle.Size = New System.Drawing.Size(36, 36)
        Me._tool_Rectangle.TabIndex = 2
        Me._tool_Rectangle.UseVisualStyleBackColor = False
        '
        '_tool_Circle
        '
        Me._tool_Circle.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Circle.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Circle.Image = CType(resources.GetObject("_tool_Circle.Image"), System.Drawing.Image)
        Me._tool_Circle.Location = New System.Drawing.Point(35, 17)
        Me._tool_Circle.Name = "_tool_Circle"
        Me._tool_Circle.Size = New System.Drawing.Size(36, 36)
        Me._tool_Circle.TabIndex = 3
        Me._tool_Circle.UseVisualStyleBackColor = False
        '
        '_tool_Line
        '
        Me._tool_Line.Appearance = System.Windows.Forms.Appearance.Button
        Me._tool_Line.BackColor = System.Drawing.Color.DarkGray
        Me._tool_Line.Image = CType(resources.GetObject("_tool_Line.Image"), System.Drawing.Image)
        Me._tool_Line.Location = New System.Drawing.Point(0, 17)
        Me._tool_Line.Name = "_tool_Line"
        Me._tool_Line.Size = New System.Drawing.Size(36, 36)
        Me._tool_Line.TabIndex = 2
        Me._tool_Line.UseVisualStyleBackColor = False
        '
        '_btn_tClose
        '
        Me._btn_tClose.Font = New System.Drawing.Font("Marlett", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._btn_tClose.Location = New System.Drawing.Point(52, -1)
        Me._btn_tClose.Name = "_btn_tClose"
        Me._btn_tClose.Size = New System.Drawing.Size(20, 20)
        Me._btn_tClose.TabIndex = 1
        Me._btn_tClose.Text = "r"
        Me._btn_tClose.UseVisualStyleBackColor = True
        '
        '_lbl_ToolBox
        '
        Me._lbl_ToolBox.BackColor = System.Drawing.Color.Navy
        Me._lbl_ToolBox.ForeColor = System.Drawing.Color.White
        Me._lbl_ToolBox.Location = New System.Drawing.Point(0, 0)
        Me._lbl_ToolBox.Name = "_lbl_ToolBox"
        Me._lbl_ToolBox.Size = New System.Drawing.Size(63, 18)
        Me._lbl_ToolBox.TabIndex = 0
        Me._lbl_ToolBox.Text = "ツール"
        Me._lbl_ToolBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(71, 340)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderWidth = 3
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = -1
        Me.LineShape1.X2 = 70
        Me.LineShape1.Y1 = 160
        Me.LineShape1.Y2 = 160
        '
        '_pnl_ColorPalette
        '
        Me._pnl_ColorPalette.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette15)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette7)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette14)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette6)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette13)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette5)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette12)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette11)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette10)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette4)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette3)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette2)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette9)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette1)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette8)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_Palette0)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_SysCol)
        Me._pnl_ColorPalette.Controls.Add(Me._btn_cClose)
        Me._pnl_ColorPalette.Controls.Add(Me._lbl_ColorPalette)
        Me._pnl_ColorPalette.Controls.Add(Me.ShapeContainer2)
        Me._pnl_ColorPalette.Location = New System.Drawing.Point(124, 386)
        Me._pnl_ColorPalette.Name = "_pnl_ColorPalette"
        Me._pnl_ColorPalette.Size = New System.Drawing.Size(328, 53)
        Me._pnl_ColorPalette.TabIndex = 5
        '
        '_lbl_Palette15
        '
        Me._lbl_Palette15.BackColor = System.Drawing.Color.Black
        Me._lbl_Palette15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette15.Location = New System.Drawing.Point(236, 24)
        Me._lbl_Palette15.Name = "_lbl_Palette15"
        Me._lbl_Palette15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette15.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette15.TabIndex = 40
        '
        '_lbl_Palette7
        '
        Me._lbl_Palette7.BackColor = System.Drawing.Color.White
        Me._lbl_Palette7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette7.Location = New System.Drawing.Point(236, 0)
        Me._lbl_Palette7.Name = "_lbl_Palette7"
        Me._lbl_Palette7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette7.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette7.TabIndex = 39
        '
        '_lbl_Palette14
        '
        Me._lbl_Palette14.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lbl_Palette14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette14.Location = New System.Drawing.Point(212, 24)
        Me._lbl_Palette14.Name = "_lbl_Palette14"
        Me._lbl_Palette14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette14.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette14.TabIndex = 38
        '
        '_lbl_Palette6
        '
        Me._lbl_Palette6.BackColor = System.Drawing.SystemColors.Menu
        Me._lbl_Palette6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette6.Location = New System.Drawing.Point(212, 0)
        Me._lbl_Palette6.Name = "_lbl_Palette6"
        Me._lbl_Palette6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette6.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette6.TabIndex = 37
        '
        '_lbl_Palette13
        '
        Me._lbl_Palette13.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lbl_Palette13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette13.Location = New System.Drawing.Point(188, 24)
        Me._lbl_Palette13.Name = "_lbl_Palette13"
        Me._lbl_Palette13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette13.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette13.TabIndex = 35
        '
        '_lbl_Palette5
        '
        Me._lbl_Palette5.BackColor = System.Drawing.Color.Yellow
        Me._lbl_Palette5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette5.Location = New System.Drawing.Point(188, 0)
        Me._lbl_Palette5.Name = "_lbl_Palette5"
        Me._lbl_Palette5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette5.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette5.TabIndex = 36
        '
        '_lbl_Palette12
        '
        Me._lbl_Palette12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lbl_Palette12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette12.Location = New System.Drawing.Point(164, 24)
        Me._lbl_Palette12.Name = "_lbl_Palette12"
        Me._lbl_Palette12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette12.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette12.TabIndex = 33
        '
        '_lbl_Palette11
        '
        Me._lbl_Palette11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lbl_Palette11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette11.Location = New System.Drawing.Point(140, 24)
        Me._lbl_Palette11.Name = "_lbl_Palette11"
        Me._lbl_Palette11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette11.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette11.TabIndex = 31
        '
        '_lbl_Palette10
        '
        Me._lbl_Palette10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lbl_Palette10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette10.Location = New System.Drawing.Point(116, 24)
        Me._lbl_Palette10.Name = "_lbl_Palette10"
        Me._lbl_Palette10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette10.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette10.TabIndex = 29
        '
        '_lbl_Palette4
        '
        Me._lbl_Palette4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lbl_Palette4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette4.Location = New System.Drawing.Point(164, 0)
        Me._lbl_Palette4.Name = "_lbl_Palette4"
        Me._lbl_Palette4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette4.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette4.TabIndex = 34
        '
        '_lbl_Palette3
        '
        Me._lbl_Palette3.BackColor = System.Drawing.Color.Red
        Me._lbl_Palette3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette3.Location = New System.Drawing.Point(140, 0)
        Me._lbl_Palette3.Name = "_lbl_Palette3"
        Me._lbl_Palette3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette3.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette3.TabIndex = 32
        '
        '_lbl_Palette2
        '
        Me._lbl_Palette2.BackColor = System.Drawing.Color.Cyan
        Me._lbl_Palette2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_Palette2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_Palette2.Location = New System.Drawing.Point(116, 0)
        Me._lbl_Palette2.Name = "_lbl_Palette2"
        Me._lbl_Palette2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_Palette2.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette2.TabIndex = 30
        '
        '_lbl_Palette9
        '
        Me._lbl_Palette9.BackColor = System.Drawing.Color.Green
        Me._lbl_Palette9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette9.Location = New System.Drawing.Point(92, 24)
        Me._lbl_Palette9.Name = "_lbl_Palette9"
        Me._lbl_Palette9.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette9.TabIndex = 4
        '
        '_lbl_Palette1
        '
        Me._lbl_Palette1.BackColor = System.Drawing.Color.Lime
        Me._lbl_Palette1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette1.Location = New System.Drawing.Point(92, 0)
        Me._lbl_Palette1.Name = "_lbl_Palette1"
        Me._lbl_Palette1.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette1.TabIndex = 4
        '
        '_lbl_Palette8
        '
        Me._lbl_Palette8.BackColor = System.Drawing.Color.Navy
        Me._lbl_Palette8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette8.Location = New System.Drawing.Point(68, 24)
        Me._lbl_Palette8.Name = "_lbl_Palette8"
        Me._lbl_Palette8.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette8.TabIndex = 3
        '
        '_lbl_Palette0
        '
        Me._lbl_Palette0.BackColor = System.Drawing.Color.Blue
        Me._lbl_Palette0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_Palette0.Location = New System.Drawing.Point(68, 0)
        Me._lbl_Palette0.Name = "_lbl_Palette0"
        Me._lbl_Palette0.Size = New System.Drawing.Size(25, 25)
        Me._lbl_Palette0.TabIndex = 3
        '
        '_lbl_SysCol
        '
        Me._lbl_SysCol.BackColor = System.Drawing.Color.Lime
        Me._lbl_SysCol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_SysCol.Location = New System.Drawing.Point(19, 0)
        Me._lbl_SysCol.Name = "_lbl_SysCol"
        Me._lbl_SysCol.Size = New System.Drawing.Size(49, 49)
        Me._lbl_SysCol.TabIndex = 3
        '
        '_btn_cClose
        '
        Me._btn_cClose.Font = New System.Drawing.Font("Marlett", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._btn_cClose.Location = New System.Drawing.Point(-1, -1)
        Me._btn_cClose.Name = "_btn_cClose"
        Me._btn_cClose.Size = New System.Drawing.Size(20, 20)
        Me._btn_cClose.TabIndex = 2
        Me._btn_cClose.Text = "r"
        Me._btn_cClose.UseVisualStyleBackColor = True
        '
        '_lbl_ColorPalette
        '
        Me._lbl_ColorPalette.BackColor = System.Drawing.Color.Navy
        Me._lbl_ColorPalette.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lbl_ColorPalette.ForeColor = System.Drawing.Color.White
        Me._lbl_ColorPalette.Location = New System.Drawing.Point(0, 14)
        Me._lbl_ColorPalette.Name = "_lbl_ColorPalette"
        Me._lbl_ColorPalette.Size = New System.Drawing.Size(18, 37)
        Me._lbl_ColorPalette.TabIndex = 1
        Me._lbl_ColorPalette.Text = "色" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "線"
        Me._lbl_ColorPalette.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LN_0, Me.LN_1, Me.LN_2, Me.LN_3})
        Me.ShapeContainer2.Size = New System.Drawing.Size(324, 49)
        Me.ShapeContainer2.TabIndex = 41
        Me.ShapeContainer2.TabStop = False
        '
        'LN_0
        '
        Me.LN_0.BorderColor = System.Drawing.Color.Red
        Me.LN_0.Enabled = False
        Me.LN_0.Name = "LN_0"
        Me.LN_0.X1 = 269
        Me.LN_0.X2 = 315
        Me.LN_0.Y1 = 8
        Me.LN_0.Y2 = 8
        '
        'LN_1
        '
        Me.LN_1.BorderWidth = 2
        Me.LN_1.Enabled = False
        Me.LN_1.Name = "LN_1"
        Me.LN_1.X1 = 269
        Me.LN_1.X2 = 315
        Me.LN_1.Y1 = 18
        Me.LN_1.Y2 = 18
        '
        'LN_2
        '
        Me.LN_2.BorderWidth = 4
        Me.LN_2.Enabled = False
        Me.LN_2.Name = "LN_2"
        Me.LN_2.X1 = 269
        Me.LN_2.X2 = 315
        Me.LN_2.Y1 = 28
        Me.LN_2.Y2 = 28
        '
        'LN_3
        '
        Me.LN_3.BorderWidth = 8
        Me.LN_3.Enabled = False
        Me.LN_3.Name = "LN_3"
        Me.LN_3.X1 = 269
        Me.LN_3.X2 = 315
        Me.LN_3.Y1 = 41
        Me.LN_3.Y2 = 41
        '
        '_pnl_LabelSelect
        '
        Me._pnl_LabelSelect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pnl_LabelSelect.Controls.Add(Me._vs_Label)
        Me._pnl_LabelSelect.Controls.Add(Me._btn_lClose)
        Me._pnl_LabelSelect.Controls.Add(Me._lbl_LabelSelect)
        Me._pnl_LabelSelect.Controls.Add(Me.ShapeContainer3)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label0)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label1)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label9)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label7)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label6)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label5)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label4)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label3)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label2)
        Me._pnl_LabelSelect.Controls.Add(Me._pic_Label8)
        Me._pnl_LabelSelect.Location = New System.Drawing.Point(528, 102)
        Me._pnl_LabelSelect.Name = "_pnl_LabelSelect"
        Me._pnl_LabelSelect.Size = New System.Drawing.Size(121, 264)
        Me._pnl_LabelSelect.TabIndex = 6
        '
        '_vs_Label
        '
        Me._vs_Label.LargeChange = 1
        Me._vs_Label.Location = New System.Drawing.Point(97, 19)
        Me._vs_Label.Maximum = 8
        Me._vs_Label.Name = "_vs_Label"
        Me._vs_Label.Size = New System.Drawing.Size(20, 240)
        Me._vs_Label.TabIndex = 3
        '
        '_btn_lClose
        '
        Me._btn_lClose.Font = New System.Drawing.Font("Marlett", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._btn_lClose.Location = New System.Drawing.Point(97, 0)
        Me._btn_lClose.Name = "_btn_lClose"
        Me._btn_lClose.Size = New System.Drawing.Size(20, 20)
        Me._btn_lClose.TabIndex = 2
        Me._btn_lClose.Text = "r"
        Me._btn_lClose.UseVisualStyleBackColor = True
        '
        '_lbl_LabelSelect
        '
        Me._lbl_LabelSelect.BackColor = System.Drawing.Color.Navy
        Me._lbl_LabelSelect.ForeColor = System.Drawing.Color.White
        Me._lbl_LabelSelect.Location = New System.Drawing.Point(0, 0)
        Me._lbl_LabelSelect.Name = "_lbl_LabelSelect"
        Me._lbl_LabelSelect.Size = New System.Drawing.Size(97, 18)
        Me._lbl_LabelSelect.TabIndex = 1
        Me._lbl_LabelSelect.Text = "ラベル絵選択"
        Me._lbl_LabelSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._shp_Label})
        Me.ShapeContainer3.Size = New System.Drawing.Size(117, 260)
        Me.ShapeContainer3.TabIndex = 5
        Me.ShapeContainer3.TabStop = False
        '
        '_shp_Label
        '
        Me._shp_Label.BorderColor = System.Drawing.Color.Red
        Me._shp_Label.BorderWidth = 2
        Me._shp_Label.CornerRadius = 10
        Me._shp_Label.Enabled = False
        Me._shp_Label.Location = New System.Drawing.Point(0, 19)
        Me._shp_Label.Name = "_shp_Label"
        Me._shp_Label.Size = New System.Drawing.Size(46, 46)
        '
        '_pic_Label0
        '
        Me._pic_Label0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me._pic_Label0.Image = CType(resources.GetObject("_pic_Label0.Image"), System.Drawing.Image)
        Me._pic_Label0.Location = New System.Drawing.Point(1, 19)
        Me._pic_Label0.Name = "_pic_Label0"
        Me._pic_Label0.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label0.TabIndex = 4
        Me._pic_Label0.TabStop = False
        '
        '_pic_Label1
        '
        Me._pic_Label1.Image = CType(resources.GetObject("_pic_Label1.Image"), System.Drawing.Image)
        Me._pic_Label1.Location = New System.Drawing.Point(49, 19)
        Me._pic_Label1.Name = "_pic_Label1"
        Me._pic_Label1.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label1.TabIndex = 4
        Me._pic_Label1.TabStop = False
        '
        '_pic_Label9
        '
        Me._pic_Label9.Image = CType(resources.GetObject("_pic_Label9.Image"), System.Drawing.Image)
        Me._pic_Label9.Location = New System.Drawing.Point(49, 211)
        Me._pic_Label9.Name = "_pic_Label9"
        Me._pic_Label9.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label9.TabIndex = 13
        Me._pic_Label9.TabStop = False
        '
        '_pic_Label7
        '
        Me._pic_Label7.Image = CType(resources.GetObject("_pic_Label7.Image"), System.Drawing.Image)
        Me._pic_Label7.Location = New System.Drawing.Point(49, 163)
        Me._pic_Label7.Name = "_pic_Label7"
        Me._pic_Label7.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label7.TabIndex = 11
        Me._pic_Label7.TabStop = False
        '
        '_pic_Label6
        '
        Me._pic_Label6.Image = CType(resources.GetObject("_pic_Label6.Image"), System.Drawing.Image)
        Me._pic_Label6.Location = New System.Drawing.Point(1, 163)
        Me._pic_Label6.Name = "_pic_Label6"
        Me._pic_Label6.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label6.TabIndex = 10
        Me._pic_Label6.TabStop = False
        '
        '_pic_Label5
        '
        Me._pic_Label5.Image = CType(resources.GetObject("_pic_Label5.Image"), System.Drawing.Image)
        Me._pic_Label5.Location = New System.Drawing.Point(49, 115)
        Me._pic_Label5.Name = "_pic_Label5"
        Me._pic_Label5.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label5.TabIndex = 9
        Me._pic_Label5.TabStop = False
        '
        '_pic_Label4
        '
        Me._pic_Label4.Image = CType(resources.GetObject("_pic_Label4.Image"), System.Drawing.Image)
        Me._pic_Label4.Location = New System.Drawing.Point(1, 115)
        Me._pic_Label4.Name = "_pic_Label4"
        Me._pic_Label4.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label4.TabIndex = 8
        Me._pic_Label4.TabStop = False
        '
        '_pic_Label3
        '
        Me._pic_Label3.Image = CType(resources.GetObject("_pic_Label3.Image"), System.Drawing.Image)
        Me._pic_Label3.Location = New System.Drawing.Point(49, 67)
        Me._pic_Label3.Name = "_pic_Label3"
        Me._pic_Label3.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label3.TabIndex = 7
        Me._pic_Label3.TabStop = False
        '
        '_pic_Label2
        '
        Me._pic_Label2.Image = CType(resources.GetObject("_pic_Label2.Image"), System.Drawing.Image)
        Me._pic_Label2.Location = New System.Drawing.Point(1, 67)
        Me._pic_Label2.Name = "_pic_Label2"
        Me._pic_Label2.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label2.TabIndex = 6
        Me._pic_Label2.TabStop = False
        '
        '_pic_Label8
        '
        Me._pic_Label8.Image = CType(resources.GetObject("_pic_Label8.Image"), System.Drawing.Image)
        Me._pic_Label8.Location = New System.Drawing.Point(1, 211)
        Me._pic_Label8.Name = "_pic_Label8"
        Me._pic_Label8.Size = New System.Drawing.Size(48, 48)
        Me._pic_Label8.TabIndex = 12
        Me._pic_Label8.TabStop = False
        '
        '_il_LabelList
        '
        Me._il_LabelList.ImageStream = CType(resources.GetObject("_il_LabelList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me._il_LabelList.TransparentColor = System.Drawing.Color.Transparent
        Me._il_LabelList.Images.SetKeyName(0, "L1.BMP")
        Me._il_LabelList.Images.SetKeyName(1, "L2.bmp")
        Me._il_LabelList.Images.SetKeyName(2, "L3.bmp")
        Me._il_LabelList.Images.SetKeyName(3, "L4.bmp")
        Me._il_LabelList.Images.SetKeyName(4, "L5.bmp")
        Me._il_LabelList.Images.SetKeyName(5, "L6.BMP")
        Me._il_LabelList.Images.SetKeyName(6, "L7.bmp")
        Me._il_LabelList.Images.SetKeyName(7, "L8.bmp")
        Me._il_LabelList.Images.SetKeyName(8, "L9.bmp")
        Me._il_LabelList.Images.SetKeyName(9, "L10.bmp")
        Me._il_LabelList.Images.SetKeyName(10, "L11.BMP")
        Me._il_LabelList.Images.SetKeyName(11, "L12.bmp")
        Me._il_LabelList.Images.SetKeyName(12, "L13.bmp")
        Me._il_LabelList.Images.SetKeyName(13, "L14.bmp")
        Me._il_LabelList.Images.SetKeyName(14, "L15.bmp")
        Me._il_LabelList.Images.SetKeyName(15, "L16.bmp")
        Me._il_LabelList.Images.SetKeyName(16, "L17.bmp")
        Me._il_LabelList.Images.SetKeyName(17, "L18.bmp")
        Me._il_LabelList.Images.SetKeyName(18, "L19.bmp")
        Me._il_LabelList.Images.SetKeyName(19, "L20.BMP")
        Me._il_LabelList.Images.SetKeyName(20, "L21.bmp")
        Me._il_LabelList.Images.SetKeyName(21, "L22.BMP")
        Me._il_LabelList.Images.SetKeyName(22, "L23.BMP")
        Me._il_LabelList.Images.SetKeyName(23, "L24.BMP")
        Me._il_LabelList.Images.SetKeyName(24, "L25.bmp")
        Me._il_LabelList.Images.SetKeyName(25, "L26.BMP")
        '
        '_pnl_StringEdit
        '
        Me._pnl_StringEdit.Controls.Add(Me._btn_StringCancel)
        Me._pnl_StringEdit.Controls.Add(Me._btn_StringSet)
        Me._pnl_StringEdit.Controls.Add(Me._txt_StringEdit)
        Me._pnl_StringEdit.Controls.Add(Me._lbl_StringEdit)
        Me._pnl_StringEdit.Location = New System.Drawing.Point(182, 188)
        Me._pnl_StringEdit.Name = "_pnl_StringEdit"
        Me._pnl_StringEdit.Size = New System.Drawing.Size(294, 146)
        Me._pnl_StringEdit.TabIndex = 7
        Me._pnl_StringEdit.Visible = False
        '
        '_btn_StringCancel
        '
        Me._btn_StringCancel.Location = New System.Drawing.Point(226, 31)
        Me._btn_StringCancel.Name = "_btn_StringCancel"
        Me._btn_StringCancel.Size = New System.Drawing.Size(65, 28)
        Me._btn_StringCancel.TabIndex = 2
        Me._btn_StringCancel.Text = "とりけし"
        Me._btn_StringCancel.UseVisualStyleBackColor = True
        '
        '_btn_StringSet
        '
        Me._btn_StringSet.Location = New System.Drawing.Point(226, 3)
        Me._btn_StringSet.Name = "_btn_StringSet"
        Me._btn_StringSet.Size = New System.Drawing.Size(65, 28)
        Me._btn_StringSet.TabIndex = 2
        Me._btn_StringSet.Text = "せってい"
        Me._btn_StringSet.UseVisualStyleBackColor = True
        '
        '_txt_StringEdit
        '
        Me._txt_StringEdit.Location = New System.Drawing.Point(3, 61)
        Me._txt_StringEdit.Multiline = True
        Me._txt_StringEdit.Name = "_txt_StringEdit"
        Me._txt_StringEdit.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._txt_StringEdit.Size = New System.Drawing.Size(288, 82)
        Me._txt_StringEdit.TabIndex = 1
        '
        '_lbl_StringEdit
        '
        Me._lbl_StringEdit.Location = New System.Drawing.Point(3, 7)
        Me._lbl_StringEdit.Name = "_lbl_StringEdit"
        Me._lbl_StringEdit.Size = New System.Drawing.Size(217, 51)
        Me._lbl_StringEdit.TabIndex = 0
        Me._lbl_StringEdit.Text = "らべるにせっとするこめんとを、かきのらんににゅうりょくしてください"
        '
        '_pnl_LS_lt
        '
        Me._pnl_LS_lt.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_lt.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me._pnl_LS_lt.Location = New System.Drawing.Point(181, 107)
        Me._pnl_LS_lt.Name = "_pnl_LS_lt"
        Me._pnl_LS_lt.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_lt.TabIndex = 0
        '
        '_pnl_LS_ct
        '
        Me._pnl_LS_ct.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_ct.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me._pnl_LS_ct.Location = New System.Drawing.Point(197, 107)
        Me._pnl_LS_ct.Name = "_pnl_LS_ct"
        Me._pnl_LS_ct.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_ct.TabIndex = 0
        '
        '_pnl_LS_rt
        '
        Me._pnl_LS_rt.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_rt.Cursor = System.Windows.Forms.Cursors.SizeNESW
        Me._pnl_LS_rt.Location = New System.Drawing.Point(213, 107)
        Me._pnl_LS_rt.Name = "_pnl_LS_rt"
        Me._pnl_LS_rt.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_rt.TabIndex = 0
        '
        '_pnl_LS_lc
        '
        Me._pnl_LS_lc.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_lc.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me._pnl_LS_lc.Location = New System.Drawing.Point(181, 123)
        Me._pnl_LS_lc.Name = "_pnl_LS_lc"
        Me._pnl_LS_lc.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_lc.TabIndex = 0
        '
        '_pnl_LS_rc
        '
        Me._pnl_LS_rc.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_rc.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me._pnl_LS_rc.Location = New System.Drawing.Point(213, 123)
        Me._pnl_LS_rc.Name = "_pnl_LS_rc"
        Me._pnl_LS_rc.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_rc.TabIndex = 0
        '
        '_pnl_LS_lb
        '
        Me._pnl_LS_lb.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_lb.Cursor = System.Windows.Forms.Cursors.SizeNESW
        Me._pnl_LS_lb.Location = New System.Drawing.Point(181, 139)
        Me._pnl_LS_lb.Name = "_pnl_LS_lb"
        Me._pnl_LS_lb.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_lb.TabIndex = 0
        '
        '_pnl_LS_cb
        '
        Me._pnl_LS_cb.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_cb.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me._pnl_LS_cb.Location = New System.Drawing.Point(197, 139)
        Me._pnl_LS_cb.Name = "_pnl_LS_cb"
        Me._pnl_LS_cb.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_cb.TabIndex = 0
        '
        '_pnl_LS_rb
        '
        Me._pnl_LS_rb.BackColor = System.Drawing.Color.Lime
        Me._pnl_LS_rb.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me._pnl_LS_rb.Location = New System.Drawing.Point(213, 139)
        Me._pnl_LS_rb.Name = "_pnl_LS_rb"
        Me._pnl_LS_rb.Size = New System.Drawing.Size(10, 10)
        Me._pnl_LS_rb.TabIndex = 0
        '
        'MSG_B
        '
        Me.MSG_B.BackColor = System.Drawing.Color.Yellow
        Me.MSG_B.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MSG_B.Controls.Add(Me.MSG)
        Me.MSG_B.Cursor = System.Windows.Forms.Cursors.Default
        Me.MSG_B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MSG_B.Location = New System.Drawing.Point(252, 67)
        Me.MSG_B.Name = "MSG_B"
        Me.MSG_B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MSG_B.Size = New System.Drawing.Size(465, 57)
        Me.MSG_B.TabIndex = 73
        Me.MSG_B.TabStop = True
        Me.MSG_B.Visible = False
        '
        'MSG
        '
        Me.MSG.BackColor = System.Drawing.Color.Yellow
        Me.MSG.Cursor = System.Windows.Forms.Cursors.Default
        Me.MSG.ForeColor = System.Drawing.Color.Red
        Me.MSG.Location = New System.Drawing.Point(3, 0)
        Me.MSG.Name = "MSG"
        Me.MSG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MSG.Size = New System.Drawing.Size(449, 49)
        Me.MSG.TabIndex = 74
        Me.MSG.Text = "ただいま、画像イメージファイルを圧縮しております。しばらくお待ち下さい。"
        Me.MSG.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CLIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 493)
        Me.Controls.Add(Me._pnl_StringEdit)
        Me.Controls.Add(Me.MSG_B)
        Me.Controls.Add(Me._pnl_LS_rb)
        Me.Controls.Add(Me._pnl_LS_cb)
        Me.Controls.Add(Me._pnl_LS_lb)
        Me.Controls.Add(Me._pnl_LS_rc)
        Me.Controls.Add(Me._pnl_LS_lc)
        Me.Controls.Add(Me._pnl_LS_rt)
        Me.Controls.Add(Me._pnl_LS_ct)
        Me.Controls.Add(Me._pnl_LS_lt)
        Me.Controls.Add(Me._pnl_ColorPalette)
        Me.Controls.Add(Me._pnl_ToolBox)
        Me.Controls.Add(Me._pnl_LabelSelect)
        Me.Controls.Add(Me._pic_Capture)
        Me.Controls.Add(Me._Menu_StripMenu)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me._StatusBar)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CLIP"
        Me.Text = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me._Menu_StripMenu.ResumeLayout(False)
        Me._Menu_StripMenu.PerformLayout()
        CType(Me._pic_Capture, System.ComponentModel.ISupportInitialize).EndInit()
        Me._StatusBar.ResumeLayout(False)
        Me._StatusBar.PerformLayout()
        Me._pnl_ToolBox.ResumeLayout(False)
        Me._pnl_ColorPalette.ResumeLayout(False)
        Me._pnl_LabelSelect.ResumeLayout(False)
        CType(Me._pic_Label0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me._pnl_StringEdit.ResumeLayout(False)
        Me._pnl_StringEdit.PerformLayout()
        Me.MSG_B.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
