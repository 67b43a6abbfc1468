<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pincnv
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _OptMD_0 As System.Windows.Forms.RadioButton
	Public WithEvents _OptMD_1 As System.Windows.Forms.RadioButton
	Public WithEvents F3D7 As System.Windows.Forms.GroupBox
	Public WithEvents Cmd3 As System.Windows.Forms.Button
	Public WithEvents Cmd2 As System.Windows.Forms.Button
	Public WithEvents Cmd1 As System.Windows.Forms.Button
	Public WithEvents _Opt3D1_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt3D1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt3D1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt3D1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Txt3 As System.Windows.Forms.TextBox
	Public WithEvents Txt2 As System.Windows.Forms.TextBox
	Public WithEvents Lbl4 As System.Windows.Forms.Label
	Public WithEvents Lbl3 As System.Windows.Forms.Label
	Public WithEvents F3D3 As System.Windows.Forms.GroupBox
	Public WithEvents Lbl2 As System.Windows.Forms.Label
	Public WithEvents F3D2 As System.Windows.Forms.GroupBox
	Public WithEvents _Cmd7_0 As System.Windows.Forms.Button
	Public WithEvents _Opt5_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt5_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt5_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Cmd7_1 As System.Windows.Forms.Button
	Public WithEvents F3D6 As System.Windows.Forms.GroupBox
	Public WithEvents Opt5 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F3D2 = New System.Windows.Forms.GroupBox
        Me.F3D7 = New System.Windows.Forms.GroupBox
        Me._OptMD_0 = New System.Windows.Forms.RadioButton
        Me._OptMD_1 = New System.Windows.Forms.RadioButton
        Me.Cmd3 = New System.Windows.Forms.Button
        Me.Cmd2 = New System.Windows.Forms.Button
        Me.Cmd1 = New System.Windows.Forms.Button
        Me._Opt3D1_3 = New System.Windows.Forms.RadioButton
        Me._Opt3D1_2 = New System.Windows.Forms.RadioButton
        Me._Opt3D1_1 = New System.Windows.Forms.RadioButton
        Me._Opt3D1_0 = New System.Windows.Forms.RadioButton
        Me.F3D3 = New System.Windows.Forms.GroupBox
        Me.Txt3 = New System.Windows.Forms.TextBox
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me.Lbl4 = New System.Windows.Forms.Label
        Me.Lbl3 = New System.Windows.Forms.Label
        Me.Lbl2 = New System.Windows.Forms.Label
        Me.F3D6 = New System.Windows.Forms.GroupBox
        Me._Cmd7_0 = New System.Windows.Forms.Button
        Me._Opt5_2 = New System.Windows.Forms.RadioButton
        Me._Opt5_1 = New System.Windows.Forms.RadioButton
        Me._Opt5_0 = New System.Windows.Forms.RadioButton
        Me._Cmd7_1 = New System.Windows.Forms.Button
        Me.Opt5 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.F3D2.SuspendLayout()
        Me.F3D7.SuspendLayout()
        Me.F3D3.SuspendLayout()
        Me.F3D6.SuspendLayout()
        CType(Me.Opt5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'F3D2
        '
        Me.F3D2.BackColor = System.Drawing.SystemColors.Control
        Me.F3D2.Controls.Add(Me.F3D7)
        Me.F3D2.Controls.Add(Me.Cmd3)
        Me.F3D2.Controls.Add(Me.Cmd2)
        Me.F3D2.Controls.Add(Me.Cmd1)
        Me.F3D2.Controls.Add(Me._Opt3D1_3)
        Me.F3D2.Controls.Add(Me._Opt3D1_2)
        Me.F3D2.Controls.Add(Me._Opt3D1_1)
        Me.F3D2.Controls.Add(Me._Opt3D1_0)
        Me.F3D2.Controls.Add(Me.F3D3)
        Me.F3D2.Controls.Add(Me.Lbl2)
        Me.F3D2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D2.Location = New System.Drawing.Point(8, 169)
        Me.F3D2.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D2.Name = "F3D2"
        Me.F3D2.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D2.Size = New System.Drawing.Size(605, 285)
        Me.F3D2.TabIndex = 14
        Me.F3D2.TabStop = False
        Me.F3D2.Visible = False
        '
        'F3D7
        '
        Me.F3D7.Controls.Add(Me._OptMD_0)
        Me.F3D7.Controls.Add(Me._OptMD_1)
        Me.F3D7.Location = New System.Drawing.Point(20, 144)
        Me.F3D7.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D7.Name = "F3D7"
        Me.F3D7.Padding = New System.Windows.Forms.Padding(2)
        Me.F3D7.Size = New System.Drawing.Size(440, 43)
        Me.F3D7.TabIndex = 31
        Me.F3D7.TabStop = False
        '
        '_OptMD_0
        '
        Me._OptMD_0.Location = New System.Drawing.Point(4, 16)
        Me._OptMD_0.Margin = New System.Windows.Forms.Padding(2)
        Me._OptMD_0.Name = "_OptMD_0"
        Me._OptMD_0.Size = New System.Drawing.Size(185, 18)
        Me._OptMD_0.TabIndex = 32
        Me._OptMD_0.Text = "部分変更"
        '
        '_OptMD_1
        '
        Me._OptMD_1.Location = New System.Drawing.Point(193, 16)
        Me._OptMD_1.Margin = New System.Windows.Forms.Padding(2)
        Me._OptMD_1.Name = "_OptMD_1"
        Me._OptMD_1.Size = New System.Drawing.Size(184, 18)
        Me._OptMD_1.TabIndex = 33
        Me._OptMD_1.Text = "全体変更"
        '
        'Cmd3
        '
        Me.Cmd3.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd3.ForeColor = System.Drawing.Color.Red
        Me.Cmd3.Location = New System.Drawing.Point(470, 221)
        Me.Cmd3.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd3.Name = "Cmd3"
        Me.Cmd3.Size = New System.Drawing.Size(75, 38)
        Me.Cmd3.TabIndex = 30
        Me.Cmd3.Text = "終  了"
        Me.Cmd3.UseVisualStyleBackColor = False
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd2.Location = New System.Drawing.Point(468, 148)
        Me.Cmd2.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(135, 43)
        Me.Cmd2.TabIndex = 29
        Me.Cmd2.Text = "デ－タ表示・印刷"
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        'Cmd1
        '
        Me.Cmd1.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd1.Location = New System.Drawing.Point(470, 75)
        Me.Cmd1.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(75, 39)
        Me.Cmd1.TabIndex = 28
        Me.Cmd1.Text = "実  行"
        Me.Cmd1.UseVisualStyleBackColor = False
        '
        '_Opt3D1_3
        '
        Me._Opt3D1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3D1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3D1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt3D1_3.Location = New System.Drawing.Point(20, 107)
        Me._Opt3D1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3D1_3.Name = "_Opt3D1_3"
        Me._Opt3D1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3D1_3.Size = New System.Drawing.Size(446, 22)
        Me._Opt3D1_3.TabIndex = 23
        Me._Opt3D1_3.TabStop = True
        Me._Opt3D1_3.Text = "端子番号変換  １２Ａ－－＞Ａ１２"
        Me._Opt3D1_3.UseVisualStyleBackColor = False
        '
        '_Opt3D1_2
        '
        Me._Opt3D1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3D1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3D1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt3D1_2.Location = New System.Drawing.Point(20, 75)
        Me._Opt3D1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3D1_2.Name = "_Opt3D1_2"
        Me._Opt3D1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3D1_2.Size = New System.Drawing.Size(434, 25)
        Me._Opt3D1_2.TabIndex = 22
        Me._Opt3D1_2.TabStop = True
        Me._Opt3D1_2.Text = "端子番号変更"
        Me._Opt3D1_2.UseVisualStyleBackColor = False
        '
        '_Opt3D1_1
        '
        Me._Opt3D1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3D1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3D1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt3D1_1.Location = New System.Drawing.Point(20, 46)
        Me._Opt3D1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3D1_1.Name = "_Opt3D1_1"
        Me._Opt3D1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3D1_1.Size = New System.Drawing.Size(399, 25)
        Me._Opt3D1_1.TabIndex = 21
        Me._Opt3D1_1.TabStop = True
        Me._Opt3D1_1.Text = "参照名変更"
        Me._Opt3D1_1.UseVisualStyleBackColor = False
        '
        '_Opt3D1_0
        '
        Me._Opt3D1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3D1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3D1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt3D1_0.Location = New System.Drawing.Point(20, 17)
        Me._Opt3D1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3D1_0.Name = "_Opt3D1_0"
        Me._Opt3D1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3D1_0.Size = New System.Drawing.Size(419, 25)
        Me._Opt3D1_0.TabIndex = 20
        Me._Opt3D1_0.TabStop = True
        Me._Opt3D1_0.Text = "信号名変更"
        Me._Opt3D1_0.UseVisualStyleBackColor = False
        '
        'F3D3
        '
        Me.F3D3.BackColor = System.Drawing.SystemColors.Control
        Me.F3D3.Controls.Add(Me.Txt3)
        Me.F3D3.Controls.Add(Me.Txt2)
        Me.F3D3.Controls.Add(Me.Lbl4)
        Me.F3D3.Controls.Add(Me.Lbl3)
        Me.F3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D3.Location = New System.Drawing.Point(20, 191)
        Me.F3D3.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D3.Name = "F3D3"
        Me.F3D3.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D3.Size = New System.Drawing.Size(441, 75)
        Me.F3D3.TabIndex = 15
        Me.F3D3.TabStop = False
        '
        'Txt3
        '
        Me.Txt3.AcceptsReturn = True
        Me.Txt3.BackColor = System.Drawing.SystemColors.Window
        Me.Txt3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt3.Location = New System.Drawing.Point(141, 39)
        Me.Txt3.Margin = New System.Windows.Forms.Padding(2)
        Me.Txt3.MaxLength = 0
        Me.Txt3.Name = "Txt3"
        Me.Txt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt3.Size = New System.Drawing.Size(291, 22)
        Me.Txt3.TabIndex = 19
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.Location = New System.Drawing.Point(141, 17)
        Me.Txt2.Margin = New System.Windows.Forms.Padding(2)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(291, 22)
        Me.Txt2.TabIndex = 18
        '
        'Lbl4
        '
        Me.Lbl4.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl4.Location = New System.Drawing.Point(4, 39)
        Me.Lbl4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Lbl4.Name = "Lbl4"
        Me.Lbl4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl4.Size = New System.Drawing.Size(133, 22)
        Me.Lbl4.TabIndex = 17
        Me.Lbl4.Text = "新文字列"
        Me.Lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl3
        '
        Me.Lbl3.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl3.Location = New System.Drawing.Point(7, 17)
        Me.Lbl3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Lbl3.Name = "Lbl3"
        Me.Lbl3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl3.Size = New System.Drawing.Size(130, 20)
        Me.Lbl3.TabIndex = 16
        Me.Lbl3.Text = "旧文字列"
        Me.Lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl2
        '
        Me.Lbl2.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl2.Location = New System.Drawing.Point(59, 27)
        Me.Lbl2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Lbl2.Name = "Lbl2"
        Me.Lbl2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl2.Size = New System.Drawing.Size(150, 11)
        Me.Lbl2.TabIndex = 24
        '
        'F3D6
        '
        Me.F3D6.BackColor = System.Drawing.SystemColors.Control
        Me.F3D6.Controls.Add(Me._Cmd7_0)
        Me.F3D6.Controls.Add(Me._Opt5_2)
        Me.F3D6.Controls.Add(Me._Opt5_1)
        Me.F3D6.Controls.Add(Me._Opt5_0)
        Me.F3D6.Controls.Add(Me._Cmd7_1)
        Me.F3D6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D6.Location = New System.Drawing.Point(8, 4)
        Me.F3D6.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D6.Name = "F3D6"
        Me.F3D6.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D6.Size = New System.Drawing.Size(605, 161)
        Me.F3D6.TabIndex = 0
        Me.F3D6.TabStop = False
        Me.F3D6.Text = "変換ファイル指定"
        Me.F3D6.Visible = False
        '
        '_Cmd7_0
        '
        Me._Cmd7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_0.Location = New System.Drawing.Point(187, 122)
        Me._Cmd7_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd7_0.Name = "_Cmd7_0"
        Me._Cmd7_0.Size = New System.Drawing.Size(82, 30)
        Me._Cmd7_0.TabIndex = 26
        Me._Cmd7_0.Text = "設  定"
        Me._Cmd7_0.UseVisualStyleBackColor = False
        '
        '_Opt5_2
        '
        Me._Opt5_2.BackColor = System.Drawing.SystemColors.Control
        Me._Opt5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.SetIndex(Me._Opt5_2, CType(2, Short))
        Me._Opt5_2.Location = New System.Drawing.Point(20, 74)
        Me._Opt5_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt5_2.Name = "_Opt5_2"
        Me._Opt5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt5_2.Size = New System.Drawing.Size(567, 29)
        Me._Opt5_2.TabIndex = 3
        Me._Opt5_2.TabStop = True
        Me._Opt5_2.Text = "別ファイル名"
        Me._Opt5_2.UseVisualStyleBackColor = False
        '
        '_Opt5_1
        '
        Me._Opt5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.SetIndex(Me._Opt5_1, CType(1, Short))
        Me._Opt5_1.Location = New System.Drawing.Point(20, 50)
        Me._Opt5_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt5_1.Name = "_Opt5_1"
        Me._Opt5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt5_1.Size = New System.Drawing.Size(579, 23)
        Me._Opt5_1.TabIndex = 1
        Me._Opt5_1.TabStop = True
        Me._Opt5_1.Text = "送信"
        Me._Opt5_1.UseVisualStyleBackColor = False
        '
        '_Opt5_0
        '
        Me._Opt5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.SetIndex(Me._Opt5_0, CType(0, Short))
        Me._Opt5_0.Location = New System.Drawing.Point(20, 26)
        Me._Opt5_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt5_0.Name = "_Opt5_0"
        Me._Opt5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt5_0.Size = New System.Drawing.Size(579, 22)
        Me._Opt5_0.TabIndex = 2
        Me._Opt5_0.TabStop = True
        Me._Opt5_0.Text = "中間"
        Me._Opt5_0.UseVisualStyleBackColor = False
        '
        '_Cmd7_1
        '
        Me._Cmd7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd7_1.Location = New System.Drawing.Point(369, 122)
        Me._Cmd7_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd7_1.Name = "_Cmd7_1"
        Me._Cmd7_1.Size = New System.Drawing.Size(101, 30)
        Me._Cmd7_1.TabIndex = 27
        Me._Cmd7_1.Text = "キャンセル"
        Me._Cmd7_1.UseVisualStyleBackColor = False
        '
        'Pincnv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(626, 458)
        Me.ControlBox = False
        Me.Controls.Add(Me.F3D2)
        Me.Controls.Add(Me.F3D6)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(70, 31)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Pincnv"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "中間、送信ファイルの変更"
        Me.F3D2.ResumeLayout(False)
        Me.F3D7.ResumeLayout(False)
        Me.F3D3.ResumeLayout(False)
        Me.F3D3.PerformLayout()
        Me.F3D6.ResumeLayout(False)
        CType(Me.Opt5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
