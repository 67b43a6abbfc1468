Partial Class ONE_P
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ONE_P))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RAND = New System.Windows.Forms.GroupBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me._zh_7 = New System.Windows.Forms.TextBox
        Me._zh_8 = New System.Windows.Forms.TextBox
        Me._zh_9 = New System.Windows.Forms.TextBox
        Me.STAC = New System.Windows.Forms.ComboBox
        Me._ya_0 = New System.Windows.Forms.Button
        Me._ya_3 = New System.Windows.Forms.Button
        Me._ya_1 = New System.Windows.Forms.Button
        Me._ya_2 = New System.Windows.Forms.Button
        Me._LBL_17 = New System.Windows.Forms.Label
        Me._LBL_16 = New System.Windows.Forms.Label
        Me._LBL_15 = New System.Windows.Forms.Label
        Me.TORI = New System.Windows.Forms.GroupBox
        Me._GET0_1 = New System.Windows.Forms.RadioButton
        Me._GET0_0 = New System.Windows.Forms.RadioButton
        Me._CMD_GET_0 = New System.Windows.Forms.Button
        Me._CMD_GET_1 = New System.Windows.Forms.Button
        Me.P_ID = New System.Windows.Forms.GroupBox
        Me._CMD_OK_0 = New System.Windows.Forms.Button
        Me._zh_13 = New System.Windows.Forms.TextBox
        Me._zh_11 = New System.Windows.Forms.TextBox
        Me._zh_10 = New System.Windows.Forms.TextBox
        Me._zh_19 = New System.Windows.Forms.TextBox
        Me._zh_18 = New System.Windows.Forms.TextBox
        Me._zh_17 = New System.Windows.Forms.TextBox
        Me._zh_16 = New System.Windows.Forms.TextBox
        Me._zh_15 = New System.Windows.Forms.TextBox
        Me._zh_14 = New System.Windows.Forms.TextBox
        Me._zh_12 = New System.Windows.Forms.TextBox
        Me._CMD_OK_1 = New System.Windows.Forms.Button
        Me.BUHIN_GET = New System.Windows.Forms.Button
        Me.DAYS = New System.Windows.Forms.Label
        Me._LBL_14 = New System.Windows.Forms.Label
        Me._LBL_13 = New System.Windows.Forms.Label
        Me._LBL_12 = New System.Windows.Forms.Label
        Me._LBL_11 = New System.Windows.Forms.Label
        Me._LBL_10 = New System.Windows.Forms.Label
        Me._LBL_9 = New System.Windows.Forms.Label
        Me._LBL_8 = New System.Windows.Forms.Label
        Me._LBL_7 = New System.Windows.Forms.Label
        Me._LBL_5 = New System.Windows.Forms.Label
        Me._LBL_4 = New System.Windows.Forms.Label
        Me._LBL_3 = New System.Windows.Forms.Label
        Me.RIN = New System.Windows.Forms.GroupBox
        Me.Z_TYP = New System.Windows.Forms.ComboBox
        Me.DCD = New System.Windows.Forms.ComboBox
        Me.SOU = New System.Windows.Forms.ComboBox
        Me.MSG111 = New System.Windows.Forms.Label
        Me.L_CUT = New System.Windows.Forms.GroupBox
        Me._zh_6 = New System.Windows.Forms.TextBox
        Me._zh_5 = New System.Windows.Forms.TextBox
        Me._zh_4 = New System.Windows.Forms.TextBox
        Me.LCUT = New System.Windows.Forms.PictureBox
        Me.ROOT = New System.Windows.Forms.PictureBox
        Me.L_LEN = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me._LB_2 = New System.Windows.Forms.Label
        Me._LB_0 = New System.Windows.Forms.Label
        Me._LB_1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TEN_ZH = New System.Windows.Forms.GroupBox
        Me.F_DC = New System.Windows.Forms.ComboBox
        Me._zh_3 = New System.Windows.Forms.TextBox
        Me._zh_2 = New System.Windows.Forms.TextBox
        Me._zh_1 = New System.Windows.Forms.TextBox
        Me._zh_0 = New System.Windows.Forms.TextBox
        Me._LBL_2 = New System.Windows.Forms.Label
        Me._LBL_1 = New System.Windows.Forms.Label
        Me._LBL_0 = New System.Windows.Forms.Label
        Me._LBL_6 = New System.Windows.Forms.Label
        Me.inf_msg = New System.Windows.Forms.Label
        Me.CAN_CMD = New System.Windows.Forms.Button
        Me.CMD_GO = New System.Windows.Forms.Button
        Me.GET0 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.LB = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LBL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.ya = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.zh = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Part_IN = New System.Windows.Forms.GroupBox
        Me.Opt2_2 = New System.Windows.Forms.RadioButton
        Me.Opt2_1 = New System.Windows.Forms.RadioButton
        Me.Opt2_0 = New System.Windows.Forms.RadioButton
        Me.RAND.SuspendLayout()
        Me.TORI.SuspendLayout()
        Me.P_ID.SuspendLayout()
        Me.RIN.SuspendLayout()
        Me.L_CUT.SuspendLayout()
        CType(Me.LCUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ROOT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TEN_ZH.SuspendLayout()
        CType(Me.GET0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ya, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part_IN.SuspendLayout()
        Me.SuspendLayout()
        '
        'RAND
        '
        Me.RAND.BackColor = System.Drawing.SystemColors.Control
        Me.RAND.Controls.Add(Me.Check1)
        Me.RAND.Controls.Add(Me._zh_7)
        Me.RAND.Controls.Add(Me._zh_8)
        Me.RAND.Controls.Add(Me._zh_9)
        Me.RAND.Controls.Add(Me.STAC)
        Me.RAND.Controls.Add(Me._ya_0)
        Me.RAND.Controls.Add(Me._ya_3)
        Me.RAND.Controls.Add(Me._ya_1)
        Me.RAND.Controls.Add(Me._ya_2)
        Me.RAND.Controls.Add(Me._LBL_17)
        Me.RAND.Controls.Add(Me._LBL_16)
        Me.RAND.Controls.Add(Me._LBL_15)
        Me.RAND.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RAND.Location = New System.Drawing.Point(464, 184)
        Me.RAND.Name = "RAND"
        Me.RAND.Padding = New System.Windows.Forms.Padding(0)
        Me.RAND.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RAND.Size = New System.Drawing.Size(165, 125)
        Me.RAND.TabIndex = 57
        Me.RAND.TabStop = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 92)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(145, 27)
        Me.Check1.TabIndex = 66
        Me.Check1.Text = "矢印ﾎﾞﾀﾝで、ピッチ変更"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_zh_7
        '
        Me._zh_7.AcceptsReturn = True
        Me._zh_7.BackColor = System.Drawing.SystemColors.Window
        Me._zh_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_7, CType(7, Short))
        Me._zh_7.Location = New System.Drawing.Point(80, 16)
        Me._zh_7.MaxLength = 0
        Me._zh_7.Name = "_zh_7"
        Me._zh_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_7.Size = New System.Drawing.Size(65, 19)
        Me._zh_7.TabIndex = 65
        Me._zh_7.TabStop = False
        Me._zh_7.Text = "   1"
        Me._zh_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_8
        '
        Me._zh_8.AcceptsReturn = True
        Me._zh_8.BackColor = System.Drawing.SystemColors.Window
        Me._zh_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_8, CType(8, Short))
        Me._zh_8.Location = New System.Drawing.Point(80, 34)
        Me._zh_8.MaxLength = 0
        Me._zh_8.Name = "_zh_8"
        Me._zh_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_8.Size = New System.Drawing.Size(65, 19)
        Me._zh_8.TabIndex = 64
        Me._zh_8.TabStop = False
        Me._zh_8.Text = "   0.0"
        Me._zh_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_9
        '
        Me._zh_9.AcceptsReturn = True
        Me._zh_9.BackColor = System.Drawing.SystemColors.Window
        Me._zh_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_9, CType(9, Short))
        Me._zh_9.Location = New System.Drawing.Point(80, 52)
        Me._zh_9.MaxLength = 0
        Me._zh_9.Name = "_zh_9"
        Me._zh_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_9.Size = New System.Drawing.Size(65, 19)
        Me._zh_9.TabIndex = 63
        Me._zh_9.TabStop = False
        Me._zh_9.Text = "   0.0"
        Me._zh_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'STAC
        '
        Me.STAC.BackColor = System.Drawing.SystemColors.Window
        Me.STAC.Cursor = System.Windows.Forms.Cursors.Default
        Me.STAC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STAC.Location = New System.Drawing.Point(16, 70)
        Me.STAC.Name = "STAC"
        Me.STAC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STAC.Size = New System.Drawing.Size(105, 20)
        Me.STAC.TabIndex = 62
        Me.STAC.Text = "スタック・コード"
        '
        '_ya_0
        '
        Me._ya_0.BackColor = System.Drawing.SystemColors.Control
        Me._ya_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ya_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ya.SetIndex(Me._ya_0, CType(0, Short))
        Me._ya_0.Location = New System.Drawing.Point(120, 136)
        Me._ya_0.Name = "_ya_0"
        Me._ya_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ya_0.Size = New System.Drawing.Size(24, 33)
        Me._ya_0.TabIndex = 61
        Me._ya_0.Text = "↑"
        Me._ya_0.UseVisualStyleBackColor = False
        '
        '_ya_3
        '
        Me._ya_3.BackColor = System.Drawing.SystemColors.Control
        Me._ya_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ya_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ya.SetIndex(Me._ya_3, CType(3, Short))
        Me._ya_3.Location = New System.Drawing.Point(67, 160)
        Me._ya_3.Name = "_ya_3"
        Me._ya_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ya_3.Size = New System.Drawing.Size(33, 17)
        Me._ya_3.TabIndex = 60
        Me._ya_3.Text = "→"
        Me._ya_3.UseVisualStyleBackColor = False
        '
        '_ya_1
        '
        Me._ya_1.BackColor = System.Drawing.SystemColors.Control
        Me._ya_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ya_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ya.SetIndex(Me._ya_1, CType(1, Short))
        Me._ya_1.Location = New System.Drawing.Point(67, 128)
        Me._ya_1.Name = "_ya_1"
        Me._ya_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ya_1.Size = New System.Drawing.Size(33, 17)
        Me._ya_1.TabIndex = 59
        Me._ya_1.Text = "←"
        Me._ya_1.UseVisualStyleBackColor = False
        '
        '_ya_2
        '
        Me._ya_2.BackColor = System.Drawing.SystemColors.Control
        Me._ya_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ya_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ya.SetIndex(Me._ya_2, CType(2, Short))
        Me._ya_2.Location = New System.Drawing.Point(24, 136)
        Me._ya_2.Name = "_ya_2"
        Me._ya_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ya_2.Size = New System.Drawing.Size(24, 33)
        Me._ya_2.TabIndex = 58
        Me._ya_2.Text = "↓"
        Me._ya_2.UseVisualStyleBackColor = False
        '
        '_LBL_17
        '
        Me._LBL_17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_17, CType(17, Short))
        Me._LBL_17.Location = New System.Drawing.Point(16, 16)
        Me._LBL_17.Name = "_LBL_17"
        Me._LBL_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_17.Size = New System.Drawing.Size(65, 19)
        Me._LBL_17.TabIndex = 69
        Me._LBL_17.Text = "繰返し個数"
        Me._LBL_17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_16
        '
        Me._LBL_16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_16, CType(16, Short))
        Me._LBL_16.Location = New System.Drawing.Point(16, 34)
        Me._LBL_16.Name = "_LBL_16"
        Me._LBL_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_16.Size = New System.Drawing.Size(65, 19)
        Me._LBL_16.TabIndex = 68
        Me._LBL_16.Text = "ピッチ Ｘ"
        Me._LBL_16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_15
        '
        Me._LBL_15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_15, CType(15, Short))
        Me._LBL_15.Location = New System.Drawing.Point(16, 52)
        Me._LBL_15.Name = "_LBL_15"
        Me._LBL_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_15.Size = New System.Drawing.Size(65, 19)
        Me._LBL_15.TabIndex = 67
        Me._LBL_15.Text = "ピッチ Ｙ"
        Me._LBL_15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TORI
        '
        Me.TORI.BackColor = System.Drawing.Color.Yellow
        Me.TORI.Controls.Add(Me._GET0_1)
        Me.TORI.Controls.Add(Me._GET0_0)
        Me.TORI.Controls.Add(Me._CMD_GET_0)
        Me.TORI.Controls.Add(Me._CMD_GET_1)
        Me.TORI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TORI.Location = New System.Drawing.Point(208, 234)
        Me.TORI.Name = "TORI"
        Me.TORI.Padding = New System.Windows.Forms.Padding(0)
        Me.TORI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TORI.Size = New System.Drawing.Size(233, 105)
        Me.TORI.TabIndex = 52
        Me.TORI.TabStop = False
        Me.TORI.Text = "使用部品の取出し方法"
        '
        '_GET0_1
        '
        Me._GET0_1.BackColor = System.Drawing.Color.Yellow
        Me._GET0_1.Checked = True
        Me._GET0_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._GET0_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GET0.SetIndex(Me._GET0_1, CType(1, Short))
        Me._GET0_1.Location = New System.Drawing.Point(8, 22)
        Me._GET0_1.Name = "_GET0_1"
        Me._GET0_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._GET0_1.Size = New System.Drawing.Size(217, 25)
        Me._GET0_1.TabIndex = 54
        Me._GET0_1.TabStop = True
        Me._GET0_1.Text = "部品マスターより選択コピーする。"
        Me._GET0_1.UseVisualStyleBackColor = False
        '
        '_GET0_0
        '
        Me._GET0_0.BackColor = System.Drawing.Color.Yellow
        Me._GET0_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._GET0_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GET0.SetIndex(Me._GET0_0, CType(0, Short))
        Me._GET0_0.Location = New System.Drawing.Point(8, 50)
        Me._GET0_0.Name = "_GET0_0"
        Me._GET0_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._GET0_0.Size = New System.Drawing.Size(193, 25)
        Me._GET0_0.TabIndex = 53
        Me._GET0_0.TabStop = True
        Me._GET0_0.Text = "部品マスターを、全て使用部品とする。"
        Me._GET0_0.UseVisualStyleBackColor = False
        '
        '_CMD_GET_0
        '
        Me._CMD_GET_0.Location = New System.Drawing.Point(94, 78)
        Me._CMD_GET_0.Name = "_CMD_GET_0"
        Me._CMD_GET_0.Size = New System.Drawing.Size(53, 23)
        Me._CMD_GET_0.TabIndex = 55
        Me._CMD_GET_0.Text = "OK"
        '
        '_CMD_GET_1
        '
        Me._CMD_GET_1.Location = New System.Drawing.Point(152, 78)
        Me._CMD_GET_1.Name = "_CMD_GET_1"
        Me._CMD_GET_1.Size = New System.Drawing.Size(73, 23)
        Me._CMD_GET_1.TabIndex = 56
        Me._CMD_GET_1.Text = "キャンセル"
        '
        'P_ID
        '
        Me.P_ID.BackColor = System.Drawing.SystemColors.Control
        Me.P_ID.Controls.Add(Me._CMD_OK_0)
        Me.P_ID.Controls.Add(Me._zh_13)
        Me.P_ID.Controls.Add(Me._zh_11)
        Me.P_ID.Controls.Add(Me._zh_10)
        Me.P_ID.Controls.Add(Me._zh_19)
        Me.P_ID.Controls.Add(Me._zh_18)
        Me.P_ID.Controls.Add(Me._zh_17)
        Me.P_ID.Controls.Add(Me._zh_16)
        Me.P_ID.Controls.Add(Me._zh_15)
        Me.P_ID.Controls.Add(Me._zh_14)
        Me.P_ID.Controls.Add(Me._zh_12)
        Me.P_ID.Controls.Add(Me._CMD_OK_1)
        Me.P_ID.Controls.Add(Me.BUHIN_GET)
        Me.P_ID.Controls.Add(Me.DAYS)
        Me.P_ID.Controls.Add(Me._LBL_14)
        Me.P_ID.Controls.Add(Me._LBL_13)
        Me.P_ID.Controls.Add(Me._LBL_12)
        Me.P_ID.Controls.Add(Me._LBL_11)
        Me.P_ID.Controls.Add(Me._LBL_10)
        Me.P_ID.Controls.Add(Me._LBL_9)
        Me.P_ID.Controls.Add(Me._LBL_8)
        Me.P_ID.Controls.Add(Me._LBL_7)
        Me.P_ID.Controls.Add(Me._LBL_5)
        Me.P_ID.Controls.Add(Me._LBL_4)
        Me.P_ID.Controls.Add(Me._LBL_3)
        Me.P_ID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P_ID.Location = New System.Drawing.Point(200, -4)
        Me.P_ID.Name = "P_ID"
        Me.P_ID.Padding = New System.Windows.Forms.Padding(0)
        Me.P_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.P_ID.Size = New System.Drawing.Size(249, 220)
        Me.P_ID.TabIndex = 27
        Me.P_ID.TabStop = False
        '
        '_CMD_OK_0
        '
        Me._CMD_OK_0.Location = New System.Drawing.Point(114, 191)
        Me._CMD_OK_0.Name = "_CMD_OK_0"
        Me._CMD_OK_0.Size = New System.Drawing.Size(53, 25)
        Me._CMD_OK_0.TabIndex = 0
        Me._CMD_OK_0.Text = "OK"
        '
        '_zh_13
        '
        Me._zh_13.AcceptsReturn = True
        Me._zh_13.BackColor = System.Drawing.SystemColors.Window
        Me._zh_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_13, CType(13, Short))
        Me._zh_13.Location = New System.Drawing.Point(67, 52)
        Me._zh_13.MaxLength = 5
        Me._zh_13.Name = "_zh_13"
        Me._zh_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_13.Size = New System.Drawing.Size(32, 19)
        Me._zh_13.TabIndex = 42
        Me._zh_13.TabStop = False
        Me._zh_13.Text = "  2"
        '
        '_zh_11
        '
        Me._zh_11.AcceptsReturn = True
        Me._zh_11.BackColor = System.Drawing.SystemColors.Window
        Me._zh_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_11, CType(11, Short))
        Me._zh_11.Location = New System.Drawing.Point(67, 34)
        Me._zh_11.MaxLength = 5
        Me._zh_11.Name = "_zh_11"
        Me._zh_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_11.Size = New System.Drawing.Size(49, 19)
        Me._zh_11.TabIndex = 40
        Me._zh_11.TabStop = False
        Me._zh_11.Text = "  4"
        '
        '_zh_10
        '
        Me._zh_10.AcceptsReturn = True
        Me._zh_10.BackColor = System.Drawing.Color.White
        Me._zh_10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me._zh_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.zh.SetIndex(Me._zh_10, CType(10, Short))
        Me._zh_10.Location = New System.Drawing.Point(83, 12)
        Me._zh_10.MaxLength = 0
        Me._zh_10.Name = "_zh_10"
        Me._zh_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_10.Size = New System.Drawing.Size(163, 19)
        Me._zh_10.TabIndex = 39
        Me._zh_10.TabStop = False
        Me._zh_10.Text = "   "
        '
        '_zh_19
        '
        Me._zh_19.AcceptsReturn = True
        Me._zh_19.BackColor = System.Drawing.SystemColors.Window
        Me._zh_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_19.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.zh.SetIndex(Me._zh_19, CType(19, Short))
        Me._zh_19.Location = New System.Drawing.Point(83, 169)
        Me._zh_19.MaxLength = 20
        Me._zh_19.Name = "_zh_19"
        Me._zh_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_19.Size = New System.Drawing.Size(163, 19)
        Me._zh_19.TabIndex = 48
        Me._zh_19.TabStop = False
        Me._zh_19.Text = "   "
        '
        '_zh_18
        '
        Me._zh_18.AcceptsReturn = True
        Me._zh_18.BackColor = System.Drawing.SystemColors.Window
        Me._zh_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_18.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.zh.SetIndex(Me._zh_18, CType(18, Short))
        Me._zh_18.Location = New System.Drawing.Point(83, 151)
        Me._zh_18.MaxLength = 20
        Me._zh_18.Name = "_zh_18"
        Me._zh_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_18.Size = New System.Drawing.Size(163, 19)
        Me._zh_18.TabIndex = 47
        Me._zh_18.TabStop = False
        Me._zh_18.Text = "   "
        '
        '_zh_17
        '
        Me._zh_17.AcceptsReturn = True
        Me._zh_17.BackColor = System.Drawing.SystemColors.Window
        Me._zh_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_17.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_17, CType(17, Short))
        Me._zh_17.Location = New System.Drawing.Point(83, 133)
        Me._zh_17.MaxLength = 40
        Me._zh_17.Name = "_zh_17"
        Me._zh_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_17.Size = New System.Drawing.Size(163, 19)
        Me._zh_17.TabIndex = 46
        Me._zh_17.TabStop = False
        Me._zh_17.Text = "   "
        '
        '_zh_16
        '
        Me._zh_16.AcceptsReturn = True
        Me._zh_16.BackColor = System.Drawing.SystemColors.Window
        Me._zh_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_16.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_16, CType(16, Short))
        Me._zh_16.Location = New System.Drawing.Point(83, 115)
        Me._zh_16.MaxLength = 40
        Me._zh_16.Name = "_zh_16"
        Me._zh_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_16.Size = New System.Drawing.Size(163, 19)
        Me._zh_16.TabIndex = 45
        Me._zh_16.TabStop = False
        Me._zh_16.Text = "   "
        '
        '_zh_15
        '
        Me._zh_15.AcceptsReturn = True
        Me._zh_15.BackColor = System.Drawing.SystemColors.Window
        Me._zh_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_15.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.zh.SetIndex(Me._zh_15, CType(15, Short))
        Me._zh_15.Location = New System.Drawing.Point(83, 92)
        Me._zh_15.MaxLength = 20
        Me._zh_15.Name = "_zh_15"
        Me._zh_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_15.Size = New System.Drawing.Size(163, 19)
        Me._zh_15.TabIndex = 44
        Me._zh_15.TabStop = False
        Me._zh_15.Text = "   "
        '
        '_zh_14
        '
        Me._zh_14.AcceptsReturn = True
        Me._zh_14.BackColor = System.Drawing.SystemColors.Window
        Me._zh_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_14.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.zh.SetIndex(Me._zh_14, CType(14, Short))
        Me._zh_14.Location = New System.Drawing.Point(83, 74)
        Me._zh_14.MaxLength = 20
        Me._zh_14.Name = "_zh_14"
        Me._zh_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_14.Size = New System.Drawing.Size(163, 19)
        Me._zh_14.TabIndex = 43
        Me._zh_14.TabStop = False
        Me._zh_14.Text = "   "
        '
        '_zh_12
        '
        Me._zh_12.AcceptsReturn = True
        Me._zh_12.BackColor = System.Drawing.SystemColors.Window
        Me._zh_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_12, CType(12, Short))
        Me._zh_12.Location = New System.Drawing.Point(187, 34)
        Me._zh_12.MaxLength = 10
        Me._zh_12.Name = "_zh_12"
        Me._zh_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_12.Size = New System.Drawing.Size(59, 19)
        Me._zh_12.TabIndex = 41
        Me._zh_12.TabStop = False
        Me._zh_12.Text = "   100 "
        '
        '_CMD_OK_1
        '
        Me._CMD_OK_1.Location = New System.Drawing.Point(173, 191)
        Me._CMD_OK_1.Name = "_CMD_OK_1"
        Me._CMD_OK_1.Size = New System.Drawing.Size(73, 25)
        Me._CMD_OK_1.TabIndex = 50
        Me._CMD_OK_1.Text = "キャンセル"
        '
        'BUHIN_GET
        '
        Me.BUHIN_GET.Location = New System.Drawing.Point(3, 191)
        Me.BUHIN_GET.Name = "BUHIN_GET"
        Me.BUHIN_GET.Size = New System.Drawing.Size(100, 25)
        Me.BUHIN_GET.TabIndex = 51
        Me.BUHIN_GET.Text = "使用部品取出"
        Me.BUHIN_GET.Visible = False
        '
        'DAYS
        '
        Me.DAYS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DAYS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DAYS.Cursor = System.Windows.Forms.Cursors.Default
        Me.DAYS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DAYS.Location = New System.Drawing.Point(171, 52)
        Me.DAYS.Name = "DAYS"
        Me.DAYS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DAYS.Size = New System.Drawing.Size(75, 19)
        Me.DAYS.TabIndex = 49
        Me.DAYS.Text = "1999-06-31"
        Me.DAYS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_14
        '
        Me._LBL_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_14, CType(14, Short))
        Me._LBL_14.Location = New System.Drawing.Point(97, 52)
        Me._LBL_14.Name = "_LBL_14"
        Me._LBL_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_14.Size = New System.Drawing.Size(74, 19)
        Me._LBL_14.TabIndex = 38
        Me._LBL_14.Text = "設計開始日"
        Me._LBL_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_13
        '
        Me._LBL_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_13, CType(13, Short))
        Me._LBL_13.Location = New System.Drawing.Point(3, 169)
        Me._LBL_13.Name = "_LBL_13"
        Me._LBL_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_13.Size = New System.Drawing.Size(81, 19)
        Me._LBL_13.TabIndex = 37
        Me._LBL_13.Text = "コメント２"
        Me._LBL_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_12
        '
        Me._LBL_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_12, CType(12, Short))
        Me._LBL_12.Location = New System.Drawing.Point(3, 151)
        Me._LBL_12.Name = "_LBL_12"
        Me._LBL_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_12.Size = New System.Drawing.Size(81, 19)
        Me._LBL_12.TabIndex = 36
        Me._LBL_12.Text = "コメント１"
        Me._LBL_12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_11
        '
        Me._LBL_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LBL_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_11, CType(11, Short))
        Me._LBL_11.Location = New System.Drawing.Point(3, 52)
        Me._LBL_11.Name = "_LBL_11"
        Me._LBL_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_11.Size = New System.Drawing.Size(65, 19)
        Me._LBL_11.TabIndex = 35
        Me._LBL_11.Text = "ピン間本数"
        Me._LBL_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_10
        '
        Me._LBL_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_10, CType(10, Short))
        Me._LBL_10.Location = New System.Drawing.Point(3, 92)
        Me._LBL_10.Name = "_LBL_10"
        Me._LBL_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_10.Size = New System.Drawing.Size(81, 19)
        Me._LBL_10.TabIndex = 34
        Me._LBL_10.Text = "設計者名"
        Me._LBL_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_9
        '
        Me._LBL_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_9, CType(9, Short))
        Me._LBL_9.Location = New System.Drawing.Point(3, 133)
        Me._LBL_9.Name = "_LBL_9"
        Me._LBL_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_9.Size = New System.Drawing.Size(81, 19)
        Me._LBL_9.TabIndex = 33
        Me._LBL_9.Text = "設計管理番号"
        Me._LBL_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_8
        '
        Me._LBL_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_8, CType(8, Short))
        Me._LBL_8.Location = New System.Drawing.Point(3, 115)
        Me._LBL_8.Name = "_LBL_8"
        Me._LBL_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_8.Size = New System.Drawing.Size(81, 19)
        Me._LBL_8.TabIndex = 32
        Me._LBL_8.Text = "基板製造番号"
        Me._LBL_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_7
        '
        Me._LBL_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_7, CType(7, Short))
        Me._LBL_7.Location = New System.Drawing.Point(3, 74)
        Me._LBL_7.Name = "_LBL_7"
        Me._LBL_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_7.Size = New System.Drawing.Size(81, 19)
        Me._LBL_7.TabIndex = 31
        Me._LBL_7.Text = "ﾕｰｻﾞ名"
        Me._LBL_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_5
        '
        Me._LBL_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LBL_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_5, CType(5, Short))
        Me._LBL_5.Location = New System.Drawing.Point(115, 34)
        Me._LBL_5.Name = "_LBL_5"
        Me._LBL_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_5.Size = New System.Drawing.Size(73, 19)
        Me._LBL_5.TabIndex = 30
        Me._LBL_5.Text = "基板最大長"
        Me._LBL_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_4
        '
        Me._LBL_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LBL_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_4, CType(4, Short))
        Me._LBL_4.Location = New System.Drawing.Point(3, 34)
        Me._LBL_4.Name = "_LBL_4"
        Me._LBL_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_4.Size = New System.Drawing.Size(65, 19)
        Me._LBL_4.TabIndex = 29
        Me._LBL_4.Text = "物理層数"
        Me._LBL_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LBL_3
        '
        Me._LBL_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LBL_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_3, CType(3, Short))
        Me._LBL_3.Location = New System.Drawing.Point(3, 12)
        Me._LBL_3.Name = "_LBL_3"
        Me._LBL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_3.Size = New System.Drawing.Size(81, 19)
        Me._LBL_3.TabIndex = 28
        Me._LBL_3.Text = "基板名称"
        Me._LBL_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIN
        '
        Me.RIN.BackColor = System.Drawing.SystemColors.Control
        Me.RIN.Controls.Add(Me.Z_TYP)
        Me.RIN.Controls.Add(Me.DCD)
        Me.RIN.Controls.Add(Me.SOU)
        Me.RIN.Controls.Add(Me.MSG111)
        Me.RIN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RIN.Location = New System.Drawing.Point(8, 232)
        Me.RIN.Name = "RIN"
        Me.RIN.Padding = New System.Windows.Forms.Padding(0)
        Me.RIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RIN.Size = New System.Drawing.Size(165, 117)
        Me.RIN.TabIndex = 18
        Me.RIN.TabStop = False
        Me.RIN.Visible = False
        '
        'Z_TYP
        '
        Me.Z_TYP.BackColor = System.Drawing.Color.White
        Me.Z_TYP.Cursor = System.Windows.Forms.Cursors.Default
        Me.Z_TYP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Z_TYP.Location = New System.Drawing.Point(27, 64)
        Me.Z_TYP.Name = "Z_TYP"
        Me.Z_TYP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Z_TYP.Size = New System.Drawing.Size(107, 20)
        Me.Z_TYP.TabIndex = 26
        Me.Z_TYP.Text = "0: 全図形ﾀｲﾌﾟ"
        Me.Z_TYP.Visible = False
        '
        'DCD
        '
        Me.DCD.BackColor = System.Drawing.SystemColors.Window
        Me.DCD.Cursor = System.Windows.Forms.Cursors.Default
        Me.DCD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DCD.Location = New System.Drawing.Point(19, 40)
        Me.DCD.Name = "DCD"
        Me.DCD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DCD.Size = New System.Drawing.Size(129, 20)
        Me.DCD.TabIndex = 19
        Me.DCD.TabStop = False
        Me.DCD.Text = " 出力Ｄコード"
        '
        'SOU
        '
        Me.SOU.BackColor = System.Drawing.SystemColors.Window
        Me.SOU.Cursor = System.Windows.Forms.Cursors.Default
        Me.SOU.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SOU.Location = New System.Drawing.Point(19, 16)
        Me.SOU.Name = "SOU"
        Me.SOU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SOU.Size = New System.Drawing.Size(129, 20)
        Me.SOU.TabIndex = 20
        Me.SOU.TabStop = False
        Me.SOU.Text = " 出力層名称"
        '
        'MSG111
        '
        Me.MSG111.BackColor = System.Drawing.SystemColors.Control
        Me.MSG111.Cursor = System.Windows.Forms.Cursors.Default
        Me.MSG111.ForeColor = System.Drawing.Color.Blue
        Me.MSG111.Location = New System.Drawing.Point(8, 87)
        Me.MSG111.Name = "MSG111"
        Me.MSG111.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MSG111.Size = New System.Drawing.Size(147, 27)
        Me.MSG111.TabIndex = 21
        Me.MSG111.Text = "層名称とＤコードを設定後図形を選択して下さい。"
        '
        'L_CUT
        '
        Me.L_CUT.BackColor = System.Drawing.SystemColors.Control
        Me.L_CUT.Controls.Add(Me._zh_6)
        Me.L_CUT.Controls.Add(Me._zh_5)
        Me.L_CUT.Controls.Add(Me._zh_4)
        Me.L_CUT.Controls.Add(Me.LCUT)
        Me.L_CUT.Controls.Add(Me.ROOT)
        Me.L_CUT.Controls.Add(Me.L_LEN)
        Me.L_CUT.Controls.Add(Me.Label2)
        Me.L_CUT.Controls.Add(Me._LB_2)
        Me.L_CUT.Controls.Add(Me._LB_0)
        Me.L_CUT.Controls.Add(Me._LB_1)
        Me.L_CUT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_CUT.Location = New System.Drawing.Point(464, -4)
        Me.L_CUT.Name = "L_CUT"
        Me.L_CUT.Padding = New System.Windows.Forms.Padding(0)
        Me.L_CUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_CUT.Size = New System.Drawing.Size(185, 181)
        Me.L_CUT.TabIndex = 9
        Me.L_CUT.TabStop = False
        '
        '_zh_6
        '
        Me._zh_6.AcceptsReturn = True
        Me._zh_6.BackColor = System.Drawing.SystemColors.Window
        Me._zh_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_6, CType(6, Short))
        Me._zh_6.Location = New System.Drawing.Point(104, 32)
        Me._zh_6.MaxLength = 0
        Me._zh_6.Name = "_zh_6"
        Me._zh_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_6.Size = New System.Drawing.Size(65, 19)
        Me._zh_6.TabIndex = 17
        Me._zh_6.TabStop = False
        Me._zh_6.Text = "    0"
        Me._zh_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._zh_6.Visible = False
        '
        '_zh_5
        '
        Me._zh_5.AcceptsReturn = True
        Me._zh_5.BackColor = System.Drawing.SystemColors.Window
        Me._zh_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_5, CType(5, Short))
        Me._zh_5.Location = New System.Drawing.Point(104, 91)
        Me._zh_5.MaxLength = 0
        Me._zh_5.Name = "_zh_5"
        Me._zh_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_5.Size = New System.Drawing.Size(65, 19)
        Me._zh_5.TabIndex = 15
        Me._zh_5.TabStop = False
        Me._zh_5.Text = "    1"
        Me._zh_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_4
        '
        Me._zh_4.AcceptsReturn = True
        Me._zh_4.BackColor = System.Drawing.SystemColors.Window
        Me._zh_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_4, CType(4, Short))
        Me._zh_4.Location = New System.Drawing.Point(104, 67)
        Me._zh_4.MaxLength = 0
        Me._zh_4.Name = "_zh_4"
        Me._zh_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_4.Size = New System.Drawing.Size(65, 19)
        Me._zh_4.TabIndex = 14
        Me._zh_4.TabStop = False
        Me._zh_4.Text = "    1"
        Me._zh_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LCUT
        '
        Me.LCUT.Cursor = System.Windows.Forms.Cursors.Default
        Me.LCUT.Image = CType(resources.GetObject("LCUT.Image"), System.Drawing.Image)
        Me.LCUT.Location = New System.Drawing.Point(8, 115)
        Me.LCUT.Name = "LCUT"
        Me.LCUT.Size = New System.Drawing.Size(170, 60)
        Me.LCUT.TabIndex = 18
        Me.LCUT.TabStop = False
        Me.LCUT.Visible = False
        '
        'ROOT
        '
        Me.ROOT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ROOT.Image = CType(resources.GetObject("ROOT.Image"), System.Drawing.Image)
        Me.ROOT.Location = New System.Drawing.Point(8, 115)
        Me.ROOT.Name = "ROOT"
        Me.ROOT.Size = New System.Drawing.Size(170, 60)
        Me.ROOT.TabIndex = 19
        Me.ROOT.TabStop = False
        Me.ROOT.Visible = False
        '
        'L_LEN
        '
        Me.L_LEN.BackColor = System.Drawing.Color.Yellow
        Me.L_LEN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_LEN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_LEN.Location = New System.Drawing.Point(104, 32)
        Me.L_LEN.Name = "L_LEN"
        Me.L_LEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_LEN.Size = New System.Drawing.Size(65, 17)
        Me.L_LEN.TabIndex = 16
        Me.L_LEN.Text = "  300"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(120, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "単位： mm"
        '
        '_LB_2
        '
        Me._LB_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LB_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_2, CType(2, Short))
        Me._LB_2.Location = New System.Drawing.Point(8, 91)
        Me._LB_2.Name = "_LB_2"
        Me._LB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_2.Size = New System.Drawing.Size(97, 19)
        Me._LB_2.TabIndex = 12
        Me._LB_2.Text = "線分カット幅"
        Me._LB_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB_0
        '
        Me._LB_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._LB_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_0, CType(0, Short))
        Me._LB_0.Location = New System.Drawing.Point(8, 32)
        Me._LB_0.Name = "_LB_0"
        Me._LB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_0.Size = New System.Drawing.Size(97, 19)
        Me._LB_0.TabIndex = 11
        Me._LB_0.Text = "線分の長さ"
        Me._LB_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB_1
        '
        Me._LB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_1, CType(1, Short))
        Me._LB_1.Location = New System.Drawing.Point(8, 67)
        Me._LB_1.Name = "_LB_1"
        Me._LB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_1.Size = New System.Drawing.Size(97, 19)
        Me._LB_1.TabIndex = 10
        Me._LB_1.Text = "端からの距離"
        Me._LB_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 700
        '
        'TEN_ZH
        '
        Me.TEN_ZH.BackColor = System.Drawing.SystemColors.Control
        Me.TEN_ZH.Controls.Add(Me.F_DC)
        Me.TEN_ZH.Controls.Add(Me._zh_3)
        Me.TEN_ZH.Controls.Add(Me._zh_2)
        Me.TEN_ZH.Controls.Add(Me._zh_1)
        Me.TEN_ZH.Controls.Add(Me._zh_0)
        Me.TEN_ZH.Controls.Add(Me._LBL_2)
        Me.TEN_ZH.Controls.Add(Me._LBL_1)
        Me.TEN_ZH.Controls.Add(Me._LBL_0)
        Me.TEN_ZH.Controls.Add(Me._LBL_6)
        Me.TEN_ZH.Controls.Add(Me.inf_msg)
        Me.TEN_ZH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TEN_ZH.Location = New System.Drawing.Point(0, -4)
        Me.TEN_ZH.Name = "TEN_ZH"
        Me.TEN_ZH.Padding = New System.Windows.Forms.Padding(0)
        Me.TEN_ZH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TEN_ZH.Size = New System.Drawing.Size(165, 145)
        Me.TEN_ZH.TabIndex = 4
        Me.TEN_ZH.TabStop = False
        '
        'F_DC
        '
        Me.F_DC.BackColor = System.Drawing.SystemColors.Window
        Me.F_DC.Cursor = System.Windows.Forms.Cursors.Default
        Me.F_DC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F_DC.Location = New System.Drawing.Point(20, 88)
        Me.F_DC.Name = "F_DC"
        Me.F_DC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_DC.Size = New System.Drawing.Size(129, 20)
        Me.F_DC.TabIndex = 70
        Me.F_DC.TabStop = False
        Me.F_DC.Text = " 出力Ｄコード"
        Me.F_DC.Visible = False
        '
        '_zh_3
        '
        Me._zh_3.AcceptsReturn = True
        Me._zh_3.BackColor = System.Drawing.SystemColors.Window
        Me._zh_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_3, CType(3, Short))
        Me._zh_3.Location = New System.Drawing.Point(84, 70)
        Me._zh_3.MaxLength = 0
        Me._zh_3.Name = "_zh_3"
        Me._zh_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_3.Size = New System.Drawing.Size(65, 19)
        Me._zh_3.TabIndex = 24
        Me._zh_3.TabStop = False
        Me._zh_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_2
        '
        Me._zh_2.AcceptsReturn = True
        Me._zh_2.BackColor = System.Drawing.SystemColors.Window
        Me._zh_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_2, CType(2, Short))
        Me._zh_2.Location = New System.Drawing.Point(84, 52)
        Me._zh_2.MaxLength = 0
        Me._zh_2.Name = "_zh_2"
        Me._zh_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_2.Size = New System.Drawing.Size(65, 19)
        Me._zh_2.TabIndex = 25
        Me._zh_2.TabStop = False
        Me._zh_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_1
        '
        Me._zh_1.AcceptsReturn = True
        Me._zh_1.BackColor = System.Drawing.SystemColors.Window
        Me._zh_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_1, CType(1, Short))
        Me._zh_1.Location = New System.Drawing.Point(84, 34)
        Me._zh_1.MaxLength = 0
        Me._zh_1.Name = "_zh_1"
        Me._zh_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_1.Size = New System.Drawing.Size(65, 19)
        Me._zh_1.TabIndex = 2
        Me._zh_1.TabStop = False
        Me._zh_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_zh_0
        '
        Me._zh_0.AcceptsReturn = True
        Me._zh_0.BackColor = System.Drawing.SystemColors.Window
        Me._zh_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_0, CType(0, Short))
        Me._zh_0.Location = New System.Drawing.Point(84, 16)
        Me._zh_0.MaxLength = 0
        Me._zh_0.Name = "_zh_0"
        Me._zh_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_0.Size = New System.Drawing.Size(65, 19)
        Me._zh_0.TabIndex = 1
        Me._zh_0.TabStop = False
        Me._zh_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_LBL_2
        '
        Me._LBL_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_2, CType(2, Short))
        Me._LBL_2.Location = New System.Drawing.Point(20, 70)
        Me._LBL_2.Name = "_LBL_2"
        Me._LBL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_2.Size = New System.Drawing.Size(65, 19)
        Me._LBL_2.TabIndex = 23
        Me._LBL_2.Text = "　　　　　　Ｙ"
        Me._LBL_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_LBL_1
        '
        Me._LBL_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_1, CType(1, Short))
        Me._LBL_1.Location = New System.Drawing.Point(20, 52)
        Me._LBL_1.Name = "_LBL_1"
        Me._LBL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_1.Size = New System.Drawing.Size(65, 19)
        Me._LBL_1.TabIndex = 22
        Me._LBL_1.Text = "相対座標Ｘ"
        Me._LBL_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_LBL_0
        '
        Me._LBL_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_0, CType(0, Short))
        Me._LBL_0.Location = New System.Drawing.Point(20, 16)
        Me._LBL_0.Name = "_LBL_0"
        Me._LBL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_0.Size = New System.Drawing.Size(65, 19)
        Me._LBL_0.TabIndex = 8
        Me._LBL_0.Text = "絶対座標Ｘ"
        Me._LBL_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_LBL_6
        '
        Me._LBL_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_6, CType(6, Short))
        Me._LBL_6.Location = New System.Drawing.Point(20, 34)
        Me._LBL_6.Name = "_LBL_6"
        Me._LBL_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_6.Size = New System.Drawing.Size(65, 19)
        Me._LBL_6.TabIndex = 7
        Me._LBL_6.Text = "　　　　　　Ｙ"
        Me._LBL_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'inf_msg
        '
        Me.inf_msg.BackColor = System.Drawing.SystemColors.Control
        Me.inf_msg.Cursor = System.Windows.Forms.Cursors.Default
        Me.inf_msg.ForeColor = System.Drawing.Color.Red
        Me.inf_msg.Location = New System.Drawing.Point(8, 112)
        Me.inf_msg.Name = "inf_msg"
        Me.inf_msg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.inf_msg.Size = New System.Drawing.Size(153, 25)
        Me.inf_msg.TabIndex = 6
        Me.inf_msg.Text = "SPACEキーを押すと、キーボードから座標入力できます。"
        '
        'CAN_CMD
        '
        Me.CAN_CMD.ForeColor = System.Drawing.Color.Black
        Me.CAN_CMD.Location = New System.Drawing.Point(88, 144)
        Me.CAN_CMD.Name = "CAN_CMD"
        Me.CAN_CMD.Size = New System.Drawing.Size(73, 25)
        Me.CAN_CMD.TabIndex = 5
        Me.CAN_CMD.Text = "終  了"
        '
        'CMD_GO
        '
        Me.CMD_GO.ForeColor = System.Drawing.Color.Black
        Me.CMD_GO.Location = New System.Drawing.Point(8, 144)
        Me.CMD_GO.Name = "CMD_GO"
        Me.CMD_GO.Size = New System.Drawing.Size(73, 25)
        Me.CMD_GO.TabIndex = 3
        Me.CMD_GO.Text = "実 行"
        Me.CMD_GO.Visible = False
        '
        'Part_IN
        '
        Me.Part_IN.Controls.Add(Me.Opt2_2)
        Me.Part_IN.Controls.Add(Me.Opt2_1)
        Me.Part_IN.Controls.Add(Me.Opt2_0)
        Me.Part_IN.Location = New System.Drawing.Point(198, 418)
        Me.Part_IN.Name = "Part_IN"
        Me.Part_IN.Size = New System.Drawing.Size(235, 73)
        Me.Part_IN.TabIndex = 142
        Me.Part_IN.TabStop = False
        Me.Part_IN.Text = "部品読込み"
        '
        'Opt2_2
        '
        Me.Opt2_2.Location = New System.Drawing.Point(3, 52)
        Me.Opt2_2.Name = "Opt2_2"
        Me.Opt2_2.Size = New System.Drawing.Size(211, 19)
        Me.Opt2_2.TabIndex = 2
        Me.Opt2_2.TabStop = True
        Me.Opt2_2.Text = "読まない"
        Me.Opt2_2.UseVisualStyleBackColor = True
        '
        'Opt2_1
        '
        Me.Opt2_1.Location = New System.Drawing.Point(3, 31)
        Me.Opt2_1.Name = "Opt2_1"
        Me.Opt2_1.Size = New System.Drawing.Size(224, 21)
        Me.Opt2_1.TabIndex = 1
        Me.Opt2_1.TabStop = True
        Me.Opt2_1.Text = "他基板の部品読込"
        Me.Opt2_1.UseVisualStyleBackColor = True
        '
        'Opt2_0
        '
        Me.Opt2_0.Location = New System.Drawing.Point(3, 11)
        Me.Opt2_0.Name = "Opt2_0"
        Me.Opt2_0.Size = New System.Drawing.Size(223, 19)
        Me.Opt2_0.TabIndex = 0
        Me.Opt2_0.TabStop = True
        Me.Opt2_0.UseVisualStyleBackColor = True
        '
        'ONE_P
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(665, 532)
        Me.Controls.Add(Me.Part_IN)
        Me.Controls.Add(Me.RAND)
        Me.Controls.Add(Me.TORI)
        Me.Controls.Add(Me.P_ID)
        Me.Controls.Add(Me.RIN)
        Me.Controls.Add(Me.L_CUT)
        Me.Controls.Add(Me.TEN_ZH)
        Me.Controls.Add(Me.CAN_CMD)
        Me.Controls.Add(Me.CMD_GO)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(267, 204)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ONE_P"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.RAND.ResumeLayout(False)
        Me.RAND.PerformLayout()
        Me.TORI.ResumeLayout(False)
        Me.P_ID.ResumeLayout(False)
        Me.P_ID.PerformLayout()
        Me.RIN.ResumeLayout(False)
        Me.L_CUT.ResumeLayout(False)
        Me.L_CUT.PerformLayout()
        CType(Me.LCUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ROOT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TEN_ZH.ResumeLayout(False)
        Me.TEN_ZH.PerformLayout()
        CType(Me.GET0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ya, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part_IN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
