<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDifBMP
#Region "Windows フォーム デザイナで生成されたコード "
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
	Public WithEvents _cmbLay_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbLay_0 As System.Windows.Forms.ComboBox
	Public WithEvents _optPrc_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPrc_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents cmbLay As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents optPrc As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._cmbLay_1 = New System.Windows.Forms.ComboBox
		Me._cmbLay_0 = New System.Windows.Forms.ComboBox
		Me._optPrc_1 = New System.Windows.Forms.RadioButton
		Me._optPrc_0 = New System.Windows.Forms.RadioButton
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmbLay = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
		Me.optPrc = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdExec = New System.Windows.Forms.Button
		Me.cmdDel = New System.Windows.Forms.Button
		Me.cmbRes = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		CType(Me.cmbLay, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optPrc, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_cmbLay_1
		'
		Me._cmbLay_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmbLay_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbLay_1.[ForeColor] = System.Drawing.SystemColors.WindowText
		Me.cmbLay.SetIndex(Me._cmbLay_1, CType(1, Short))
		Me._cmbLay_1.Location = New System.Drawing.Point(88, 68)
		Me._cmbLay_1.Name = "_cmbLay_1"
		Me._cmbLay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbLay_1.Size = New System.Drawing.Size(169, 20)
		Me._cmbLay_1.TabIndex = 7
		'
		'_cmbLay_0
		'
		Me._cmbLay_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmbLay_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbLay_0.[ForeColor] = System.Drawing.SystemColors.WindowText
		Me.cmbLay.SetIndex(Me._cmbLay_0, CType(0, Short))
		Me._cmbLay_0.Location = New System.Drawing.Point(88, 44)
		Me._cmbLay_0.Name = "_cmbLay_0"
		Me._cmbLay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbLay_0.Size = New System.Drawing.Size(169, 20)
		Me._cmbLay_0.TabIndex = 6
		'
		'_optPrc_1
		'
		Me._optPrc_1.BackColor = System.Drawing.SystemColors.Control
		Me._optPrc_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrc_1.[ForeColor] = System.Drawing.SystemColors.ControlText
		Me.optPrc.SetIndex(Me._optPrc_1, CType(1, Short))
		Me._optPrc_1.Location = New System.Drawing.Point(8, 24)
		Me._optPrc_1.Name = "_optPrc_1"
		Me._optPrc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrc_1.Size = New System.Drawing.Size(185, 17)
		Me._optPrc_1.TabIndex = 3
		Me._optPrc_1.TabStop = True
		Me._optPrc_1.Text = "チェックする層を指定"
		Me._optPrc_1.UseVisualStyleBackColor = False
		'
		'_optPrc_0
		'
		Me._optPrc_0.BackColor = System.Drawing.SystemColors.Control
		Me._optPrc_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrc_0.[ForeColor] = System.Drawing.SystemColors.ControlText
		Me.optPrc.SetIndex(Me._optPrc_0, CType(0, Short))
		Me._optPrc_0.Location = New System.Drawing.Point(8, 8)
		Me._optPrc_0.Name = "_optPrc_0"
		Me._optPrc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrc_0.Size = New System.Drawing.Size(185, 17)
		Me._optPrc_0.TabIndex = 2
		Me._optPrc_0.TabStop = True
		Me._optPrc_0.Text = "表示データをチェック"
		Me._optPrc_0.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.[ForeColor] = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(24, 72)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(65, 17)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "（緑色の層）"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.[ForeColor] = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(24, 48)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(65, 17)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "（赤色の層）"
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Location = New System.Drawing.Point(192, 109)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdExec
		'
		Me.cmdExec.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExec.Location = New System.Drawing.Point(121, 109)
		Me.cmdExec.Name = "cmdExec"
		Me.cmdExec.Size = New System.Drawing.Size(65, 25)
		Me.cmdExec.TabIndex = 9
		Me.cmdExec.Text = "実行"
		Me.cmdExec.UseVisualStyleBackColor = False
		'
		'cmdDel
		'
		Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDel.Location = New System.Drawing.Point(192, 8)
		Me.cmdDel.Name = "cmdDel"
		Me.cmdDel.Size = New System.Drawing.Size(65, 25)
		Me.cmdDel.TabIndex = 10
		Me.cmdDel.Text = "表示消去"
		Me.cmdDel.UseVisualStyleBackColor = False
		'
		'cmbRes
		'
		Me.cmbRes.FormattingEnabled = True
		Me.cmbRes.Location = New System.Drawing.Point(26, 114)
		Me.cmbRes.Name = "cmbRes"
		Me.cmbRes.Size = New System.Drawing.Size(71, 20)
		Me.cmbRes.TabIndex = 11
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.[ForeColor] = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(24, 94)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(65, 17)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "分解能"
		'
		'frmDifBMP
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(264, 141)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.cmbRes)
		Me.Controls.Add(Me.cmdDel)
		Me.Controls.Add(Me.cmdExec)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me._cmbLay_1)
		Me.Controls.Add(Me._cmbLay_0)
		Me.Controls.Add(Me._optPrc_1)
		Me.Controls.Add(Me._optPrc_0)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDifBMP"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "差分表示"
		CType(Me.cmbLay, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optPrc, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdExec As System.Windows.Forms.Button
	Friend WithEvents cmdDel As System.Windows.Forms.Button
	Friend WithEvents cmbRes As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
#End Region 
End Class
