<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRef
#Region "Windows Form Designer generated code "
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
	Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents txtRef As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.txtRef = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdErase = New System.Windows.Forms.Button
        Me.lvwRef = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'txtRef
        '
        Me.txtRef.AcceptsReturn = True
        Me.txtRef.BackColor = System.Drawing.SystemColors.Window
        Me.txtRef.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRef.Location = New System.Drawing.Point(8, 24)
        Me.txtRef.MaxLength = 0
        Me.txtRef.Name = "txtRef"
        Me.txtRef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRef.Size = New System.Drawing.Size(169, 19)
        Me.txtRef.TabIndex = 0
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
        Me.Label1.Text = "部品参照名"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(101, 48)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 25)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdErase
        '
        Me.cmdErase.Location = New System.Drawing.Point(24, 48)
        Me.cmdErase.Name = "cmdErase"
        Me.cmdErase.Size = New System.Drawing.Size(68, 25)
        Me.cmdErase.TabIndex = 6
        Me.cmdErase.Text = "表示消去"
        Me.cmdErase.UseVisualStyleBackColor = True
        '
        'lvwRef
        '
        Me.lvwRef.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvwRef.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwRef.HideSelection = False
        Me.lvwRef.Location = New System.Drawing.Point(200, 24)
        Me.lvwRef.MultiSelect = False
        Me.lvwRef.Name = "lvwRef"
        Me.lvwRef.Size = New System.Drawing.Size(169, 212)
        Me.lvwRef.TabIndex = 7
        Me.lvwRef.UseCompatibleStateImageBehavior = False
        Me.lvwRef.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'frmRef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(400, 245)
        Me.Controls.Add(Me.lvwRef)
        Me.Controls.Add(Me.cmdErase)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtRef)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(503, 120)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRef"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "配置部品検索"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdErase As System.Windows.Forms.Button
    Friend WithEvents lvwRef As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Public WithEvents Timer1 As System.Windows.Forms.Timer
#End Region 
End Class
