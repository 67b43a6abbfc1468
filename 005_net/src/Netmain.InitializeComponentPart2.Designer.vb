Partial Class Netmain
    Inherits System.Windows.Forms.Form

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart2()
        '
        'Label15
        '
        Me.Label15.Size = New System.Drawing.Size(105, 21)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = "検索文字列"
        '
        'F17
        '
        Me.F17.Controls.Add(Me._SSCommand6_0)
        Me.F17.Controls.Add(Me._Txt5_1)
        Me.F17.Controls.Add(Me._Txt5_0)
        Me.F17.Controls.Add(Me.SSFrame1)
        Me.F17.Controls.Add(Me._SSCommand6_1)
        Me.F17.Controls.Add(Me.SSFrame11)
        Me.F17.Controls.Add(Me._Label17_6)
        Me.F17.Controls.Add(Me._Label17_5)
        Me.F17.Controls.Add(Me._Label17_4)
        Me.F17.Controls.Add(Me._Label17_3)
        Me.F17.Controls.Add(Me.Label14)
        Me.F17.Controls.Add(Me.Label13)
        Me.F17.Controls.Add(Me.Label12)
        Me.F17.Controls.Add(Me.Label11)
        Me.F17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F17.ForeColor = System.Drawing.Color.Black
        Me.F17.Location = New System.Drawing.Point(582, 143)
        Me.F17.Name = "F17"
        Me.F17.Size = New System.Drawing.Size(522, 309)
        Me.F17.TabIndex = 70
        Me.F17.TabStop = False
        Me.F17.Text = "一括変更"
        Me.F17.Visible = False
        '
        '_SSCommand6_0
        '
        Me._SSCommand6_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand6_0.Location = New System.Drawing.Point(36, 260)
        Me._SSCommand6_0.Name = "_SSCommand6_0"
        Me._SSCommand6_0.Size = New System.Drawing.Size(113, 33)
        Me._SSCommand6_0.TabIndex = 81
        Me._SSCommand6_0.Text = "実  行"
        Me._SSCommand6_0.UseVisualStyleBackColor = False
        '
        '_Txt5_1
        '
        Me._Txt5_1.AcceptsReturn = True
        Me._Txt5_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt5_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt5_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt5_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt5.SetIndex(Me._Txt5_1, CType(1, Short))
        Me._Txt5_1.Location = New System.Drawing.Point(136, 220)
        Me._Txt5_1.MaxLength = 0
        Me._Txt5_1.Name = "_Txt5_1"
        Me._Txt5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt5_1.Size = New System.Drawing.Size(129, 19)
        Me._Txt5_1.TabIndex = 78
        '
        '_Txt5_0
        '
        Me._Txt5_0.AcceptsReturn = True
        Me._Txt5_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt5_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt5_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt5.SetIndex(Me._Txt5_0, CType(0, Short))
        Me._Txt5_0.Location = New System.Drawing.Point(136, 184)
        Me._Txt5_0.MaxLength = 0
        Me._Txt5_0.Name = "_Txt5_0"
        Me._Txt5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt5_0.Size = New System.Drawing.Size(129, 19)
        Me._Txt5_0.TabIndex = 75
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me._Opt3_0)
        Me.SSFrame1.Controls.Add(Me._Opt3_1)
        Me.SSFrame1.Controls.Add(Me._Opt3_2)
        Me.SSFrame1.Location = New System.Drawing.Point(23, 22)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(183, 93)
        Me.SSFrame1.TabIndex = 71
        Me.SSFrame1.TabStop = False
        '
        '_Opt3_0
        '
        Me._Opt3_0.Checked = True
        Me._Opt3_0.Location = New System.Drawing.Point(4, 18)
        Me._Opt3_0.Name = "_Opt3_0"
        Me._Opt3_0.Size = New System.Drawing.Size(173, 23)
        Me._Opt3_0.TabIndex = 72
        Me._Opt3_0.TabStop = True
        Me._Opt3_0.Text = "信号名 変更"
        '
        '_Opt3_1
        '
        Me._Opt3_1.Location = New System.Drawing.Point(4, 42)
        Me._Opt3_1.Name = "_Opt3_1"
        Me._Opt3_1.Size = New System.Drawing.Size(153, 26)
        Me._Opt3_1.TabIndex = 73
        Me._Opt3_1.Text = "部品参照名 変更"
        '
        '_Opt3_2
        '
        Me._Opt3_2.Location = New System.Drawing.Point(4, 66)
        Me._Opt3_2.Name = "_Opt3_2"
        Me._Opt3_2.Size = New System.Drawing.Size(137, 21)
        Me._Opt3_2.TabIndex = 74
        Me._Opt3_2.Text = "端子名 変更"
        '
        '_SSCommand6_1
        '
        Me._SSCommand6_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand6_1.ForeColor = System.Drawing.Color.Red
        Me._SSCommand6_1.Location = New System.Drawing.Point(212, 260)
        Me._SSCommand6_1.Name = "_SSCommand6_1"
        Me._SSCommand6_1.Size = New System.Drawing.Size(141, 33)
        Me._SSCommand6_1.TabIndex = 82
        Me._SSCommand6_1.Text = "キャンセル"
        Me._SSCommand6_1.UseVisualStyleBackColor = False
        '
        'SSFrame11
        '
        Me.SSFrame11.Controls.Add(Me._Opt13_0)
        Me.SSFrame11.Controls.Add(Me._Opt13_1)
        Me.SSFrame11.Controls.Add(Me._Label18_0)
        Me.SSFrame11.Controls.Add(Me._Label18_1)
        Me.SSFrame11.Controls.Add(Me._Label18_2)
        Me.SSFrame11.Controls.Add(Me._Label18_3)
        Me.SSFrame11.Controls.Add(Me._Label18_4)
        Me.SSFrame11.Location = New System.Drawing.Point(228, 28)
        Me.SSFrame11.Name = "SSFrame11"
        Me.SSFrame11.Size = New System.Drawing.Size(193, 91)
        Me.SSFrame11.TabIndex = 288
        Me.SSFrame11.TabStop = False
        '
        '_Opt13_0
        '
        Me._Opt13_0.Checked = True
        Me._Opt13_0.Location = New System.Drawing.Point(4, 52)
        Me._Opt13_0.Name = "_Opt13_0"
        Me._Opt13_0.Size = New System.Drawing.Size(91, 21)
        Me._Opt13_0.TabIndex = 289
        Me._Opt13_0.TabStop = True
        Me._Opt13_0.Text = "部分変更"
        '
        '_Opt13_1
        '
        Me._Opt13_1.Location = New System.Drawing.Point(4, 68)
        Me._Opt13_1.Name = "_Opt13_1"
        Me._Opt13_1.Size = New System.Drawing.Size(87, 21)
        Me._Opt13_1.TabIndex = 290
        Me._Opt13_1.Text = "全体変更"
        '
        '_Label18_0
        '
        Me._Label18_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.SetIndex(Me._Label18_0, CType(0, Short))
        Me._Label18_0.Location = New System.Drawing.Point(4, 10)
        Me._Label18_0.Name = "_Label18_0"
        Me._Label18_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_0.Size = New System.Drawing.Size(135, 15)
        Me._Label18_0.TabIndex = 295
        Me._Label18_0.Text = "データ   ABC25"
        '
        '_Label18_1
        '
        Me._Label18_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.SetIndex(Me._Label18_1, CType(1, Short))
        Me._Label18_1.Location = New System.Drawing.Point(6, 24)
        Me._Label18_1.Name = "_Label18_1"
        Me._Label18_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_1.Size = New System.Drawing.Size(170, 15)
        Me._Label18_1.TabIndex = 294
        Me._Label18_1.Text = "変更前  ABC%"
        '
        '_Label18_2
        '
        Me._Label18_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.SetIndex(Me._Label18_2, CType(2, Short))
        Me._Label18_2.Location = New System.Drawing.Point(6, 38)
        Me._Label18_2.Name = "_Label18_2"
        Me._Label18_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_2.Size = New System.Drawing.Size(135, 17)
        Me._Label18_2.TabIndex = 293
        Me._Label18_2.Text = "変更後  EF"
        '
        '_Label18_3
        '
        Me._Label18_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.SetIndex(Me._Label18_3, CType(3, Short))
        Me._Label18_3.Location = New System.Drawing.Point(96, 56)
        Me._Label18_3.Name = "_Label18_3"
        Me._Label18_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_3.Size = New System.Drawing.Size(55, 15)
        Me._Label18_3.TabIndex = 292
        Me._Label18_3.Text = "->EF25"
        '
        '_Label18_4
        '
        Me._Label18_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.SetIndex(Me._Label18_4, CType(4, Short))
        Me._Label18_4.Location = New System.Drawing.Point(96, 72)
        Me._Label18_4.Name = "_Label18_4"
        Me._Label18_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_4.Size = New System.Drawing.Size(57, 15)
        Me._Label18_4.TabIndex = 291
        Me._Label18_4.Text = "->EF"
        '
        '_Label17_6
        '
        Me._Label17_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_6, CType(6, Short))
        Me._Label17_6.Location = New System.Drawing.Point(6, 159)
        Me._Label17_6.Name = "_Label17_6"
        Me._Label17_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_6.Size = New System.Drawing.Size(501, 13)
        Me._Label17_6.TabIndex = 104
        Me._Label17_6.Text = "*ＧＮＤ* --> 間にある""""ＧＮＤ""""が変更後の文字に変更"
        '
        '_Label17_5
        '
        Me._Label17_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_5, CType(5, Short))
        Me._Label17_5.Location = New System.Drawing.Point(6, 147)
        Me._Label17_5.Name = "_Label17_5"
        Me._Label17_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_5.Size = New System.Drawing.Size(501, 13)
        Me._Label17_5.TabIndex = 103
        Me._Label17_5.Text = "ＧＮＤ*  --> 先頭より""""ＧＮＤ""""というデータが変更後の文字に変更"
        '
        '_Label17_4
        '
        Me._Label17_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_4, CType(4, Short))
        Me._Label17_4.Location = New System.Drawing.Point(6, 135)
        Me._Label17_4.Name = "_Label17_4"
        Me._Label17_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_4.Size = New System.Drawing.Size(507, 13)
        Me._Label17_4.TabIndex = 102
        Me._Label17_4.Text = "ＧＮＤ%  --> 先頭より文字部が""""ＧＮＤ""""というデータが変更後の文字に変更"
        '
        '_Label17_3
        '
        Me._Label17_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_3, CType(3, Short))
        Me._Label17_3.Location = New System.Drawing.Point(6, 123)
        Me._Label17_3.Name = "_Label17_3"
        Me._Label17_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_3.Size = New System.Drawing.Size(501, 13)
        Me._Label17_3.TabIndex = 101
        Me._Label17_3.Text = "ＧＮＤ１  --> """"ＧＮＤ１""""というデータが変更後の文字に変更"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(268, 228)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(17, 17)
        Me.Label14.TabIndex = 80
        Me.Label14.Text = "に"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(268, 192)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(17, 17)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "を"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(20, 223)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(109, 21)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "変更後"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(20, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(114, 17)
        Me.Label11.TabIndex = 76
        Me.Label11.Text = "変更前"
        '
        'F14
        '
        Me.F14.Controls.Add(Me._Cmd12_0)
        Me.F14.Controls.Add(Me._Cmd12_1)
        Me.F14.Location = New System.Drawing.Point(881, 341)
        Me.F14.Name = "F14"
        Me.F14.Size = New System.Drawing.Size(137, 105)
        Me.F14.TabIndex = 66
        Me.F14.TabStop = False
        '
        '_Cmd12_0
        '
        Me._Cmd12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd12_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd12_0.Location = New System.Drawing.Point(4, 20)
        Me._Cmd12_0.Name = "_Cmd12_0"
        Me._Cmd12_0.Size = New System.Drawing.Size(127, 33)
        Me._Cmd12_0.TabIndex = 67
        Me._Cmd12_0.Text = "横入力→"
        Me._Cmd12_0.UseVisualStyleBackColor = False
        '
        '_Cmd12_1
        '
        Me._Cmd12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd12_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd12_1.Location = New System.Drawing.Point(4, 60)
        Me._Cmd12_1.Name = "_Cmd12_1"
        Me._Cmd12_1.Size = New System.Drawing.Size(127, 33)
        Me._Cmd12_1.TabIndex = 93
        Me._Cmd12_1.Text = "入力モード設定"
        Me._Cmd12_1.UseVisualStyleBackColor = False
        '
        'Fpartdell
        '
        Me.Fpartdell.Controls.Add(Me._Label19_2)
        Me.Fpartdell.Controls.Add(Me._Txt9_1)
        Me.Fpartdell.Controls.Add(Me._Txt9_0)
        Me.Fpartdell.Controls.Add(Me._Cmd18_0)
        Me.Fpartdell.Controls.Add(Me._Cmd18_1)
        Me.Fpartdell.Controls.Add(Me._Label19_5)
        Me.Fpartdell.Controls.Add(Me._Label19_4)
        Me.Fpartdell.Controls.Add(Me._Label19_3)
        Me.Fpartdell.Controls.Add(Me._Label19_1)
        Me.Fpartdell.Controls.Add(Me._Label19_0)
        Me.Fpartdell.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Fpartdell.ForeColor = System.Drawing.Color.Black
        Me.Fpartdell.Location = New System.Drawing.Point(497, 180)
        Me.Fpartdell.Name = "Fpartdell"
        Me.Fpartdell.Size = New System.Drawing.Size(290, 187)
        Me.Fpartdell.TabIndex = 310
        Me.Fpartdell.TabStop = False
        Me.Fpartdell.Text = "部品削除"
        Me.Fpartdell.Visible = False
        '
        '_Label19_2
        '
        Me._Label19_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_2, CType(2, Short))
        Me._Label19_2.Location = New System.Drawing.Point(12, 58)
        Me._Label19_2.Name = "_Label19_2"
        Me._Label19_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_2.Size = New System.Drawing.Size(175, 19)
        Me._Label19_2.TabIndex = 317
        Me._Label19_2.Text = "例） R1                  R50"
        '
        '_Txt9_1
        '
        Me._Txt9_1.AcceptsReturn = True
        Me._Txt9_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt9_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt9_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt9.SetIndex(Me._Txt9_1, CType(1, Short))
        Me._Txt9_1.Location = New System.Drawing.Point(152, 34)
        Me._Txt9_1.MaxLength = 0
        Me._Txt9_1.Name = "_Txt9_1"
        Me._Txt9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt9_1.Size = New System.Drawing.Size(75, 19)
        Me._Txt9_1.TabIndex = 316
        '
        '_Txt9_0
        '
        Me._Txt9_0.AcceptsReturn = True
        Me._Txt9_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt9_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt9_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt9.SetIndex(Me._Txt9_0, CType(0, Short))
        Me._Txt9_0.Location = New System.Drawing.Point(26, 32)
        Me._Txt9_0.MaxLength = 0
        Me._Txt9_0.Name = "_Txt9_0"
        Me._Txt9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt9_0.Size = New System.Drawing.Size(81, 19)
        Me._Txt9_0.TabIndex = 313
        '
        '_Cmd18_0
        '
        Me._Cmd18_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd18_0.Location = New System.Drawing.Point(14, 153)
        Me._Cmd18_0.Name = "_Cmd18_0"
        Me._Cmd18_0.Size = New System.Drawing.Size(75, 29)
        Me._Cmd18_0.TabIndex = 311
        Me._Cmd18_0.Text = "実 行"
        Me._Cmd18_0.UseVisualStyleBackColor = False
        '
        '_Cmd18_1
        '
        Me._Cmd18_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd18_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd18_1.Location = New System.Drawing.Point(152, 155)
        Me._Cmd18_1.Name = "_Cmd18_1"
        Me._Cmd18_1.Size = New System.Drawing.Size(101, 29)
        Me._Cmd18_1.TabIndex = 312
        Me._Cmd18_1.Text = "キャンセル"
        Me._Cmd18_1.UseVisualStyleBackColor = False
        '
        '_Label19_5
        '
        Me._Label19_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_5, CType(5, Short))
        Me._Label19_5.Location = New System.Drawing.Point(12, 95)
        Me._Label19_5.Name = "_Label19_5"
        Me._Label19_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_5.Size = New System.Drawing.Size(69, 19)
        Me._Label19_5.TabIndex = 320
        Me._Label19_5.Text = "例） R26"
        '
        '_Label19_4
        '
        Me._Label19_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_4, CType(4, Short))
        Me._Label19_4.Location = New System.Drawing.Point(12, 79)
        Me._Label19_4.Name = "_Label19_4"
        Me._Label19_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_4.Size = New System.Drawing.Size(175, 19)
        Me._Label19_4.TabIndex = 319
        Me._Label19_4.Text = "例） R1                  50"
        '
        '_Label19_3
        '
        Me._Label19_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_3, CType(3, Short))
        Me._Label19_3.Location = New System.Drawing.Point(12, 114)
        Me._Label19_3.Name = "_Label19_3"
        Me._Label19_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_3.Size = New System.Drawing.Size(69, 19)
        Me._Label19_3.TabIndex = 318
        Me._Label19_3.Text = "例） R%"
        '
        '_Label19_1
        '
        Me._Label19_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_1, CType(1, Short))
        Me._Label19_1.Location = New System.Drawing.Point(227, 38)
        Me._Label19_1.Name = "_Label19_1"
        Me._Label19_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_1.Size = New System.Drawing.Size(45, 19)
        Me._Label19_1.TabIndex = 315
        Me._Label19_1.Text = "まで"
        '
        '_Label19_0
        '
        Me._Label19_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_0, CType(0, Short))
        Me._Label19_0.Location = New System.Drawing.Point(110, 38)
        Me._Label19_0.Name = "_Label19_0"
        Me._Label19_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_0.Size = New System.Drawing.Size(42, 19)
        Me._Label19_0.TabIndex = 314
        Me._Label19_0.Text = "から"
        '
        'F3
        '
        Me.F3.Controls.Add(Me.Button1)
        Me.F3.Controls.Add(Me._Opt1_12)
        Me.F3.Controls.Add(Me._Opt1_11)
        Me.F3.Controls.Add(Me._Opt1_0)
        Me.F3.Controls.Add(Me._Opt1_1)
        Me.F3.Controls.Add(Me._Opt1_2)
        Me.F3.Controls.Add(Me._Opt1_3)
        Me.F3.Controls.Add(Me._Opt1_4)
        Me.F3.Controls.Add(Me._Opt1_5)
        Me.F3.Controls.Add(Me._Opt1_6)
        Me.F3.Controls.Add(Me._Opt1_7)
        Me.F3.Controls.Add(Me._Opt1_8)
        Me.F3.Controls.Add(Me._Opt1_9)
        Me.F3.Controls.Add(Me._Opt1_10)
        Me.F3.Controls.Add(Me.ShapeContainer2)
        Me.F3.Location = New System.Drawing.Point(305, 455)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(93, 265)
        Me.F3.TabIndex = 45
        Me.F3.TabStop = False
        Me.F3.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(7, 236)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 22)
        Me.Button1.TabIndex = 129
        Me.Button1.Text = "色設定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        '_Opt1_12
        '
        Me._Opt1_12.AutoSize = True
        Me._Opt1_12.Location = New System.Drawing.Point(6, 203)
        Me._Opt1_12.Name = "_Opt1_12"
        Me._Opt1_12.Size = New System.Drawing.Size(14, 13)
        Me._Opt1_12.TabIndex = 129
        Me._Opt1_12.TabStop = True
        Me._Opt1_12.UseVisualStyleBackColor = True
        '
        '_Opt1_11
        '
        Me._Opt1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_11.Location = New System.Drawing.Point(6, 217)
        Me._Opt1_11.Name = "_Opt1_11"
        Me._Opt1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_11.Size = New System.Drawing.Size(76, 19)
        Me._Opt1_11.TabIndex = 116
        Me._Opt1_11.TabStop = True
        Me._Opt1_11.Text = "キャンセル"
        Me._Opt1_11.UseVisualStyleBackColor = False
        '
        '_Opt1_0
        '
        Me._Opt1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_0.Location = New System.Drawing.Point(6, 24)
        Me._Opt1_0.Name = "_Opt1_0"
        Me._Opt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_0.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_0.TabIndex = 56
        Me._Opt1_0.TabStop = True
        Me._Opt1_0.UseVisualStyleBackColor = False
        '
        '_Opt1_1
        '
        Me._Opt1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_1.Location = New System.Drawing.Point(6, 40)
        Me._Opt1_1.Name = "_Opt1_1"
        Me._Opt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_1.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_1.TabIndex = 55
        Me._Opt1_1.TabStop = True
        Me._Opt1_1.UseVisualStyleBackColor = False
        '
        '_Opt1_2
        '
        Me._Opt1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_2.Location = New System.Drawing.Point(6, 56)
        Me._Opt1_2.Name = "_Opt1_2"
        Me._Opt1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_2.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_2.TabIndex = 54
        Me._Opt1_2.TabStop = True
        Me._Opt1_2.UseVisualStyleBackColor = False
        '
        '_Opt1_3
        '
        Me._Opt1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_3.Location = New System.Drawing.Point(6, 72)
        Me._Opt1_3.Name = "_Opt1_3"
        Me._Opt1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_3.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_3.TabIndex = 53
        Me._Opt1_3.TabStop = True
        Me._Opt1_3.UseVisualStyleBackColor = False
        '
        '_Opt1_4
        '
        Me._Opt1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_4.Location = New System.Drawing.Point(6, 88)
        Me._Opt1_4.Name = "_Opt1_4"
        Me._Opt1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_4.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_4.TabIndex = 52
        Me._Opt1_4.TabStop = True
        Me._Opt1_4.UseVisualStyleBackColor = False
        '
        '_Opt1_5
        '
        Me._Opt1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_5.Location = New System.Drawing.Point(6, 104)
        Me._Opt1_5.Name = "_Opt1_5"
        Me._Opt1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_5.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_5.TabIndex = 51
        Me._Opt1_5.TabStop = True
        Me._Opt1_5.UseVisualStyleBackColor = False
        '
        '_Opt1_6
        '
        Me._Opt1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_6.Location = New System.Drawing.Point(6, 120)
        Me._Opt1_6.Name = "_Opt1_6"
        Me._Opt1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_6.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_6.TabIndex = 50
        Me._Opt1_6.TabStop = True
        Me._Opt1_6.UseVisualStyleBackColor = False
        '
        '_Opt1_7
        '
        Me._Opt1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_7.Location = New System.Drawing.Point(6, 136)
        Me._Opt1_7.Name = "_Opt1_7"
        Me._Opt1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_7.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_7.TabIndex = 49
        Me._Opt1_7.TabStop = True
        Me._Opt1_7.UseVisualStyleBackColor = False
        '
        '_Opt1_8
        '
        Me._Opt1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_8.Location = New System.Drawing.Point(6, 152)
        Me._Opt1_8.Name = "_Opt1_8"
        Me._Opt1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_8.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_8.TabIndex = 48
        Me._Opt1_8.TabStop = True
        Me._Opt1_8.UseVisualStyleBackColor = False
        '
        '_Opt1_9
        '
        Me._Opt1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_9.Location = New System.Drawing.Point(6, 168)
        Me._Opt1_9.Name = "_Opt1_9"
        Me._Opt1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_9.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_9.TabIndex = 47
        Me._Opt1_9.TabStop = True
        Me._Opt1_9.UseVisualStyleBackColor = False
        '
        '_Opt1_10
        '
        Me._Opt1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt1_10.Location = New System.Drawing.Point(6, 184)
        Me._Opt1_10.Name = "_Opt1_10"
        Me._Opt1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_10.Size = New System.Drawing.Size(17, 17)
        Me._Opt1_10.TabIndex = 46
        Me._Opt1_10.TabStop = True
        Me._Opt1_10.UseVisualStyleBackColor = False
        '
        'FCHECK
        '
        Me.FCHECK.Controls.Add(Me._Cmd5_6)
        Me.FCHECK.Controls.Add(Me._Cmd5_0)
        Me.FCHECK.Controls.Add(Me._Cmd5_1)
        Me.FCHECK.Controls.Add(Me._Cmd5_3)
        Me.FCHECK.Location = New System.Drawing.Point(143, 389)
        Me.FCHECK.Name = "FCHECK"
        Me.FCHECK.Size = New System.Drawing.Size(147, 146)
        Me.FCHECK.TabIndex = 302
        Me.FCHECK.TabStop = False
        Me.FCHECK.Visible = False
        '
        '_Cmd5_6
        '
        Me._Cmd5_6.Location = New System.Drawing.Point(4, 81)
        Me._Cmd5_6.Name = "_Cmd5_6"
        Me._Cmd5_6.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_6.TabIndex = 306
        Me._Cmd5_6.Text = "未配置部品表示"
        Me._Cmd5_6.UseVisualStyleBackColor = True
        '
        '_Cmd5_0
        '
        Me._Cmd5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_0.Location = New System.Drawing.Point(4, 12)
        Me._Cmd5_0.Name = "_Cmd5_0"
        Me._Cmd5_0.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_0.TabIndex = 303
        Me._Cmd5_0.Text = "重複チェック"
        Me._Cmd5_0.UseVisualStyleBackColor = False
        '
        '_Cmd5_1
        '
        Me._Cmd5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_1.Location = New System.Drawing.Point(4, 46)
        Me._Cmd5_1.Name = "_Cmd5_1"
        Me._Cmd5_1.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_1.TabIndex = 304
        Me._Cmd5_1.Text = "未使用部品表示"
        Me._Cmd5_1.UseVisualStyleBackColor = False
        '
        '_Cmd5_3
        '
        Me._Cmd5_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_3.Location = New System.Drawing.Point(35, 116)
        Me._Cmd5_3.Name = "_Cmd5_3"
        Me._Cmd5_3.Size = New System.Drawing.Size(69, 27)
        Me._Cmd5_3.TabIndex = 305
        Me._Cmd5_3.Text = "戻る"
        Me._Cmd5_3.UseVisualStyleBackColor = False
        '
        'F27
        '
        Me.F27.Controls.Add(Me._SSCommand9_3)
        Me.F27.Controls.Add(Me._SSCommand9_0)
        Me.F27.Controls.Add(Me.List1)
        Me.F27.Controls.Add(Me._SSCommand9_1)
        Me.F27.Controls.Add(Me._SSCommand9_2)
        Me.F27.Controls.Add(Me._Label10_4)
        Me.F27.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F27.ForeColor = System.Drawing.Color.Black
        Me.F27.Location = New System.Drawing.Point(320, 710)
        Me.F27.Name = "F27"
        Me.F27.Size = New System.Drawing.Size(369, 211)
        Me.F27.TabIndex = 277
        Me.F27.TabStop = False
        Me.F27.Text = "バンクの設定確認"
        Me.F27.Visible = False
        '
        '_SSCommand9_3
        '
        Me._SSCommand9_3.Location = New System.Drawing.Point(10, 172)
        Me._SSCommand9_3.Name = "_SSCommand9_3"
        Me._SSCommand9_3.Size = New System.Drawing.Size(68, 26)
        Me._SSCommand9_3.TabIndex = 283
        Me._SSCommand9_3.Text = "削除"
        Me._SSCommand9_3.UseVisualStyleBackColor = True
        '
        '_SSCommand9_0
        '
        Me._SSCommand9_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand9_0.Location = New System.Drawing.Point(177, 173)
        Me._SSCommand9_0.Name = "_SSCommand9_0"
        Me._SSCommand9_0.Size = New System.Drawing.Size(87, 25)
        Me._SSCommand9_0.TabIndex = 279
        Me._SSCommand9_0.Text = "印刷実行"
        Me._SSCommand9_0.UseVisualStyleBackColor = False
        '
        '_SSCommand9_1
        '
        Me._SSCommand9_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand9_1.ForeColor = System.Drawing.Color.Red
        Me._SSCommand9_1.Location = New System.Drawing.Point(271, 173)
        Me._SSCommand9_1.Name = "_SSCommand9_1"
        Me._SSCommand9_1.Size = New System.Drawing.Size(87, 25)
        Me._SSCommand9_1.TabIndex = 280
        Me._SSCommand9_1.Text = "キャンセル"
        Me._SSCommand9_1.UseVisualStyleBackColor = False
        '
        '_SSCommand9_2
        '
        Me._SSCommand9_2.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand9_2.Location = New System.Drawing.Point(84, 172)
        Me._SSCommand9_2.Name = "_SSCommand9_2"
        Me._SSCommand9_2.Size = New System.Drawing.Size(87, 25)
        Me._SSCommand9_2.TabIndex = 282
        Me._SSCommand9_2.Text = "全削除"
        Me._SSCommand9_2.UseVisualStyleBackColor = False
        '
        '_Label10_4
        '
        Me._Label10_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_4, CType(4, Short))
        Me._Label10_4.Location = New System.Drawing.Point(100, 28)
        Me._Label10_4.Name = "_Label10_4"
        Me._Label10_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_4.Size = New System.Drawing.Size(137, 19)
        Me._Label10_4.TabIndex = 281
        Me._Label10_4.Text = "確認部品の選択"
        '
        'F23
        '
        Me.F23.Controls.Add(Me.Pswap)
        Me.F23.Controls.Add(Me._Label10_0)
        Me.F23.Controls.Add(Me._Label10_1)
        Me.F23.Controls.Add(Me._Label10_2)
        Me.F23.Controls.Add(Me._Label10_3)
        Me.F23.Location = New System.Drawing.Point(394, 218)
        Me.F23.Name = "F23"
        Me.F23.Size = New System.Drawing.Size(695, 105)
        Me.F23.TabIndex = 238
        Me.F23.TabStop = False
        Me.F23.Text = "表示したいグループ番号を指定して下さい（リターンのみでキャンセル）"
        Me.F23.Visible = False
        '
        'Pswap
        '
        Me.Pswap.AcceptsReturn = True
        Me.Pswap.BackColor = System.Drawing.SystemColors.Window
        Me.Pswap.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Pswap.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pswap.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pswap.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Pswap.Location = New System.Drawing.Point(18, 26)
        Me.Pswap.MaxLength = 0
        Me.Pswap.Name = "Pswap"
        Me.Pswap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pswap.Size = New System.Drawing.Size(63, 22)
        Me.Pswap.TabIndex = 239
        '
        '_Label10_0
        '
        Me._Label10_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_0, CType(0, Short))
        Me._Label10_0.Location = New System.Drawing.Point(185, 25)
        Me._Label10_0.Name = "_Label10_0"
        Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_0.Size = New System.Drawing.Size(499, 19)
        Me._Label10_0.TabIndex = 243
        Me._Label10_0.Text = "例 5 －－＞5番のグループ名のみが表示されます"
        '
        '_Label10_1
        '
        Me._Label10_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_1, CType(1, Short))
        Me._Label10_1.Location = New System.Drawing.Point(184, 50)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(498, 19)
        Me._Label10_1.TabIndex = 242
        Me._Label10_1.Text = "例 0 －－＞未設定のみが表示されます"
        '
        '_Label10_2
        '
        Me._Label10_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_2, CType(2, Short))
        Me._Label10_2.Location = New System.Drawing.Point(184, 74)
        Me._Label10_2.Name = "_Label10_2"
        Me._Label10_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_2.Size = New System.Drawing.Size(505, 19)
        Me._Label10_2.TabIndex = 241
        Me._Label10_2.Text = "例 999 －－＞変更禁止の設定のみが表示されます"
        '
        '_Label10_3
        '
        Me._Label10_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label10_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.SetIndex(Me._Label10_3, CType(3, Short))
        Me._Label10_3.Location = New System.Drawing.Point(86, 30)
        Me._Label10_3.Name = "_Label10_3"
        Me._Label10_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_3.Size = New System.Drawing.Size(59, 19)
        Me._Label10_3.TabIndex = 240
        Me._Label10_3.Text = "1 - 250"
        '
        'FDEL
        '
        Me.FDEL.Controls.Add(Me._Cmd6_0)
        Me.FDEL.Controls.Add(Me._Cmd6_1)
        Me.FDEL.Controls.Add(Me._Cmd6_2)
        Me.FDEL.Location = New System.Drawing.Point(143, 244)
        Me.FDEL.Name = "FDEL"
        Me.FDEL.Size = New System.Drawing.Size(145, 139)
        Me.FDEL.TabIndex = 306
        Me.FDEL.TabStop = False
        Me.FDEL.Visible = False
        '
        '_Cmd6_0
        '
        Me._Cmd6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd6_0.Location = New System.Drawing.Point(6, 15)
        Me._Cmd6_0.Name = "_Cmd6_0"
        Me._Cmd6_0.Size = New System.Drawing.Size(133, 27)
        Me._Cmd6_0.TabIndex = 307
        Me._Cmd6_0.Text = "全 削 除"
        Me._Cmd6_0.UseVisualStyleBackColor = False
        '
        '_Cmd6_1
        '
        Me._Cmd6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd6_1.Location = New System.Drawing.Point(6, 44)
        Me._Cmd6_1.Name = "_Cmd6_1"
        Me._Cmd6_1.Size = New System.Drawing.Size(133, 27)
        Me._Cmd6_1.TabIndex = 308
        Me._Cmd6_1.Text = "部品削除"
        Me._Cmd6_1.UseVisualStyleBackColor = False
        '
        '_Cmd6_2
        '
        Me._Cmd6_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd6_2.Location = New System.Drawing.Point(40, 102)
        Me._Cmd6_2.Name = "_Cmd6_2"
        Me._Cmd6_2.Size = New System.Drawing.Size(71, 27)
        Me._Cmd6_2.TabIndex = 309
        Me._Cmd6_2.Text = "戻る"
        Me._Cmd6_2.UseVisualStyleBackColor = False
        '
        'FINOUT
        '
        Me.FINOUT.Controls.Add(Me.Cmd20)
        Me.FINOUT.Controls.Add(Me._Cmd2_0)
        Me.FINOUT.Controls.Add(Me._Cmd2_2)
        Me.FINOUT.Controls.Add(Me._Cmd2_5)
        Me.FINOUT.Controls.Add(Me._Cmd2_1)
        Me.FINOUT.Controls.Add(Me.Cmd13)
        Me.FINOUT.Controls.Add(Me._Cmd2_3)
        Me.FINOUT.Location = New System.Drawing.Point(140, 513)
        Me.FINOUT.Name = "FINOUT"
        Me.FINOUT.Size = New System.Drawing.Size(156, 217)
        Me.FINOUT.TabIndex = 296
        Me.FINOUT.TabStop = False
        Me.FINOUT.Visible = False
        '
        'Cmd20
        '
        Me.Cmd20.Location = New System.Drawing.Point(6, 145)
        Me.Cmd20.Name = "Cmd20"
        Me.Cmd20.Size = New System.Drawing.Size(144, 27)
        Me.Cmd20.TabIndex = 302
        Me.Cmd20.Text = "NETの読込み日付"
        Me.Cmd20.UseVisualStyleBackColor = True
        '
        '_Cmd2_0
        '
        Me._Cmd2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_0.Location = New System.Drawing.Point(6, 12)
        Me._Cmd2_0.Name = "_Cmd2_0"
        Me._Cmd2_0.Size = New System.Drawing.Size(144, 27)
        Me._Cmd2_0.TabIndex = 297
        Me._Cmd2_0.Text = "他基板ネット入力"
        Me._Cmd2_0.UseVisualStyleBackColor = False
        '
        '_Cmd2_2
        '
        Me._Cmd2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_2.Location = New System.Drawing.Point(6, 45)
        Me._Cmd2_2.Name = "_Cmd2_2"
        Me._Cmd2_2.Size = New System.Drawing.Size(144, 27)
        Me._Cmd2_2.TabIndex = 298
        Me._Cmd2_2.Text = "ネット入力ABC"
        Me._Cmd2_2.UseVisualStyleBackColor = False
        Me._Cmd2_2.Visible = False
        '
        '_Cmd2_5
        '
        Me._Cmd2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_5.Location = New System.Drawing.Point(6, 46)
        Me._Cmd2_5.Name = "_Cmd2_5"
        Me._Cmd2_5.Size = New System.Drawing.Size(144, 27)
        Me._Cmd2_5.TabIndex = 299
        Me._Cmd2_5.Text = "ネット入力"
        Me._Cmd2_5.UseVisualStyleBackColor = False
        '
        '_Cmd2_1
        '
        Me._Cmd2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_1.Location = New System.Drawing.Point(6, 78)
        Me._Cmd2_1.Name = "_Cmd2_1"
        Me._Cmd2_1.Size = New System.Drawing.Size(144, 27)
        Me._Cmd2_1.TabIndex = 299
        Me._Cmd2_1.Text = "ネット入力(マニュアル)"
        Me._Cmd2_1.UseVisualStyleBackColor = False
        '
        'Cmd13
        '
        Me.Cmd13.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd13.Location = New System.Drawing.Point(6, 112)
        Me.Cmd13.Name = "Cmd13"
        Me.Cmd13.Size = New System.Drawing.Size(144, 27)
        Me.Cmd13.TabIndex = 300
        Me.Cmd13.Text = "ディスク出力"
        Me.Cmd13.UseVisualStyleBackColor = False
        '
        '_Cmd2_3
        '
        Me._Cmd2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_3.Location = New System.Drawing.Point(43, 180)
        Me._Cmd2_3.Name = "_Cmd2_3"
        Me._Cmd2_3.Size = New System.Drawing.Size(75, 27)
        Me._Cmd2_3.TabIndex = 301
        Me._Cmd2_3.Text = "戻る"
        Me._Cmd2_3.UseVisualStyleBackColor = False
        '
        'F28
        '
        Me.F28.Controls.Add(Me.List2)
        Me.F28.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F28.ForeColor = System.Drawing.Color.Black
        Me.F28.Location = New System.Drawing.Point(358, 246)
        Me.F28.Name = "F28"
        Me.F28.Size = New System.Drawing.Size(391, 177)
        Me.F28.TabIndex = 286
        Me.F28.TabStop = False
        Me.F28.Text = "表示したい１点接続の番号をクリック指定して下さい"
        Me.F28.Visible = False
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 12
        Me.List2.Location = New System.Drawing.Point(40, 28)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(177, 112)
        Me.List2.TabIndex = 287
        '
        'F21
        '
        Me.F21.Controls.Add(Me.F214)
        Me.F21.Controls.Add(Me.F213)
        Me.F21.Controls.Add(Me.F212)
        Me.F21.Controls.Add(Me._Cmd144_0)
        Me.F21.Controls.Add(Me._Cmd144_1)
        Me.F21.Controls.Add(Me._Cmd144_3)
        Me.F21.Controls.Add(Me._Cmd144_2)
        Me.F21.Controls.Add(Me._Cmd144_4)
        Me.F21.Controls.Add(Me._Label5_0)
        Me.F21.Controls.Add(Me._Label5_1)
        Me.F21.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F21.Location = New System.Drawing.Point(1369, 50)
        Me.F21.Name = "F21"
        Me.F21.Size = New System.Drawing.Size(473, 749)
        Me.F21.TabIndex = 153
        Me.F21.TabStop = False
        Me.F21.Text = "パラメータでの一括変更処理"
        Me.F21.Visible = False
        '
        'F214
        '
        Me.F214.Controls.Add(Me.F216)
        Me.F214.Controls.Add(Me.F215)
        Me.F214.Controls.Add(Me._Opt9_0)
        Me.F214.Controls.Add(Me._Opt9_1)
        Me.F214.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F214.Location = New System.Drawing.Point(7, 142)
        Me.F214.Name = "F214"
        Me.F214.Size = New System.Drawing.Size(461, 175)
        Me.F214.TabIndex = 154
        Me.F214.TabStop = False
        Me.F214.Text = "変更条件"
        '
        'F216
        '
        Me.F216.Controls.Add(Me._Txt3_1)
        Me.F216.Controls.Add(Me._Opt11_0)
        Me.F216.Controls.Add(Me._Opt11_1)
        Me.F216.Controls.Add(Me._Opt11_2)
        Me.F216.Controls.Add(Me._Label8_0)
        Me.F216.Controls.Add(Me._Label8_1)
        Me.F216.Controls.Add(Me._Label8_2)
        Me.F216.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F216.Location = New System.Drawing.Point(12, 102)
        Me.F216.Name = "F216"
        Me.F216.Size = New System.Drawing.Size(441, 69)
        Me.F216.TabIndex = 155
        Me.F216.TabStop = False
        Me.F216.Text = "第二条件"
        Me.F216.Visible = False
        '
        '_Txt3_1
        '
        Me._Txt3_1.AcceptsReturn = True
        Me._Txt3_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt3_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt3_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt3.SetIndex(Me._Txt3_1, CType(1, Short))
        Me._Txt3_1.Location = New System.Drawing.Point(8, 40)
        Me._Txt3_1.MaxLength = 0
        Me._Txt3_1.Name = "_Txt3_1"
    End Sub

End Class
