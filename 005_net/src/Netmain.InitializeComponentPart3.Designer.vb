Partial Class Netmain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Me._Txt3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt3_1.Size = New System.Drawing.Size(345, 19)
        Me._Txt3_1.TabIndex = 156
        Me._Opt11_0.Checked = True
        Me._Opt11_0.Location = New System.Drawing.Point(64, 16)
        Me._Opt11_0.Name = "_Opt11_0"
        Me._Opt11_0.Size = New System.Drawing.Size(86, 21)
        Me._Opt11_0.TabIndex = 157
        Me._Opt11_0.TabStop = True
        Me._Opt11_0.Text = "信号名"
        Me._Opt11_1.Location = New System.Drawing.Point(156, 16)
        Me._Opt11_1.Name = "_Opt11_1"
        Me._Opt11_1.Size = New System.Drawing.Size(78, 21)
        Me._Opt11_1.TabIndex = 158
        Me._Opt11_1.Text = "参照名"
        Me._Opt11_2.Location = New System.Drawing.Point(252, 16)
        Me._Opt11_2.Name = "_Opt11_2"
        Me._Opt11_2.Size = New System.Drawing.Size(68, 21)
        Me._Opt11_2.TabIndex = 159
        Me._Opt11_2.Text = "端子名"
        Me._Label8_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetIndex(Me._Label8_2, CType(2, Short))
        Me._Label8_2.Location = New System.Drawing.Point(320, 8)
        Me._Label8_2.Name = "_Label8_2"
        Me._Label8_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_2.Size = New System.Drawing.Size(119, 32)
        Me._Label8_2.TabIndex = 160
        Me._Label8_2.Text = "左にのみ大小記号が使用できます"
        Me.F215.Controls.Add(Me._Txt3_0)
        Me.F215.Controls.Add(Me._Opt10_0)
        Me.F215.Controls.Add(Me._Opt10_1)
        Me.F215.Controls.Add(Me._Opt10_2)
        Me.F215.Controls.Add(Me._Label8_3)
        Me.F215.Controls.Add(Me._Label8_4)
        Me.F215.Controls.Add(Me._Label8_5)
        Me.F215.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F215.Location = New System.Drawing.Point(10, 31)
        Me.F215.Name = "F215"
        Me.F215.Size = New System.Drawing.Size(441, 69)
        Me.F215.TabIndex = 163
        Me.F215.TabStop = False
        Me.F215.Text = "第一条件"
        Me.F215.Visible = False
        Me._Txt3_0.AcceptsReturn = True
        Me._Txt3_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt3_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt3_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt3.SetIndex(Me._Txt3_0, CType(0, Short))
        Me._Txt3_0.Location = New System.Drawing.Point(8, 40)
        Me._Txt3_0.MaxLength = 0
        Me._Txt3_0.Name = "_Txt3_0"
        Me._Txt3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt3_0.Size = New System.Drawing.Size(345, 19)
        Me._Txt3_0.TabIndex = 164
        Me._Opt10_0.Checked = True
        Me._Opt10_0.Location = New System.Drawing.Point(64, 16)
        Me._Opt10_0.Name = "_Opt10_0"
        Me._Opt10_0.Size = New System.Drawing.Size(69, 21)
        Me._Opt10_0.TabIndex = 165
        Me._Opt10_0.TabStop = True
        Me._Opt10_0.Text = "信号名"
        Me._Opt10_1.Location = New System.Drawing.Point(156, 16)
        Me._Opt10_1.Name = "_Opt10_1"
        Me._Opt10_1.Size = New System.Drawing.Size(69, 21)
        Me._Opt10_1.TabIndex = 166
        Me._Opt10_1.Text = "参照名"
        Me._Opt10_2.Location = New System.Drawing.Point(252, 16)
        Me._Opt10_2.Name = "_Opt10_2"
        Me._Opt10_2.Size = New System.Drawing.Size(68, 21)
        Me._Opt10_2.TabIndex = 167
        Me._Opt10_2.Text = "端子名"
        Me._Label8_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
        Me._Label8_3.Location = New System.Drawing.Point(320, 8)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(117, 25)
        Me._Label8_3.TabIndex = 170
        Me._Label8_3.Text = "左にのみ大小記号が使用できます"
        Me._Opt9_0.Location = New System.Drawing.Point(130, 11)
        Me._Opt9_0.Name = "_Opt9_0"
        Me._Opt9_0.Size = New System.Drawing.Size(62, 23)
        Me._Opt9_0.TabIndex = 171
        Me._Opt9_0.Text = "有り"
        Me._Opt9_1.Checked = True
        Me._Opt9_1.Location = New System.Drawing.Point(260, 11)
        Me._Opt9_1.Name = "_Opt9_1"
        Me._Opt9_1.Size = New System.Drawing.Size(76, 23)
        Me._Opt9_1.TabIndex = 172
        Me._Opt9_1.TabStop = True
        Me._Opt9_1.Text = "無し"
        Me.F213.Controls.Add(Me._Txt7_0)
        Me.F213.Controls.Add(Me._Txt88_0)
        Me.F213.Controls.Add(Me._Txt7_1)
        Me.F213.Controls.Add(Me._Txt7_2)
        Me.F213.Controls.Add(Me._Txt7_3)
        Me.F213.Controls.Add(Me._Txt7_4)
        Me.F213.Controls.Add(Me._Txt7_5)
        Me.F213.Controls.Add(Me._Txt7_6)
        Me.F213.Controls.Add(Me._Txt7_7)
        Me.F213.Controls.Add(Me._Txt7_8)
        Me.F213.Controls.Add(Me._Txt7_9)
        Me.F213.Controls.Add(Me._Txt88_1)
        Me.F213.Controls.Add(Me._Txt88_2)
        Me.F213.Controls.Add(Me._Txt88_3)
        Me.F213.Controls.Add(Me._Txt88_4)
        Me.F213.Controls.Add(Me._Txt88_5)
        Me.F213.Controls.Add(Me._Txt88_6)
        Me.F213.Controls.Add(Me._Txt88_7)
        Me.F213.Controls.Add(Me._Txt88_8)
        Me.F213.Controls.Add(Me._Txt88_9)
        Me.F213.Controls.Add(Me._Opt8_0)
        Me.F213.Controls.Add(Me._Opt8_1)
        Me.F213.Controls.Add(Me._Opt8_2)
        Me.F213.Controls.Add(Me._Label7_0)
        Me.F213.Controls.Add(Me._Label7_1)
        Me.F213.Controls.Add(Me._Label7_2)
        Me.F213.Controls.Add(Me._Label7_3)
        Me.F213.Controls.Add(Me._Lb66_0)
        Me.F213.Controls.Add(Me._Lb55_0)
        Me.F213.Controls.Add(Me._Lb55_1)
        Me.F213.Controls.Add(Me._Lb55_2)
        Me.F213.Controls.Add(Me._Lb55_3)
        Me.F213.Controls.Add(Me._Lb55_4)
        Me.F213.Controls.Add(Me._Lb55_5)
        Me.F213.Controls.Add(Me._Lb55_6)
        Me.F213.Controls.Add(Me._Lb55_7)
        Me.F213.Controls.Add(Me._Lb55_8)
        Me.F213.Controls.Add(Me._Lb55_9)
        Me.F213.Controls.Add(Me._Label17_8)
        Me.F213.Controls.Add(Me._Label17_9)
        Me.F213.Controls.Add(Me._Label17_10)
        Me.F213.Controls.Add(Me._Label17_11)
        Me.F213.Controls.Add(Me._Lb66_1)
        Me.F213.Controls.Add(Me._Label17_12)
        Me.F213.Controls.Add(Me._Label17_15)
        Me.F213.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F213.Location = New System.Drawing.Point(6, 323)
        Me.F213.Name = "F213"
        Me.F213.Size = New System.Drawing.Size(461, 381)
        Me.F213.TabIndex = 173
        Me.F213.TabStop = False
        Me.F213.Text = "変更項目"
        Me._Txt7_0.AcceptsReturn = True
        Me._Txt7_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_0, CType(0, Short))
        Me._Txt7_0.Location = New System.Drawing.Point(40, 136)
        Me._Txt7_0.MaxLength = 0
        Me._Txt7_0.Name = "_Txt7_0"
        Me._Txt7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_0.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_0.TabIndex = 193
        Me._Txt88_0.AcceptsReturn = True
        Me._Txt88_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_0, CType(0, Short))
        Me._Txt88_0.Location = New System.Drawing.Point(240, 136)
        Me._Txt88_0.MaxLength = 0
        Me._Txt88_0.Name = "_Txt88_0"
        Me._Txt88_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_0.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_0.TabIndex = 192
        Me._Txt7_1.AcceptsReturn = True
        Me._Txt7_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_1, CType(1, Short))
        Me._Txt7_1.Location = New System.Drawing.Point(40, 160)
        Me._Txt7_1.MaxLength = 0
        Me._Txt7_1.Name = "_Txt7_1"
        Me._Txt7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_1.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_1.TabIndex = 191
        Me._Txt7_2.AcceptsReturn = True
        Me._Txt7_2.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_2, CType(2, Short))
        Me._Txt7_2.Location = New System.Drawing.Point(40, 184)
        Me._Txt7_2.MaxLength = 0
        Me._Txt7_2.Name = "_Txt7_2"
        Me._Txt7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_2.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_2.TabIndex = 190
        Me._Txt7_3.AcceptsReturn = True
        Me._Txt7_3.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_3, CType(3, Short))
        Me._Txt7_3.Location = New System.Drawing.Point(40, 208)
        Me._Txt7_3.MaxLength = 0
        Me._Txt7_3.Name = "_Txt7_3"
        Me._Txt7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_3.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_3.TabIndex = 189
        Me._Txt7_4.AcceptsReturn = True
        Me._Txt7_4.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_4, CType(4, Short))
        Me._Txt7_4.Location = New System.Drawing.Point(40, 232)
        Me._Txt7_4.MaxLength = 0
        Me._Txt7_4.Name = "_Txt7_4"
        Me._Txt7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_4.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_4.TabIndex = 188
        Me._Txt7_5.AcceptsReturn = True
        Me._Txt7_5.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_5, CType(5, Short))
        Me._Txt7_5.Location = New System.Drawing.Point(40, 256)
        Me._Txt7_5.MaxLength = 0
        Me._Txt7_5.Name = "_Txt7_5"
        Me._Txt7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_5.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_5.TabIndex = 187
        Me._Txt7_6.AcceptsReturn = True
        Me._Txt7_6.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_6, CType(6, Short))
        Me._Txt7_6.Location = New System.Drawing.Point(40, 280)
        Me._Txt7_6.MaxLength = 0
        Me._Txt7_6.Name = "_Txt7_6"
        Me._Txt7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_6.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_6.TabIndex = 186
        Me._Txt7_7.AcceptsReturn = True
        Me._Txt7_7.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_7, CType(7, Short))
        Me._Txt7_7.Location = New System.Drawing.Point(40, 304)
        Me._Txt7_7.MaxLength = 0
        Me._Txt7_7.Name = "_Txt7_7"
        Me._Txt7_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_7.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_7.TabIndex = 185
        Me._Txt7_8.AcceptsReturn = True
        Me._Txt7_8.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_8, CType(8, Short))
        Me._Txt7_8.Location = New System.Drawing.Point(40, 328)
        Me._Txt7_8.MaxLength = 0
        Me._Txt7_8.Name = "_Txt7_8"
        Me._Txt7_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_8.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_8.TabIndex = 184
        Me._Txt7_9.AcceptsReturn = True
        Me._Txt7_9.BackColor = System.Drawing.SystemColors.Window
        Me._Txt7_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt7_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt7_9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt7.SetIndex(Me._Txt7_9, CType(9, Short))
        Me._Txt7_9.Location = New System.Drawing.Point(40, 352)
        Me._Txt7_9.MaxLength = 0
        Me._Txt7_9.Name = "_Txt7_9"
        Me._Txt7_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt7_9.Size = New System.Drawing.Size(165, 19)
        Me._Txt7_9.TabIndex = 183
        Me._Txt88_1.AcceptsReturn = True
        Me._Txt88_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_1, CType(1, Short))
        Me._Txt88_1.Location = New System.Drawing.Point(240, 160)
        Me._Txt88_1.MaxLength = 0
        Me._Txt88_1.Name = "_Txt88_1"
        Me._Txt88_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_1.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_1.TabIndex = 182
        Me._Txt88_2.AcceptsReturn = True
        Me._Txt88_2.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_2, CType(2, Short))
        Me._Txt88_2.Location = New System.Drawing.Point(240, 184)
        Me._Txt88_2.MaxLength = 0
        Me._Txt88_2.Name = "_Txt88_2"
        Me._Txt88_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_2.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_2.TabIndex = 181
        Me._Txt88_3.AcceptsReturn = True
        Me._Txt88_3.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_3, CType(3, Short))
        Me._Txt88_3.Location = New System.Drawing.Point(240, 208)
        Me._Txt88_3.MaxLength = 0
        Me._Txt88_3.Name = "_Txt88_3"
        Me._Txt88_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_3.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_3.TabIndex = 180
        Me._Txt88_4.AcceptsReturn = True
        Me._Txt88_4.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_4, CType(4, Short))
        Me._Txt88_4.Location = New System.Drawing.Point(240, 232)
        Me._Txt88_4.MaxLength = 0
        Me._Txt88_4.Name = "_Txt88_4"
        Me._Txt88_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_4.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_4.TabIndex = 179
        Me._Txt88_5.AcceptsReturn = True
        Me._Txt88_5.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_5, CType(5, Short))
        Me._Txt88_5.Location = New System.Drawing.Point(240, 256)
        Me._Txt88_5.MaxLength = 0
        Me._Txt88_5.Name = "_Txt88_5"
        Me._Txt88_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_5.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_5.TabIndex = 178
        Me._Txt88_6.AcceptsReturn = True
        Me._Txt88_6.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_6, CType(6, Short))
        Me._Txt88_6.Location = New System.Drawing.Point(240, 280)
        Me._Txt88_6.MaxLength = 0
        Me._Txt88_6.Name = "_Txt88_6"
        Me._Txt88_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_6.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_6.TabIndex = 177
        Me._Txt88_7.AcceptsReturn = True
        Me._Txt88_7.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_7, CType(7, Short))
        Me._Txt88_7.Location = New System.Drawing.Point(240, 304)
        Me._Txt88_7.MaxLength = 0
        Me._Txt88_7.Name = "_Txt88_7"
        Me._Txt88_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_7.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_7.TabIndex = 176
        Me._Txt88_8.AcceptsReturn = True
        Me._Txt88_8.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_8, CType(8, Short))
        Me._Txt88_8.Location = New System.Drawing.Point(240, 328)
        Me._Txt88_8.MaxLength = 0
        Me._Txt88_8.Name = "_Txt88_8"
        Me._Txt88_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_8.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_8.TabIndex = 175
        Me._Txt88_9.AcceptsReturn = True
        Me._Txt88_9.BackColor = System.Drawing.SystemColors.Window
        Me._Txt88_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt88_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt88.SetIndex(Me._Txt88_9, CType(9, Short))
        Me._Txt88_9.Location = New System.Drawing.Point(240, 352)
        Me._Txt88_9.MaxLength = 0
        Me._Txt88_9.Name = "_Txt88_9"
        Me._Txt88_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt88_9.Size = New System.Drawing.Size(165, 19)
        Me._Txt88_9.TabIndex = 174
        Me._Opt8_0.Checked = True
        Me._Opt8_0.Location = New System.Drawing.Point(96, 11)
        Me._Opt8_0.Name = "_Opt8_0"
        Me._Opt8_0.Size = New System.Drawing.Size(78, 17)
        Me._Opt8_0.TabIndex = 194
        Me._Opt8_0.TabStop = True
        Me._Opt8_0.Text = "信号名"
        Me._Opt8_1.Location = New System.Drawing.Point(187, 11)
        Me._Opt8_1.Name = "_Opt8_1"
        Me._Opt8_1.Size = New System.Drawing.Size(74, 17)
        Me._Opt8_1.TabIndex = 195
        Me._Opt8_1.Text = "参照名"
        Me._Opt8_2.Location = New System.Drawing.Point(276, 11)
        Me._Opt8_2.Name = "_Opt8_2"
        Me._Opt8_2.Size = New System.Drawing.Size(81, 17)
        Me._Opt8_2.TabIndex = 196
        Me._Opt8_2.Text = "端子名"
        Me._Label7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.ForeColor = System.Drawing.Color.Blue
        Me.Label7.SetIndex(Me._Label7_0, CType(0, Short))
        Me._Label7_0.Location = New System.Drawing.Point(106, 120)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(111, 16)
        Me._Label7_0.TabIndex = 218
        Me._Label7_0.Text = "変更前"
        Me._Label7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.SetIndex(Me._Label7_1, CType(1, Short))
        Me._Label7_1.Location = New System.Drawing.Point(300, 120)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(111, 16)
        Me._Label7_1.TabIndex = 217
        Me._Label7_1.Text = "変更後"
        Me._Label7_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.ForeColor = System.Drawing.Color.Black
        Me.Label7.SetIndex(Me._Label7_2, CType(2, Short))
        Me._Label7_2.Location = New System.Drawing.Point(208, 140)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(29, 17)
        Me._Label7_2.TabIndex = 216
        Me._Label7_2.Text = "を"
        Me._Label7_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_3.ForeColor = System.Drawing.Color.Black
        Me.Label7.SetIndex(Me._Label7_3, CType(3, Short))
        Me._Label7_3.Location = New System.Drawing.Point(408, 140)
        Me._Label7_3.Name = "_Label7_3"
        Me._Label7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_3.Size = New System.Drawing.Size(27, 17)
        Me._Label7_3.TabIndex = 215
        Me._Label7_3.Text = "に"
        Me._Lb66_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lb66_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb66_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb66_0.Enabled = False
        Me._Lb66_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb66.SetIndex(Me._Lb66_0, CType(0, Short))
        Me._Lb66_0.Location = New System.Drawing.Point(436, 136)
        Me._Lb66_0.Name = "_Lb66_0"
        Me._Lb66_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb66_0.Size = New System.Drawing.Size(25, 25)
        Me._Lb66_0.TabIndex = 214
        Me._Lb66_0.Text = "前"
        Me._Lb66_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Lb55_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_0, CType(0, Short))
        Me._Lb55_0.Location = New System.Drawing.Point(12, 140)
        Me._Lb55_0.Name = "_Lb55_0"
        Me._Lb55_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_0.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_0.TabIndex = 213
        Me._Lb55_0.Text = "1"
        Me._Lb55_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_1, CType(1, Short))
        Me._Lb55_1.Location = New System.Drawing.Point(12, 164)
        Me._Lb55_1.Name = "_Lb55_1"
        Me._Lb55_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_1.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_1.TabIndex = 212
        Me._Lb55_1.Text = "2"
        Me._Lb55_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_2, CType(2, Short))
        Me._Lb55_2.Location = New System.Drawing.Point(12, 188)
        Me._Lb55_2.Name = "_Lb55_2"
        Me._Lb55_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_2.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_2.TabIndex = 211
        Me._Lb55_2.Text = "3"
        Me._Lb55_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_3, CType(3, Short))
        Me._Lb55_3.Location = New System.Drawing.Point(12, 212)
        Me._Lb55_3.Name = "_Lb55_3"
        Me._Lb55_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_3.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_3.TabIndex = 210
        Me._Lb55_3.Text = "4"
        Me._Lb55_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_4, CType(4, Short))
        Me._Lb55_4.Location = New System.Drawing.Point(12, 236)
        Me._Lb55_4.Name = "_Lb55_4"
        Me._Lb55_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_4.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_4.TabIndex = 209
        Me._Lb55_4.Text = "5"
        Me._Lb55_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_5.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_5, CType(5, Short))
        Me._Lb55_5.Location = New System.Drawing.Point(10, 260)
        Me._Lb55_5.Name = "_Lb55_5"
        Me._Lb55_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_5.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_5.TabIndex = 208
        Me._Lb55_5.Text = "6"
        Me._Lb55_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_6.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_6, CType(6, Short))
        Me._Lb55_6.Location = New System.Drawing.Point(12, 284)
        Me._Lb55_6.Name = "_Lb55_6"
        Me._Lb55_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_6.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_6.TabIndex = 207
        Me._Lb55_6.Text = "7"
        Me._Lb55_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_7.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_7, CType(7, Short))
        Me._Lb55_7.Location = New System.Drawing.Point(8, 308)
        Me._Lb55_7.Name = "_Lb55_7"
        Me._Lb55_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_7.Size = New System.Drawing.Size(29, 17)
        Me._Lb55_7.TabIndex = 206
        Me._Lb55_7.Text = "8"
        Me._Lb55_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_8.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_8, CType(8, Short))
        Me._Lb55_8.Location = New System.Drawing.Point(8, 332)
        Me._Lb55_8.Name = "_Lb55_8"
        Me._Lb55_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_8.Size = New System.Drawing.Size(29, 17)
        Me._Lb55_8.TabIndex = 205
        Me._Lb55_8.Text = "9"
        Me._Lb55_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lb55_9.BackColor = System.Drawing.SystemColors.Control
        Me._Lb55_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb55_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb55.SetIndex(Me._Lb55_9, CType(9, Short))
        Me._Lb55_9.Location = New System.Drawing.Point(12, 356)
        Me._Lb55_9.Name = "_Lb55_9"
        Me._Lb55_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb55_9.Size = New System.Drawing.Size(25, 17)
        Me._Lb55_9.TabIndex = 204
        Me._Lb55_9.Text = "10"
        Me._Lb55_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Label17_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_8, CType(8, Short))
        Me._Label17_8.Location = New System.Drawing.Point(11, 30)
        Me._Label17_8.Name = "_Label17_8"
        Me._Label17_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_8.Size = New System.Drawing.Size(441, 13)
        Me._Label17_8.TabIndex = 203
        Me._Label17_8.Text = "AB１  --> ""AB１""というデータが変更後の文字に変更"
        Me._Label17_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_9, CType(9, Short))
        Me._Label17_9.Location = New System.Drawing.Point(10, 45)
        Me._Label17_9.Name = "_Label17_9"
        Me._Label17_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_9.Size = New System.Drawing.Size(439, 13)
        Me._Label17_9.TabIndex = 202
        Me._Label17_9.Text = "AB% --> 先頭より文字部が""AB""というデータが変更後の文字に変更"
        Me._Label17_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_10, CType(10, Short))
        Me._Label17_10.Location = New System.Drawing.Point(12, 88)
        Me._Label17_10.Name = "_Label17_10"
        Me._Label17_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_10.Size = New System.Drawing.Size(443, 13)
        Me._Label17_10.TabIndex = 201
        Me._Label17_10.Text = "AB* --> 先頭より""AB""というデータが変更後の文字に変更"
        Me._Label17_11.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_11, CType(11, Short))
        Me._Label17_11.Location = New System.Drawing.Point(12, 103)
        Me._Label17_11.Name = "_Label17_11"
        Me._Label17_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_11.Size = New System.Drawing.Size(445, 13)
        Me._Label17_11.TabIndex = 200
        Me._Label17_11.Text = "*AB* --> 間にある""AB""が変更後の文字に変更"
        Me._Lb66_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lb66_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb66_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb66_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb66.SetIndex(Me._Lb66_1, CType(1, Short))
        Me._Lb66_1.Location = New System.Drawing.Point(436, 344)
        Me._Lb66_1.Name = "_Lb66_1"
        Me._Lb66_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb66_1.Size = New System.Drawing.Size(25, 25)
        Me._Lb66_1.TabIndex = 199
        Me._Lb66_1.Text = "次"
        Me._Lb66_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label17_12.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_12, CType(12, Short))
        Me._Label17_12.Location = New System.Drawing.Point(10, 60)
        Me._Label17_12.Name = "_Label17_12"
        Me._Label17_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_12.Size = New System.Drawing.Size(437, 13)
        Me._Label17_12.TabIndex = 198
        Me._Label17_12.Text = "        変更後に@137をセットするとAB1は137に、AB10は146になります"
        Me._Label17_15.BackColor = System.Drawing.SystemColors.Control
        Me._Label17_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.SetIndex(Me._Label17_15, CType(15, Short))
        Me._Label17_15.Location = New System.Drawing.Point(10, 73)
        Me._Label17_15.Name = "_Label17_15"
        Me._Label17_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_15.Size = New System.Drawing.Size(437, 13)
        Me._Label17_15.TabIndex = 197
        Me._Label17_15.Text = "        変更後にA@101をセットするとAB1はA101に、AB10はA110になります"
        Me.F212.Controls.Add(Me._Txt2_0)
        Me.F212.Controls.Add(Me._Txt2_1)
        Me.F212.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F212.Location = New System.Drawing.Point(6, 52)
        Me.F212.Name = "F212"
        Me.F212.Size = New System.Drawing.Size(461, 85)
        Me.F212.TabIndex = 219
        Me.F212.TabStop = False
        Me.F212.Text = "コメント"
        Me._Txt2_0.AcceptsReturn = True
        Me._Txt2_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt2_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt2_0.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt2.SetIndex(Me._Txt2_0, CType(0, Short))
        Me._Txt2_0.Location = New System.Drawing.Point(12, 24)
        Me._Txt2_0.MaxLength = 0
        Me._Txt2_0.Name = "_Txt2_0"
        Me._Txt2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt2_0.Size = New System.Drawing.Size(441, 19)
        Me._Txt2_0.TabIndex = 221
        Me._Txt2_1.AcceptsReturn = True
        Me._Txt2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt2_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt2_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt2.SetIndex(Me._Txt2_1, CType(1, Short))
        Me._Txt2_1.Location = New System.Drawing.Point(12, 52)
        Me._Txt2_1.MaxLength = 0
        Me._Txt2_1.Name = "_Txt2_1"
        Me._Txt2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt2_1.Size = New System.Drawing.Size(441, 19)
        Me._Txt2_1.TabIndex = 220
        Me._Cmd144_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd144_0.Location = New System.Drawing.Point(6, 706)
        Me._Cmd144_0.Name = "_Cmd144_0"
        Me._Cmd144_0.Size = New System.Drawing.Size(115, 37)
        Me._Cmd144_0.TabIndex = 222
        Me._Cmd144_0.Text = "パラメータ保存"
        Me._Cmd144_0.UseVisualStyleBackColor = False
        Me._Cmd144_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd144_1.Location = New System.Drawing.Point(246, 706)
        Me._Cmd144_1.Name = "_Cmd144_1"
        Me._Cmd144_1.Size = New System.Drawing.Size(63, 37)
        Me._Cmd144_1.TabIndex = 223
        Me._Cmd144_1.Text = "印 刷"
        Me._Cmd144_1.UseVisualStyleBackColor = False
        Me._Cmd144_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd144_3.ForeColor = System.Drawing.Color.Red
        Me._Cmd144_3.Location = New System.Drawing.Point(378, 706)
        Me._Cmd144_3.Name = "_Cmd144_3"
        Me._Cmd144_3.Size = New System.Drawing.Size(89, 37)
        Me._Cmd144_3.TabIndex = 224
        Me._Cmd144_3.Text = "キャンセル"
        Me._Cmd144_3.UseVisualStyleBackColor = False
        Me._Cmd144_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd144_2.Location = New System.Drawing.Point(312, 706)
        Me._Cmd144_2.Name = "_Cmd144_2"
        Me._Cmd144_2.Size = New System.Drawing.Size(63, 37)
        Me._Cmd144_2.TabIndex = 225
        Me._Cmd144_2.Text = "実 行"
        Me._Cmd144_2.UseVisualStyleBackColor = False
        Me._Cmd144_4.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd144_4.Location = New System.Drawing.Point(126, 706)
        Me._Cmd144_4.Name = "_Cmd144_4"
        Me._Cmd144_4.Size = New System.Drawing.Size(115, 37)
        Me._Cmd144_4.TabIndex = 229
        Me._Cmd144_4.Text = "パラメータ読込"
        Me._Cmd144_4.UseVisualStyleBackColor = False
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_0, CType(0, Short))
        Me._Label5_0.Location = New System.Drawing.Point(26, 20)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(394, 17)
        Me._Label5_0.TabIndex = 227
        Me._Label5_0.Text = "信号名、参照名、端子名を同時に変更は出来ません。"
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_1, CType(1, Short))
        Me._Label5_1.Location = New System.Drawing.Point(26, 36)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(394, 17)
        Me._Label5_1.TabIndex = 226
        Me._Label5_1.Text = "パラメータ（ファイル）を分けて登録し実行して下さい。"
        Me.F26.Controls.Add(Me.Kinsi_CLR)
        Me.F26.Controls.Add(Me._SSCommand10_0)
        Me.F26.Controls.Add(Me._SSCommand10_1)
        Me.F26.Controls.Add(Me._SSCommand10_2)
        Me.F26.Controls.Add(Me._SSCommand10_3)
        Me.F26.Controls.Add(Me._BankFnm_1)
        Me.F26.Controls.Add(Me._BankFnm_0)
        Me.F26.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F26.ForeColor = System.Drawing.Color.Black
        Me.F26.Location = New System.Drawing.Point(452, 507)
        Me.F26.Name = "F26"
        Me.F26.Size = New System.Drawing.Size(719, 178)
        Me.F26.TabIndex = 269
        Me.F26.TabStop = False
        Me.F26.Text = "バンクの設定ファイル入力"
        Me.F26.Visible = False
        Me.Kinsi_CLR.AutoSize = True
        Me.Kinsi_CLR.Location = New System.Drawing.Point(6, 98)
        Me.Kinsi_CLR.Name = "Kinsi_CLR"
        Me.Kinsi_CLR.Size = New System.Drawing.Size(220, 16)
        Me.Kinsi_CLR.TabIndex = 277
        Me.Kinsi_CLR.Text = "設定済のピンスワップ禁止を全クリアーする"
        Me.Kinsi_CLR.UseVisualStyleBackColor = True
        Me._SSCommand10_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand10_0.Location = New System.Drawing.Point(6, 26)
        Me._SSCommand10_0.Name = "_SSCommand10_0"
        Me._SSCommand10_0.Size = New System.Drawing.Size(109, 25)
        Me._SSCommand10_0.TabIndex = 270
        Me._SSCommand10_0.Text = "ファイル指定"
        Me._SSCommand10_0.UseVisualStyleBackColor = False
        Me._SSCommand10_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand10_1.Location = New System.Drawing.Point(6, 56)
        Me._SSCommand10_1.Name = "_SSCommand10_1"
        Me._SSCommand10_1.Size = New System.Drawing.Size(109, 25)
        Me._SSCommand10_1.TabIndex = 272
        Me._SSCommand10_1.Text = "ファイル表示"
        Me._SSCommand10_1.UseVisualStyleBackColor = False
        Me._SSCommand10_2.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand10_2.Location = New System.Drawing.Point(241, 131)
        Me._SSCommand10_2.Name = "_SSCommand10_2"
        Me._SSCommand10_2.Size = New System.Drawing.Size(109, 25)
        Me._SSCommand10_2.TabIndex = 273
        Me._SSCommand10_2.Text = "実  行"
        Me._SSCommand10_2.UseVisualStyleBackColor = False
        Me._SSCommand10_3.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand10_3.ForeColor = System.Drawing.Color.Red
        Me._SSCommand10_3.Location = New System.Drawing.Point(493, 131)
        Me._SSCommand10_3.Name = "_SSCommand10_3"
        Me._SSCommand10_3.Size = New System.Drawing.Size(109, 25)
        Me._SSCommand10_3.TabIndex = 275
        Me._SSCommand10_3.Text = "キャンセル"
        Me._SSCommand10_3.UseVisualStyleBackColor = False
        Me._BankFnm_1.BackColor = System.Drawing.SystemColors.Control
        Me._BankFnm_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._BankFnm_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankFnm.SetIndex(Me._BankFnm_1, CType(1, Short))
        Me._BankFnm_1.Location = New System.Drawing.Point(124, 54)
        Me._BankFnm_1.Name = "_BankFnm_1"
        Me._BankFnm_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BankFnm_1.Size = New System.Drawing.Size(593, 17)
        Me._BankFnm_1.TabIndex = 276
        Me._BankFnm_1.Text = "フォーマット：　1行目は部品名称のみ。　2行目以降は　バンク名，端子番号が続きます"
        Me._BankFnm_0.BackColor = System.Drawing.SystemColors.Control
        Me._BankFnm_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._BankFnm_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._BankFnm_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankFnm.SetIndex(Me._BankFnm_0, CType(0, Short))
        Me._BankFnm_0.Location = New System.Drawing.Point(118, 28)
        Me._BankFnm_0.Name = "_BankFnm_0"
        Me._BankFnm_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BankFnm_0.Size = New System.Drawing.Size(595, 23)
        Me._BankFnm_0.TabIndex = 271
        Me.F22.Controls.Add(Me._SSCommand1_0)
        Me.F22.Controls.Add(Me._Opt12_0)
        Me.F22.Controls.Add(Me.T6)
        Me.F22.Controls.Add(Me._Opt12_1)
        Me.F22.Controls.Add(Me._Opt12_2)
        Me.F22.Controls.Add(Me._SSCommand1_1)
        Me.F22.Controls.Add(Me._Label9_1)
        Me.F22.Controls.Add(Me._Label9_0)
        Me.F22.Controls.Add(Me.ShapeContainer3)
        Me.F22.Location = New System.Drawing.Point(512, 240)
        Me.F22.Name = "F22"
        Me.F22.Size = New System.Drawing.Size(175, 228)
        Me.F22.TabIndex = 230
        Me.F22.TabStop = False
        Me.F22.Visible = False
        Me._SSCommand1_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand1_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSCommand1_0.Location = New System.Drawing.Point(50, 149)
        Me._SSCommand1_0.Name = "_SSCommand1_0"
        Me._SSCommand1_0.Size = New System.Drawing.Size(84, 31)
        Me._SSCommand1_0.TabIndex = 235
        Me._SSCommand1_0.Text = "終　了"
        Me._SSCommand1_0.UseVisualStyleBackColor = False
        Me._Opt12_0.Location = New System.Drawing.Point(8, 15)
        Me._Opt12_0.Name = "_Opt12_0"
        Me._Opt12_0.Size = New System.Drawing.Size(113, 25)
        Me._Opt12_0.TabIndex = 232
        Me._Opt12_0.TabStop = True
        Me._Opt12_0.Text = "未設定"
        Me.T6.AcceptsReturn = True
        Me.T6.BackColor = System.Drawing.SystemColors.Window
        Me.T6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.T6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T6.Location = New System.Drawing.Point(128, 78)
        Me.T6.MaxLength = 0
        Me.T6.Name = "T6"
        Me.T6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T6.Size = New System.Drawing.Size(37, 23)
        Me.T6.TabIndex = 231
        Me._Opt12_1.Location = New System.Drawing.Point(8, 38)
        Me._Opt12_1.Name = "_Opt12_1"
        Me._Opt12_1.Size = New System.Drawing.Size(95, 19)
        Me._Opt12_1.TabIndex = 233
        Me._Opt12_1.Text = "変更禁止"
        Me._Opt12_2.Location = New System.Drawing.Point(8, 58)
        Me._Opt12_2.Name = "_Opt12_2"
        Me._Opt12_2.Size = New System.Drawing.Size(155, 19)
        Me._Opt12_2.TabIndex = 234
        Me._Opt12_2.Text = "グループ内変更指定"
        Me._SSCommand1_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSCommand1_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSCommand1_1.Location = New System.Drawing.Point(3, 192)
        Me._SSCommand1_1.Name = "_SSCommand1_1"
        Me._SSCommand1_1.Size = New System.Drawing.Size(170, 30)
        Me._SSCommand1_1.TabIndex = 255
        Me._SSCommand1_1.Text = "全データクリアー"
        Me._SSCommand1_1.UseVisualStyleBackColor = False
        Me._Label9_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label9_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_1, CType(1, Short))
        Me._Label9_1.Location = New System.Drawing.Point(8, 82)
        Me._Label9_1.Name = "_Label9_1"
        Me._Label9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_1.Size = New System.Drawing.Size(121, 19)
        Me._Label9_1.TabIndex = 237
        Me._Label9_1.Text = "グループ番号(1-250)"
        Me._Label9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label9_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.SetIndex(Me._Label9_0, CType(0, Short))
    End Sub
End Class
