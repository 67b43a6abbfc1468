<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NET_VWIE
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
    Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents _LB_5 As System.Windows.Forms.Label
    Public WithEvents _LB_4 As System.Windows.Forms.Label
    Public WithEvents _LB_3 As System.Windows.Forms.Label
    Public WithEvents _LB_2 As System.Windows.Forms.Label
    Public WithEvents _LB_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_3 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_4 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents _LB_0 As System.Windows.Forms.Label
    Public WithEvents _Label4_2 As System.Windows.Forms.Label
    Public WithEvents _Label4_5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LB As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.Check1 = New System.Windows.Forms.CheckBox
        Me._LB_5 = New System.Windows.Forms.Label
        Me._LB_4 = New System.Windows.Forms.Label
        Me._LB_3 = New System.Windows.Forms.Label
        Me._LB_2 = New System.Windows.Forms.Label
        Me._LB_1 = New System.Windows.Forms.Label
        Me._Label4_3 = New System.Windows.Forms.Label
        Me._Label4_1 = New System.Windows.Forms.Label
        Me._Label4_4 = New System.Windows.Forms.Label
        Me._Label4_0 = New System.Windows.Forms.Label
        Me._LB_0 = New System.Windows.Forms.Label
        Me._Label4_2 = New System.Windows.Forms.Label
        Me._Label4_5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LB = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        CType(Me.LB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 900
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check1.Location = New System.Drawing.Point(605, 22)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(50, 17)
        Me.Check1.TabIndex = 2
        Me.Check1.Text = "点滅"
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_LB_5
        '
        Me._LB_5.BackColor = System.Drawing.Color.White
        Me._LB_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_5, CType(5, Short))
        Me._LB_5.Location = New System.Drawing.Point(533, 20)
        Me._LB_5.Name = "_LB_5"
        Me._LB_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_5.Size = New System.Drawing.Size(64, 20)
        Me._LB_5.TabIndex = 13
        Me._LB_5.Text = "  "
        Me._LB_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_4
        '
        Me._LB_4.BackColor = System.Drawing.Color.White
        Me._LB_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_4, CType(4, Short))
        Me._LB_4.Location = New System.Drawing.Point(469, 20)
        Me._LB_4.Name = "_LB_4"
        Me._LB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_4.Size = New System.Drawing.Size(64, 20)
        Me._LB_4.TabIndex = 12
        Me._LB_4.Text = "  "
        Me._LB_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_3
        '
        Me._LB_3.BackColor = System.Drawing.Color.White
        Me._LB_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_3, CType(3, Short))
        Me._LB_3.Location = New System.Drawing.Point(413, 20)
        Me._LB_3.Name = "_LB_3"
        Me._LB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_3.Size = New System.Drawing.Size(56, 20)
        Me._LB_3.TabIndex = 11
        Me._LB_3.Text = "-"
        Me._LB_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_2
        '
        Me._LB_2.BackColor = System.Drawing.Color.White
        Me._LB_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_2, CType(2, Short))
        Me._LB_2.Location = New System.Drawing.Point(301, 20)
        Me._LB_2.Name = "_LB_2"
        Me._LB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_2.Size = New System.Drawing.Size(112, 20)
        Me._LB_2.TabIndex = 10
        Me._LB_2.Text = "-"
        Me._LB_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_1
        '
        Me._LB_1.BackColor = System.Drawing.Color.White
        Me._LB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_1, CType(1, Short))
        Me._LB_1.Location = New System.Drawing.Point(173, 20)
        Me._LB_1.Name = "_LB_1"
        Me._LB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_1.Size = New System.Drawing.Size(128, 20)
        Me._LB_1.TabIndex = 9
        Me._LB_1.Text = "  "
        Me._LB_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_3
        '
        Me._Label4_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label4_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_3, CType(3, Short))
        Me._Label4_3.Location = New System.Drawing.Point(533, 0)
        Me._Label4_3.Name = "_Label4_3"
        Me._Label4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_3.Size = New System.Drawing.Size(64, 20)
        Me._Label4_3.TabIndex = 8
        Me._Label4_3.Text = "座標  Y"
        Me._Label4_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(469, 0)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(64, 20)
        Me._Label4_1.TabIndex = 7
        Me._Label4_1.Text = "座標 X"
        Me._Label4_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_4
        '
        Me._Label4_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_4, CType(4, Short))
        Me._Label4_4.Location = New System.Drawing.Point(413, 0)
        Me._Label4_4.Name = "_Label4_4"
        Me._Label4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_4.Size = New System.Drawing.Size(56, 20)
        Me._Label4_4.TabIndex = 6
        Me._Label4_4.Text = "端子番号"
        Me._Label4_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(301, 0)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(112, 20)
        Me._Label4_0.TabIndex = 5
        Me._Label4_0.Text = "部品参照名"
        Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_0
        '
        Me._LB_0.BackColor = System.Drawing.Color.White
        Me._LB_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_0, CType(0, Short))
        Me._LB_0.Location = New System.Drawing.Point(0, 20)
        Me._LB_0.Name = "_LB_0"
        Me._LB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_0.Size = New System.Drawing.Size(174, 20)
        Me._LB_0.TabIndex = 4
        Me._LB_0.Text = "-"
        Me._LB_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_2
        '
        Me._Label4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_2, CType(2, Short))
        Me._Label4_2.Location = New System.Drawing.Point(0, 0)
        Me._Label4_2.Name = "_Label4_2"
        Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_2.Size = New System.Drawing.Size(174, 20)
        Me._Label4_2.TabIndex = 3
        Me._Label4_2.Text = "信 号 名"
        Me._Label4_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_5
        '
        Me._Label4_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.SetIndex(Me._Label4_5, CType(5, Short))
        Me._Label4_5.Location = New System.Drawing.Point(600, 4)
        Me._Label4_5.Name = "_Label4_5"
        Me._Label4_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_5.Size = New System.Drawing.Size(63, 17)
        Me._Label4_5.TabIndex = 1
        Me._Label4_5.Text = "表示方法"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(173, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "配線長 (mm)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NET_VWIE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(665, 41)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._LB_5)
        Me.Controls.Add(Me._LB_4)
        Me.Controls.Add(Me._LB_3)
        Me.Controls.Add(Me._LB_2)
        Me.Controls.Add(Me._LB_1)
        Me.Controls.Add(Me._Label4_3)
        Me.Controls.Add(Me._Label4_1)
        Me.Controls.Add(Me._Label4_4)
        Me.Controls.Add(Me._Label4_0)
        Me.Controls.Add(Me._LB_0)
        Me.Controls.Add(Me._Label4_2)
        Me.Controls.Add(Me._Label4_5)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(110, 428)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NET_VWIE"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "同電位表示＆端子情報 モニタ"
        CType(Me.LB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
