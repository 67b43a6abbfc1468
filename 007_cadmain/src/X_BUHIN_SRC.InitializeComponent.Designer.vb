Partial Class X_BUHIN_SRC
    Inherits Common.HasTfdataGraphics
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.FRM1 = New System.Windows.Forms.GroupBox
        Me._FR4_0 = New System.Windows.Forms.GroupBox
        Me._OP_2 = New System.Windows.Forms.RadioButton
        Me._OP_1 = New System.Windows.Forms.RadioButton
        Me._OP_0 = New System.Windows.Forms.RadioButton
        Me._CMD_SRC_0 = New System.Windows.Forms.Button
        Me._COMB_1 = New System.Windows.Forms.ComboBox
        Me._COMB_0 = New System.Windows.Forms.ComboBox
        Me._ZH_1 = New System.Windows.Forms.TextBox
        Me._ZH_0 = New System.Windows.Forms.TextBox
        Me._CMD_SRC_1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me._Label4_5 = New System.Windows.Forms.Label
        Me._Label4_2 = New System.Windows.Forms.Label
        Me._Label4_1 = New System.Windows.Forms.Label
        Me._Label4_0 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.Panel
        Me._ZoomCD_2 = New System.Windows.Forms.Button
        Me._ZoomCD_5 = New System.Windows.Forms.Button
        Me._ZoomCD_0 = New System.Windows.Forms.Button
        Me._ZoomCD_1 = New System.Windows.Forms.Button
        Me.p1 = New System.Windows.Forms.Panel
        Me.B_NM = New System.Windows.Forms.Label
        Me._ZoomCD_4 = New System.Windows.Forms.Button
        Me._ZoomCD_3 = New System.Windows.Forms.Button
        Me.CMD_B_DISP = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me._CMD_2 = New System.Windows.Forms.Button
        Me._CMD_1 = New System.Windows.Forms.Button
        Me.LV1 = New System.Windows.Forms.ListView
        Me._LV1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_7 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_8 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_9 = New System.Windows.Forms.ColumnHeader
        Me._CMD_0 = New System.Windows.Forms.Button
        Me._CMD_3 = New System.Windows.Forms.Button
        Me._CMD_4 = New System.Windows.Forms.Button
        Me.Fr1 = New System.Windows.Forms.GroupBox
        Me.FR13 = New System.Windows.Forms.GroupBox
        Me._OptWaku_0 = New System.Windows.Forms.RadioButton
        Me._OptWaku_1 = New System.Windows.Forms.RadioButton
        Me._OptWaku_2 = New System.Windows.Forms.RadioButton
        Me.FR12 = New System.Windows.Forms.GroupBox
        Me._OptA4A3_0 = New System.Windows.Forms.RadioButton
        Me._OptA4A3_1 = New System.Windows.Forms.RadioButton
        Me.FR11 = New System.Windows.Forms.GroupBox
        Me._Opt6_0 = New System.Windows.Forms.RadioButton
        Me._Opt6_1 = New System.Windows.Forms.RadioButton
        Me._CMD_PRE_0 = New System.Windows.Forms.Button
        Me._CMD_PRE_1 = New System.Windows.Forms.Button
        Me._CMD_PRE_2 = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.COMB = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.FR4 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.OP = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.ZH = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Chk_TAN = New System.Windows.Forms.CheckBox
        Me.FRM1.SuspendLayout()
        Me._FR4_0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.p1.SuspendLayout()
        Me.Fr1.SuspendLayout()
        Me.FR13.SuspendLayout()
        Me.FR12.SuspendLayout()
        Me.FR11.SuspendLayout()
        CType(Me.COMB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FR4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'FRM1
        '
        Me.FRM1.BackColor = System.Drawing.Color.White
        Me.FRM1.Controls.Add(Me._FR4_0)
        Me.FRM1.Controls.Add(Me._CMD_SRC_0)
        Me.FRM1.Controls.Add(Me._COMB_1)
        Me.FRM1.Controls.Add(Me._COMB_0)
        Me.FRM1.Controls.Add(Me._ZH_1)
        Me.FRM1.Controls.Add(Me._ZH_0)
        Me.FRM1.Controls.Add(Me._CMD_SRC_1)
        Me.FRM1.Controls.Add(Me.Label6)
        Me.FRM1.Controls.Add(Me.Label5)
        Me.FRM1.Controls.Add(Me._Label4_5)
        Me.FRM1.Controls.Add(Me._Label4_2)
        Me.FRM1.Controls.Add(Me._Label4_1)
        Me.FRM1.Controls.Add(Me._Label4_0)
        Me.FRM1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FRM1.Location = New System.Drawing.Point(62, 42)
        Me.FRM1.Name = "FRM1"
        Me.FRM1.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM1.Size = New System.Drawing.Size(423, 142)
        Me.FRM1.TabIndex = 9
        Me.FRM1.TabStop = False
        Me.FRM1.Text = "使用部品一覧 （表１） の検索キー"
        Me.FRM1.Visible = False
        '
        '_FR4_0
        '
        Me._FR4_0.BackColor = System.Drawing.SystemColors.Control
        Me._FR4_0.Controls.Add(Me._OP_2)
        Me._FR4_0.Controls.Add(Me._OP_1)
        Me._FR4_0.Controls.Add(Me._OP_0)
        Me._FR4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FR4.SetIndex(Me._FR4_0, CType(0, Short))
        Me._FR4_0.Location = New System.Drawing.Point(120, 59)
        Me._FR4_0.Name = "_FR4_0"
        Me._FR4_0.Padding = New System.Windows.Forms.Padding(0)
        Me._FR4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FR4_0.Size = New System.Drawing.Size(65, 65)
        Me._FR4_0.TabIndex = 17
        Me._FR4_0.TabStop = False
        '
        '_OP_2
        '
        Me._OP_2.BackColor = System.Drawing.SystemColors.Control
        Me._OP_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OP_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OP.SetIndex(Me._OP_2, CType(2, Short))
        Me._OP_2.Location = New System.Drawing.Point(8, 40)
        Me._OP_2.Name = "_OP_2"
        Me._OP_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OP_2.Size = New System.Drawing.Size(54, 17)
        Me._OP_2.TabIndex = 20
        Me._OP_2.Text = "小 <"
        Me._OP_2.UseVisualStyleBackColor = False
        '
        '_OP_1
        '
        Me._OP_1.BackColor = System.Drawing.SystemColors.Control
        Me._OP_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OP_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OP.SetIndex(Me._OP_1, CType(1, Short))
        Me._OP_1.Location = New System.Drawing.Point(8, 24)
        Me._OP_1.Name = "_OP_1"
        Me._OP_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OP_1.Size = New System.Drawing.Size(54, 17)
        Me._OP_1.TabIndex = 19
        Me._OP_1.Text = "等 ="
        Me._OP_1.UseVisualStyleBackColor = False
        '
        '_OP_0
        '
        Me._OP_0.BackColor = System.Drawing.SystemColors.Control
        Me._OP_0.Checked = True
        Me._OP_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OP_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OP.SetIndex(Me._OP_0, CType(0, Short))
        Me._OP_0.Location = New System.Drawing.Point(8, 8)
        Me._OP_0.Name = "_OP_0"
        Me._OP_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OP_0.Size = New System.Drawing.Size(54, 17)
        Me._OP_0.TabIndex = 18
        Me._OP_0.TabStop = True
        Me._OP_0.Text = "大 >"
        Me._OP_0.UseVisualStyleBackColor = False
        '
        '_CMD_SRC_0
        '
        Me._CMD_SRC_0.Location = New System.Drawing.Point(191, 114)
        Me._CMD_SRC_0.Name = "_CMD_SRC_0"
        Me._CMD_SRC_0.Size = New System.Drawing.Size(72, 25)
        Me._CMD_SRC_0.TabIndex = 15
        '
        '_COMB_1
        '
        Me._COMB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._COMB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._COMB_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.COMB.SetIndex(Me._COMB_1, CType(1, Short))
        Me._COMB_1.Location = New System.Drawing.Point(354, 37)
        Me._COMB_1.Name = "_COMB_1"
        Me._COMB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._COMB_1.Size = New System.Drawing.Size(65, 20)
        Me._COMB_1.TabIndex = 3
        Me._COMB_1.Text = "   "
        '
        '_COMB_0
        '
        Me._COMB_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._COMB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._COMB_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.COMB.SetIndex(Me._COMB_0, CType(0, Short))
        Me._COMB_0.Location = New System.Drawing.Point(242, 37)
        Me._COMB_0.Name = "_COMB_0"
        Me._COMB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._COMB_0.Size = New System.Drawing.Size(115, 20)
        Me._COMB_0.TabIndex = 2
        Me._COMB_0.Text = "   "
        '
        '_ZH_1
        '
        Me._ZH_1.AcceptsReturn = True
        Me._ZH_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._ZH_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ZH_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ZH_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ZH.SetIndex(Me._ZH_1, CType(1, Short))
        Me._ZH_1.Location = New System.Drawing.Point(180, 37)
        Me._ZH_1.MaxLength = 0
        Me._ZH_1.Name = "_ZH_1"
        Me._ZH_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ZH_1.Size = New System.Drawing.Size(65, 19)
        Me._ZH_1.TabIndex = 1
        Me._ZH_1.Text = "      "
        '
        '_ZH_0
        '
        Me._ZH_0.AcceptsReturn = True
        Me._ZH_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._ZH_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ZH_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ZH_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ZH.SetIndex(Me._ZH_0, CType(0, Short))
        Me._ZH_0.Location = New System.Drawing.Point(8, 37)
        Me._ZH_0.MaxLength = 0
        Me._ZH_0.Name = "_ZH_0"
        Me._ZH_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ZH_0.Size = New System.Drawing.Size(173, 19)
        Me._ZH_0.TabIndex = 0
        Me._ZH_0.Text = "                     "
        Me._ZH_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_CMD_SRC_1
        '
        Me._CMD_SRC_1.Location = New System.Drawing.Point(264, 114)
        Me._CMD_SRC_1.Name = "_CMD_SRC_1"
        Me._CMD_SRC_1.Size = New System.Drawing.Size(73, 25)
        Me._CMD_SRC_1.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(188, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(227, 49)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "検索キーを複数指定できます。検索キーを指定後、「検索実行」ボタンを押して下さい！"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(107, 74)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "<入力例>              ﾜｲﾙﾄﾞｶｰﾄﾞの指定可       ABC10                  AB*                     ＊BC                     AB*CD"
        '
        '_Label4_5
        '
        Me._Label4_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_5, CType(5, Short))
        Me._Label4_5.Location = New System.Drawing.Point(354, 16)
        Me._Label4_5.Name = "_Label4_5"
        Me._Label4_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_5.Size = New System.Drawing.Size(65, 20)
        Me._Label4_5.TabIndex = 13
        Me._Label4_5.Text = "実装面"
        Me._Label4_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_2
        '
        Me._Label4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_2, CType(2, Short))
        Me._Label4_2.Location = New System.Drawing.Point(242, 16)
        Me._Label4_2.Name = "_Label4_2"
        Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_2.Size = New System.Drawing.Size(113, 20)
        Me._Label4_2.TabIndex = 12
        Me._Label4_2.Text = "部品種別"
        Me._Label4_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(180, 16)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(65, 20)
        Me._Label4_1.TabIndex = 11
        Me._Label4_1.Text = "端子数"
        Me._Label4_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(8, 16)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(175, 20)
        Me._Label4_0.TabIndex = 10
        Me._Label4_0.Text = "部 品 名"
        Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Black
        Me.Frame1.Controls.Add(Me._ZoomCD_2)
        Me.Frame1.Controls.Add(Me._ZoomCD_5)
        Me.Frame1.Controls.Add(Me._ZoomCD_0)
        Me.Frame1.Controls.Add(Me._ZoomCD_1)
        Me.Frame1.Controls.Add(Me.p1)
        Me.Frame1.Controls.Add(Me._ZoomCD_4)
        Me.Frame1.Controls.Add(Me._ZoomCD_3)
        Me.Frame1.Controls.Add(Me.CMD_B_DISP)
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(101, 190)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(409, 349)
        Me.Frame1.TabIndex = 23
        Me.Frame1.Text = "Frame1"
        Me.Frame1.Visible = False
        '
        '_ZoomCD_2
        '
        Me._ZoomCD_2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_2.Location = New System.Drawing.Point(0, 166)
        Me._ZoomCD_2.Name = "_ZoomCD_2"
        Me._ZoomCD_2.Size = New System.Drawing.Size(23, 19)
        Me._ZoomCD_2.TabIndex = 38
        Me._ZoomCD_2.UseVisualStyleBackColor = False
        '
        '_ZoomCD_5
        '
        Me._ZoomCD_5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_5.Location = New System.Drawing.Point(212, 326)
        Me._ZoomCD_5.Name = "_ZoomCD_5"
        Me._ZoomCD_5.Size = New System.Drawing.Size(19, 23)
        Me._ZoomCD_5.TabIndex = 37
        Me._ZoomCD_5.UseVisualStyleBackColor = False
        '
        '_ZoomCD_0
        '
        Me._ZoomCD_0.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_0.Location = New System.Drawing.Point(388, 324)
        Me._ZoomCD_0.Name = "_ZoomCD_0"
        Me._ZoomCD_0.Size = New System.Drawing.Size(25, 23)
        Me._ZoomCD_0.TabIndex = 36
        Me._ZoomCD_0.UseVisualStyleBackColor = False
        '
        '_ZoomCD_1
        '
        Me._ZoomCD_1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_1.Location = New System.Drawing.Point(362, 324)
        Me._ZoomCD_1.Name = "_ZoomCD_1"
        Me._ZoomCD_1.Size = New System.Drawing.Size(25, 23)
        Me._ZoomCD_1.TabIndex = 35
        Me._ZoomCD_1.UseVisualStyleBackColor = False
        '
        'p1
        '
        Me.p1.BackColor = System.Drawing.Color.Black
        Me.p1.Controls.Add(Me.B_NM)
        Me.p1.Cursor = System.Windows.Forms.Cursors.Default
        Me.p1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p1.Location = New System.Drawing.Point(0, 0)
        Me.p1.Name = "p1"
        Me.p1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.p1.Size = New System.Drawing.Size(419, 347)
        Me.p1.TabIndex = 24
        Me.p1.TabStop = True
        '
        'B_NM
        '
        Me.B_NM.BackColor = System.Drawing.Color.Transparent
        Me.B_NM.Cursor = System.Windows.Forms.Cursors.Default
        Me.B_NM.ForeColor = System.Drawing.Color.White
        Me.B_NM.Location = New System.Drawing.Point(4, 0)
        Me.B_NM.Name = "B_NM"
        Me.B_NM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.B_NM.Size = New System.Drawing.Size(205, 17)
        Me.B_NM.TabIndex = 25
        '
        '_ZoomCD_4
        '
        Me._ZoomCD_4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_4.Location = New System.Drawing.Point(383, 166)
        Me._ZoomCD_4.Name = "_ZoomCD_4"
        Me._ZoomCD_4.Size = New System.Drawing.Size(23, 19)
        Me._ZoomCD_4.TabIndex = 34
        Me._ZoomCD_4.UseVisualStyleBackColor = False
        '
        '_ZoomCD_3
        '
        Me._ZoomCD_3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me._ZoomCD_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._ZoomCD_3.Location = New System.Drawing.Point(212, 0)
        Me._ZoomCD_3.Name = "_ZoomCD_3"
        Me._ZoomCD_3.Size = New System.Drawing.Size(19, 23)
        Me._ZoomCD_3.TabIndex = 33
        Me._ZoomCD_3.UseVisualStyleBackColor = False
        '
        'CMD_B_DISP
        '
        Me.CMD_B_DISP.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_B_DISP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_B_DISP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_B_DISP.Location = New System.Drawing.Point(34, 324)
        Me.CMD_B_DISP.Name = "CMD_B_DISP"
        Me.CMD_B_DISP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_B_DISP.Size = New System.Drawing.Size(86, 20)
        Me.CMD_B_DISP.TabIndex = 26
        Me.CMD_B_DISP.Text = "裏部品表示へ"
        Me.CMD_B_DISP.UseVisualStyleBackColor = False
        Me.CMD_B_DISP.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(260, 324)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(45, 20)
        Me.Command1.TabIndex = 27
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        '_CMD_2
        '
        Me._CMD_2.ForeColor = System.Drawing.Color.Red
        Me._CMD_2.Location = New System.Drawing.Point(476, 550)
        Me._CMD_2.Name = "_CMD_2"
        Me._CMD_2.Size = New System.Drawing.Size(73, 25)
        Me._CMD_2.TabIndex = 8
        '
        '_CMD_1
        '
        Me._CMD_1.ForeColor = System.Drawing.Color.Blue
        Me._CMD_1.Location = New System.Drawing.Point(236, 550)
        Me._CMD_1.Name = "_CMD_1"
        Me._CMD_1.Size = New System.Drawing.Size(86, 25)
        Me._CMD_1.TabIndex = 7
        '
        'LV1
        '
        Me.LV1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LV1_ColumnHeader_1, Me._LV1_ColumnHeader_2, Me._LV1_ColumnHeader_3, Me._LV1_ColumnHeader_4, Me._LV1_ColumnHeader_7, Me._LV1_ColumnHeader_8, Me._LV1_ColumnHeader_9})
        Me.LV1.Location = New System.Drawing.Point(0, 24)
        Me.LV1.Name = "LV1"
        Me.LV1.Size = New System.Drawing.Size(549, 523)
        Me.LV1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LV1.TabIndex = 5
        Me.LV1.UseCompatibleStateImageBehavior = False
        Me.LV1.View = System.Windows.Forms.View.Details
        '
        '_LV1_ColumnHeader_1
        '
        Me._LV1_ColumnHeader_1.Text = "  部  品  名"
        Me._LV1_ColumnHeader_1.Width = 118
        '
        '_LV1_ColumnHeader_2
        '
        Me._LV1_ColumnHeader_2.Text = "端子数"
        Me._LV1_ColumnHeader_2.Width = 50
        '
        '_LV1_ColumnHeader_3
        '
        Me._LV1_ColumnHeader_3.Text = "部品種別"
        Me._LV1_ColumnHeader_3.Width = 50
        '
        '_LV1_ColumnHeader_4
        '
        Me._LV1_ColumnHeader_4.Text = "実装面"
        Me._LV1_ColumnHeader_4.Width = 46
        '
        '_LV1_ColumnHeader_7
        '
        Me._LV1_ColumnHeader_7.Text = "極性"
        Me._LV1_ColumnHeader_7.Width = 40
        '
        '_LV1_ColumnHeader_8
        '
        Me._LV1_ColumnHeader_8.Text = "管理番号"
        Me._LV1_ColumnHeader_8.Width = 36
        '
        '_LV1_ColumnHeader_9
        '
        Me._LV1_ColumnHeader_9.Text = "  部  品  名"
        Me._LV1_ColumnHeader_9.Width = 118
        '
        '_CMD_0
        '
        Me._CMD_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._CMD_0.Location = New System.Drawing.Point(2, 550)
        Me._CMD_0.Name = "_CMD_0"
        Me._CMD_0.Size = New System.Drawing.Size(140, 25)
        Me._CMD_0.TabIndex = 14
        Me._CMD_0.Text = "検索キーを指定して選択"
        '
        '_CMD_3
        '
        Me._CMD_3.ForeColor = System.Drawing.Color.Blue
        Me._CMD_3.Location = New System.Drawing.Point(146, 550)
        Me._CMD_3.Name = "_CMD_3"
        Me._CMD_3.Size = New System.Drawing.Size(86, 25)
        Me._CMD_3.TabIndex = 28
        '
        '_CMD_4
        '
        Me._CMD_4.ForeColor = System.Drawing.Color.Blue
        Me._CMD_4.Location = New System.Drawing.Point(326, 550)
        Me._CMD_4.Name = "_CMD_4"
        Me._CMD_4.Size = New System.Drawing.Size(86, 25)
        Me._CMD_4.TabIndex = 35
        '
        'Fr1
        '
        Me.Fr1.Controls.Add(Me.Chk_TAN)
        Me.Fr1.Controls.Add(Me.FR13)
        Me.Fr1.Controls.Add(Me.FR12)
        Me.Fr1.Controls.Add(Me.FR11)
        Me.Fr1.Controls.Add(Me._CMD_PRE_0)
        Me.Fr1.Controls.Add(Me._CMD_PRE_1)
        Me.Fr1.Controls.Add(Me._CMD_PRE_2)
        Me.Fr1.Controls.Add(Me.Label13)
        Me.Fr1.Controls.Add(Me.Label14)
        Me.Fr1.Location = New System.Drawing.Point(416, 5)
        Me.Fr1.Name = "Fr1"
        Me.Fr1.Size = New System.Drawing.Size(351, 225)
        Me.Fr1.TabIndex = 36
        Me.Fr1.TabStop = False
        Me.Fr1.Text = "部品図印刷"
        Me.Fr1.Visible = False
        '
        'FR13
        '
        Me.FR13.Controls.Add(Me._OptWaku_0)
        Me.FR13.Controls.Add(Me._OptWaku_1)
        Me.FR13.Controls.Add(Me._OptWaku_2)
        Me.FR13.Location = New System.Drawing.Point(246, 88)
        Me.FR13.Name = "FR13"
        Me.FR13.Size = New System.Drawing.Size(99, 73)
        Me.FR13.TabIndex = 37
        Me.FR13.TabStop = False
        Me.FR13.Text = "枠のサイズ"
        '
        '_OptWaku_0
        '
        Me._OptWaku_0.Location = New System.Drawing.Point(8, 18)
        Me._OptWaku_0.Name = "_OptWaku_0"
        Me._OptWaku_0.Size = New System.Drawing.Size(81, 15)
        Me._OptWaku_0.TabIndex = 38
        Me._OptWaku_0.Text = "自動"
        '
        '_OptWaku_1
        '
        Me._OptWaku_1.Location = New System.Drawing.Point(8, 36)
        Me._OptWaku_1.Name = "_OptWaku_1"
        Me._OptWaku_1.Size = New System.Drawing.Size(81, 15)
        Me._OptWaku_1.TabIndex = 39
        Me._OptWaku_1.Text = "大"
        '
        '_OptWaku_2
        '
        Me._OptWaku_2.Location = New System.Drawing.Point(8, 54)
        Me._OptWaku_2.Name = "_OptWaku_2"
        Me._OptWaku_2.Size = New System.Drawing.Size(81, 15)
        Me._OptWaku_2.TabIndex = 40
        Me._OptWaku_2.Text = "小"
        '
        'FR12
        '
        Me.FR12.Controls.Add(Me._OptA4A3_0)
        Me.FR12.Controls.Add(Me._OptA4A3_1)
        Me.FR12.Location = New System.Drawing.Point(138, 88)
        Me.FR12.Name = "FR12"
        Me.FR12.Size = New System.Drawing.Size(101, 73)
        Me.FR12.TabIndex = 41
        Me.FR12.TabStop = False
        Me.FR12.Text = "用紙サイズ"
        '
        '_OptA4A3_0
        '
        Me._OptA4A3_0.Location = New System.Drawing.Point(12, 20)
        Me._OptA4A3_0.Name = "_OptA4A3_0"
        Me._OptA4A3_0.Size = New System.Drawing.Size(55, 17)
        Me._OptA4A3_0.TabIndex = 42
        Me._OptA4A3_0.Text = "A4"
        '
        '_OptA4A3_1
        '
        Me._OptA4A3_1.Location = New System.Drawing.Point(12, 40)
        Me._OptA4A3_1.Name = "_OptA4A3_1"
        Me._OptA4A3_1.Size = New System.Drawing.Size(55, 17)
        Me._OptA4A3_1.TabIndex = 43
        Me._OptA4A3_1.Text = "A3"
        '
        'FR11
        '
        Me.FR11.Controls.Add(Me._Opt6_0)
        Me.FR11.Controls.Add(Me._Opt6_1)
        Me.FR11.Location = New System.Drawing.Point(8, 86)
        Me.FR11.Name = "FR11"
        Me.FR11.Size = New System.Drawing.Size(117, 75)
        Me.FR11.TabIndex = 44
        Me.FR11.TabStop = False
        Me.FR11.Text = "出力面"
        '
        '_Opt6_0
        '
        Me._Opt6_0.Location = New System.Drawing.Point(6, 20)
        Me._Opt6_0.Name = "_Opt6_0"
        Me._Opt6_0.Size = New System.Drawing.Size(103, 17)
        Me._Opt6_0.TabIndex = 45
        Me._Opt6_0.Text = "部品面"
        '
        '_Opt6_1
        '
        Me._Opt6_1.Location = New System.Drawing.Point(6, 42)
        Me._Opt6_1.Name = "_Opt6_1"
        Me._Opt6_1.Size = New System.Drawing.Size(105, 17)
        Me._Opt6_1.TabIndex = 46
        Me._Opt6_1.Text = "半田面"
        '
        '_CMD_PRE_0
        '
        Me._CMD_PRE_0.Location = New System.Drawing.Point(8, 48)
        Me._CMD_PRE_0.Name = "_CMD_PRE_0"
        Me._CMD_PRE_0.Size = New System.Drawing.Size(105, 25)
        Me._CMD_PRE_0.TabIndex = 47
        Me._CMD_PRE_0.Text = "プリンター設定"
        '
        '_CMD_PRE_1
        '
        Me._CMD_PRE_1.Location = New System.Drawing.Point(10, 194)
        Me._CMD_PRE_1.Name = "_CMD_PRE_1"
        Me._CMD_PRE_1.Size = New System.Drawing.Size(115, 25)
        Me._CMD_PRE_1.TabIndex = 48
        Me._CMD_PRE_1.Text = "印刷実行"
        '
        '_CMD_PRE_2
        '
        Me._CMD_PRE_2.ForeColor = System.Drawing.Color.Red
        Me._CMD_PRE_2.Location = New System.Drawing.Point(240, 194)
        Me._CMD_PRE_2.Name = "_CMD_PRE_2"
        Me._CMD_PRE_2.Size = New System.Drawing.Size(105, 25)
        Me._CMD_PRE_2.TabIndex = 49
        Me._CMD_PRE_2.Text = "キャンセル"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(126, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(219, 21)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "用紙方向は縦で固定です"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(10, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(329, 23)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "出力先："
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(154, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(249, 17)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "部品名をクリックすると、イメージが表示されます。"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(8, 4)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(137, 17)
        Me._Label1_0.TabIndex = 6
        Me._Label1_0.Text = "表１：使用部品一覧"
        '
        'Chk_TAN
        '
        Me.Chk_TAN.AutoSize = True
        Me.Chk_TAN.Location = New System.Drawing.Point(18, 168)
        Me.Chk_TAN.Name = "Chk_TAN"
        Me.Chk_TAN.Size = New System.Drawing.Size(72, 16)
        Me.Chk_TAN.TabIndex = 52
        Me.Chk_TAN.Text = "端子印刷"
        Me.Chk_TAN.UseVisualStyleBackColor = True
        '
        'X_BUHIN_SRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(685, 576)
        Me.Controls.Add(Me.Fr1)
        Me.Controls.Add(Me.FRM1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._CMD_2)
        Me.Controls.Add(Me._CMD_1)
        Me.Controls.Add(Me.LV1)
        Me.Controls.Add(Me._CMD_0)
        Me.Controls.Add(Me._CMD_3)
        Me.Controls.Add(Me._CMD_4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(171, 143)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "X_BUHIN_SRC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "部品検索＆使用部品の取出し"
        Me.FRM1.ResumeLayout(False)
        Me.FRM1.PerformLayout()
        Me._FR4_0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.p1.ResumeLayout(False)
        Me.Fr1.ResumeLayout(False)
        Me.Fr1.PerformLayout()
        Me.FR13.ResumeLayout(False)
        Me.FR12.ResumeLayout(False)
        Me.FR11.ResumeLayout(False)
        CType(Me.COMB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FR4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
