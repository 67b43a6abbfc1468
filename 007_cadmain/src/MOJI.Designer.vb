<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MOJI
#Region "Windows フォーム デザイナによって生成されたコード "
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
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents _LV1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_5 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_6 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_7 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_8 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_9 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_10 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_11 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_12 As System.Windows.Forms.ColumnHeader
	Public WithEvents LV1 As System.Windows.Forms.ListView
	Public WithEvents CMD As System.Windows.Forms.Button
	Public WithEvents Cmd1 As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents FRM1 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FRM1 = New System.Windows.Forms.GroupBox
        Me.CMD = New System.Windows.Forms.Button
        Me.Cmd1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.LV1 = New System.Windows.Forms.ListView
        Me._LV1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_5 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_6 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_7 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_8 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_9 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_10 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_11 = New System.Windows.Forms.ColumnHeader
        Me._LV1_ColumnHeader_12 = New System.Windows.Forms.ColumnHeader
        Me.FRM1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FRM1
        '
        Me.FRM1.BackColor = System.Drawing.SystemColors.Control
        Me.FRM1.Controls.Add(Me.CMD)
        Me.FRM1.Controls.Add(Me.Cmd1)
        Me.FRM1.Controls.Add(Me.Label4)
        Me.FRM1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM1.Location = New System.Drawing.Point(246, 38)
        Me.FRM1.Name = "FRM1"
        Me.FRM1.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM1.Size = New System.Drawing.Size(873, 311)
        Me.FRM1.TabIndex = 0
        Me.FRM1.TabStop = False
        '
        'CMD
        '
        Me.CMD.Location = New System.Drawing.Point(656, 277)
        Me.CMD.Name = "CMD"
        Me.CMD.Size = New System.Drawing.Size(121, 25)
        Me.CMD.TabIndex = 1
        '
        'Cmd1
        '
        Me.Cmd1.Location = New System.Drawing.Point(36, 276)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(145, 25)
        Me.Cmd1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(210, 277)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(142, 14)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "基板名称をクリックして下さい"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LV1
        '
        Me.LV1.BackColor = System.Drawing.SystemColors.Window
        Me.LV1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LV1_ColumnHeader_1, Me._LV1_ColumnHeader_2, Me._LV1_ColumnHeader_3, Me._LV1_ColumnHeader_4, Me._LV1_ColumnHeader_5, Me._LV1_ColumnHeader_6, Me._LV1_ColumnHeader_7, Me._LV1_ColumnHeader_8, Me._LV1_ColumnHeader_9, Me._LV1_ColumnHeader_10, Me._LV1_ColumnHeader_11, Me._LV1_ColumnHeader_12})
        Me.LV1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LV1.FullRowSelect = True
        Me.LV1.GridLines = True
        Me.LV1.HideSelection = False
        Me.LV1.Location = New System.Drawing.Point(37, 47)
        Me.LV1.Name = "LV1"
        Me.LV1.Size = New System.Drawing.Size(868, 265)
        Me.LV1.TabIndex = 3
        Me.LV1.TabStop = False
        Me.LV1.UseCompatibleStateImageBehavior = False
        Me.LV1.View = System.Windows.Forms.View.Details
        '
        '_LV1_ColumnHeader_1
        '
        Me._LV1_ColumnHeader_1.Text = "基  板  名  称"
        Me._LV1_ColumnHeader_1.Width = 353
        '
        '_LV1_ColumnHeader_2
        '
        Me._LV1_ColumnHeader_2.Text = "ユーザ名"
        Me._LV1_ColumnHeader_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_2.Width = 106
        '
        '_LV1_ColumnHeader_3
        '
        Me._LV1_ColumnHeader_3.Text = "ファイルサイズ"
        Me._LV1_ColumnHeader_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._LV1_ColumnHeader_3.Width = 157
        '
        '_LV1_ColumnHeader_4
        '
        Me._LV1_ColumnHeader_4.Text = "設計者名"
        Me._LV1_ColumnHeader_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_4.Width = 106
        '
        '_LV1_ColumnHeader_5
        '
        Me._LV1_ColumnHeader_5.Text = "設 計 開 始 日"
        Me._LV1_ColumnHeader_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_5.Width = 165
        '
        '_LV1_ColumnHeader_6
        '
        Me._LV1_ColumnHeader_6.Text = "物理層数"
        Me._LV1_ColumnHeader_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_6.Width = 83
        '
        '_LV1_ColumnHeader_7
        '
        Me._LV1_ColumnHeader_7.Text = "ピン間本数"
        Me._LV1_ColumnHeader_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_7.Width = 59
        '
        '_LV1_ColumnHeader_8
        '
        Me._LV1_ColumnHeader_8.Text = "基板最大長"
        Me._LV1_ColumnHeader_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._LV1_ColumnHeader_8.Width = 118
        '
        '_LV1_ColumnHeader_9
        '
        Me._LV1_ColumnHeader_9.Text = "基板製造番号"
        Me._LV1_ColumnHeader_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_9.Width = 170
        '
        '_LV1_ColumnHeader_10
        '
        Me._LV1_ColumnHeader_10.Text = "設計管理番号"
        Me._LV1_ColumnHeader_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_10.Width = 170
        '
        '_LV1_ColumnHeader_11
        '
        Me._LV1_ColumnHeader_11.Text = "コメント １"
        Me._LV1_ColumnHeader_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_11.Width = 170
        '
        '_LV1_ColumnHeader_12
        '
        Me._LV1_ColumnHeader_12.Text = "コメント ２"
        Me._LV1_ColumnHeader_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._LV1_ColumnHeader_12.Width = 170
        '
        'MOJI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(896, 468)
        Me.Controls.Add(Me.LV1)
        Me.Controls.Add(Me.FRM1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(86, 173)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MOJI"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "文字入力"
        Me.FRM1.ResumeLayout(False)
        Me.FRM1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
