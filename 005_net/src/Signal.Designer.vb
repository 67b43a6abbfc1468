<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Signal
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _Cmd1_0 As System.Windows.Forms.Button
	Public WithEvents _Cmd1_1 As System.Windows.Forms.Button
	Public WithEvents Line1 As Microsoft.VisualBasic.PowerPacks.LineShape
	Public WithEvents L4 As System.Windows.Forms.Label
	Public WithEvents L3 As System.Windows.Forms.Label
	Public WithEvents L2 As System.Windows.Forms.Label
	Public WithEvents L1 As System.Windows.Forms.Label
	Public WithEvents F3D1 As System.Windows.Forms.GroupBox
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.Line1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.F3D1 = New System.Windows.Forms.GroupBox()
		Me._Cmd1_0 = New System.Windows.Forms.Button()
		Me._Cmd1_1 = New System.Windows.Forms.Button()
		Me.L4 = New System.Windows.Forms.Label()
		Me.L3 = New System.Windows.Forms.Label()
		Me.L2 = New System.Windows.Forms.Label()
		Me.L1 = New System.Windows.Forms.Label()
		Me.F3D1.SuspendLayout()
		Me.SuspendLayout()
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 15)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line1})
		Me.ShapeContainer1.Size = New System.Drawing.Size(786, 270)
		Me.ShapeContainer1.TabIndex = 7
		Me.ShapeContainer1.TabStop = False
		'Line1
		'
		Me.Line1.BorderColor = System.Drawing.SystemColors.WindowText
		Me.Line1.Name = "Line1"
		Me.Line1.X1 = 9
		Me.Line1.X2 = 773
		Me.Line1.Y1 = 119
		Me.Line1.Y2 = 121
		'
		'F3D1
		'
		Me.F3D1.BackColor = System.Drawing.SystemColors.Control
		Me.F3D1.Controls.Add(Me._Cmd1_0)
		Me.F3D1.Controls.Add(Me._Cmd1_1)
		Me.F3D1.Controls.Add(Me.L4)
		Me.F3D1.Controls.Add(Me.L3)
		Me.F3D1.Controls.Add(Me.L2)
		Me.F3D1.Controls.Add(Me.L1)
		Me.F3D1.Controls.Add(Me.ShapeContainer1)
		Me.F3D1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.F3D1.Location = New System.Drawing.Point(0, 0)
		Me.F3D1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.F3D1.Name = "F3D1"
		Me.F3D1.Padding = New System.Windows.Forms.Padding(0)
		Me.F3D1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F3D1.Size = New System.Drawing.Size(786, 285)
		Me.F3D1.TabIndex = 0
		Me.F3D1.TabStop = False
		'_Cmd1_0
		'
		Me._Cmd1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd1_0.Location = New System.Drawing.Point(133, 214)
		Me._Cmd1_0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me._Cmd1_0.Name = "_Cmd1_0"
		Me._Cmd1_0.Size = New System.Drawing.Size(330, 34)
		Me._Cmd1_0.TabIndex = 5
		Me._Cmd1_0.Text = "無変換デ－タ表示・印刷"
		Me._Cmd1_0.UseVisualStyleBackColor = False
		'_Cmd1_1
		'
		Me._Cmd1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd1_1.ForeColor = System.Drawing.Color.Red
		Me._Cmd1_1.Location = New System.Drawing.Point(509, 214)
		Me._Cmd1_1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me._Cmd1_1.Name = "_Cmd1_1"
		Me._Cmd1_1.Size = New System.Drawing.Size(89, 34)
		Me._Cmd1_1.TabIndex = 6
		Me._Cmd1_1.Text = "終 了"
		Me._Cmd1_1.UseVisualStyleBackColor = False
		'L4
		'
		Me.L4.BackColor = System.Drawing.SystemColors.Control
		Me.L4.Cursor = System.Windows.Forms.Cursors.Default
		Me.L4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.L4.Location = New System.Drawing.Point(145, 154)
		Me.L4.Name = "L4"
		Me.L4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L4.Size = New System.Drawing.Size(405, 19)
		Me.L4.TabIndex = 4
		Me.L4.Text = "全ての信号名が置き変わりました。"
		Me.L4.Visible = False
		'L3
		'
		Me.L3.BackColor = System.Drawing.SystemColors.Control
		Me.L3.Cursor = System.Windows.Forms.Cursors.Default
		Me.L3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.L3.Location = New System.Drawing.Point(15, 53)
		Me.L3.Name = "L3"
		Me.L3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L3.Size = New System.Drawing.Size(759, 23)
		Me.L3.TabIndex = 3
		Me.L3.Text = "Label3"
		'L2
		'
		Me.L2.BackColor = System.Drawing.SystemColors.Control
		Me.L2.Cursor = System.Windows.Forms.Cursors.Default
		Me.L2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.L2.Location = New System.Drawing.Point(15, 86)
		Me.L2.Name = "L2"
		Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L2.Size = New System.Drawing.Size(759, 21)
		Me.L2.TabIndex = 2
		Me.L2.Text = "Label2"
		'L1
		'
		Me.L1.BackColor = System.Drawing.SystemColors.Control
		Me.L1.Cursor = System.Windows.Forms.Cursors.Default
		Me.L1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.L1.Location = New System.Drawing.Point(15, 20)
		Me.L1.Name = "L1"
		Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L1.Size = New System.Drawing.Size(759, 24)
		Me.L1.TabIndex = 1
		Me.L1.Text = "Label1"
		'Signal
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(798, 290)
		Me.ControlBox = False
		Me.Controls.Add(Me.F3D1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(44, 69)
		Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Signal"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "信号名復旧"
		Me.F3D1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
