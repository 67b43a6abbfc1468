<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tyukan
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents _Cmd2_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd2_1 As System.Windows.Forms.Button
	Public WithEvents L8 As System.Windows.Forms.Label
	Public WithEvents L7 As System.Windows.Forms.Label
	Public WithEvents L6 As System.Windows.Forms.Label
	Public WithEvents L5 As System.Windows.Forms.Label
	Public WithEvents F3D3 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd1_1 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_2 As System.Windows.Forms.Button
	Public WithEvents L3 As System.Windows.Forms.Label
	Public WithEvents L2 As System.Windows.Forms.Label
	Public WithEvents L1 As System.Windows.Forms.Label
	Public WithEvents F3D1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.F3D3 = New System.Windows.Forms.GroupBox
        Me._Cmd2_0 = New System.Windows.Forms.Button
        Me._Cmd2_1 = New System.Windows.Forms.Button
        Me.L8 = New System.Windows.Forms.Label
        Me.L7 = New System.Windows.Forms.Label
        Me.L6 = New System.Windows.Forms.Label
        Me.L5 = New System.Windows.Forms.Label
        Me.F3D1 = New System.Windows.Forms.GroupBox
        Me._Cmd1_1 = New System.Windows.Forms.Button
        Me._Cmd1_0 = New System.Windows.Forms.Button
        Me._Cmd1_2 = New System.Windows.Forms.Button
        Me.L3 = New System.Windows.Forms.Label
        Me.L2 = New System.Windows.Forms.Label
        Me.L1 = New System.Windows.Forms.Label
        Me.F3D3.SuspendLayout()
        Me.F3D1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 400
        '
        'F3D3
        '
        Me.F3D3.BackColor = System.Drawing.SystemColors.Control
        Me.F3D3.Controls.Add(Me._Cmd2_0)
        Me.F3D3.Controls.Add(Me._Cmd2_1)
        Me.F3D3.Controls.Add(Me.L8)
        Me.F3D3.Controls.Add(Me.L7)
        Me.F3D3.Controls.Add(Me.L6)
        Me.F3D3.Controls.Add(Me.L5)
        Me.F3D3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D3.Location = New System.Drawing.Point(1, 152)
        Me.F3D3.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D3.Name = "F3D3"
        Me.F3D3.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D3.Size = New System.Drawing.Size(783, 165)
        Me.F3D3.TabIndex = 4
        Me.F3D3.TabStop = False
        Me.F3D3.Visible = False
        '
        '_Cmd2_0
        '
        Me._Cmd2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_0.Location = New System.Drawing.Point(226, 126)
        Me._Cmd2_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd2_0.Name = "_Cmd2_0"
        Me._Cmd2_0.Size = New System.Drawing.Size(197, 33)
        Me._Cmd2_0.TabIndex = 12
        Me._Cmd2_0.Text = "エラ－表示・印刷"
        Me._Cmd2_0.UseVisualStyleBackColor = False
        '
        '_Cmd2_1
        '
        Me._Cmd2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd2_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd2_1.Location = New System.Drawing.Point(577, 126)
        Me._Cmd2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd2_1.Name = "_Cmd2_1"
        Me._Cmd2_1.Size = New System.Drawing.Size(94, 33)
        Me._Cmd2_1.TabIndex = 13
        Me._Cmd2_1.Text = "終 了"
        Me._Cmd2_1.UseVisualStyleBackColor = False
        '
        'L8
        '
        Me.L8.BackColor = System.Drawing.SystemColors.Control
        Me.L8.Cursor = System.Windows.Forms.Cursors.Default
        Me.L8.ForeColor = System.Drawing.Color.Red
        Me.L8.Location = New System.Drawing.Point(149, 62)
        Me.L8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L8.Name = "L8"
        Me.L8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L8.Size = New System.Drawing.Size(49, 17)
        Me.L8.TabIndex = 8
        Me.L8.Text = "0"
        Me.L8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L7
        '
        Me.L7.BackColor = System.Drawing.SystemColors.Control
        Me.L7.Cursor = System.Windows.Forms.Cursors.Default
        Me.L7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L7.Location = New System.Drawing.Point(144, 39)
        Me.L7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L7.Name = "L7"
        Me.L7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L7.Size = New System.Drawing.Size(54, 17)
        Me.L7.TabIndex = 7
        Me.L7.Text = "0"
        Me.L7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L6
        '
        Me.L6.AutoSize = True
        Me.L6.BackColor = System.Drawing.SystemColors.Control
        Me.L6.Cursor = System.Windows.Forms.Cursors.Default
        Me.L6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L6.Location = New System.Drawing.Point(11, 64)
        Me.L6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L6.Name = "L6"
        Me.L6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L6.Size = New System.Drawing.Size(81, 15)
        Me.L6.TabIndex = 6
        Me.L6.Text = "エラ－件数："
        Me.L6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L5
        '
        Me.L5.AutoSize = True
        Me.L5.BackColor = System.Drawing.SystemColors.Control
        Me.L5.Cursor = System.Windows.Forms.Cursors.Default
        Me.L5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L5.Location = New System.Drawing.Point(11, 36)
        Me.L5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L5.Name = "L5"
        Me.L5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L5.Size = New System.Drawing.Size(112, 15)
        Me.L5.TabIndex = 5
        Me.L5.Text = "出力デ－タ件数："
        Me.L5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'F3D1
        '
        Me.F3D1.BackColor = System.Drawing.SystemColors.Control
        Me.F3D1.Controls.Add(Me._Cmd1_1)
        Me.F3D1.Controls.Add(Me._Cmd1_0)
        Me.F3D1.Controls.Add(Me._Cmd1_2)
        Me.F3D1.Controls.Add(Me.L3)
        Me.F3D1.Controls.Add(Me.L2)
        Me.F3D1.Controls.Add(Me.L1)
        Me.F3D1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D1.Location = New System.Drawing.Point(1, 1)
        Me.F3D1.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D1.Name = "F3D1"
        Me.F3D1.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D1.Size = New System.Drawing.Size(783, 147)
        Me.F3D1.TabIndex = 0
        Me.F3D1.TabStop = False
        Me.F3D1.Visible = False
        '
        '_Cmd1_1
        '
        Me._Cmd1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_1.Location = New System.Drawing.Point(313, 103)
        Me._Cmd1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_1.Name = "_Cmd1_1"
        Me._Cmd1_1.Size = New System.Drawing.Size(247, 33)
        Me._Cmd1_1.TabIndex = 9
        Me._Cmd1_1.Text = "送信ファイルまで実行"
        Me._Cmd1_1.UseVisualStyleBackColor = False
        '
        '_Cmd1_0
        '
        Me._Cmd1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_0.Location = New System.Drawing.Point(178, 103)
        Me._Cmd1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_0.Name = "_Cmd1_0"
        Me._Cmd1_0.Size = New System.Drawing.Size(94, 33)
        Me._Cmd1_0.TabIndex = 10
        Me._Cmd1_0.Text = "実 行"
        Me._Cmd1_0.UseVisualStyleBackColor = False
        '
        '_Cmd1_2
        '
        Me._Cmd1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_2.ForeColor = System.Drawing.Color.Red
        Me._Cmd1_2.Location = New System.Drawing.Point(577, 103)
        Me._Cmd1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_2.Name = "_Cmd1_2"
        Me._Cmd1_2.Size = New System.Drawing.Size(94, 33)
        Me._Cmd1_2.TabIndex = 11
        Me._Cmd1_2.Text = "キャンセル"
        Me._Cmd1_2.UseVisualStyleBackColor = False
        '
        'L3
        '
        Me.L3.BackColor = System.Drawing.SystemColors.Control
        Me.L3.Cursor = System.Windows.Forms.Cursors.Default
        Me.L3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L3.Location = New System.Drawing.Point(11, 65)
        Me.L3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L3.Name = "L3"
        Me.L3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L3.Size = New System.Drawing.Size(766, 20)
        Me.L3.TabIndex = 3
        Me.L3.Text = "Label1"
        '
        'L2
        '
        Me.L2.BackColor = System.Drawing.SystemColors.Control
        Me.L2.Cursor = System.Windows.Forms.Cursors.Default
        Me.L2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.Location = New System.Drawing.Point(11, 38)
        Me.L2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L2.Name = "L2"
        Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L2.Size = New System.Drawing.Size(766, 21)
        Me.L2.TabIndex = 2
        Me.L2.Text = "Label1"
        '
        'L1
        '
        Me.L1.BackColor = System.Drawing.SystemColors.Control
        Me.L1.Cursor = System.Windows.Forms.Cursors.Default
        Me.L1.ForeColor = System.Drawing.Color.Blue
        Me.L1.Location = New System.Drawing.Point(11, 11)
        Me.L1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L1.Name = "L1"
        Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L1.Size = New System.Drawing.Size(766, 22)
        Me.L1.TabIndex = 1
        Me.L1.Text = "Label1"
        '
        'tyukan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(789, 322)
        Me.ControlBox = False
        Me.Controls.Add(Me.F3D3)
        Me.Controls.Add(Me.F3D1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(192, 162)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "tyukan"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "中間ファイル作成"
        Me.F3D3.ResumeLayout(False)
        Me.F3D3.PerformLayout()
        Me.F3D1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
