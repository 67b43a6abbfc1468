<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FINDER
#Region "Windowsフォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Public WithEvents CMD As System.Windows.Forms.Button
	Public WithEvents CMD_SW As System.Windows.Forms.Button
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents CBO As System.Windows.Forms.ComboBox
	Public WithEvents WEB As System.Windows.Forms.WebBrowser
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FINDER))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ToolTip1.ShowAlways = True
		Me.CMD = New System.Windows.Forms.Button
		Me.CMD_SW = New System.Windows.Forms.Button
		Me.List1 = New System.Windows.Forms.ListBox
		Me.CBO = New System.Windows.Forms.ComboBox
		Me.WEB = New System.Windows.Forms.WebBrowser
		Me.SuspendLayout()
		'
		'CMD
		'
		Me.CMD.BackColor = System.Drawing.SystemColors.Control
		Me.CMD.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD.Location = New System.Drawing.Point(296, 8)
		Me.CMD.Name = "CMD"
		Me.CMD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD.Size = New System.Drawing.Size(71, 21)
		Me.CMD.TabIndex = 2
		Me.CMD.Text = "検 索"
		Me.ToolTip1.SetToolTip(Me.CMD, "トピックの検索を開始します")
		Me.CMD.UseVisualStyleBackColor = False
		'
		'CMD_SW
		'
		Me.CMD_SW.BackColor = System.Drawing.SystemColors.Control
		Me.CMD_SW.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMD_SW.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CMD_SW.Location = New System.Drawing.Point(8, 8)
		Me.CMD_SW.Name = "CMD_SW"
		Me.CMD_SW.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMD_SW.Size = New System.Drawing.Size(71, 21)
		Me.CMD_SW.TabIndex = 0
		Me.CMD_SW.Text = "表 示"
		Me.CMD_SW.UseVisualStyleBackColor = False
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(8, 37)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(211, 232)
		Me.List1.TabIndex = 3
		Me.List1.Visible = False
		'
		'CBO
		'
		Me.CBO.BackColor = System.Drawing.SystemColors.Window
		Me.CBO.Cursor = System.Windows.Forms.Cursors.Default
		Me.CBO.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CBO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.CBO.Location = New System.Drawing.Point(87, 8)
		Me.CBO.Name = "CBO"
		Me.CBO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CBO.Size = New System.Drawing.Size(201, 20)
		Me.CBO.TabIndex = 1
		Me.CBO.Text = "検索語を入力して下さい。"
		'
		'WEB
		'
		Me.WEB.Location = New System.Drawing.Point(8, 37)
		Me.WEB.Name = "WEB"
		Me.WEB.Size = New System.Drawing.Size(359, 260)
		Me.WEB.TabIndex = 4
		'
		'FINDER
		'
		Me.AcceptButton = Me.CMD
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(375, 307)
		Me.Controls.Add(Me.CMD)
		Me.Controls.Add(Me.CMD_SW)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.CBO)
		Me.Controls.Add(Me.WEB)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(222, 147)
		Me.Name = "FINDER"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "オンライン　ヘルプ"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
