Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary
Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form
#Region "InitializeComponent"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me._Label9_0.Location = New System.Drawing.Point(8, 106)
        Me._Label9_0.Name = "_Label9_0"
        Me._Label9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_0.Size = New System.Drawing.Size(163, 32)
        Me._Label9_0.TabIndex = 236
        Me._Label9_0.Text = "上記設定後に変更する端子名をクリックしてください"
        Me.F25.Controls.Add(Me._Check1_1)
        Me.F25.Controls.Add(Me._Check1_0)
        Me.F25.Controls.Add(Me.T67)
        Me.F25.Controls.Add(Me.T66)
        Me.F25.Controls.Add(Me._SSCommand4_0)
        Me.F25.Controls.Add(Me._SSCommand4_1)
        Me.F25.Controls.Add(Me._Label16_3)
        Me.F25.Controls.Add(Me._Label16_2)
        Me.F25.Controls.Add(Me._Label16_1)
        Me.F25.Controls.Add(Me._Label16_0)
        Me.F25.Controls.Add(Me.ShapeContainer1)
        Me.F25.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F25.ForeColor = System.Drawing.Color.Black
        Me.F25.Location = New System.Drawing.Point(12, 755)
        Me.F25.Name = "F25"
        Me.F25.Size = New System.Drawing.Size(445, 215)
        Me.F25.TabIndex = 257
        Me.F25.TabStop = False
        Me.F25.Text = "ピンスワップ・印刷"
        Me.F25.Visible = False
        Me._Check1_1.AutoSize = True
        Me._Check1_1.Location = New System.Drawing.Point(10, 123)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.Size = New System.Drawing.Size(110, 16)
        Me._Check1_1.TabIndex = 270
        Me._Check1_1.Text = "グループ番号指定"
        Me._Check1_1.UseVisualStyleBackColor = True
        Me._Check1_0.AutoSize = True
        Me._Check1_0.Checked = True
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_0.Location = New System.Drawing.Point(10, 97)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.Size = New System.Drawing.Size(72, 16)
        Me._Check1_0.TabIndex = 269
        Me._Check1_0.Text = "変更禁止"
        Me._Check1_0.UseVisualStyleBackColor = True
        Me.T67.AcceptsReturn = True
        Me.T67.BackColor = System.Drawing.SystemColors.Window
        Me.T67.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T67.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T67.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T67.Location = New System.Drawing.Point(6, 40)
        Me.T67.MaxLength = 0
        Me.T67.Name = "T67"
        Me.T67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T67.Size = New System.Drawing.Size(157, 19)
        Me.T67.TabIndex = 266
        Me.T66.AcceptsReturn = True
        Me.T66.BackColor = System.Drawing.SystemColors.Window
        Me.T66.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T66.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T66.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T66.Location = New System.Drawing.Point(26, 148)
        Me.T66.MaxLength = 0
        Me.T66.Name = "T66"
        Me.T66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T66.Size = New System.Drawing.Size(47, 19)
        Me.T66.TabIndex = 262
        Me.T66.Text = "0"
        Me._SSCommand4_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand4_0.Location = New System.Drawing.Point(10, 180)
        Me._SSCommand4_0.Name = "_SSCommand4_0"
        Me._SSCommand4_0.Size = New System.Drawing.Size(121, 27)
        Me._SSCommand4_0.TabIndex = 260
        Me._SSCommand4_0.Text = "印刷実行"
        Me._SSCommand4_0.UseVisualStyleBackColor = False
        Me._SSCommand4_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand4_1.ForeColor = System.Drawing.Color.Red
        Me._SSCommand4_1.Location = New System.Drawing.Point(218, 180)
        Me._SSCommand4_1.Name = "_SSCommand4_1"
        Me._SSCommand4_1.Size = New System.Drawing.Size(131, 27)
        Me._SSCommand4_1.TabIndex = 261
        Me._SSCommand4_1.Text = "キャンセル"
        Me._SSCommand4_1.UseVisualStyleBackColor = False
        Me._Label16_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label16_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.SetIndex(Me._Label16_3, CType(3, Short))
        Me._Label16_3.Location = New System.Drawing.Point(164, 46)
        Me._Label16_3.Name = "_Label16_3"
        Me._Label16_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_3.Size = New System.Drawing.Size(252, 17)
        Me._Label16_3.TabIndex = 267
        Me._Label16_3.Text = "空白で全部品が対象。　例）　U1"
        Me._Label16_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label16_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.SetIndex(Me._Label16_2, CType(2, Short))
        Me._Label16_2.Location = New System.Drawing.Point(6, 19)
        Me._Label16_2.Name = "_Label16_2"
        Me._Label16_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_2.Size = New System.Drawing.Size(387, 21)
        Me._Label16_2.TabIndex = 265
        Me._Label16_2.Text = "印刷対象部品設定"
        Me._Label16_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Label16_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label16_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.SetIndex(Me._Label16_1, CType(1, Short))
        Me._Label16_1.Location = New System.Drawing.Point(4, 86)
        Me._Label16_1.Name = "_Label16_1"
        Me._Label16_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_1.Size = New System.Drawing.Size(387, 19)
        Me._Label16_1.TabIndex = 264
        Me._Label16_1.Text = "印刷項目設定"
        Me._Label16_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Label16_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label16_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.SetIndex(Me._Label16_0, CType(0, Short))
        Me._Label16_0.Location = New System.Drawing.Point(76, 150)
        Me._Label16_0.Name = "_Label16_0"
        Me._Label16_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_0.Size = New System.Drawing.Size(313, 19)
        Me._Label16_0.TabIndex = 263
        Me._Label16_0.Text = "1-250,  0:全グループ番号を印刷"
        Me.F7.BackColor = System.Drawing.SystemColors.Control
        Me.F7.Controls.Add(Me.Tan)
        Me.F7.Controls.Add(Me._Label3_6)
        Me.F7.Controls.Add(Me._Label3_4)
        Me.F7.Controls.Add(Me._Label3_1)
        Me.F7.Controls.Add(Me._Label6_2)
        Me.F7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F7.Location = New System.Drawing.Point(416, 577)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(625, 97)
        Me.F7.TabIndex = 36
        Me.F7.TabStop = False
        Me.F7.Text = "表示したい端子名を指定して下さい（リターンのみでキャンセル）"
        Me.F7.Visible = False
        Me.Tan.AcceptsReturn = True
        Me.Tan.BackColor = System.Drawing.SystemColors.Window
        Me.Tan.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Tan.Location = New System.Drawing.Point(12, 28)
        Me.Tan.MaxLength = 0
        Me.Tan.Name = "Tan"
        Me.Tan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tan.Size = New System.Drawing.Size(81, 19)
        Me.Tan.TabIndex = 37
        Me._Label3_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_6, CType(6, Short))
        Me._Label3_6.Location = New System.Drawing.Point(100, 60)
        Me._Label3_6.Name = "_Label3_6"
        Me._Label3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_6.Size = New System.Drawing.Size(417, 17)
        Me._Label3_6.TabIndex = 108
        Me._Label3_6.Text = "例 A* －－＞先頭よりAと付く端子名 全てが表示されます"
        Me._Label3_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_4, CType(4, Short))
        Me._Label3_4.Location = New System.Drawing.Point(100, 44)
        Me._Label3_4.Name = "_Label3_4"
        Me._Label3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_4.Size = New System.Drawing.Size(513, 17)
        Me._Label3_4.TabIndex = 97
        Me._Label3_4.Text = "例 A% －－＞先頭より端子名の文字部がAという端子名 全てが表示されます"
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
        Me._Label3_1.Location = New System.Drawing.Point(100, 76)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(417, 17)
        Me._Label3_1.TabIndex = 39
        Me._Label3_1.Text = "例 *A* －－＞端子名中Aと付く端子名 全てが表示されます"
        Me._Label6_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_2, CType(2, Short))
        Me._Label6_2.Location = New System.Drawing.Point(100, 28)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_2.Size = New System.Drawing.Size(357, 17)
        Me._Label6_2.TabIndex = 38
        Me._Label6_2.Text = "例 A1 －－＞A1という端子名のみが表示されます"
        Me.F24.Controls.Add(Me.F241)
        Me.F24.Controls.Add(Me._SSCommand8_0)
        Me.F24.Controls.Add(Me._SSCommand8_1)
        Me.F24.Controls.Add(Me._SSCommand8_2)
        Me.F24.Controls.Add(Me._SSCommand8_3)
        Me.F24.Controls.Add(Me._PswpFnm_2)
        Me.F24.Controls.Add(Me._PswpFnm_1)
        Me.F24.Controls.Add(Me._PswpFnm_0)
        Me.F24.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F24.Location = New System.Drawing.Point(994, 650)
        Me.F24.Name = "F24"
        Me.F24.Size = New System.Drawing.Size(697, 173)
        Me.F24.TabIndex = 244
        Me.F24.TabStop = False
        Me.F24.Text = "変更ファイルからの設定"
        Me.F24.Visible = False
        Me.F241.Controls.Add(Me._OptPinW_0)
        Me.F241.Controls.Add(Me._OptPinW_1)
        Me.F241.Location = New System.Drawing.Point(6, 98)
        Me.F241.Name = "F241"
        Me.F241.Size = New System.Drawing.Size(405, 67)
        Me.F241.TabIndex = 252
        Me.F241.TabStop = False
        Me._OptPinW_0.Location = New System.Drawing.Point(4, 14)
        Me._OptPinW_0.Name = "_OptPinW_0"
        Me._OptPinW_0.Size = New System.Drawing.Size(359, 15)
        Me._OptPinW_0.TabIndex = 253
        Me._OptPinW_1.Location = New System.Drawing.Point(4, 36)
        Me._OptPinW_1.Name = "_OptPinW_1"
        Me._OptPinW_1.Size = New System.Drawing.Size(395, 15)
        Me._OptPinW_1.TabIndex = 254
        Me._SSCommand8_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand8_0.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSCommand8_0.Location = New System.Drawing.Point(451, 136)
        Me._SSCommand8_0.Name = "_SSCommand8_0"
        Me._SSCommand8_0.Size = New System.Drawing.Size(93, 29)
        Me._SSCommand8_0.TabIndex = 246
        Me._SSCommand8_0.Text = "実  行"
        Me._SSCommand8_0.UseVisualStyleBackColor = False
        Me._SSCommand8_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand8_1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSCommand8_1.ForeColor = System.Drawing.Color.Red
        Me._SSCommand8_1.Location = New System.Drawing.Point(560, 136)
        Me._SSCommand8_1.Name = "_SSCommand8_1"
        Me._SSCommand8_1.Size = New System.Drawing.Size(127, 29)
        Me._SSCommand8_1.TabIndex = 247
        Me._SSCommand8_1.Text = "キャンセル"
        Me._SSCommand8_1.UseVisualStyleBackColor = False
        Me._SSCommand8_2.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand8_2.Location = New System.Drawing.Point(4, 28)
        Me._SSCommand8_2.Name = "_SSCommand8_2"
        Me._SSCommand8_2.Size = New System.Drawing.Size(157, 29)
        Me._SSCommand8_2.TabIndex = 248
        Me._SSCommand8_2.Text = "変更ファイル指定"
        Me._SSCommand8_2.UseVisualStyleBackColor = False
        Me._SSCommand8_3.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand8_3.Location = New System.Drawing.Point(4, 60)
        Me._SSCommand8_3.Name = "_SSCommand8_3"
        Me._SSCommand8_3.Size = New System.Drawing.Size(157, 29)
        Me._SSCommand8_3.TabIndex = 249
        Me._SSCommand8_3.Text = "ファイル表示"
        Me._SSCommand8_3.UseVisualStyleBackColor = False
        Me._PswpFnm_2.BackColor = System.Drawing.SystemColors.Control
        Me._PswpFnm_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._PswpFnm_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PswpFnm.SetIndex(Me._PswpFnm_2, CType(2, Short))
        Me._PswpFnm_2.Location = New System.Drawing.Point(208, 80)
        Me._PswpFnm_2.Name = "_PswpFnm_2"
        Me._PswpFnm_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PswpFnm_2.Size = New System.Drawing.Size(485, 17)
        Me._PswpFnm_2.TabIndex = 251
        Me._PswpFnm_2.Text = "設定： 1-250=グループ番号， 0=未設定， 999=禁止（固定） "
        Me._PswpFnm_1.BackColor = System.Drawing.SystemColors.Control
        Me._PswpFnm_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._PswpFnm_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PswpFnm.SetIndex(Me._PswpFnm_1, CType(1, Short))
        Me._PswpFnm_1.Location = New System.Drawing.Point(180, 60)
        Me._PswpFnm_1.Name = "_PswpFnm_1"
        Me._PswpFnm_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PswpFnm_1.Size = New System.Drawing.Size(509, 17)
        Me._PswpFnm_1.TabIndex = 250
        Me._PswpFnm_1.Text = "フォーマット：　信号名，参照名，端子番号，設定"
        Me._PswpFnm_0.BackColor = System.Drawing.SystemColors.Control
        Me._PswpFnm_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._PswpFnm_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._PswpFnm_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PswpFnm.SetIndex(Me._PswpFnm_0, CType(0, Short))
        Me._PswpFnm_0.Location = New System.Drawing.Point(166, 32)
        Me._PswpFnm_0.Name = "_PswpFnm_0"
        Me._PswpFnm_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PswpFnm_0.Size = New System.Drawing.Size(523, 23)
        Me._PswpFnm_0.TabIndex = 245
        Me._PswpFnm_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.F10.Controls.Add(Me.SSCommand2)
        Me.F10.Location = New System.Drawing.Point(154, 129)
        Me.F10.Name = "F10"
        Me.F10.Size = New System.Drawing.Size(249, 320)
        Me.F10.TabIndex = 44
        Me.F10.TabStop = False
        Me.F10.Visible = False
        Me.SSCommand2.BackColor = System.Drawing.SystemColors.Control
        Me.SSCommand2.ForeColor = System.Drawing.Color.Red
        Me.SSCommand2.Location = New System.Drawing.Point(72, 288)
        Me.SSCommand2.Name = "SSCommand2"
        Me.SSCommand2.Size = New System.Drawing.Size(110, 27)
        Me.SSCommand2.TabIndex = 57
        Me.SSCommand2.Text = "キャンセル"
        Me.SSCommand2.UseVisualStyleBackColor = False
        Me.F15.Controls.Add(Me.SSCommand3)
        Me.F15.Controls.Add(Me.VS2)
        Me.F15.Controls.Add(Me._LSyuC_0)
        Me.F15.Controls.Add(Me._LSyuN_0)
        Me.F15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F15.ForeColor = System.Drawing.Color.Black
        Me.F15.Location = New System.Drawing.Point(1088, 66)
        Me.F15.Name = "F15"
        Me.F15.Size = New System.Drawing.Size(257, 523)
        Me.F15.TabIndex = 147
        Me.F15.TabStop = False
        Me.F15.Text = "信号種別"
        Me.F15.Visible = False
        Me.SSCommand3.BackColor = System.Drawing.SystemColors.Control
        Me.SSCommand3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SSCommand3.ForeColor = System.Drawing.Color.Red
        Me.SSCommand3.Location = New System.Drawing.Point(47, 488)
        Me.SSCommand3.Name = "SSCommand3"
        Me.SSCommand3.Size = New System.Drawing.Size(120, 28)
        Me.SSCommand3.TabIndex = 152
        Me.SSCommand3.Text = "キャンセル"
        Me.SSCommand3.UseVisualStyleBackColor = False
        Me.VS2.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS2.LargeChange = 5
        Me.VS2.Location = New System.Drawing.Point(232, 12)
        Me.VS2.Maximum = 32771
        Me.VS2.Name = "VS2"
        Me.VS2.Size = New System.Drawing.Size(17, 483)
        Me.VS2.TabIndex = 149
        Me.VS2.TabStop = True
        Me._LSyuC_0.BackColor = System.Drawing.Color.White
        Me._LSyuC_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LSyuC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LSyuC_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LSyuC_0.ForeColor = System.Drawing.Color.White
        Me.LSyuC.SetIndex(Me._LSyuC_0, CType(0, Short))
        Me._LSyuC_0.Location = New System.Drawing.Point(192, 24)
        Me._LSyuC_0.Name = "_LSyuC_0"
        Me._LSyuC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LSyuC_0.Size = New System.Drawing.Size(35, 23)
        Me._LSyuC_0.TabIndex = 151
        Me._LSyuN_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LSyuN_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LSyuN_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LSyuN_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LSyuN_0.ForeColor = System.Drawing.Color.Black
        Me.LSyuN.SetIndex(Me._LSyuN_0, CType(0, Short))
        Me._LSyuN_0.Location = New System.Drawing.Point(8, 24)
        Me._LSyuN_0.Name = "_LSyuN_0"
        Me._LSyuN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LSyuN_0.Size = New System.Drawing.Size(181, 23)
        Me._LSyuN_0.TabIndex = 148
        Me.Timer1.Interval = 1
        Me.Fcopy.Controls.Add(Me._Cmd17_0)
        Me.Fcopy.Controls.Add(Me._Txt8_1)
        Me.Fcopy.Controls.Add(Me._Txt8_0)
        Me.Fcopy.Controls.Add(Me._Cmd17_1)
        Me.Fcopy.Controls.Add(Me._Label4_2)
        Me.Fcopy.Controls.Add(Me._Label4_1)
        Me.Fcopy.Controls.Add(Me._Label4_0)
        Me.Fcopy.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Fcopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fcopy.Location = New System.Drawing.Point(294, 325)
        Me.Fcopy.Name = "Fcopy"
        Me.Fcopy.Size = New System.Drawing.Size(656, 113)
        Me.Fcopy.TabIndex = 129
        Me.Fcopy.TabStop = False
        Me.Fcopy.Text = "指定参照名のネットをコピーします"
        Me.Fcopy.Visible = False
        Me._Cmd17_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd17_0.Location = New System.Drawing.Point(332, 76)
        Me._Cmd17_0.Name = "_Cmd17_0"
        Me._Cmd17_0.Size = New System.Drawing.Size(121, 29)
        Me._Cmd17_0.TabIndex = 135
        Me._Cmd17_0.Text = "実  　行"
        Me._Cmd17_0.UseVisualStyleBackColor = False
        Me._Txt8_1.AcceptsReturn = True
        Me._Txt8_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt8_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt8_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt8_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt8.SetIndex(Me._Txt8_1, CType(1, Short))
        Me._Txt8_1.Location = New System.Drawing.Point(288, 40)
        Me._Txt8_1.MaxLength = 0
        Me._Txt8_1.Name = "_Txt8_1"
        Me._Txt8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt8_1.Size = New System.Drawing.Size(165, 19)
        Me._Txt8_1.TabIndex = 131
        Me._Txt8_0.AcceptsReturn = True
        Me._Txt8_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt8_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt8_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt8_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt8.SetIndex(Me._Txt8_0, CType(0, Short))
        Me._Txt8_0.Location = New System.Drawing.Point(92, 40)
        Me._Txt8_0.MaxLength = 0
        Me._Txt8_0.Name = "_Txt8_0"
        Me._Txt8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt8_0.Size = New System.Drawing.Size(165, 19)
        Me._Txt8_0.TabIndex = 130
        Me._Cmd17_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd17_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd17_1.Location = New System.Drawing.Point(523, 74)
        Me._Cmd17_1.Name = "_Cmd17_1"
        Me._Cmd17_1.Size = New System.Drawing.Size(116, 29)
        Me._Cmd17_1.TabIndex = 136
        Me._Cmd17_1.Text = "キャンセル"
        Me._Cmd17_1.UseVisualStyleBackColor = False
        Me._Label4_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_2, CType(2, Short))
        Me._Label4_2.Location = New System.Drawing.Point(460, 44)
        Me._Label4_2.Name = "_Label4_2"
        Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_2.Size = New System.Drawing.Size(190, 21)
        Me._Label4_2.TabIndex = 134
        Me._Label4_2.Text = "に変更してコピー"
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(264, 44)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(21, 21)
        Me._Label4_1.TabIndex = 133
        Me._Label4_1.Text = "を"
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(6, 44)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(83, 21)
        Me._Label4_0.TabIndex = 132
        Me._Label4_0.Text = "参照名"
        Me.F19.Controls.Add(Me.Button2)
        Me.F19.Controls.Add(Me.Gcol)
        Me.F19.Controls.Add(Me._Label1_5)
        Me.F19.Controls.Add(Me._Label6_8)
        Me.F19.Controls.Add(Me._Label1_4)
        Me.F19.Controls.Add(Me._Label6_7)
        Me.F19.Controls.Add(Me.F16)
        Me.F19.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F19.ForeColor = System.Drawing.Color.Black
        Me.F19.Location = New System.Drawing.Point(1460, 878)
        Me.F19.Name = "F19"
        Me.F19.Size = New System.Drawing.Size(765, 97)
        Me.F19.TabIndex = 110
        Me.F19.TabStop = False
        Me.F19.Text = "変更する表示色の信号名を指定して下さい（リターンのみでキャンセル）"
        Me.F19.Visible = False
        Me.Button2.Location = New System.Drawing.Point(13, 62)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(147, 23)
        Me.Button2.TabIndex = 116
        Me.Button2.Text = "クリック指定"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Gcol.AcceptsReturn = True
        Me.Gcol.BackColor = System.Drawing.SystemColors.Window
        Me.Gcol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Gcol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Gcol.Location = New System.Drawing.Point(12, 24)
        Me.Gcol.MaxLength = 0
        Me.Gcol.Name = "Gcol"
        Me.Gcol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Gcol.Size = New System.Drawing.Size(149, 19)
        Me.Gcol.TabIndex = 115
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_5, CType(5, Short))
        Me._Label1_5.Location = New System.Drawing.Point(172, 56)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(533, 17)
        Me._Label1_5.TabIndex = 114
        Me._Label1_5.Text = "例 SV* －－＞信号名の先頭よりSVと付く信号名の表示色全てが変更されます"
        Me._Label6_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_8, CType(8, Short))
        Me._Label6_8.Location = New System.Drawing.Point(172, 24)
        Me._Label6_8.Name = "_Label6_8"
        Me._Label6_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_8.Size = New System.Drawing.Size(425, 17)
        Me._Label6_8.TabIndex = 113
        Me._Label6_8.Text = "例 GND1－－＞GND1という信号名の表示色のみが変更されます"
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_4, CType(4, Short))
        Me._Label1_4.Location = New System.Drawing.Point(172, 40)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(585, 17)
        Me._Label1_4.TabIndex = 112
        Me._Label1_4.Text = "例 SV% －－＞信号名の先頭より文字部がSVと付く信号名の表示色全てが変更されます"
        Me._Label6_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_7, CType(7, Short))
        Me._Label6_7.Location = New System.Drawing.Point(172, 72)
        Me._Label6_7.Name = "_Label6_7"
        Me._Label6_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_7.Size = New System.Drawing.Size(473, 17)
        Me._Label6_7.TabIndex = 111
        Me._Label6_7.Text = "例 *SV* －－＞信号名中SVと付く信号名の表示色全てが変更されます"
        Me.F16.Controls.Add(Me.SSCommand5)
        Me.F16.Controls.Add(Me.Ertxt)
        Me.F16.Location = New System.Drawing.Point(739, 31)
        Me.F16.Name = "F16"
        Me.F16.Size = New System.Drawing.Size(573, 537)
        Me.F16.TabIndex = 68
        Me.F16.TabStop = False
        Me.F16.Visible = False
        Me.SSCommand5.BackColor = System.Drawing.SystemColors.Control
        Me.SSCommand5.ForeColor = System.Drawing.Color.Red
        Me.SSCommand5.Location = New System.Drawing.Point(240, 504)
        Me.SSCommand5.Name = "SSCommand5"
        Me.SSCommand5.Size = New System.Drawing.Size(89, 29)
        Me.SSCommand5.TabIndex = 94
        Me.SSCommand5.Text = "終 了"
        Me.SSCommand5.UseVisualStyleBackColor = False
        Me.Ertxt.AcceptsReturn = True
        Me.Ertxt.BackColor = System.Drawing.SystemColors.Window
        Me.Ertxt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Ertxt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Ertxt.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Ertxt.Location = New System.Drawing.Point(6, 10)
        Me.Ertxt.MaxLength = 0
        Me.Ertxt.Multiline = True
        Me.Ertxt.Name = "Ertxt"
        Me.Ertxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ertxt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Ertxt.Size = New System.Drawing.Size(561, 489)
        Me.Ertxt.TabIndex = 69
        Me.Ertxt.WordWrap = False
        Me.F4.Controls.Add(Me.Sig)
        Me.F4.Controls.Add(Me._Label6_4)
        Me.F4.Controls.Add(Me._Label1_1)
        Me.F4.Controls.Add(Me._Label6_0)
        Me.F4.Controls.Add(Me._Label1_0)
        Me.F4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F4.Location = New System.Drawing.Point(386, 594)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(705, 105)
        Me.F4.TabIndex = 25
        Me.F4.TabStop = False
        Me.F4.Text = "表示したい信号名を指定して下さい（リターンのみでキャンセル）"
        Me.F4.Visible = False
        Me.Sig.AcceptsReturn = True
        Me.Sig.BackColor = System.Drawing.SystemColors.Window
        Me.Sig.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sig.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sig.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Sig.Location = New System.Drawing.Point(20, 28)
        Me.Sig.MaxLength = 0
        Me.Sig.Name = "Sig"
        Me.Sig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sig.Size = New System.Drawing.Size(129, 19)
        Me.Sig.TabIndex = 26
        Me._Label6_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_4, CType(4, Short))
        Me._Label6_4.Location = New System.Drawing.Point(164, 76)
        Me._Label6_4.Name = "_Label6_4"
        Me._Label6_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_4.Size = New System.Drawing.Size(437, 17)
        Me._Label6_4.TabIndex = 106
        Me._Label6_4.Text = "例 *SV* －－＞信号名中SVと付く信号名 全てが表示されます"
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(164, 44)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(537, 17)
        Me._Label1_1.TabIndex = 95
        Me._Label1_1.Text = "例 SV% －－＞信号名の先頭より文字部がSVと付く信号名 全てが表示されます"
        Me._Label6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_0, CType(0, Short))
        Me._Label6_0.Location = New System.Drawing.Point(164, 28)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(401, 17)
        Me._Label6_0.TabIndex = 34
        Me._Label6_0.Text = "例 GND1－－＞GND1という信号名のみが表示されます"
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(164, 60)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(489, 17)
        Me._Label1_0.TabIndex = 27
        Me._Label1_0.Text = "例 SV* －－＞信号名の先頭よりSVと付く信号名 全てが表示されます"
        Me.F5.Controls.Add(Me.Gyo)
        Me.F5.Controls.Add(Me._Label2_1)
        Me.F5.Controls.Add(Me._Label2_0)
        Me.F5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F5.Location = New System.Drawing.Point(330, 269)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(505, 97)
        Me.F5.TabIndex = 28
        Me.F5.TabStop = False
        Me.F5.Text = "表示したい先頭の行を指定して下さい（リターンのみでキャンセル）"
        Me.F5.Visible = False
        Me.Gyo.AcceptsReturn = True
        Me.Gyo.BackColor = System.Drawing.SystemColors.Window
        Me.Gyo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Gyo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Gyo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Gyo.Location = New System.Drawing.Point(32, 40)
        Me.Gyo.MaxLength = 0
        Me.Gyo.Name = "Gyo"
        Me.Gyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Gyo.Size = New System.Drawing.Size(57, 19)
        Me.Gyo.TabIndex = 29
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(12, 72)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(489, 17)
        Me._Label2_1.TabIndex = 138
        Me._Label2_1.Text = "追加入力の場合""""０""""を指定します。最後のページが表示されます"
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(112, 48)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(361, 17)
        Me._Label2_0.TabIndex = 30
        Me._Label2_0.Text = "例 ２５６ －－＞ ２５６行目より表示されます"
        Me.F6.Controls.Add(Me.Opt6_1)
        Me.F6.Controls.Add(Me.Opt6_0)
        Me.F6.Controls.Add(Me.Ref)
        Me.F6.Controls.Add(Me._Label3_5)
        Me.F6.Controls.Add(Me._Label3_3)
        Me.F6.Controls.Add(Me._Label6_1)
        Me.F6.Controls.Add(Me._Label3_0)
        Me.F6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F6.Location = New System.Drawing.Point(1409, 932)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(685, 121)
        Me.F6.TabIndex = 31
        Me.F6.TabStop = False
        Me.F6.Text = "表示したい部品参照名を指定して下さい（リターンのみでキャンセル）"
        Me.F6.Visible = False
        Me.Opt6_1.AutoSize = True
        Me.Opt6_1.Location = New System.Drawing.Point(115, 99)
        Me.Opt6_1.Name = "Opt6_1"
        Me.Opt6_1.Size = New System.Drawing.Size(71, 16)
        Me.Opt6_1.TabIndex = 109
        Me.Opt6_1.TabStop = True
        Me.Opt6_1.Text = "端子名順"
        Me.Opt6_1.UseVisualStyleBackColor = True
        Me.Opt6_0.AutoSize = True
        Me.Opt6_0.Checked = True
        Me.Opt6_0.Location = New System.Drawing.Point(16, 99)
        Me.Opt6_0.Name = "Opt6_0"
        Me.Opt6_0.Size = New System.Drawing.Size(71, 16)
        Me.Opt6_0.TabIndex = 108
        Me.Opt6_0.TabStop = True
        Me.Opt6_0.Text = "信号名順"
        Me.Opt6_0.UseVisualStyleBackColor = True
        Me.Ref.AcceptsReturn = True
        Me.Ref.BackColor = System.Drawing.SystemColors.Window
        Me.Ref.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Ref.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Ref.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Ref.Location = New System.Drawing.Point(16, 32)
        Me.Ref.MaxLength = 0
        Me.Ref.Name = "Ref"
        Me.Ref.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ref.Size = New System.Drawing.Size(129, 19)
        Me.Ref.TabIndex = 32
        Me._Label3_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_5, CType(5, Short))
        Me._Label3_5.Location = New System.Drawing.Point(160, 64)
        Me._Label3_5.Name = "_Label3_5"
        Me._Label3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_5.Size = New System.Drawing.Size(461, 17)
        Me._Label3_5.TabIndex = 107
        Me._Label3_5.Text = "例 DＩ* －－＞先頭よりDＩという部品参照名が全て表示されます"
        Me._Label3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_3, CType(3, Short))
        Me._Label3_3.Location = New System.Drawing.Point(160, 48)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(513, 17)
        Me._Label3_3.TabIndex = 96
        Me._Label3_3.Text = "例 DＩ% －－＞先頭より文字部がDＩという部品参照名が全て表示されます"
        Me._Label6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_1, CType(1, Short))
        Me._Label6_1.Location = New System.Drawing.Point(160, 32)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(405, 17)
        Me._Label6_1.TabIndex = 35
        Me._Label6_1.Text = "例 DＩ1 －－＞DＩ1という部品参照名のみが表示されます"
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me._Label3_0.Location = New System.Drawing.Point(160, 80)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(489, 17)
        Me._Label3_0.TabIndex = 33
        Me._Label3_0.Text = "例 *DＩ* －－＞部品参照名中DＩと付く部品参照名が全て表示されます"
        Me.F2.Controls.Add(Me._T2_0)
        Me.F2.Controls.Add(Me.T8)
        Me.F2.Controls.Add(Me.L8)
        Me.F2.Controls.Add(Me.L7)
        Me.F2.Controls.Add(Me.L6)
        Me.F2.Controls.Add(Me.L5)
        Me.F2.Controls.Add(Me.L4)
        Me.F2.Controls.Add(Me.L3)
        Me.F2.Controls.Add(Me.L1)
        Me.F2.Controls.Add(Me.L2)
        Me.F2.Controls.Add(Me._T4_0)
        Me.F2.Controls.Add(Me._T3_0)
        Me.F2.Controls.Add(Me.T1)
        Me.F2.Controls.Add(Me._Lb8_0)
        Me.F2.Controls.Add(Me._Lb5_0)
        Me.F2.Controls.Add(Me._Lb7_0)
        Me.F2.Controls.Add(Me._Lb6_0)
        Me.F2.Controls.Add(Me._Lb4_0)
        Me.F2.Controls.Add(Me._Lb3_0)
        Me.F2.Controls.Add(Me._Lb2_0)
        Me.F2.Controls.Add(Me._Lb1_0)
        Me.F2.ForeColor = System.Drawing.Color.Black
        Me.F2.Location = New System.Drawing.Point(140, 0)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(714, 123)
        Me.F2.TabIndex = 12
        Me.F2.TabStop = False
        Me._T2_0.AcceptsReturn = True
        Me._T2_0.BackColor = System.Drawing.Color.White
        Me._T2_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._T2_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._T2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._T2_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T2.SetIndex(Me._T2_0, CType(0, Short))
        Me._T2_0.Location = New System.Drawing.Point(51, 64)
        Me._T2_0.MaxLength = 0
        Me._T2_0.Name = "_T2_0"
        Me._T2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._T2_0.Size = New System.Drawing.Size(128, 22)
        Me._T2_0.TabIndex = 20
        Me._T2_0.Text = "123456789A"
        Me.T8.AcceptsReturn = True
        Me.T8.BackColor = System.Drawing.SystemColors.Window
        Me.T8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T8.Location = New System.Drawing.Point(539, 70)
        Me.T8.MaxLength = 0
        Me.T8.Name = "T8"
        Me.T8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T8.Size = New System.Drawing.Size(51, 19)
        Me.T8.TabIndex = 285
        Me.T8.Visible = False
        Me._T4_0.AcceptsReturn = True
        Me._T4_0.BackColor = System.Drawing.SystemColors.Window
        Me._T4_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._T4_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._T4_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._T4_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T4.SetIndex(Me._T4_0, CType(0, Short))
        Me._T4_0.Location = New System.Drawing.Point(353, 74)
        Me._T4_0.MaxLength = 0
        Me._T4_0.Name = "_T4_0"
        Me._T4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._T4_0.Size = New System.Drawing.Size(90, 22)
        Me._T4_0.TabIndex = 22
        Me._T4_0.Visible = False
        Me._T3_0.AcceptsReturn = True
        Me._T3_0.BackColor = System.Drawing.SystemColors.Window
        Me._T3_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._T3_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._T3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._T3_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T3.SetIndex(Me._T3_0, CType(0, Short))
        Me._T3_0.Location = New System.Drawing.Point(208, 74)
        Me._T3_0.MaxLength = 0
        Me._T3_0.Name = "_T3_0"
        Me._T3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._T3_0.Size = New System.Drawing.Size(133, 22)
        Me._T3_0.TabIndex = 21
        Me._T3_0.Visible = False
        Me.T1.AcceptsReturn = True
        Me.T1.BackColor = System.Drawing.Color.White
        Me.T1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.T1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T1.Location = New System.Drawing.Point(8, 64)
        Me.T1.MaxLength = 0
        Me.T1.Name = "T1"
        Me.T1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T1.Size = New System.Drawing.Size(41, 22)
        Me.T1.TabIndex = 19
        Me.T1.Visible = False
        Me._Lb6_0.BackColor = System.Drawing.Color.White
        Me._Lb6_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb6_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lb6_0.ForeColor = System.Drawing.Color.Black
        Me.Lb6.SetIndex(Me._Lb6_0, CType(0, Short))
        Me._Lb6_0.Location = New System.Drawing.Point(576, 32)
        Me._Lb6_0.Name = "_Lb6_0"
        Me._Lb6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb6_0.Size = New System.Drawing.Size(80, 25)
        Me._Lb6_0.TabIndex = 17
        Me._Lb4_0.BackColor = System.Drawing.Color.White
        Me._Lb4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb4_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lb4_0.ForeColor = System.Drawing.Color.Black
        Me.Lb4.SetIndex(Me._Lb4_0, CType(0, Short))
        Me._Lb4_0.Location = New System.Drawing.Point(311, 32)
        Me._Lb4_0.Name = "_Lb4_0"
        Me._Lb4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb4_0.Size = New System.Drawing.Size(88, 25)
        Me._Lb4_0.TabIndex = 16
        Me._Lb3_0.BackColor = System.Drawing.Color.White
        Me._Lb3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb3_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lb3_0.ForeColor = System.Drawing.Color.Black
        Me.Lb3.SetIndex(Me._Lb3_0, CType(0, Short))
        Me._Lb3_0.Location = New System.Drawing.Point(180, 32)
        Me._Lb3_0.Name = "_Lb3_0"
        Me._Lb3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub
#End Region
End Class
