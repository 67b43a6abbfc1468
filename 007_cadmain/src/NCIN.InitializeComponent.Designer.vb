Partial Friend Class NCIN
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Lb1 = New System.Windows.Forms.Label
        Me.F2 = New System.Windows.Forms.GroupBox
        Me.F20 = New System.Windows.Forms.GroupBox
        Me.F201 = New System.Windows.Forms.GroupBox
        Me.Opt3_1 = New System.Windows.Forms.RadioButton
        Me.Opt3_0 = New System.Windows.Forms.RadioButton
        Me.TOOL_CAN = New System.Windows.Forms.Button
        Me.TOOL_IN = New System.Windows.Forms.Button
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Txt4 = New System.Windows.Forms.TextBox
        Me.F200 = New System.Windows.Forms.GroupBox
        Me._Opt2_1 = New System.Windows.Forms.RadioButton
        Me._Opt2_0 = New System.Windows.Forms.RadioButton
        Me.Lb6 = New System.Windows.Forms.Label
        Me.Lb5 = New System.Windows.Forms.Label
        Me.Lb4 = New System.Windows.Forms.Label
        Me.Lb3 = New System.Windows.Forms.Label
        Me._Cmd3_3 = New System.Windows.Forms.Button
        Me._Cmd3_0 = New System.Windows.Forms.Button
        Me._Tx1_14 = New System.Windows.Forms.TextBox
        Me._Tx1_13 = New System.Windows.Forms.TextBox
        Me._Tx1_12 = New System.Windows.Forms.TextBox
        Me._Tx1_11 = New System.Windows.Forms.TextBox
        Me._Tx1_10 = New System.Windows.Forms.TextBox
        Me._Tx1_9 = New System.Windows.Forms.TextBox
        Me._Tx1_8 = New System.Windows.Forms.TextBox
        Me._Tx1_7 = New System.Windows.Forms.TextBox
        Me._Tx1_6 = New System.Windows.Forms.TextBox
        Me._Tx1_5 = New System.Windows.Forms.TextBox
        Me._Tx1_4 = New System.Windows.Forms.TextBox
        Me._Tx1_3 = New System.Windows.Forms.TextBox
        Me._Tx1_2 = New System.Windows.Forms.TextBox
        Me._Tx1_1 = New System.Windows.Forms.TextBox
        Me._Tx1_0 = New System.Windows.Forms.TextBox
        Me.VS1 = New System.Windows.Forms.VScrollBar
        Me._Cmd3_2 = New System.Windows.Forms.Button
        Me._Cmd3_1 = New System.Windows.Forms.Button
        Me._L2_14 = New System.Windows.Forms.Label
        Me._L2_13 = New System.Windows.Forms.Label
        Me._L2_12 = New System.Windows.Forms.Label
        Me._L2_11 = New System.Windows.Forms.Label
        Me._L2_10 = New System.Windows.Forms.Label
        Me._L2_9 = New System.Windows.Forms.Label
        Me._L2_8 = New System.Windows.Forms.Label
        Me._L2_7 = New System.Windows.Forms.Label
        Me._L2_6 = New System.Windows.Forms.Label
        Me._L2_5 = New System.Windows.Forms.Label
        Me._L2_4 = New System.Windows.Forms.Label
        Me._L2_3 = New System.Windows.Forms.Label
        Me._L2_2 = New System.Windows.Forms.Label
        Me._L2_1 = New System.Windows.Forms.Label
        Me._L2_0 = New System.Windows.Forms.Label
        Me._Label15_1 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._L1_14 = New System.Windows.Forms.Label
        Me._L1_13 = New System.Windows.Forms.Label
        Me._L1_12 = New System.Windows.Forms.Label
        Me._L1_11 = New System.Windows.Forms.Label
        Me._L1_10 = New System.Windows.Forms.Label
        Me._L1_9 = New System.Windows.Forms.Label
        Me._L1_8 = New System.Windows.Forms.Label
        Me._L1_7 = New System.Windows.Forms.Label
        Me._L1_6 = New System.Windows.Forms.Label
        Me._L1_5 = New System.Windows.Forms.Label
        Me._L1_4 = New System.Windows.Forms.Label
        Me._L1_3 = New System.Windows.Forms.Label
        Me._L1_2 = New System.Windows.Forms.Label
        Me._L1_1 = New System.Windows.Forms.Label
        Me._L1_0 = New System.Windows.Forms.Label
        Me._Label15_0 = New System.Windows.Forms.Label
        Me.L5 = New System.Windows.Forms.Label
        Me.F0 = New System.Windows.Forms.GroupBox
        Me._Txt1_1 = New System.Windows.Forms.TextBox
        Me._Txt1_0 = New System.Windows.Forms.TextBox
        Me.Cmd0 = New System.Windows.Forms.Button
        Me._Label20_2 = New System.Windows.Forms.Label
        Me._Label20_1 = New System.Windows.Forms.Label
        Me.F1 = New System.Windows.Forms.GroupBox
        Me._Cmd1_0 = New System.Windows.Forms.Button
        Me._TX_IN_0 = New System.Windows.Forms.TextBox
        Me._Tx_lbl_1 = New System.Windows.Forms.TextBox
        Me._Tx_lbl_0 = New System.Windows.Forms.TextBox
        Me._TX_IN_4 = New System.Windows.Forms.TextBox
        Me._TX_IN_3 = New System.Windows.Forms.TextBox
        Me._TX_IN_2 = New System.Windows.Forms.TextBox
        Me._TX_IN_1 = New System.Windows.Forms.TextBox
        Me._box_1 = New System.Windows.Forms.ComboBox
        Me._box_0 = New System.Windows.Forms.ComboBox
        Me._box_2 = New System.Windows.Forms.ComboBox
        Me._Cmd1_1 = New System.Windows.Forms.Button
        Me._Cmd1_2 = New System.Windows.Forms.Button
        Me._Cmd1_3 = New System.Windows.Forms.Button
        Me._Cmd1_4 = New System.Windows.Forms.Button
        Me._p_1 = New System.Windows.Forms.Label
        Me._p_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me._Label5_1 = New System.Windows.Forms.Label
        Me._Label5_0 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ZERO_SP = New System.Windows.Forms.Label
        Me._p_2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me._Label20_0 = New System.Windows.Forms.Label
        Me.L1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.L2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label15 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label20 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.TX_IN = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Tx1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Tx_lbl = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Txt1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.box = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.p = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.w = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.F3 = New System.Windows.Forms.GroupBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Cmd4_1 = New System.Windows.Forms.Button
        Me.Cmd4_0 = New System.Windows.Forms.Button
        Me.F31 = New System.Windows.Forms.GroupBox
        Me.Opt_1 = New System.Windows.Forms.RadioButton
        Me.Opt_0 = New System.Windows.Forms.RadioButton
        Me.Txt3 = New System.Windows.Forms.TextBox
        Me.Txt2_1 = New System.Windows.Forms.TextBox
        Me.Txt2_0 = New System.Windows.Forms.TextBox
        Me.Label20_4 = New System.Windows.Forms.Label
        Me.Label20_3 = New System.Windows.Forms.Label
        Me.Laynm = New System.Windows.Forms.ComboBox
        Me.Lb2_2 = New System.Windows.Forms.Label
        Me.Lb2_1 = New System.Windows.Forms.Label
        Me.Lb2_0 = New System.Windows.Forms.Label
        Me._p_3 = New System.Windows.Forms.Label
        Me.F2.SuspendLayout()
        Me.F20.SuspendLayout()
        Me.F201.SuspendLayout()
        Me.F200.SuspendLayout()
        Me.F0.SuspendLayout()
        Me.F1.SuspendLayout()
        CType(Me.L1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.L2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TX_IN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tx_lbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Txt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.box, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.w, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.F3.SuspendLayout()
        Me.F31.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Lb1
        '
        Me.Lb1.BackColor = System.Drawing.Color.Transparent
        Me.Lb1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb1.Location = New System.Drawing.Point(74, 26)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb1.Size = New System.Drawing.Size(423, 21)
        Me.Lb1.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.Lb1, "読み込むドリルデータのファイルを指定します")
        '
        'F2
        '
        Me.F2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.F2.Controls.Add(Me.F20)
        Me.F2.Controls.Add(Me._Cmd3_3)
        Me.F2.Controls.Add(Me._Cmd3_0)
        Me.F2.Controls.Add(Me._Tx1_14)
        Me.F2.Controls.Add(Me._Tx1_13)
        Me.F2.Controls.Add(Me._Tx1_12)
        Me.F2.Controls.Add(Me._Tx1_11)
        Me.F2.Controls.Add(Me._Tx1_10)
        Me.F2.Controls.Add(Me._Tx1_9)
        Me.F2.Controls.Add(Me._Tx1_8)
        Me.F2.Controls.Add(Me._Tx1_7)
        Me.F2.Controls.Add(Me._Tx1_6)
        Me.F2.Controls.Add(Me._Tx1_5)
        Me.F2.Controls.Add(Me._Tx1_4)
        Me.F2.Controls.Add(Me._Tx1_3)
        Me.F2.Controls.Add(Me._Tx1_2)
        Me.F2.Controls.Add(Me._Tx1_1)
        Me.F2.Controls.Add(Me._Tx1_0)
        Me.F2.Controls.Add(Me.VS1)
        Me.F2.Controls.Add(Me._Cmd3_2)
        Me.F2.Controls.Add(Me._Cmd3_1)
        Me.F2.Controls.Add(Me._L2_14)
        Me.F2.Controls.Add(Me._L2_13)
        Me.F2.Controls.Add(Me._L2_12)
        Me.F2.Controls.Add(Me._L2_11)
        Me.F2.Controls.Add(Me._L2_10)
        Me.F2.Controls.Add(Me._L2_9)
        Me.F2.Controls.Add(Me._L2_8)
        Me.F2.Controls.Add(Me._L2_7)
        Me.F2.Controls.Add(Me._L2_6)
        Me.F2.Controls.Add(Me._L2_5)
        Me.F2.Controls.Add(Me._L2_4)
        Me.F2.Controls.Add(Me._L2_3)
        Me.F2.Controls.Add(Me._L2_2)
        Me.F2.Controls.Add(Me._L2_1)
        Me.F2.Controls.Add(Me._L2_0)
        Me.F2.Controls.Add(Me._Label15_1)
        Me.F2.Controls.Add(Me._Label1_2)
        Me.F2.Controls.Add(Me._Label1_1)
        Me.F2.Controls.Add(Me._Label1_0)
        Me.F2.Controls.Add(Me._L1_14)
        Me.F2.Controls.Add(Me._L1_13)
        Me.F2.Controls.Add(Me._L1_12)
        Me.F2.Controls.Add(Me._L1_11)
        Me.F2.Controls.Add(Me._L1_10)
        Me.F2.Controls.Add(Me._L1_9)
        Me.F2.Controls.Add(Me._L1_8)
        Me.F2.Controls.Add(Me._L1_7)
        Me.F2.Controls.Add(Me._L1_6)
        Me.F2.Controls.Add(Me._L1_5)
        Me.F2.Controls.Add(Me._L1_4)
        Me.F2.Controls.Add(Me._L1_3)
        Me.F2.Controls.Add(Me._L1_2)
        Me.F2.Controls.Add(Me._L1_1)
        Me.F2.Controls.Add(Me._L1_0)
        Me.F2.Controls.Add(Me._Label15_0)
        Me.F2.Controls.Add(Me.L5)
        Me.F2.ForeColor = System.Drawing.Color.Black
        Me.F2.Location = New System.Drawing.Point(563, 119)
        Me.F2.Name = "F2"
        Me.F2.Padding = New System.Windows.Forms.Padding(0)
        Me.F2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F2.Size = New System.Drawing.Size(545, 408)
        Me.F2.TabIndex = 0
        Me.F2.TabStop = False
        Me.F2.Text = "ツール設定"
        Me.F2.Visible = False
        '
        'F20
        '
        Me.F20.Controls.Add(Me.F201)
        Me.F20.Controls.Add(Me.TOOL_CAN)
        Me.F20.Controls.Add(Me.TOOL_IN)
        Me.F20.Controls.Add(Me.List1)
        Me.F20.Controls.Add(Me.Txt4)
        Me.F20.Controls.Add(Me.F200)
        Me.F20.Controls.Add(Me.Lb6)
        Me.F20.Controls.Add(Me.Lb5)
        Me.F20.Controls.Add(Me.Lb4)
        Me.F20.Controls.Add(Me.Lb3)
        Me.F20.ForeColor = System.Drawing.Color.Black
        Me.F20.Location = New System.Drawing.Point(477, 122)
        Me.F20.Name = "F20"
        Me.F20.Size = New System.Drawing.Size(289, 325)
        Me.F20.TabIndex = 97
        Me.F20.TabStop = False
        Me.F20.Text = "穴径の位置指定"
        Me.F20.Visible = False
        '
        'F201
        '
        Me.F201.Controls.Add(Me.Opt3_1)
        Me.F201.Controls.Add(Me.Opt3_0)
        Me.F201.ForeColor = System.Drawing.Color.Black
        Me.F201.Location = New System.Drawing.Point(155, 72)
        Me.F201.Name = "F201"
        Me.F201.Size = New System.Drawing.Size(130, 34)
        Me.F201.TabIndex = 9
        Me.F201.TabStop = False
        Me.F201.Text = "5単位"
        '
        'Opt3_1
        '
        Me.Opt3_1.Location = New System.Drawing.Point(55, 15)
        Me.Opt3_1.Name = "Opt3_1"
        Me.Opt3_1.Size = New System.Drawing.Size(64, 16)
        Me.Opt3_1.TabIndex = 1
        Me.Opt3_1.TabStop = True
        Me.Opt3_1.Text = "Inch"
        Me.Opt3_1.UseVisualStyleBackColor = True
        '
        'Opt3_0
        '
        Me.Opt3_0.Checked = True
        Me.Opt3_0.Location = New System.Drawing.Point(4, 15)
        Me.Opt3_0.Name = "Opt3_0"
        Me.Opt3_0.Size = New System.Drawing.Size(41, 14)
        Me.Opt3_0.TabIndex = 0
        Me.Opt3_0.TabStop = True
        Me.Opt3_0.Text = "mm"
        Me.Opt3_0.UseVisualStyleBackColor = True
        '
        'TOOL_CAN
        '
        Me.TOOL_CAN.BackColor = System.Drawing.Color.Silver
        Me.TOOL_CAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TOOL_CAN.Location = New System.Drawing.Point(155, 281)
        Me.TOOL_CAN.Name = "TOOL_CAN"
        Me.TOOL_CAN.Size = New System.Drawing.Size(94, 24)
        Me.TOOL_CAN.TabIndex = 8
        Me.TOOL_CAN.Text = "キャンセル"
        Me.TOOL_CAN.UseVisualStyleBackColor = False
        '
        'TOOL_IN
        '
        Me.TOOL_IN.BackColor = System.Drawing.Color.Silver
        Me.TOOL_IN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TOOL_IN.Location = New System.Drawing.Point(17, 283)
        Me.TOOL_IN.Name = "TOOL_IN"
        Me.TOOL_IN.Size = New System.Drawing.Size(94, 24)
        Me.TOOL_IN.TabIndex = 7
        Me.TOOL_IN.Text = "実　行"
        Me.TOOL_IN.UseVisualStyleBackColor = False
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.ItemHeight = 12
        Me.List1.Location = New System.Drawing.Point(5, 112)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(278, 160)
        Me.List1.TabIndex = 6
        '
        'Txt4
        '
        Me.Txt4.Location = New System.Drawing.Point(92, 53)
        Me.Txt4.Name = "Txt4"
        Me.Txt4.Size = New System.Drawing.Size(46, 19)
        Me.Txt4.TabIndex = 5
        Me.Txt4.Text = "2"
        '
        'F200
        '
        Me.F200.Controls.Add(Me._Opt2_1)
        Me.F200.Controls.Add(Me._Opt2_0)
        Me.F200.ForeColor = System.Drawing.Color.Black
        Me.F200.Location = New System.Drawing.Point(4, 72)
        Me.F200.Name = "F200"
        Me.F200.Size = New System.Drawing.Size(142, 33)
        Me.F200.TabIndex = 4
        Me.F200.TabStop = False
        Me.F200.Text = "区切り記号"
        '
        '_Opt2_1
        '
        Me._Opt2_1.Location = New System.Drawing.Point(80, 9)
        Me._Opt2_1.Name = "_Opt2_1"
        Me._Opt2_1.Size = New System.Drawing.Size(54, 18)
        Me._Opt2_1.TabIndex = 1
        Me._Opt2_1.Text = "空白"
        Me._Opt2_1.UseVisualStyleBackColor = True
        '
        '_Opt2_0
        '
        Me._Opt2_0.Checked = True
        Me._Opt2_0.Location = New System.Drawing.Point(9, 10)
        Me._Opt2_0.Name = "_Opt2_0"
        Me._Opt2_0.Size = New System.Drawing.Size(65, 18)
        Me._Opt2_0.TabIndex = 0
        Me._Opt2_0.TabStop = True
        Me._Opt2_0.Text = "カンマ"
        Me._Opt2_0.UseVisualStyleBackColor = True
        '
        'Lb6
        '
        Me.Lb6.Location = New System.Drawing.Point(144, 55)
        Me.Lb6.Name = "Lb6"
        Me.Lb6.Size = New System.Drawing.Size(34, 14)
        Me.Lb6.TabIndex = 3
        Me.Lb6.Text = "列目"
        '
        'Lb5
        '
        Me.Lb5.Location = New System.Drawing.Point(24, 55)
        Me.Lb5.Name = "Lb5"
        Me.Lb5.Size = New System.Drawing.Size(67, 16)
        Me.Lb5.TabIndex = 2
        Me.Lb5.Text = "穴径位置"
        Me.Lb5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lb4
        '
        Me.Lb4.Location = New System.Drawing.Point(10, 38)
        Me.Lb4.Name = "Lb4"
        Me.Lb4.Size = New System.Drawing.Size(239, 13)
        Me.Lb4.TabIndex = 1
        Me.Lb4.Text = "T０１、0.8、ｘｘｘ の場合は２列目を指定します。"
        '
        'Lb3
        '
        Me.Lb3.Location = New System.Drawing.Point(11, 22)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(238, 14)
        Me.Lb3.TabIndex = 0
        Me.Lb3.Text = "ツールコード表の穴径の位置を指定します。"
        '
        '_Cmd3_3
        '
        Me._Cmd3_3.BackColor = System.Drawing.Color.Silver
        Me._Cmd3_3.Location = New System.Drawing.Point(16, 319)
        Me._Cmd3_3.Name = "_Cmd3_3"
        Me._Cmd3_3.Size = New System.Drawing.Size(212, 31)
        Me._Cmd3_3.TabIndex = 96
        Me._Cmd3_3.Text = "穴径定義ファイル入力"
        Me._Cmd3_3.UseVisualStyleBackColor = False
        '
        '_Cmd3_0
        '
        Me._Cmd3_0.BackColor = System.Drawing.Color.Silver
        Me._Cmd3_0.Location = New System.Drawing.Point(241, 319)
        Me._Cmd3_0.Name = "_Cmd3_0"
        Me._Cmd3_0.Size = New System.Drawing.Size(84, 31)
        Me._Cmd3_0.TabIndex = 34
        Me._Cmd3_0.Text = "追加・実行"
        Me._Cmd3_0.UseVisualStyleBackColor = False
        '
        '_Tx1_14
        '
        Me._Tx1_14.AcceptsReturn = True
        Me._Tx1_14.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_14, CType(14, Short))
        Me._Tx1_14.Location = New System.Drawing.Point(78, 283)
        Me._Tx1_14.MaxLength = 0
        Me._Tx1_14.Name = "_Tx1_14"
        Me._Tx1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_14.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_14.TabIndex = 18
        Me._Tx1_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_13
        '
        Me._Tx1_13.AcceptsReturn = True
        Me._Tx1_13.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_13, CType(13, Short))
        Me._Tx1_13.Location = New System.Drawing.Point(78, 265)
        Me._Tx1_13.MaxLength = 0
        Me._Tx1_13.Name = "_Tx1_13"
        Me._Tx1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_13.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_13.TabIndex = 17
        Me._Tx1_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_12
        '
        Me._Tx1_12.AcceptsReturn = True
        Me._Tx1_12.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_12, CType(12, Short))
        Me._Tx1_12.Location = New System.Drawing.Point(78, 247)
        Me._Tx1_12.MaxLength = 0
        Me._Tx1_12.Name = "_Tx1_12"
        Me._Tx1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_12.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_12.TabIndex = 16
        Me._Tx1_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_11
        '
        Me._Tx1_11.AcceptsReturn = True
        Me._Tx1_11.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_11, CType(11, Short))
        Me._Tx1_11.Location = New System.Drawing.Point(78, 229)
        Me._Tx1_11.MaxLength = 0
        Me._Tx1_11.Name = "_Tx1_11"
        Me._Tx1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_11.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_11.TabIndex = 15
        Me._Tx1_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_10
        '
        Me._Tx1_10.AcceptsReturn = True
        Me._Tx1_10.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_10, CType(10, Short))
        Me._Tx1_10.Location = New System.Drawing.Point(78, 211)
        Me._Tx1_10.MaxLength = 0
        Me._Tx1_10.Name = "_Tx1_10"
        Me._Tx1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_10.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_10.TabIndex = 14
        Me._Tx1_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_9
        '
        Me._Tx1_9.AcceptsReturn = True
        Me._Tx1_9.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_9, CType(9, Short))
        Me._Tx1_9.Location = New System.Drawing.Point(78, 193)
        Me._Tx1_9.MaxLength = 0
        Me._Tx1_9.Name = "_Tx1_9"
        Me._Tx1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_9.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_9.TabIndex = 13
        Me._Tx1_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_8
        '
        Me._Tx1_8.AcceptsReturn = True
        Me._Tx1_8.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_8, CType(8, Short))
        Me._Tx1_8.Location = New System.Drawing.Point(78, 175)
        Me._Tx1_8.MaxLength = 0
        Me._Tx1_8.Name = "_Tx1_8"
        Me._Tx1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_8.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_8.TabIndex = 12
        Me._Tx1_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_7
        '
        Me._Tx1_7.AcceptsReturn = True
        Me._Tx1_7.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_7, CType(7, Short))
        Me._Tx1_7.Location = New System.Drawing.Point(78, 157)
        Me._Tx1_7.MaxLength = 0
        Me._Tx1_7.Name = "_Tx1_7"
        Me._Tx1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_7.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_7.TabIndex = 11
        Me._Tx1_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_6
        '
        Me._Tx1_6.AcceptsReturn = True
        Me._Tx1_6.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_6, CType(6, Short))
        Me._Tx1_6.Location = New System.Drawing.Point(78, 139)
        Me._Tx1_6.MaxLength = 0
        Me._Tx1_6.Name = "_Tx1_6"
        Me._Tx1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_6.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_6.TabIndex = 10
        Me._Tx1_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_5
        '
        Me._Tx1_5.AcceptsReturn = True
        Me._Tx1_5.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_5, CType(5, Short))
        Me._Tx1_5.Location = New System.Drawing.Point(78, 121)
        Me._Tx1_5.MaxLength = 0
        Me._Tx1_5.Name = "_Tx1_5"
        Me._Tx1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_5.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_5.TabIndex = 9
        Me._Tx1_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_4
        '
        Me._Tx1_4.AcceptsReturn = True
        Me._Tx1_4.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_4, CType(4, Short))
        Me._Tx1_4.Location = New System.Drawing.Point(78, 104)
        Me._Tx1_4.MaxLength = 0
        Me._Tx1_4.Name = "_Tx1_4"
        Me._Tx1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_4.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_4.TabIndex = 8
        Me._Tx1_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_3
        '
        Me._Tx1_3.AcceptsReturn = True
        Me._Tx1_3.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_3, CType(3, Short))
        Me._Tx1_3.Location = New System.Drawing.Point(78, 85)
        Me._Tx1_3.MaxLength = 0
        Me._Tx1_3.Name = "_Tx1_3"
        Me._Tx1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_3.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_3.TabIndex = 7
        Me._Tx1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_2
        '
        Me._Tx1_2.AcceptsReturn = True
        Me._Tx1_2.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_2, CType(2, Short))
        Me._Tx1_2.Location = New System.Drawing.Point(78, 67)
        Me._Tx1_2.MaxLength = 0
        Me._Tx1_2.Name = "_Tx1_2"
        Me._Tx1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_2.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_2.TabIndex = 6
        Me._Tx1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_1
        '
        Me._Tx1_1.AcceptsReturn = True
        Me._Tx1_1.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tx1.SetIndex(Me._Tx1_1, CType(1, Short))
        Me._Tx1_1.Location = New System.Drawing.Point(78, 49)
        Me._Tx1_1.MaxLength = 0
        Me._Tx1_1.Name = "_Tx1_1"
        Me._Tx1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_1.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_1.TabIndex = 5
        Me._Tx1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Tx1_0
        '
        Me._Tx1_0.AcceptsReturn = True
        Me._Tx1_0.BackColor = System.Drawing.Color.Yellow
        Me._Tx1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Tx1_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Tx1.SetIndex(Me._Tx1_0, CType(0, Short))
        Me._Tx1_0.Location = New System.Drawing.Point(78, 31)
        Me._Tx1_0.MaxLength = 0
        Me._Tx1_0.Name = "_Tx1_0"
        Me._Tx1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx1_0.Size = New System.Drawing.Size(63, 19)
        Me._Tx1_0.TabIndex = 4
        Me._Tx1_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'VS1
        '
        Me.VS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS1.Location = New System.Drawing.Point(212, 18)
        Me.VS1.Maximum = 32776
        Me.VS1.Name = "VS1"
        Me.VS1.Size = New System.Drawing.Size(17, 287)
        Me.VS1.TabIndex = 1
        Me.VS1.TabStop = True
        '
        '_Cmd3_2
        '
        Me._Cmd3_2.BackColor = System.Drawing.Color.Silver
        Me._Cmd3_2.ForeColor = System.Drawing.Color.Black
        Me._Cmd3_2.Location = New System.Drawing.Point(449, 319)
        Me._Cmd3_2.Name = "_Cmd3_2"
        Me._Cmd3_2.Size = New System.Drawing.Size(81, 31)
        Me._Cmd3_2.TabIndex = 72
        Me._Cmd3_2.Text = "キャンセル"
        Me._Cmd3_2.UseVisualStyleBackColor = False
        '
        '_Cmd3_1
        '
        Me._Cmd3_1.BackColor = System.Drawing.Color.Silver
        Me._Cmd3_1.Location = New System.Drawing.Point(330, 319)
        Me._Cmd3_1.Name = "_Cmd3_1"
        Me._Cmd3_1.Size = New System.Drawing.Size(103, 31)
        Me._Cmd3_1.TabIndex = 95
        Me._Cmd3_1.Text = "入替・実行"
        Me._Cmd3_1.UseVisualStyleBackColor = False
        '
        '_L2_14
        '
        Me._L2_14.BackColor = System.Drawing.Color.Transparent
        Me._L2_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_14, CType(14, Short))
        Me._L2_14.Location = New System.Drawing.Point(144, 284)
        Me._L2_14.Name = "_L2_14"
        Me._L2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_14.Size = New System.Drawing.Size(65, 18)
        Me._L2_14.TabIndex = 93
        Me._L2_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_13
        '
        Me._L2_13.BackColor = System.Drawing.Color.Transparent
        Me._L2_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_13, CType(13, Short))
        Me._L2_13.Location = New System.Drawing.Point(144, 266)
        Me._L2_13.Name = "_L2_13"
        Me._L2_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_13.Size = New System.Drawing.Size(65, 18)
        Me._L2_13.TabIndex = 92
        Me._L2_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_12
        '
        Me._L2_12.BackColor = System.Drawing.Color.Transparent
        Me._L2_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_12, CType(12, Short))
        Me._L2_12.Location = New System.Drawing.Point(144, 248)
        Me._L2_12.Name = "_L2_12"
        Me._L2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_12.Size = New System.Drawing.Size(65, 18)
        Me._L2_12.TabIndex = 91
        Me._L2_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_11
        '
        Me._L2_11.BackColor = System.Drawing.Color.Transparent
        Me._L2_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_11, CType(11, Short))
        Me._L2_11.Location = New System.Drawing.Point(144, 230)
        Me._L2_11.Name = "_L2_11"
        Me._L2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_11.Size = New System.Drawing.Size(65, 18)
        Me._L2_11.TabIndex = 90
        Me._L2_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_10
        '
        Me._L2_10.BackColor = System.Drawing.Color.Transparent
        Me._L2_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_10, CType(10, Short))
        Me._L2_10.Location = New System.Drawing.Point(144, 212)
        Me._L2_10.Name = "_L2_10"
        Me._L2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_10.Size = New System.Drawing.Size(65, 18)
        Me._L2_10.TabIndex = 89
        Me._L2_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_9
        '
        Me._L2_9.BackColor = System.Drawing.Color.Transparent
        Me._L2_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_9, CType(9, Short))
        Me._L2_9.Location = New System.Drawing.Point(144, 194)
        Me._L2_9.Name = "_L2_9"
        Me._L2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_9.Size = New System.Drawing.Size(65, 18)
        Me._L2_9.TabIndex = 88
        Me._L2_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_8
        '
        Me._L2_8.BackColor = System.Drawing.Color.Transparent
        Me._L2_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_8, CType(8, Short))
        Me._L2_8.Location = New System.Drawing.Point(144, 176)
        Me._L2_8.Name = "_L2_8"
        Me._L2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_8.Size = New System.Drawing.Size(65, 18)
        Me._L2_8.TabIndex = 87
        Me._L2_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_7
        '
        Me._L2_7.BackColor = System.Drawing.Color.Transparent
        Me._L2_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_7, CType(7, Short))
        Me._L2_7.Location = New System.Drawing.Point(144, 158)
        Me._L2_7.Name = "_L2_7"
        Me._L2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_7.Size = New System.Drawing.Size(65, 18)
        Me._L2_7.TabIndex = 86
        Me._L2_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_6
        '
        Me._L2_6.BackColor = System.Drawing.Color.Transparent
        Me._L2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_6, CType(6, Short))
        Me._L2_6.Location = New System.Drawing.Point(144, 140)
        Me._L2_6.Name = "_L2_6"
        Me._L2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_6.Size = New System.Drawing.Size(65, 18)
        Me._L2_6.TabIndex = 85
        Me._L2_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_5
        '
        Me._L2_5.BackColor = System.Drawing.Color.Transparent
        Me._L2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_5, CType(5, Short))
        Me._L2_5.Location = New System.Drawing.Point(144, 122)
        Me._L2_5.Name = "_L2_5"
        Me._L2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_5.Size = New System.Drawing.Size(65, 18)
        Me._L2_5.TabIndex = 84
        Me._L2_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_4
        '
        Me._L2_4.BackColor = System.Drawing.Color.Transparent
        Me._L2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_4, CType(4, Short))
        Me._L2_4.Location = New System.Drawing.Point(144, 104)
        Me._L2_4.Name = "_L2_4"
        Me._L2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_4.Size = New System.Drawing.Size(65, 18)
        Me._L2_4.TabIndex = 83
        Me._L2_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_3
        '
        Me._L2_3.BackColor = System.Drawing.Color.Transparent
        Me._L2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_3, CType(3, Short))
        Me._L2_3.Location = New System.Drawing.Point(144, 86)
        Me._L2_3.Name = "_L2_3"
        Me._L2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_3.Size = New System.Drawing.Size(65, 18)
        Me._L2_3.TabIndex = 82
        Me._L2_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_2
        '
        Me._L2_2.BackColor = System.Drawing.Color.Transparent
        Me._L2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_2, CType(2, Short))
        Me._L2_2.Location = New System.Drawing.Point(144, 68)
        Me._L2_2.Name = "_L2_2"
        Me._L2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_2.Size = New System.Drawing.Size(65, 18)
        Me._L2_2.TabIndex = 81
        Me._L2_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_1
        '
        Me._L2_1.BackColor = System.Drawing.Color.Transparent
        Me._L2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_1, CType(1, Short))
        Me._L2_1.Location = New System.Drawing.Point(144, 50)
        Me._L2_1.Name = "_L2_1"
        Me._L2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_1.Size = New System.Drawing.Size(65, 18)
        Me._L2_1.TabIndex = 80
        Me._L2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L2_0
        '
        Me._L2_0.BackColor = System.Drawing.Color.Transparent
        Me._L2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.SetIndex(Me._L2_0, CType(0, Short))
        Me._L2_0.Location = New System.Drawing.Point(144, 32)
        Me._L2_0.Name = "_L2_0"
        Me._L2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L2_0.Size = New System.Drawing.Size(65, 18)
        Me._L2_0.TabIndex = 79
        Me._L2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label15_1
        '
        Me._Label15_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label15_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label15_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_1, CType(1, Short))
        Me._Label15_1.Location = New System.Drawing.Point(144, 14)
        Me._Label15_1.Name = "_Label15_1"
        Me._Label15_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_1.Size = New System.Drawing.Size(65, 17)
        Me._Label15_1.TabIndex = 78
        Me._Label15_1.Text = "個数"
        Me._Label15_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(152, 304)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(53, 15)
        Me._Label1_2.TabIndex = 77
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(210, 306)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(25, 15)
        Me._Label1_1.TabIndex = 76
        Me._Label1_1.Text = "個"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(94, 302)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(41, 17)
        Me._Label1_0.TabIndex = 75
        Me._Label1_0.Text = "合計"
        '
        '_L1_14
        '
        Me._L1_14.BackColor = System.Drawing.Color.Transparent
        Me._L1_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_14, CType(14, Short))
        Me._L1_14.Location = New System.Drawing.Point(8, 283)
        Me._L1_14.Name = "_L1_14"
        Me._L1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_14.Size = New System.Drawing.Size(65, 18)
        Me._L1_14.TabIndex = 33
        Me._L1_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_13
        '
        Me._L1_13.BackColor = System.Drawing.Color.Transparent
        Me._L1_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_13, CType(13, Short))
        Me._L1_13.Location = New System.Drawing.Point(8, 265)
        Me._L1_13.Name = "_L1_13"
        Me._L1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_13.Size = New System.Drawing.Size(65, 18)
        Me._L1_13.TabIndex = 32
        Me._L1_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_12
        '
        Me._L1_12.BackColor = System.Drawing.Color.Transparent
        Me._L1_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_12, CType(12, Short))
        Me._L1_12.Location = New System.Drawing.Point(8, 247)
        Me._L1_12.Name = "_L1_12"
        Me._L1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_12.Size = New System.Drawing.Size(65, 18)
        Me._L1_12.TabIndex = 31
        Me._L1_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_11
        '
        Me._L1_11.BackColor = System.Drawing.Color.Transparent
        Me._L1_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_11, CType(11, Short))
        Me._L1_11.Location = New System.Drawing.Point(8, 229)
        Me._L1_11.Name = "_L1_11"
        Me._L1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_11.Size = New System.Drawing.Size(65, 18)
        Me._L1_11.TabIndex = 30
        Me._L1_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_10
        '
        Me._L1_10.BackColor = System.Drawing.Color.Transparent
        Me._L1_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_10, CType(10, Short))
        Me._L1_10.Location = New System.Drawing.Point(8, 211)
        Me._L1_10.Name = "_L1_10"
        Me._L1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_10.Size = New System.Drawing.Size(65, 18)
        Me._L1_10.TabIndex = 29
        Me._L1_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_9
        '
        Me._L1_9.BackColor = System.Drawing.Color.Transparent
        Me._L1_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_9, CType(9, Short))
        Me._L1_9.Location = New System.Drawing.Point(8, 193)
        Me._L1_9.Name = "_L1_9"
        Me._L1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_9.Size = New System.Drawing.Size(65, 18)
        Me._L1_9.TabIndex = 28
        Me._L1_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_8
        '
        Me._L1_8.BackColor = System.Drawing.Color.Transparent
        Me._L1_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_8, CType(8, Short))
        Me._L1_8.Location = New System.Drawing.Point(8, 175)
        Me._L1_8.Name = "_L1_8"
        Me._L1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_8.Size = New System.Drawing.Size(65, 18)
        Me._L1_8.TabIndex = 27
        Me._L1_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_7
        '
        Me._L1_7.BackColor = System.Drawing.Color.Transparent
        Me._L1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_7, CType(7, Short))
        Me._L1_7.Location = New System.Drawing.Point(8, 157)
        Me._L1_7.Name = "_L1_7"
        Me._L1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_7.Size = New System.Drawing.Size(65, 18)
        Me._L1_7.TabIndex = 26
        Me._L1_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_6
        '
        Me._L1_6.BackColor = System.Drawing.Color.Transparent
        Me._L1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_6, CType(6, Short))
        Me._L1_6.Location = New System.Drawing.Point(8, 139)
        Me._L1_6.Name = "_L1_6"
        Me._L1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_6.Size = New System.Drawing.Size(65, 18)
        Me._L1_6.TabIndex = 25
        Me._L1_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_5
        '
        Me._L1_5.BackColor = System.Drawing.Color.Transparent
        Me._L1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_5, CType(5, Short))
        Me._L1_5.Location = New System.Drawing.Point(8, 121)
        Me._L1_5.Name = "_L1_5"
        Me._L1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_5.Size = New System.Drawing.Size(65, 18)
        Me._L1_5.TabIndex = 24
        Me._L1_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_4
        '
        Me._L1_4.BackColor = System.Drawing.Color.Transparent
        Me._L1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_4, CType(4, Short))
        Me._L1_4.Location = New System.Drawing.Point(8, 103)
        Me._L1_4.Name = "_L1_4"
        Me._L1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_4.Size = New System.Drawing.Size(65, 18)
        Me._L1_4.TabIndex = 23
        Me._L1_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_3
        '
        Me._L1_3.BackColor = System.Drawing.Color.Transparent
        Me._L1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_3, CType(3, Short))
        Me._L1_3.Location = New System.Drawing.Point(8, 85)
        Me._L1_3.Name = "_L1_3"
        Me._L1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_3.Size = New System.Drawing.Size(65, 18)
        Me._L1_3.TabIndex = 22
        Me._L1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_2
        '
        Me._L1_2.BackColor = System.Drawing.Color.Transparent
        Me._L1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_2, CType(2, Short))
        Me._L1_2.Location = New System.Drawing.Point(8, 67)
        Me._L1_2.Name = "_L1_2"
        Me._L1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_2.Size = New System.Drawing.Size(65, 18)
        Me._L1_2.TabIndex = 21
        Me._L1_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_1
        '
        Me._L1_1.BackColor = System.Drawing.Color.Transparent
        Me._L1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_1, CType(1, Short))
        Me._L1_1.Location = New System.Drawing.Point(8, 49)
        Me._L1_1.Name = "_L1_1"
        Me._L1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_1.Size = New System.Drawing.Size(65, 18)
        Me._L1_1.TabIndex = 20
        Me._L1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_L1_0
        '
        Me._L1_0.BackColor = System.Drawing.Color.Transparent
        Me._L1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._L1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._L1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.SetIndex(Me._L1_0, CType(0, Short))
        Me._L1_0.Location = New System.Drawing.Point(8, 31)
        Me._L1_0.Name = "_L1_0"
        Me._L1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._L1_0.Size = New System.Drawing.Size(65, 18)
        Me._L1_0.TabIndex = 19
        Me._L1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label15_0
        '
        Me._Label15_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label15_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label15_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label15_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.SetIndex(Me._Label15_0, CType(0, Short))
        Me._Label15_0.Location = New System.Drawing.Point(78, 14)
        Me._Label15_0.Name = "_Label15_0"
        Me._Label15_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label15_0.Size = New System.Drawing.Size(63, 17)
        Me._Label15_0.TabIndex = 3
        Me._Label15_0.Text = "穴  径"
        Me._Label15_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L5
        '
        Me.L5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.L5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L5.Cursor = System.Windows.Forms.Cursors.Default
        Me.L5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L5.Location = New System.Drawing.Point(8, 14)
        Me.L5.Name = "L5"
        Me.L5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L5.Size = New System.Drawing.Size(65, 17)
        Me.L5.TabIndex = 2
        Me.L5.Text = "ツール番号"
        Me.L5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F0
        '
        Me.F0.BackColor = System.Drawing.SystemColors.MenuBar
        Me.F0.Controls.Add(Me._Txt1_1)
        Me.F0.Controls.Add(Me._Txt1_0)
        Me.F0.Controls.Add(Me.Cmd0)
        Me.F0.Controls.Add(Me._Label20_2)
        Me.F0.Controls.Add(Me._Label20_1)
        Me.F0.Controls.Add(Me.Lb1)
        Me.F0.Location = New System.Drawing.Point(0, 0)
        Me.F0.Name = "F0"
        Me.F0.Size = New System.Drawing.Size(547, 53)
        Me.F0.TabIndex = 35
        Me.F0.TabStop = False
        Me.F0.Text = "表示"
        '
        '_Txt1_1
        '
        Me._Txt1_1.AcceptsReturn = True
        Me._Txt1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt1.SetIndex(Me._Txt1_1, CType(1, Short))
        Me._Txt1_1.Location = New System.Drawing.Point(46, 26)
        Me._Txt1_1.MaxLength = 0
        Me._Txt1_1.Name = "_Txt1_1"
        Me._Txt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_1.Size = New System.Drawing.Size(23, 19)
        Me._Txt1_1.TabIndex = 69
        Me._Txt1_1.Text = "12"
        '
        '_Txt1_0
        '
        Me._Txt1_0.AcceptsReturn = True
        Me._Txt1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt1.SetIndex(Me._Txt1_0, CType(0, Short))
        Me._Txt1_0.Location = New System.Drawing.Point(8, 26)
        Me._Txt1_0.MaxLength = 0
        Me._Txt1_0.Name = "_Txt1_0"
        Me._Txt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_0.Size = New System.Drawing.Size(23, 19)
        Me._Txt1_0.TabIndex = 67
        Me._Txt1_0.Text = "12"
        '
        'Cmd0
        '
        Me.Cmd0.Location = New System.Drawing.Point(500, 24)
        Me.Cmd0.Name = "Cmd0"
        Me.Cmd0.Size = New System.Drawing.Size(41, 25)
        Me.Cmd0.TabIndex = 65
        Me.Cmd0.Text = "表示"
        '
        '_Label20_2
        '
        Me._Label20_2.BackColor = System.Drawing.Color.Transparent
        Me._Label20_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.SetIndex(Me._Label20_2, CType(2, Short))
        Me._Label20_2.Location = New System.Drawing.Point(34, 30)
        Me._Label20_2.Name = "_Label20_2"
        Me._Label20_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_2.Size = New System.Drawing.Size(11, 11)
        Me._Label20_2.TabIndex = 68
        Me._Label20_2.Text = "-"
        Me._Label20_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label20_1
        '
        Me._Label20_1.BackColor = System.Drawing.Color.Transparent
        Me._Label20_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.SetIndex(Me._Label20_1, CType(1, Short))
        Me._Label20_1.Location = New System.Drawing.Point(2, 10)
        Me._Label20_1.Name = "_Label20_1"
        Me._Label20_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_1.Size = New System.Drawing.Size(77, 15)
        Me._Label20_1.TabIndex = 66
        Me._Label20_1.Text = "貫通範囲"
        Me._Label20_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F1
        '
        Me.F1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.F1.Controls.Add(Me._p_3)
        Me.F1.Controls.Add(Me._Cmd1_0)
        Me.F1.Controls.Add(Me._TX_IN_0)
        Me.F1.Controls.Add(Me._Tx_lbl_1)
        Me.F1.Controls.Add(Me._Tx_lbl_0)
        Me.F1.Controls.Add(Me._TX_IN_4)
        Me.F1.Controls.Add(Me._TX_IN_3)
        Me.F1.Controls.Add(Me._TX_IN_2)
        Me.F1.Controls.Add(Me._TX_IN_1)
        Me.F1.Controls.Add(Me._box_1)
        Me.F1.Controls.Add(Me._box_0)
        Me.F1.Controls.Add(Me._box_2)
        Me.F1.Controls.Add(Me._Cmd1_1)
        Me.F1.Controls.Add(Me._Cmd1_2)
        Me.F1.Controls.Add(Me._Cmd1_3)
        Me.F1.Controls.Add(Me._Cmd1_4)
        Me.F1.Controls.Add(Me._p_1)
        Me.F1.Controls.Add(Me._p_0)
        Me.F1.Controls.Add(Me.Label2)
        Me.F1.Controls.Add(Me.Label19)
        Me.F1.Controls.Add(Me.Label14)
        Me.F1.Controls.Add(Me.Label13)
        Me.F1.Controls.Add(Me._Label5_1)
        Me.F1.Controls.Add(Me._Label5_0)
        Me.F1.Controls.Add(Me.Label7)
        Me.F1.Controls.Add(Me.Label6)
        Me.F1.Controls.Add(Me.Label12)
        Me.F1.Controls.Add(Me.Label11)
        Me.F1.Controls.Add(Me.ZERO_SP)
        Me.F1.Controls.Add(Me._p_2)
        Me.F1.Controls.Add(Me.Label3)
        Me.F1.Controls.Add(Me.Label4)
        Me.F1.Controls.Add(Me._Label20_0)
        Me.F1.Location = New System.Drawing.Point(12, 104)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(545, 351)
        Me.F1.TabIndex = 37
        Me.F1.TabStop = False
        '
        '_Cmd1_0
        '
        Me._Cmd1_0.Location = New System.Drawing.Point(390, 318)
        Me._Cmd1_0.Name = "_Cmd1_0"
        Me._Cmd1_0.Size = New System.Drawing.Size(69, 27)
        Me._Cmd1_0.TabIndex = 70
        Me._Cmd1_0.Text = "継続"
        '
        '_TX_IN_0
        '
        Me._TX_IN_0.AcceptsReturn = True
        Me._TX_IN_0.BackColor = System.Drawing.Color.Yellow
        Me._TX_IN_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_0, CType(0, Short))
        Me._TX_IN_0.Location = New System.Drawing.Point(334, 228)
        Me._TX_IN_0.MaxLength = 2
        Me._TX_IN_0.Name = "_TX_IN_0"
        Me._TX_IN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_0.Size = New System.Drawing.Size(20, 19)
        Me._TX_IN_0.TabIndex = 61
        Me._TX_IN_0.Text = "*"
        Me._TX_IN_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._TX_IN_0.Visible = False
        '
        '_Tx_lbl_1
        '
        Me._Tx_lbl_1.AcceptsReturn = True
        Me._Tx_lbl_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Tx_lbl_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx_lbl_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Tx_lbl_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Tx_lbl.SetIndex(Me._Tx_lbl_1, CType(1, Short))
        Me._Tx_lbl_1.Location = New System.Drawing.Point(120, 188)
        Me._Tx_lbl_1.MaxLength = 0
        Me._Tx_lbl_1.Name = "_Tx_lbl_1"
        Me._Tx_lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx_lbl_1.Size = New System.Drawing.Size(307, 19)
        Me._Tx_lbl_1.TabIndex = 59
        Me._Tx_lbl_1.Visible = False
        '
        '_Tx_lbl_0
        '
        Me._Tx_lbl_0.AcceptsReturn = True
        Me._Tx_lbl_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Tx_lbl_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Tx_lbl_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Tx_lbl_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Tx_lbl.SetIndex(Me._Tx_lbl_0, CType(0, Short))
        Me._Tx_lbl_0.Location = New System.Drawing.Point(120, 164)
        Me._Tx_lbl_0.MaxLength = 0
        Me._Tx_lbl_0.Name = "_Tx_lbl_0"
        Me._Tx_lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Tx_lbl_0.Size = New System.Drawing.Size(307, 19)
        Me._Tx_lbl_0.TabIndex = 58
        Me._Tx_lbl_0.Visible = False
        '
        '_TX_IN_4
        '
        Me._TX_IN_4.AcceptsReturn = True
        Me._TX_IN_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TX_IN_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_4, CType(4, Short))
        Me._TX_IN_4.Location = New System.Drawing.Point(106, 140)
        Me._TX_IN_4.MaxLength = 0
        Me._TX_IN_4.Name = "_TX_IN_4"
        Me._TX_IN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_4.Size = New System.Drawing.Size(73, 19)
        Me._TX_IN_4.TabIndex = 55
        Me._TX_IN_4.Text = "0.0"
        '
        '_TX_IN_3
        '
        Me._TX_IN_3.AcceptsReturn = True
        Me._TX_IN_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TX_IN_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_3, CType(3, Short))
        Me._TX_IN_3.Location = New System.Drawing.Point(106, 120)
        Me._TX_IN_3.MaxLength = 0
        Me._TX_IN_3.Name = "_TX_IN_3"
        Me._TX_IN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_3.Size = New System.Drawing.Size(73, 19)
        Me._TX_IN_3.TabIndex = 54
        Me._TX_IN_3.Text = "0.0"
        '
        '_TX_IN_2
        '
        Me._TX_IN_2.AcceptsReturn = True
        Me._TX_IN_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TX_IN_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_2, CType(2, Short))
        Me._TX_IN_2.Location = New System.Drawing.Point(476, 68)
        Me._TX_IN_2.MaxLength = 0
        Me._TX_IN_2.Name = "_TX_IN_2"
        Me._TX_IN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_2.Size = New System.Drawing.Size(49, 19)
        Me._TX_IN_2.TabIndex = 49
        Me._TX_IN_2.Text = "1.0"
        '
        '_TX_IN_1
        '
        Me._TX_IN_1.AcceptsReturn = True
        Me._TX_IN_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TX_IN_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_1, CType(1, Short))
        Me._TX_IN_1.Location = New System.Drawing.Point(476, 48)
        Me._TX_IN_1.MaxLength = 0
        Me._TX_IN_1.Name = "_TX_IN_1"
        Me._TX_IN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_1.Size = New System.Drawing.Size(49, 19)
        Me._TX_IN_1.TabIndex = 48
        Me._TX_IN_1.Text = "1.0"
        '
        '_box_1
        '
        Me._box_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_1, CType(1, Short))
        Me._box_1.Location = New System.Drawing.Point(352, 66)
        Me._box_1.Name = "_box_1"
        Me._box_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_1.Size = New System.Drawing.Size(41, 20)
        Me._box_1.TabIndex = 47
        Me._box_1.Text = "2"
        '
        '_box_0
        '
        Me._box_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_0, CType(0, Short))
        Me._box_0.Location = New System.Drawing.Point(352, 46)
        Me._box_0.Name = "_box_0"
        Me._box_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_0.Size = New System.Drawing.Size(41, 20)
        Me._box_0.TabIndex = 46
        Me._box_0.Text = "4"
        '
        '_box_2
        '
        Me._box_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_2, CType(2, Short))
        Me._box_2.Location = New System.Drawing.Point(104, 24)
        Me._box_2.Name = "_box_2"
        Me._box_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_2.Size = New System.Drawing.Size(97, 20)
        Me._box_2.TabIndex = 38
        Me._box_2.Text = "エクセロン"
        '
        '_Cmd1_1
        '
        Me._Cmd1_1.Location = New System.Drawing.Point(474, 318)
        Me._Cmd1_1.Name = "_Cmd1_1"
        Me._Cmd1_1.Size = New System.Drawing.Size(63, 27)
        Me._Cmd1_1.TabIndex = 71
        Me._Cmd1_1.Text = "終 了"
        '
        '_Cmd1_2
        '
        Me._Cmd1_2.Location = New System.Drawing.Point(4, 318)
        Me._Cmd1_2.Name = "_Cmd1_2"
        Me._Cmd1_2.Size = New System.Drawing.Size(115, 27)
        Me._Cmd1_2.TabIndex = 73
        Me._Cmd1_2.Text = "パラメータ保存"
        '
        '_Cmd1_3
        '
        Me._Cmd1_3.Location = New System.Drawing.Point(126, 318)
        Me._Cmd1_3.Name = "_Cmd1_3"
        Me._Cmd1_3.Size = New System.Drawing.Size(115, 27)
        Me._Cmd1_3.TabIndex = 74
        Me._Cmd1_3.Text = "パラメータ読込"
        '
        '_Cmd1_4
        '
        Me._Cmd1_4.Location = New System.Drawing.Point(246, 318)
        Me._Cmd1_4.Name = "_Cmd1_4"
        Me._Cmd1_4.Size = New System.Drawing.Size(137, 27)
        Me._Cmd1_4.TabIndex = 94
        Me._Cmd1_4.Text = "デフォルトに設定"
        '
        '_p_1
        '
        Me._p_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._p_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_1, CType(1, Short))
        Me._p_1.Location = New System.Drawing.Point(158, 52)
        Me._p_1.Name = "_p_1"
        Me._p_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_1.Size = New System.Drawing.Size(41, 17)
        Me._p_1.TabIndex = 64
        Me._p_1.Text = "inch"
        Me._p_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_p_0
        '
        Me._p_0.BackColor = System.Drawing.Color.Yellow
        Me._p_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_0, CType(0, Short))
        Me._p_0.Location = New System.Drawing.Point(104, 50)
        Me._p_0.Name = "_p_0"
        Me._p_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_0.Size = New System.Drawing.Size(41, 17)
        Me._p_0.TabIndex = 63
        Me._p_0.Text = "mm"
        Me._p_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(47, 15)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "単 位"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(286, 228)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(49, 17)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "ＥＯＢ"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label19.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(10, 188)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(103, 17)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "トレーラ 情報"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 164)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(105, 17)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "ヘッダー情報"
        Me.Label13.Visible = False
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.Transparent
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_1, CType(1, Short))
        Me._Label5_1.Location = New System.Drawing.Point(10, 136)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(93, 17)
        Me._Label5_1.TabIndex = 53
        Me._Label5_1.Text = "オフセットY"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_0, CType(0, Short))
        Me._Label5_0.Location = New System.Drawing.Point(10, 120)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(89, 17)
        Me._Label5_0.TabIndex = 52
        Me._Label5_0.Text = "オフセットX"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(422, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(49, 17)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "倍率 Y"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(422, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(49, 17)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "倍率 X"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(260, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(93, 17)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "小数部 桁数"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(260, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(89, 17)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "整数部 桁数"
        '
        'ZERO_SP
        '
        Me.ZERO_SP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ZERO_SP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ZERO_SP.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZERO_SP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.w.SetIndex(Me.ZERO_SP, CType(4, Short))
        Me.ZERO_SP.Location = New System.Drawing.Point(106, 96)
        Me.ZERO_SP.Name = "ZERO_SP"
        Me.ZERO_SP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZERO_SP.Size = New System.Drawing.Size(169, 17)
        Me.ZERO_SP.TabIndex = 43
        Me.ZERO_SP.Text = "リーデイング・ゼロ・サプレス"
        Me.ZERO_SP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_p_2
        '
        Me._p_2.BackColor = System.Drawing.Color.Yellow
        Me._p_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_2, CType(2, Short))
        Me._p_2.Location = New System.Drawing.Point(104, 72)
        Me._p_2.Name = "_p_2"
        Me._p_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_2.Size = New System.Drawing.Size(41, 17)
        Me._p_2.TabIndex = 42
        Me._p_2.Text = "絶対"
        Me._p_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(53, 17)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "座標系"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(79, 17)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "ゼロ サプレス"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label20_0
        '
        Me._Label20_0.BackColor = System.Drawing.Color.Transparent
        Me._Label20_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.SetIndex(Me._Label20_0, CType(0, Short))
        Me._Label20_0.Location = New System.Drawing.Point(8, 28)
        Me._Label20_0.Name = "_Label20_0"
        Me._Label20_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_0.Size = New System.Drawing.Size(73, 17)
        Me._Label20_0.TabIndex = 39
        Me._Label20_0.Text = " フォーマット"
        Me._Label20_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F3
        '
        Me.F3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.F3.Controls.Add(Me.Check1)
        Me.F3.Controls.Add(Me.Cmd4_1)
        Me.F3.Controls.Add(Me.Cmd4_0)
        Me.F3.Controls.Add(Me.F31)
        Me.F3.Controls.Add(Me.Txt3)
        Me.F3.Controls.Add(Me.Txt2_1)
        Me.F3.Controls.Add(Me.Txt2_0)
        Me.F3.Controls.Add(Me.Label20_4)
        Me.F3.Controls.Add(Me.Label20_3)
        Me.F3.Controls.Add(Me.Laynm)
        Me.F3.Controls.Add(Me.Lb2_2)
        Me.F3.Controls.Add(Me.Lb2_1)
        Me.F3.Controls.Add(Me.Lb2_0)
        Me.F3.Location = New System.Drawing.Point(0, 405)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(426, 264)
        Me.F3.TabIndex = 38
        Me.F3.TabStop = False
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1.Location = New System.Drawing.Point(218, 181)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(153, 19)
        Me.Check1.TabIndex = 12
        Me.Check1.Text = "フラッシュデータの削除"
        Me.Check1.UseVisualStyleBackColor = True
        '
        'Cmd4_1
        '
        Me.Cmd4_1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Cmd4_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd4_1.Location = New System.Drawing.Point(304, 227)
        Me.Cmd4_1.Name = "Cmd4_1"
        Me.Cmd4_1.Size = New System.Drawing.Size(101, 30)
        Me.Cmd4_1.TabIndex = 11
        Me.Cmd4_1.Text = "キャンセル"
        Me.Cmd4_1.UseVisualStyleBackColor = False
        '
        'Cmd4_0
        '
        Me.Cmd4_0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Cmd4_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd4_0.Location = New System.Drawing.Point(121, 226)
        Me.Cmd4_0.Name = "Cmd4_0"
        Me.Cmd4_0.Size = New System.Drawing.Size(87, 31)
        Me.Cmd4_0.TabIndex = 10
        Me.Cmd4_0.Text = "実　行"
        Me.Cmd4_0.UseVisualStyleBackColor = False
        '
        'F31
        '
        Me.F31.Controls.Add(Me.Opt_1)
        Me.F31.Controls.Add(Me.Opt_0)
        Me.F31.Location = New System.Drawing.Point(7, 165)
        Me.F31.Name = "F31"
        Me.F31.Size = New System.Drawing.Size(182, 42)
        Me.F31.TabIndex = 9
        Me.F31.TabStop = False
        '
        'Opt_1
        '
        Me.Opt_1.AutoSize = True
        Me.Opt_1.Checked = True
        Me.Opt_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Opt_1.Location = New System.Drawing.Point(114, 16)
        Me.Opt_1.Name = "Opt_1"
        Me.Opt_1.Size = New System.Drawing.Size(55, 19)
        Me.Opt_1.TabIndex = 1
        Me.Opt_1.TabStop = True
        Me.Opt_1.Text = "置換"
        Me.Opt_1.UseVisualStyleBackColor = True
        '
        'Opt_0
        '
        Me.Opt_0.AutoSize = True
        Me.Opt_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Opt_0.Location = New System.Drawing.Point(22, 16)
        Me.Opt_0.Name = "Opt_0"
        Me.Opt_0.Size = New System.Drawing.Size(55, 19)
        Me.Opt_0.TabIndex = 0
        Me.Opt_0.Text = "追加"
        Me.Opt_0.UseVisualStyleBackColor = True
        '
        'Txt3
        '
        Me.Txt3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt3.Location = New System.Drawing.Point(9, 125)
        Me.Txt3.Name = "Txt3"
        Me.Txt3.Size = New System.Drawing.Size(41, 23)
        Me.Txt3.TabIndex = 8
        '
        'Txt2_1
        '
        Me.Txt2_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt2_1.Location = New System.Drawing.Point(64, 71)
        Me.Txt2_1.Name = "Txt2_1"
        Me.Txt2_1.Size = New System.Drawing.Size(38, 23)
        Me.Txt2_1.TabIndex = 7
        '
        'Txt2_0
        '
        Me.Txt2_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt2_0.Location = New System.Drawing.Point(11, 71)
        Me.Txt2_0.Name = "Txt2_0"
        Me.Txt2_0.Size = New System.Drawing.Size(37, 23)
        Me.Txt2_0.TabIndex = 6
        '
        'Label20_4
        '
        Me.Label20_4.AutoSize = True
        Me.Label20_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20_4.Location = New System.Drawing.Point(51, 74)
        Me.Label20_4.Name = "Label20_4"
        Me.Label20_4.Size = New System.Drawing.Size(15, 15)
        Me.Label20_4.TabIndex = 5
        Me.Label20_4.Text = "-"
        '
        'Label20_3
        '
        Me.Label20_3.AutoSize = True
        Me.Label20_3.Location = New System.Drawing.Point(27, 55)
        Me.Label20_3.Name = "Label20_3"
        Me.Label20_3.Size = New System.Drawing.Size(53, 12)
        Me.Label20_3.TabIndex = 4
        Me.Label20_3.Text = "貫通範囲"
        '
        'Laynm
        '
        Me.Laynm.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Laynm.FormattingEnabled = True
        Me.Laynm.Location = New System.Drawing.Point(126, 18)
        Me.Laynm.Name = "Laynm"
        Me.Laynm.Size = New System.Drawing.Size(234, 24)
        Me.Laynm.TabIndex = 3
        '
        'Lb2_2
        '
        Me.Lb2_2.AutoSize = True
        Me.Lb2_2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lb2_2.Location = New System.Drawing.Point(50, 128)
        Me.Lb2_2.Name = "Lb2_2"
        Me.Lb2_2.Size = New System.Drawing.Size(177, 16)
        Me.Lb2_2.TabIndex = 2
        Me.Lb2_2.Text = "番以上で指定して下さい。"
        '
        'Lb2_1
        '
        Me.Lb2_1.AutoSize = True
        Me.Lb2_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lb2_1.Location = New System.Drawing.Point(8, 106)
        Me.Lb2_1.Name = "Lb2_1"
        Me.Lb2_1.Size = New System.Drawing.Size(199, 16)
        Me.Lb2_1.TabIndex = 1
        Me.Lb2_1.Text = "ランド作成の先頭スタックコード"
        '
        'Lb2_0
        '
        Me.Lb2_0.AutoSize = True
        Me.Lb2_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lb2_0.Location = New System.Drawing.Point(6, 24)
        Me.Lb2_0.Name = "Lb2_0"
        Me.Lb2_0.Size = New System.Drawing.Size(119, 15)
        Me.Lb2_0.TabIndex = 0
        Me.Lb2_0.Text = "フラッシュデータの層"
        '
        '_p_3
        '
        Me._p_3.BackColor = System.Drawing.Color.Silver
        Me._p_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_3.Location = New System.Drawing.Point(158, 72)
        Me._p_3.Name = "_p_3"
        Me._p_3.Size = New System.Drawing.Size(41, 17)
        Me.p.SetIndex(Me._p_3, CType(3, Short))
        Me._p_3.TabIndex = 95
        Me._p_3.Text = "相対"
        Me._p_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NCIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(742, 626)
        Me.ControlBox = False
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F0)
        Me.Controls.Add(Me.F1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(192, 105)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NCIN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ＮＣ入力処理"
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me.F20.ResumeLayout(False)
        Me.F20.PerformLayout()
        Me.F201.ResumeLayout(False)
        Me.F200.ResumeLayout(False)
        Me.F0.ResumeLayout(False)
        Me.F0.PerformLayout()
        Me.F1.ResumeLayout(False)
        Me.F1.PerformLayout()
        CType(Me.L1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.L2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TX_IN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tx_lbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.box, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.w, System.ComponentModel.ISupportInitialize).EndInit()
        Me.F3.ResumeLayout(False)
        Me.F3.PerformLayout()
        Me.F31.ResumeLayout(False)
        Me.F31.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
