<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSig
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
	Public WithEvents txtSig As System.Windows.Forms.TextBox
    Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtSig = New System.Windows.Forms.TextBox
        Me.Timer2 = New System.Windows.Forms.Timer(components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdErase = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lvwSig = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'txtSig
        '
        Me.txtSig.AcceptsReturn = True
        Me.txtSig.BackColor = System.Drawing.SystemColors.Window
        Me.txtSig.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSig.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSig.Location = New System.Drawing.Point(8, 24)
        Me.txtSig.MaxLength = 0
        Me.txtSig.Name = "txtSig"
        Me.txtSig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSig.Size = New System.Drawing.Size(137, 19)
        Me.txtSig.TabIndex = 1
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "信号名称"
        '
        'cmdErase
        '
        Me.cmdErase.BackColor = System.Drawing.SystemColors.Control
        Me.cmdErase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdErase.Location = New System.Drawing.Point(8, 48)
        Me.cmdErase.Name = "cmdErase"
        Me.cmdErase.Size = New System.Drawing.Size(68, 25)
        Me.cmdErase.TabIndex = 5
        Me.cmdErase.Text = "表示消去"
        Me.cmdErase.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(77, 48)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 25)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lvwSig
        '
        Me.lvwSig.Location = New System.Drawing.Point(176, 16)
        Me.lvwSig.Name = "lvwSig"
        Me.lvwSig.Size = New System.Drawing.Size(137, 211)
        Me.lvwSig.TabIndex = 7
        Me.lvwSig.TileSize = New System.Drawing.Size(116, 15)
        Me.lvwSig.UseCompatibleStateImageBehavior = False
        Me.lvwSig.View = System.Windows.Forms.View.Tile
        '
        'frmSig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(366, 260)
        Me.Controls.Add(Me.lvwSig)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdErase)
        Me.Controls.Add(Me.txtSig)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSig"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "信号ネット表示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdErase As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lvwSig As System.Windows.Forms.ListView
#End Region
End Class
