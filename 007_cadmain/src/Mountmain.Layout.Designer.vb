Partial Class Mountmain
	Inherits System.Windows.Forms.Form
#Region "コンポーネント デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mountmain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.List1 = New System.Windows.Forms.ListBox
        Me._Lbnum_5 = New System.Windows.Forms.Label
        Me._Lbnum_4 = New System.Windows.Forms.Label
        Me._Lbnum_3 = New System.Windows.Forms.Label
        Me._Lbnum_2 = New System.Windows.Forms.Label
        Me._Lbnum_1 = New System.Windows.Forms.Label
        Me._Lbnum_0 = New System.Windows.Forms.Label
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me._Lbl1_4 = New System.Windows.Forms.Label
        Me._Lbl1_1 = New System.Windows.Forms.Label
        Me._Lbl1_0 = New System.Windows.Forms.Label
        Me.Lb1 = New System.Windows.Forms.Label
        Me.F5 = New System.Windows.Forms.GroupBox
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me._Cmd2_0 = New System.Windows.Forms.Button
        Me._Cmd2_1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._Lbname_5 = New System.Windows.Forms.Label
        Me._Lbname_4 = New System.Windows.Forms.Label
        Me._Lbname_3 = New System.Windows.Forms.Label
        Me._Lbname_2 = New System.Windows.Forms.Label
        Me._Lbname_1 = New System.Windows.Forms.Label
        Me._Lbname_0 = New System.Windows.Forms.Label
        Me.F3 = New System.Windows.Forms.GroupBox
        Me.F4 = New System.Windows.Forms.GroupBox
        Me.VS1 = New System.Windows.Forms.VScrollBar
        Me._L6_0 = New System.Windows.Forms.Label
        Me._L5_0 = New System.Windows.Forms.Label
        Me._L4_0 = New System.Windows.Forms.Label
        Me._L3_0 = New System.Windows.Forms.Label
        Me._L2_0 = New System.Windows.Forms.Label
        Me._L1_0 = New System.Windows.Forms.Label
        Me._Lbl1_5 = New System.Windows.Forms.Label
        Me._Lbl1_3 = New System.Windows.Forms.Label
        Me._Lbl1_2 = New System.Windows.Forms.Label
        Me.F2 = New System.Windows.Forms.GroupBox
        Me.Txt1 = New System.Windows.Forms.TextBox
        Me._F1_0 = New System.Windows.Forms.GroupBox
        Me.F7 = New System.Windows.Forms.GroupBox
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me.F6 = New System.Windows.Forms.GroupBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me._Cmd1_0 = New System.Windows.Forms.Button
        Me._F1_1 = New System.Windows.Forms.GroupBox
        Me._Lb2_0 = New System.Windows.Forms.Label
        Me._Cmd1_1 = New System.Windows.Forms.Button
        Me._Cmd1_2 = New System.Windows.Forms.Button
        Me._Cmd1_3 = New System.Windows.Forms.Button
        Me._Cmd1_4 = New System.Windows.Forms.Button
        Me._Cmd1_5 = New System.Windows.Forms.Button
        Me.L1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lb2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lbl1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lbname = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lbnum = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.F5.SuspendLayout()
        Me.F3.SuspendLayout()
        Me.F4.SuspendLayout()
        Me.F2.SuspendLayout()
        Me._F1_0.SuspendLayout()
        Me.F7.SuspendLayout()
        Me.F6.SuspendLayout()
        Me._F1_1.SuspendLayout()
        CType(Me.L1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbnum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.ItemHeight = 12
        Me.List1.Location = New System.Drawing.Point(148, 216)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(137, 112)
        Me.List1.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.List1, "出力フォーマットを選択して下さい")
        Me.List1.Visible = False
        '
        '_Lbnum_5
        '
        Me._Lbnum_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_5, CType(5, Short))
        Me._Lbnum_5.Location = New System.Drawing.Point(416, 44)
        Me._Lbnum_5.Name = "_Lbnum_5"
        Me._Lbnum_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_5.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_5.TabIndex = 43
        Me._Lbnum_5.Text = "1"
        Me._Lbnum_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_5, "出力する順番を指定指定します")
        '
        '_Lbnum_4
        '
        Me._Lbnum_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_4, CType(4, Short))
        Me._Lbnum_4.Location = New System.Drawing.Point(356, 44)
        Me._Lbnum_4.Name = "_Lbnum_4"
        Me._Lbnum_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_4.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_4.TabIndex = 42
        Me._Lbnum_4.Text = "1"
        Me._Lbnum_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_4, "出力する順番を指定指定します")
        '
        '_Lbnum_3
        '
        Me._Lbnum_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_3, CType(3, Short))
        Me._Lbnum_3.Location = New System.Drawing.Point(296, 44)
        Me._Lbnum_3.Name = "_Lbnum_3"
        Me._Lbnum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_3.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_3.TabIndex = 41
        Me._Lbnum_3.Text = "1"
        Me._Lbnum_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_3, "出力する順番を指定指定します")
        '
        '_Lbnum_2
        '
        Me._Lbnum_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_2, CType(2, Short))
        Me._Lbnum_2.Location = New System.Drawing.Point(196, 44)
        Me._Lbnum_2.Name = "_Lbnum_2"
        Me._Lbnum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_2.Size = New System.Drawing.Size(101, 21)
        Me._Lbnum_2.TabIndex = 40
        Me._Lbnum_2.Text = "1"
        Me._Lbnum_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_2, "出力する順番を指定指定します")
        '
        '_Lbnum_1
        '
        Me._Lbnum_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_1, CType(1, Short))
        Me._Lbnum_1.Location = New System.Drawing.Point(136, 44)
        Me._Lbnum_1.Name = "_Lbnum_1"
        Me._Lbnum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_1.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_1.TabIndex = 39
        Me._Lbnum_1.Text = "1"
        Me._Lbnum_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_1, "出力する順番を指定指定します")
        '
        '_Lbnum_0
        '
        Me._Lbnum_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbnum_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbnum_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbnum.SetIndex(Me._Lbnum_0, CType(0, Short))
        Me._Lbnum_0.Location = New System.Drawing.Point(76, 44)
        Me._Lbnum_0.Name = "_Lbnum_0"
        Me._Lbnum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbnum_0.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_0.TabIndex = 38
        Me._Lbnum_0.Text = "1"
        Me._Lbnum_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_0, "出力する順番を指定指定します")
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(12, 20)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(93, 20)
        Me.Combo1.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Combo1, "表示、出力面を指定します")
        '
        '_Lbl1_4
        '
        Me._Lbl1_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbl1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_4, CType(4, Short))
        Me._Lbl1_4.Location = New System.Drawing.Point(480, 8)
        Me._Lbl1_4.Name = "_Lbl1_4"
        Me._Lbl1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_4.Size = New System.Drawing.Size(49, 21)
        Me._Lbl1_4.TabIndex = 18
        Me._Lbl1_4.Text = "高  さ"
        Me._Lbl1_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbl1_4, "部品の高さ順に並び替えします")
        '
        '_Lbl1_1
        '
        Me._Lbl1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Lbl1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_1, CType(1, Short))
        Me._Lbl1_1.Location = New System.Drawing.Point(164, 8)
        Me._Lbl1_1.Name = "_Lbl1_1"
        Me._Lbl1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_1.Size = New System.Drawing.Size(137, 21)
        Me._Lbl1_1.TabIndex = 15
        Me._Lbl1_1.Text = "参照名"
        Me._Lbl1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbl1_1, "参照名順に並び替えします")
        '
        '_Lbl1_0
        '
        Me._Lbl1_0.BackColor = System.Drawing.Color.Red
        Me._Lbl1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_0, CType(0, Short))
        Me._Lbl1_0.Location = New System.Drawing.Point(4, 8)
        Me._Lbl1_0.Name = "_Lbl1_0"
        Me._Lbl1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_0.Size = New System.Drawing.Size(161, 21)
        Me._Lbl1_0.TabIndex = 14
        Me._Lbl1_0.Text = "部品名"
        Me._Lbl1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Lbl1_0, "部品名順に並び替えします")
        '
        'Lb1
        '
        Me.Lb1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lb1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb1.Location = New System.Drawing.Point(4, 20)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb1.Size = New System.Drawing.Size(109, 21)
        Me.Lb1.TabIndex = 1
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Lb1, "出力座標の原点を指定します")
        '
        'F5
        '
        Me.F5.Controls.Add(Me.Txt2)
        Me.F5.Controls.Add(Me._Cmd2_0)
        Me.F5.Controls.Add(Me._Cmd2_1)
        Me.F5.Controls.Add(Me._Lbnum_5)
        Me.F5.Controls.Add(Me._Lbnum_4)
        Me.F5.Controls.Add(Me._Lbnum_3)
        Me.F5.Controls.Add(Me._Lbnum_2)
        Me.F5.Controls.Add(Me._Lbnum_1)
        Me.F5.Controls.Add(Me._Lbnum_0)
        Me.F5.Controls.Add(Me.Label2)
        Me.F5.Controls.Add(Me.Label1)
        Me.F5.Controls.Add(Me._Lbname_5)
        Me.F5.Controls.Add(Me._Lbname_4)
        Me.F5.Controls.Add(Me._Lbname_3)
        Me.F5.Controls.Add(Me._Lbname_2)
        Me.F5.Controls.Add(Me._Lbname_1)
        Me.F5.Controls.Add(Me._Lbname_0)
        Me.F5.Location = New System.Drawing.Point(167, 80)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(493, 161)
        Me.F5.TabIndex = 27
        Me.F5.TabStop = False
        Me.F5.Visible = False
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt2.Location = New System.Drawing.Point(104, 20)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(57, 19)
        Me.Txt2.TabIndex = 44
        Me.Txt2.Visible = False
        '
        '_Cmd2_0
        '
        Me._Cmd2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd2_0.Location = New System.Drawing.Point(96, 124)
        Me._Cmd2_0.Name = "_Cmd2_0"
        Me._Cmd2_0.Size = New System.Drawing.Size(73, 29)
        Me._Cmd2_0.TabIndex = 28
        Me._Cmd2_0.Text = "実 行"
        Me._Cmd2_0.UseVisualStyleBackColor = False
        '
        '_Cmd2_1
        '
        Me._Cmd2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd2_1.Location = New System.Drawing.Point(288, 124)
        Me._Cmd2_1.Name = "_Cmd2_1"
        Me._Cmd2_1.Size = New System.Drawing.Size(89, 29)
        Me._Cmd2_1.TabIndex = 29
        Me._Cmd2_1.Text = "キャンセル"
        Me._Cmd2_1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(69, 21)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "出力順番"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(389, 17)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "出力順番に０番を指定するとその項目は出力されません"
        '
        '_Lbname_5
        '
        Me._Lbname_5.BackColor = System.Drawing.Color.Green
        Me._Lbname_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_5, CType(5, Short))
        Me._Lbname_5.Location = New System.Drawing.Point(416, 64)
        Me._Lbname_5.Name = "_Lbname_5"
        Me._Lbname_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_5.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_5.TabIndex = 35
        Me._Lbname_5.Text = "実装面"
        Me._Lbname_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbname_4
        '
        Me._Lbname_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Lbname_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_4, CType(4, Short))
        Me._Lbname_4.Location = New System.Drawing.Point(356, 64)
        Me._Lbname_4.Name = "_Lbname_4"
        Me._Lbname_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_4.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_4.TabIndex = 34
        Me._Lbname_4.Text = "高 さ"
        Me._Lbname_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbname_3
        '
        Me._Lbname_3.BackColor = System.Drawing.Color.Green
        Me._Lbname_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_3, CType(3, Short))
        Me._Lbname_3.Location = New System.Drawing.Point(296, 64)
        Me._Lbname_3.Name = "_Lbname_3"
        Me._Lbname_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_3.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_3.TabIndex = 33
        Me._Lbname_3.Text = "角 度"
        Me._Lbname_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbname_2
        '
        Me._Lbname_2.BackColor = System.Drawing.Color.Green
        Me._Lbname_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_2, CType(2, Short))
        Me._Lbname_2.Location = New System.Drawing.Point(196, 64)
        Me._Lbname_2.Name = "_Lbname_2"
        Me._Lbname_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_2.Size = New System.Drawing.Size(101, 21)
        Me._Lbname_2.TabIndex = 32
        Me._Lbname_2.Text = "座 標"
        Me._Lbname_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbname_1
        '
        Me._Lbname_1.BackColor = System.Drawing.Color.Green
        Me._Lbname_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_1, CType(1, Short))
        Me._Lbname_1.Location = New System.Drawing.Point(136, 64)
        Me._Lbname_1.Name = "_Lbname_1"
        Me._Lbname_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_1.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_1.TabIndex = 31
        Me._Lbname_1.Text = "参照名"
        Me._Lbname_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbname_0
        '
        Me._Lbname_0.BackColor = System.Drawing.Color.Green
        Me._Lbname_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbname_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbname.SetIndex(Me._Lbname_0, CType(0, Short))
        Me._Lbname_0.Location = New System.Drawing.Point(76, 64)
        Me._Lbname_0.Name = "_Lbname_0"
        Me._Lbname_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbname_0.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_0.TabIndex = 30
        Me._Lbname_0.Text = "部品名"
        Me._Lbname_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F3
        '
        Me.F3.Controls.Add(Me.Combo1)
        Me.F3.Location = New System.Drawing.Point(8, 104)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(117, 49)
        Me.F3.TabIndex = 11
        Me.F3.TabStop = False
        '
        'F4
        '
        Me.F4.Controls.Add(Me.VS1)
        Me.F4.Controls.Add(Me._L6_0)
        Me.F4.Controls.Add(Me._L5_0)
        Me.F4.Controls.Add(Me._L4_0)
        Me.F4.Controls.Add(Me._L3_0)
        Me.F4.Controls.Add(Me._L2_0)
        Me.F4.Controls.Add(Me._L1_0)
        Me.F4.Controls.Add(Me._Lbl1_5)
        Me.F4.Controls.Add(Me._Lbl1_4)
        Me.F4.Controls.Add(Me._Lbl1_3)
        Me.F4.Controls.Add(Me._Lbl1_2)
        Me.F4.Controls.Add(Me._Lbl1_1)
        Me.F4.Controls.Add(Me._Lbl1_0)
        Me.F4.Location = New System.Drawing.Point(263, 28)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(613, 521)
        Me.F4.TabIndex = 10
        Me.F4.TabStop = False
        '
        'VS1
        '
        Me.VS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS1.LargeChange = 1
        Me.VS1.Location = New System.Drawing.Point(588, 16)
        Me.VS1.Maximum = 32767
        Me.VS1.Name = "VS1"
        Me.VS1.Size = New System.Drawing.Size(17, 503)
        Me.VS1.TabIndex = 26
        Me.VS1.TabStop = True
        '
        '_L6_0
        '
        Me._L6_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L6_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L6.SetIndex(Me._L6_0, CType(0, Short))
        Me._L6_0.Location = New System.Drawing.Point(528, 28)
        Me._L6_0.Name = "_L6_0"
        Me._L6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L6_0.Size = New System.Drawing.Size(57, 21)
        Me._L6_0.TabIndex = 25
        Me._L6_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L5_0
        '
        Me._L5_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L5_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L5.SetIndex(Me._L5_0, CType(0, Short))
        Me._L5_0.Location = New System.Drawing.Point(480, 28)
        Me._L5_0.Name = "_L5_0"
        Me._L5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L5_0.Size = New System.Drawing.Size(49, 21)
        Me._L5_0.TabIndex = 24
        Me._L5_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_L4_0
        '
        Me._L4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L4.SetIndex(Me._L4_0, CType(0, Short))
        Me._L4_0.Location = New System.Drawing.Point(432, 28)
        Me._L4_0.Name = "_L4_0"
        Me._L4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L4_0.Size = New System.Drawing.Size(49, 21)
        Me._L4_0.TabIndex = 23
        Me._L4_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_L3_0
        '
        Me._L3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L3.SetIndex(Me._L3_0, CType(0, Short))
        Me._L3_0.Location = New System.Drawing.Point(300, 28)
        Me._L3_0.Name = "_L3_0"
        Me._L3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L3_0.Size = New System.Drawing.Size(133, 21)
        Me._L3_0.TabIndex = 22
        '
        '_L2_0
        '
        Me._L2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_0, CType(0, Short))
        Me._L2_0.Location = New System.Drawing.Point(164, 28)
        Me._L2_0.Name = "_L2_0"
        Me._L2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_0.Size = New System.Drawing.Size(137, 21)
        Me._L2_0.TabIndex = 21
        '
        '_L1_0
        '
        Me._L1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._L1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_0, CType(0, Short))
        Me._L1_0.Location = New System.Drawing.Point(4, 28)
        Me._L1_0.Name = "_L1_0"
        Me._L1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_0.Size = New System.Drawing.Size(161, 21)
        Me._L1_0.TabIndex = 20
        '
        '_Lbl1_5
        '
        Me._Lbl1_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Lbl1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_5, CType(5, Short))
        Me._Lbl1_5.Location = New System.Drawing.Point(528, 8)
        Me._Lbl1_5.Name = "_Lbl1_5"
        Me._Lbl1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_5.Size = New System.Drawing.Size(57, 21)
        Me._Lbl1_5.TabIndex = 19
        Me._Lbl1_5.Text = "実装面"
        Me._Lbl1_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbl1_3
        '
        Me._Lbl1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Lbl1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_3, CType(3, Short))
        Me._Lbl1_3.Location = New System.Drawing.Point(432, 8)
        Me._Lbl1_3.Name = "_Lbl1_3"
        Me._Lbl1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_3.Size = New System.Drawing.Size(49, 21)
        Me._Lbl1_3.TabIndex = 17
        Me._Lbl1_3.Text = "角 度"
        Me._Lbl1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lbl1_2
        '
        Me._Lbl1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Lbl1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbl1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.SetIndex(Me._Lbl1_2, CType(2, Short))
        Me._Lbl1_2.Location = New System.Drawing.Point(300, 8)
        Me._Lbl1_2.Name = "_Lbl1_2"
        Me._Lbl1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl1_2.Size = New System.Drawing.Size(133, 21)
        Me._Lbl1_2.TabIndex = 16
        Me._Lbl1_2.Text = "座  標"
        Me._Lbl1_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F2
        '
        Me.F2.Controls.Add(Me.Txt1)
        Me.F2.Controls.Add(Me.Lb1)
        Me.F2.Location = New System.Drawing.Point(8, 56)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(117, 45)
        Me.F2.TabIndex = 0
        Me.F2.TabStop = False
        '
        'Txt1
        '
        Me.Txt1.AcceptsReturn = True
        Me.Txt1.BackColor = System.Drawing.SystemColors.Window
        Me.Txt1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt1.Location = New System.Drawing.Point(84, 24)
        Me.Txt1.MaxLength = 0
        Me.Txt1.Name = "Txt1"
        Me.Txt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt1.Size = New System.Drawing.Size(101, 19)
        Me.Txt1.TabIndex = 13
        Me.Txt1.Visible = False
        '
        '_F1_0
        '
        Me._F1_0.Controls.Add(Me.F7)
        Me._F1_0.Controls.Add(Me.F6)
        Me._F1_0.Controls.Add(Me._Cmd1_0)
        Me._F1_0.Controls.Add(Me._F1_1)
        Me._F1_0.Controls.Add(Me._Cmd1_1)
        Me._F1_0.Controls.Add(Me._Cmd1_2)
        Me._F1_0.Controls.Add(Me._Cmd1_3)
        Me._F1_0.Controls.Add(Me._Cmd1_4)
        Me._F1_0.Controls.Add(Me._Cmd1_5)
        Me._F1_0.Location = New System.Drawing.Point(0, 0)
        Me._F1_0.Name = "_F1_0"
        Me._F1_0.Size = New System.Drawing.Size(133, 519)
        Me._F1_0.TabIndex = 2
        Me._F1_0.TabStop = False
        '
        'F7
        '
        Me.F7.Controls.Add(Me.Combo3)
        Me.F7.Location = New System.Drawing.Point(8, 156)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(117, 53)
        Me.F7.TabIndex = 48
        Me.F7.TabStop = False
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Location = New System.Drawing.Point(12, 24)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(85, 20)
        Me.Combo3.TabIndex = 49
        '
        'F6
        '
        Me.F6.Controls.Add(Me.Combo2)
        Me.F6.Location = New System.Drawing.Point(8, 212)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(121, 49)
        Me.F6.TabIndex = 45
        Me.F6.TabStop = False
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(8, 20)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(109, 20)
        Me.Combo2.TabIndex = 46
        Me.Combo2.Text = "マウンタ座標"
        '
        '_Cmd1_0
        '
        Me._Cmd1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_0.Location = New System.Drawing.Point(4, 488)
        Me._Cmd1_0.Name = "_Cmd1_0"
        Me._Cmd1_0.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_0.TabIndex = 5
        Me._Cmd1_0.Text = "終  了"
        Me._Cmd1_0.UseVisualStyleBackColor = False
        '
        '_F1_1
        '
        Me._F1_1.Controls.Add(Me._Lb2_0)
        Me._F1_1.Location = New System.Drawing.Point(8, 8)
        Me._F1_1.Name = "_F1_1"
        Me._F1_1.Size = New System.Drawing.Size(117, 45)
        Me._F1_1.TabIndex = 3
        Me._F1_1.TabStop = False
        '
        '_Lb2_0
        '
        Me._Lb2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Lb2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_0, CType(0, Short))
        Me._Lb2_0.Location = New System.Drawing.Point(20, 20)
        Me._Lb2_0.Name = "_Lb2_0"
        Me._Lb2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_0.Size = New System.Drawing.Size(69, 21)
        Me._Lb2_0.TabIndex = 4
        Me._Lb2_0.Text = "1234"
        Me._Lb2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Cmd1_1
        '
        Me._Cmd1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_1.Location = New System.Drawing.Point(2, 368)
        Me._Cmd1_1.Name = "_Cmd1_1"
        Me._Cmd1_1.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_1.TabIndex = 6
        Me._Cmd1_1.Text = "部品一覧表"
        Me._Cmd1_1.UseVisualStyleBackColor = False
        '
        '_Cmd1_2
        '
        Me._Cmd1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_2.Location = New System.Drawing.Point(4, 398)
        Me._Cmd1_2.Name = "_Cmd1_2"
        Me._Cmd1_2.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_2.TabIndex = 7
        Me._Cmd1_2.Text = "マウンタ出力"
        Me._Cmd1_2.UseVisualStyleBackColor = False
        '
        '_Cmd1_3
        '
        Me._Cmd1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_3.Location = New System.Drawing.Point(4, 428)
        Me._Cmd1_3.Name = "_Cmd1_3"
        Me._Cmd1_3.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_3.TabIndex = 8
        Me._Cmd1_3.Text = "ＰＣフォーマット出力"
        Me._Cmd1_3.UseVisualStyleBackColor = False
        '
        '_Cmd1_4
        '
        Me._Cmd1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_4.Location = New System.Drawing.Point(4, 458)
        Me._Cmd1_4.Name = "_Cmd1_4"
        Me._Cmd1_4.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_4.TabIndex = 9
        Me._Cmd1_4.Text = "印  刷"
        Me._Cmd1_4.UseVisualStyleBackColor = False
        '
        '_Cmd1_5
        '
        Me._Cmd1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd1_5.Location = New System.Drawing.Point(4, 266)
        Me._Cmd1_5.Name = "_Cmd1_5"
        Me._Cmd1_5.Size = New System.Drawing.Size(125, 25)
        Me._Cmd1_5.TabIndex = 50
        Me._Cmd1_5.Text = "部品表入力"
        Me._Cmd1_5.UseVisualStyleBackColor = False
        '
        'Mountmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(748, 522)
        Me.ControlBox = False
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me._F1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(152, 97)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Mountmain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "マウンター出力"
        Me.F5.ResumeLayout(False)
        Me.F5.PerformLayout()
        Me.F3.ResumeLayout(False)
        Me.F4.ResumeLayout(False)
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me._F1_0.ResumeLayout(False)
        Me.F7.ResumeLayout(False)
        Me.F6.ResumeLayout(False)
        Me._F1_1.ResumeLayout(False)
        CType(Me.L1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbnum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
