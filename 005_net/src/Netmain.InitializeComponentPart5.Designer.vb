Partial Class Netmain
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Netmain))
        
        Me._Lb3_0.Size = New System.Drawing.Size(130, 25)
        Me._Lb3_0.TabIndex = 15
        Me._Lb3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb2_0.BackColor = System.Drawing.Color.White
        Me._Lb2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Lb2_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lb2_0.ForeColor = System.Drawing.Color.Black
        Me.Lb2.SetIndex(Me._Lb2_0, CType(0, Short))
        Me._Lb2_0.Location = New System.Drawing.Point(50, 32)
        Me._Lb2_0.Name = "_Lb2_0"
        Me._Lb2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_0.Size = New System.Drawing.Size(129, 25)
        Me._Lb2_0.TabIndex = 14
        Me._Lb2_0.Text = "123456789A"
        Me._Lb1_0.BackColor = System.Drawing.Color.White
        Me._Lb1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb1_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lb1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb1.SetIndex(Me._Lb1_0, CType(0, Short))
        Me._Lb1_0.Location = New System.Drawing.Point(8, 32)
        Me._Lb1_0.Name = "_Lb1_0"
        Me._Lb1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb1_0.Size = New System.Drawing.Size(41, 25)
        Me._Lb1_0.TabIndex = 13
        Me._Lb1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.F13.Controls.Add(Me.Msg)
        Me.F13.Location = New System.Drawing.Point(713, 130)
        Me.F13.Name = "F13"
        Me.F13.Size = New System.Drawing.Size(125, 105)
        Me.F13.TabIndex = 64
        Me.F13.TabStop = False
        Me.F13.Visible = False
        Me.Msg.BackColor = System.Drawing.SystemColors.Control
        Me.Msg.Cursor = System.Windows.Forms.Cursors.Default
        Me.Msg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Msg.Location = New System.Drawing.Point(6, 15)
        Me.Msg.Name = "Msg"
        Me.Msg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Msg.Size = New System.Drawing.Size(113, 81)
        Me.Msg.TabIndex = 65
        Me.Msg.Text = "L"
        Me.VS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS1.Location = New System.Drawing.Point(855, 9)
        Me.VS1.Maximum = 32778
        Me.VS1.Name = "VS1"
        Me.VS1.Size = New System.Drawing.Size(17, 453)
        Me.VS1.TabIndex = 24
        Me.F11.Controls.Add(Me._Cmd11_1)
        Me.F11.Controls.Add(Me._Cmd11_0)
        Me.F11.Controls.Add(Me._Cmd11_2)
        Me.F11.Controls.Add(Me._Cmd11_3)
        Me.F11.Controls.Add(Me._Cmd11_4)
        Me.F11.Controls.Add(Me._Cmd11_5)
        Me.F11.Location = New System.Drawing.Point(886, 5)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(137, 309)
        Me.F11.TabIndex = 58
        Me.F11.TabStop = False
        Me._Cmd11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me._Cmd11_1.Location = New System.Drawing.Point(4, 61)
        Me._Cmd11_1.Name = "_Cmd11_1"
        Me._Cmd11_1.Size = New System.Drawing.Size(129, 33)
        Me._Cmd11_1.TabIndex = 60
        Me._Cmd11_1.Text = "結線済表示"
        Me._Cmd11_1.UseVisualStyleBackColor = False
        Me._Cmd11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_0.Location = New System.Drawing.Point(4, 20)
        Me._Cmd11_0.Name = "_Cmd11_0"
        Me._Cmd11_0.Size = New System.Drawing.Size(129, 33)
        Me._Cmd11_0.TabIndex = 59
        Me._Cmd11_0.Text = "全 表示"
        Me._Cmd11_0.UseVisualStyleBackColor = False
        Me._Cmd11_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Cmd11_2.Location = New System.Drawing.Point(4, 102)
        Me._Cmd11_2.Name = "_Cmd11_2"
        Me._Cmd11_2.Size = New System.Drawing.Size(129, 44)
        Me._Cmd11_2.TabIndex = 61
        Me._Cmd11_2.Text = "未結線表示"
        Me._Cmd11_2.UseVisualStyleBackColor = False
        Me._Cmd11_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_3.Location = New System.Drawing.Point(4, 153)
        Me._Cmd11_3.Name = "_Cmd11_3"
        Me._Cmd11_3.Size = New System.Drawing.Size(129, 43)
        Me._Cmd11_3.TabIndex = 62
        Me._Cmd11_3.Text = "有効データ表示"
        Me._Cmd11_3.UseVisualStyleBackColor = False
        Me._Cmd11_4.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_4.ForeColor = System.Drawing.Color.Fuchsia
        Me._Cmd11_4.Location = New System.Drawing.Point(4, 205)
        Me._Cmd11_4.Name = "_Cmd11_4"
        Me._Cmd11_4.Size = New System.Drawing.Size(129, 39)
        Me._Cmd11_4.TabIndex = 63
        Me._Cmd11_4.Text = "無効データ表示"
        Me._Cmd11_4.UseVisualStyleBackColor = False
        Me._Cmd11_5.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_5.ForeColor = System.Drawing.Color.Red
        Me._Cmd11_5.Location = New System.Drawing.Point(4, 254)
        Me._Cmd11_5.Name = "_Cmd11_5"
        Me._Cmd11_5.Size = New System.Drawing.Size(129, 39)
        Me._Cmd11_5.TabIndex = 137
        Me._Cmd11_5.Text = "削除データ表示"
        Me._Cmd11_5.UseVisualStyleBackColor = False
        Me.F1.Controls.Add(Me.Cmd19)
        Me.F1.Controls.Add(Me._PinSwapList_3)
        Me.F1.Controls.Add(Me._Cmd5_5)
        Me.F1.Controls.Add(Me._PinSwapList_0)
        Me.F1.Controls.Add(Me.Cmd15)
        Me.F1.Controls.Add(Me.Cmd14)
        Me.F1.Controls.Add(Me.Cmd8)
        Me.F1.Controls.Add(Me.Cmd9)
        Me.F1.Controls.Add(Me._Cmd7_0)
        Me.F1.Controls.Add(Me.Cmd10)
        Me.F1.Controls.Add(Me._Cmd6_3)
        Me.F1.Controls.Add(Me._Cmd5_4)
        Me.F1.Controls.Add(Me.Cmd4)
        Me.F1.Controls.Add(Me.Cmd3)
        Me.F1.Controls.Add(Me.Cmd1)
        Me.F1.Controls.Add(Me.Cmd16)
        Me.F1.Controls.Add(Me._Cmd2_4)
        Me.F1.Controls.Add(Me._Cmd5_2)
        Me.F1.Controls.Add(Me._Cmd7_1)
        Me.F1.Controls.Add(Me._PinSwapList_1)
        Me.F1.Controls.Add(Me._PinSwapList_2)
        Me.F1.Controls.Add(Me.L0)
        Me.F1.Location = New System.Drawing.Point(0, 0)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(137, 743)
        Me.F1.TabIndex = 0
        Me.F1.TabStop = False
        Me._PinSwapList_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._PinSwapList_3.Location = New System.Drawing.Point(2, 675)
        Me._PinSwapList_3.Name = "_PinSwapList_3"
        Me._PinSwapList_3.Size = New System.Drawing.Size(131, 27)
        Me._PinSwapList_3.TabIndex = 276
        Me._PinSwapList_3.Text = "バンク・ファイル出力"
        Me._PinSwapList_3.UseVisualStyleBackColor = True
        Me._Cmd5_5.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_5.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd5_5.ForeColor = System.Drawing.Color.Red
        Me._Cmd5_5.Location = New System.Drawing.Point(1, 315)
        Me._Cmd5_5.Name = "_Cmd5_5"
        Me._Cmd5_5.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_5.TabIndex = 275
        Me._Cmd5_5.Text = "無効ネット削除"
        Me._Cmd5_5.UseVisualStyleBackColor = False
        Me._PinSwapList_0.BackColor = System.Drawing.SystemColors.Control
        Me._PinSwapList_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._PinSwapList_0.Location = New System.Drawing.Point(2, 555)
        Me._PinSwapList_0.Name = "_PinSwapList_0"
        Me._PinSwapList_0.Size = New System.Drawing.Size(131, 27)
        Me._PinSwapList_0.TabIndex = 256
        Me._PinSwapList_0.Text = "ピンスワップ・印刷"
        Me._PinSwapList_0.UseVisualStyleBackColor = False
        Me.Cmd15.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd15.ForeColor = System.Drawing.Color.Blue
        Me.Cmd15.Location = New System.Drawing.Point(1, 78)
        Me.Cmd15.Name = "Cmd15"
        Me.Cmd15.Size = New System.Drawing.Size(131, 27)
        Me.Cmd15.TabIndex = 92
        Me.Cmd15.Text = "部品チェックオン"
        Me.Cmd15.UseVisualStyleBackColor = False
        Me.Cmd14.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd14.Location = New System.Drawing.Point(1, 255)
        Me.Cmd14.Name = "Cmd14"
        Me.Cmd14.Size = New System.Drawing.Size(131, 27)
        Me.Cmd14.TabIndex = 8
        Me.Cmd14.Text = "単独種別変更"
        Me.Cmd14.UseVisualStyleBackColor = False
        Me.Cmd8.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd8.Location = New System.Drawing.Point(1, 136)
        Me.Cmd8.Name = "Cmd8"
        Me.Cmd8.Size = New System.Drawing.Size(131, 27)
        Me.Cmd8.TabIndex = 3
        Me.Cmd8.Text = "検  索"
        Me.Cmd8.UseVisualStyleBackColor = False
        Me.Cmd9.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd9.ForeColor = System.Drawing.Color.Red
        Me.Cmd9.Location = New System.Drawing.Point(1, 107)
        Me.Cmd9.Name = "Cmd9"
        Me.Cmd9.Size = New System.Drawing.Size(131, 27)
        Me.Cmd9.TabIndex = 2
        Me.Cmd9.Text = "削除・復旧"
        Me.Cmd9.UseVisualStyleBackColor = False
        Me._Cmd7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd7_0.Location = New System.Drawing.Point(1, 165)
        Me._Cmd7_0.Name = "_Cmd7_0"
        Me._Cmd7_0.Size = New System.Drawing.Size(131, 27)
        Me._Cmd7_0.TabIndex = 4
        Me._Cmd7_0.Text = "一括変更"
        Me._Cmd7_0.UseVisualStyleBackColor = False
        Me.Cmd10.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd10.Location = New System.Drawing.Point(1, 48)
        Me.Cmd10.Name = "Cmd10"
        Me.Cmd10.Size = New System.Drawing.Size(131, 27)
        Me.Cmd10.TabIndex = 1
        Me.Cmd10.Text = "全ネット表示"
        Me.Cmd10.UseVisualStyleBackColor = False
        Me._Cmd6_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd6_3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd6_3.ForeColor = System.Drawing.Color.Red
        Me._Cmd6_3.Location = New System.Drawing.Point(1, 285)
        Me._Cmd6_3.Name = "_Cmd6_3"
        Me._Cmd6_3.Size = New System.Drawing.Size(131, 27)
        Me._Cmd6_3.TabIndex = 9
        Me._Cmd6_3.Text = "削 除"
        Me._Cmd6_3.UseVisualStyleBackColor = False
        Me._Cmd5_4.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd5_4.Location = New System.Drawing.Point(1, 405)
        Me._Cmd5_4.Name = "_Cmd5_4"
        Me._Cmd5_4.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_4.TabIndex = 7
        Me._Cmd5_4.Text = "チェック"
        Me._Cmd5_4.UseVisualStyleBackColor = False
        Me.Cmd4.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd4.Location = New System.Drawing.Point(2, 525)
        Me.Cmd4.Name = "Cmd4"
        Me.Cmd4.Size = New System.Drawing.Size(131, 27)
        Me.Cmd4.TabIndex = 6
        Me.Cmd4.Text = "ソート"
        Me.Cmd4.UseVisualStyleBackColor = False
        Me.Cmd3.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd3.Location = New System.Drawing.Point(2, 495)
        Me.Cmd3.Name = "Cmd3"
        Me.Cmd3.Size = New System.Drawing.Size(131, 27)
        Me.Cmd3.TabIndex = 5
        Me.Cmd3.Text = "印 刷"
        Me.Cmd3.UseVisualStyleBackColor = False
        Me.Cmd1.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd1.Location = New System.Drawing.Point(2, 714)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(131, 27)
        Me.Cmd1.TabIndex = 10
        Me.Cmd1.Text = "終  了"
        Me.Cmd1.UseVisualStyleBackColor = False
        Me.Cmd16.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd16.Location = New System.Drawing.Point(1, 225)
        Me.Cmd16.Name = "Cmd16"
        Me.Cmd16.Size = New System.Drawing.Size(131, 27)
        Me.Cmd16.TabIndex = 128
        Me.Cmd16.Text = "部品ネットコピー"
        Me.Cmd16.UseVisualStyleBackColor = False
        Me._Cmd2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd2_4.Location = New System.Drawing.Point(1, 375)
        Me._Cmd2_4.Name = "_Cmd2_4"
        Me._Cmd2_4.Size = New System.Drawing.Size(131, 27)
        Me._Cmd2_4.TabIndex = 139
        Me._Cmd2_4.Text = "ネット入出力"
        Me._Cmd2_4.UseVisualStyleBackColor = False
        Me._Cmd5_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd5_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd5_2.Location = New System.Drawing.Point(1, 435)
        Me._Cmd5_2.Name = "_Cmd5_2"
        Me._Cmd5_2.Size = New System.Drawing.Size(131, 27)
        Me._Cmd5_2.TabIndex = 152
        Me._Cmd5_2.Text = "有効無効再設定"
        Me._Cmd5_2.UseVisualStyleBackColor = False
        Me._Cmd7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd7_1.Location = New System.Drawing.Point(1, 195)
        Me._Cmd7_1.Name = "_Cmd7_1"
        Me._Cmd7_1.Size = New System.Drawing.Size(131, 27)
        Me._Cmd7_1.TabIndex = 228
        Me._Cmd7_1.Text = "パラ・一括変更"
        Me._Cmd7_1.UseVisualStyleBackColor = False
        Me._PinSwapList_1.BackColor = System.Drawing.SystemColors.Control
        Me._PinSwapList_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._PinSwapList_1.Location = New System.Drawing.Point(2, 615)
        Me._PinSwapList_1.Name = "_PinSwapList_1"
        Me._PinSwapList_1.Size = New System.Drawing.Size(131, 27)
        Me._PinSwapList_1.TabIndex = 268
        Me._PinSwapList_1.Text = "バンク・ファイル入力"
        Me._PinSwapList_1.UseVisualStyleBackColor = False
        Me._PinSwapList_2.BackColor = System.Drawing.SystemColors.Control
        Me._PinSwapList_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._PinSwapList_2.Location = New System.Drawing.Point(2, 645)
        Me._PinSwapList_2.Name = "_PinSwapList_2"
        Me._PinSwapList_2.Size = New System.Drawing.Size(131, 27)
        Me._PinSwapList_2.TabIndex = 274
        Me._PinSwapList_2.Text = "バンクの設定確認"
        Me._PinSwapList_2.UseVisualStyleBackColor = False
        Me.L0.BackColor = System.Drawing.Color.Yellow
        Me.L0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L0.Cursor = System.Windows.Forms.Cursors.Default
        Me.L0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L0.Location = New System.Drawing.Point(12, 22)
        Me.L0.Name = "L0"
        Me.L0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L0.Size = New System.Drawing.Size(97, 20)
        Me.L0.TabIndex = 11
        Me.L0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.F9.Controls.Add(Me.GRP)
        Me.F9.Controls.Add(Me._Label3_7)
        Me.F9.Controls.Add(Me._Label3_2)
        Me.F9.Controls.Add(Me._Label6_3)
        Me.F9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F9.Location = New System.Drawing.Point(1026, 95)
        Me.F9.Name = "F9"
        Me.F9.Size = New System.Drawing.Size(665, 93)
        Me.F9.TabIndex = 40
        Me.F9.TabStop = False
        Me.F9.Text = "表示したいグループ名を指定して下さい（リターンのみでキャンセル）"
        Me.F9.Visible = False
        Me.GRP.AcceptsReturn = True
        Me.GRP.BackColor = System.Drawing.SystemColors.Window
        Me.GRP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GRP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GRP.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.GRP.Location = New System.Drawing.Point(12, 28)
        Me.GRP.MaxLength = 0
        Me.GRP.Name = "GRP"
        Me.GRP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRP.Size = New System.Drawing.Size(177, 19)
        Me.GRP.TabIndex = 41
        Me._Label3_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_7, CType(7, Short))
        Me._Label3_7.Location = New System.Drawing.Point(196, 48)
        Me._Label3_7.Name = "_Label3_7"
        Me._Label3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_7.Size = New System.Drawing.Size(441, 17)
        Me._Label3_7.TabIndex = 109
        Me._Label3_7.Text = "例 A*  －－＞先頭よりAと付くグループ名 全てが表示されます"
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_2, CType(2, Short))
        Me._Label3_2.Location = New System.Drawing.Point(196, 68)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(473, 21)
        Me._Label3_2.TabIndex = 43
        Me._Label3_2.Text = "例 *A* －－＞グループ名中Aと付くグループ名 全てが表示されます"
        Me._Label6_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_3, CType(3, Short))
        Me._Label6_3.Location = New System.Drawing.Point(196, 28)
        Me._Label6_3.Name = "_Label6_3"
        Me._Label6_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_3.Size = New System.Drawing.Size(409, 17)
        Me._Label6_3.TabIndex = 42
        Me._Label6_3.Text = "例 ABC －－＞ABCという名のグループ名のみが表示されます"
        Me.FtestP.Controls.Add(Me.Label23)
        Me.FtestP.Controls.Add(Me.Label22)
        Me.FtestP.Controls.Add(Me.Label21)
        Me.FtestP.Controls.Add(Me.Cmd192)
        Me.FtestP.Controls.Add(Me.Cmd191)
        Me.FtestP.Controls.Add(Me.Txt10)
        Me.FtestP.Controls.Add(Me.Label20)
        Me.FtestP.Location = New System.Drawing.Point(530, 164)
        Me.FtestP.Name = "FtestP"
        Me.FtestP.Size = New System.Drawing.Size(283, 144)
        Me.FtestP.TabIndex = 311
        Me.FtestP.TabStop = False
        Me.FtestP.Text = "テストパッド用ネット作成"
        Me.FtestP.Visible = False
        Me.Label23.Location = New System.Drawing.Point(11, 78)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(260, 18)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "すでに同じ参照名がある場合は追加されません。"
        Me.Label22.Location = New System.Drawing.Point(11, 58)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(260, 16)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "端子番号は1固定"
        Me.Label21.Location = New System.Drawing.Point(21, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "5文字まで"
        Me.Cmd192.ForeColor = System.Drawing.Color.Red
        Me.Cmd192.Location = New System.Drawing.Point(196, 106)
        Me.Cmd192.Name = "Cmd192"
        Me.Cmd192.Size = New System.Drawing.Size(69, 24)
        Me.Cmd192.TabIndex = 3
        Me.Cmd192.Text = "キャンセル"
        Me.Cmd192.UseVisualStyleBackColor = True
        Me.Cmd191.Location = New System.Drawing.Point(14, 106)
        Me.Cmd191.Name = "Cmd191"
        Me.Cmd191.Size = New System.Drawing.Size(79, 25)
        Me.Cmd191.TabIndex = 2
        Me.Cmd191.Text = "実 行"
        Me.Cmd191.UseVisualStyleBackColor = True
        Me.Txt10.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Txt10.Location = New System.Drawing.Point(143, 19)
        Me.Txt10.Name = "Txt10"
        Me.Txt10.Size = New System.Drawing.Size(57, 19)
        Me.Txt10.TabIndex = 1
        Me.Txt10.Text = "TP"
        Me.Label20.Location = New System.Drawing.Point(11, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(126, 19)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "参照名の文字部"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1018, 752)
        Me.Controls.Add(Me.F27)
        Me.Controls.Add(Me.F26)
        Me.Controls.Add(Me.F17)
        Me.Controls.Add(Me.F13)
        Me.Controls.Add(Me.Fcopy)
        Me.Controls.Add(Me.F21)
        Me.Controls.Add(Me.F18)
        Me.Controls.Add(Me.F23)
        Me.Controls.Add(Me.F28)
        Me.Controls.Add(Me.FtestP)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F25)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F19)
        Me.Controls.Add(Me.F15)
        Me.Controls.Add(Me.Fpartdell)
        Me.Controls.Add(Me.FCHECK)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F9)
        Me.Controls.Add(Me.FDEL)
        Me.Controls.Add(Me.F10)
        Me.Controls.Add(Me.F22)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F14)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.VS1)
        Me.Controls.Add(Me.FINOUT)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.F24)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(-9, 14)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Netmain"
        Me.Opacity = 0
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ネット情報編集"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.F18.ResumeLayout(False)
        Me.F18.PerformLayout()
        Me.F17.ResumeLayout(False)
        Me.F17.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame11.ResumeLayout(False)
        Me.F14.ResumeLayout(False)
        Me.Fpartdell.ResumeLayout(False)
        Me.Fpartdell.PerformLayout()
        Me.F3.ResumeLayout(False)
        Me.F3.PerformLayout()
        Me.FCHECK.ResumeLayout(False)
        Me.F27.ResumeLayout(False)
        Me.F23.ResumeLayout(False)
        Me.F23.PerformLayout()
        Me.FDEL.ResumeLayout(False)
        Me.FINOUT.ResumeLayout(False)
        Me.F28.ResumeLayout(False)
        Me.F21.ResumeLayout(False)
        Me.F214.ResumeLayout(False)
        Me.F216.ResumeLayout(False)
        Me.F216.PerformLayout()
        Me.F215.ResumeLayout(False)
        Me.F215.PerformLayout()
        Me.F213.ResumeLayout(False)
        Me.F213.PerformLayout()
        Me.F212.ResumeLayout(False)
        Me.F212.PerformLayout()
        Me.F26.ResumeLayout(False)
        Me.F26.PerformLayout()
        Me.F22.ResumeLayout(False)
        Me.F22.PerformLayout()
        Me.F25.ResumeLayout(False)
        Me.F25.PerformLayout()
        Me.F7.ResumeLayout(False)
        Me.F7.PerformLayout()
        Me.F24.ResumeLayout(False)
        Me.F241.ResumeLayout(False)
        Me.F10.ResumeLayout(False)
        Me.F15.ResumeLayout(False)
        Me.Fcopy.ResumeLayout(False)
        Me.Fcopy.PerformLayout()
        Me.F19.ResumeLayout(False)
        Me.F19.PerformLayout()
        Me.F16.ResumeLayout(False)
        Me.F16.PerformLayout()
        Me.F4.ResumeLayout(False)
        Me.F4.PerformLayout()
        Me.F5.ResumeLayout(False)
        Me.F5.PerformLayout()
        Me.F6.ResumeLayout(False)
        Me.F6.PerformLayout()
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me.F13.ResumeLayout(False)
        Me.F11.ResumeLayout(False)
        Me.F1.ResumeLayout(False)
        Me.F9.ResumeLayout(False)
        Me.F9.PerformLayout()
        CType(Me.BankFnm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSyuC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSyuN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb66, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbcol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PswpFnm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt88, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txt9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FtestP.ResumeLayout(False)
        Me.FtestP.PerformLayout()
        CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LineShapeArray1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
