Partial Class mini
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents pic As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents box As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me.pic = New Microsoft.VisualBasic.PowerPacks.RectangleShape
		Me.box = New Microsoft.VisualBasic.PowerPacks.RectangleShape
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.pic, Me.box})
		Me.ShapeContainer1.Size = New System.Drawing.Size(102, 64)
		Me.ShapeContainer1.TabIndex = 0
		Me.ShapeContainer1.TabStop = False
		'
		'pic
		'
		Me.pic.BackColor = System.Drawing.Color.Black
		Me.pic.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
		Me.pic.BorderColor = System.Drawing.Color.Black
		Me.pic.Enabled = False
		Me.pic.FillColor = System.Drawing.Color.Black
		Me.pic.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
		Me.pic.Location = New System.Drawing.Point(0, 0)
		Me.pic.Name = "pic"
		Me.pic.Size = New System.Drawing.Size(101, 83)
		Me.pic.Visible = False
		'
		'box
		'
		Me.box.BackColor = System.Drawing.SystemColors.Window
		Me.box.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.box.Enabled = False
		Me.box.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.box.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.DiagonalCross
		Me.box.Location = New System.Drawing.Point(16, 16)
		Me.box.Name = "box"
		Me.box.Size = New System.Drawing.Size(31, 21)
		'
		'Timer2
		'
		Me.Timer2.Interval = 700
		'
		'Timer1
		'
		'
		'mini
		'
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Black
		Me.ClientSize = New System.Drawing.Size(102, 64)
		Me.Controls.Add(Me.ShapeContainer1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.Location = New System.Drawing.Point(496, 99)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(100, 100)
		Me.Name = "mini"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "表示窓"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
