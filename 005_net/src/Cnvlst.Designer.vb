Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Cnvlst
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
	Public WithEvents SCheck1 As System.Windows.Forms.CheckBox
	Public WithEvents _Cmd1_0 As System.Windows.Forms.Button
	Public WithEvents Opt5 As System.Windows.Forms.RadioButton
	Public WithEvents Opt4 As System.Windows.Forms.RadioButton
	Public WithEvents Opt3 As System.Windows.Forms.RadioButton
	Public WithEvents _Cmd1_1 As System.Windows.Forms.Button
	Public WithEvents F3D2 As System.Windows.Forms.GroupBox
	Public WithEvents Cmd2 As System.Windows.Forms.Button
	Public WithEvents Lb1 As System.Windows.Forms.Label
	Public WithEvents F3D4 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F3D2 = New System.Windows.Forms.GroupBox
        Me.SCheck1 = New System.Windows.Forms.CheckBox
        Me._Cmd1_0 = New System.Windows.Forms.Button
        Me.Opt5 = New System.Windows.Forms.RadioButton
        Me.Opt4 = New System.Windows.Forms.RadioButton
        Me.Opt3 = New System.Windows.Forms.RadioButton
        Me._Cmd1_1 = New System.Windows.Forms.Button
        Me.F3D4 = New System.Windows.Forms.GroupBox
        Me.Cmd2 = New System.Windows.Forms.Button
        Me.Lb1 = New System.Windows.Forms.Label
        Me.F3D2.SuspendLayout()
        Me.F3D4.SuspendLayout()
        Me.SuspendLayout()
        '
        'F3D2
        '
        Me.F3D2.BackColor = System.Drawing.SystemColors.Control
        Me.F3D2.Controls.Add(Me.SCheck1)
        Me.F3D2.Controls.Add(Me._Cmd1_0)
        Me.F3D2.Controls.Add(Me.Opt5)
        Me.F3D2.Controls.Add(Me.Opt4)
        Me.F3D2.Controls.Add(Me.Opt3)
        Me.F3D2.Controls.Add(Me._Cmd1_1)
        Me.F3D2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D2.Location = New System.Drawing.Point(0, 73)
        Me.F3D2.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D2.Name = "F3D2"
        Me.F3D2.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D2.Size = New System.Drawing.Size(634, 114)
        Me.F3D2.TabIndex = 2
        Me.F3D2.TabStop = False
        Me.F3D2.Text = "出力項目選択"
        '
        'SCheck1
        '
        Me.SCheck1.Location = New System.Drawing.Point(195, 75)
        Me.SCheck1.Margin = New System.Windows.Forms.Padding(2)
        Me.SCheck1.Name = "SCheck1"
        Me.SCheck1.Size = New System.Drawing.Size(171, 21)
        Me.SCheck1.TabIndex = 9
        Me.SCheck1.Text = "変更データのみ印刷"
        '
        '_Cmd1_0
        '
        Me._Cmd1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_0.Location = New System.Drawing.Point(532, 32)
        Me._Cmd1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_0.Name = "_Cmd1_0"
        Me._Cmd1_0.Size = New System.Drawing.Size(90, 26)
        Me._Cmd1_0.TabIndex = 6
        Me._Cmd1_0.Text = "実  行"
        Me._Cmd1_0.UseVisualStyleBackColor = False
        '
        'Opt5
        '
        Me.Opt5.BackColor = System.Drawing.SystemColors.Control
        Me.Opt5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.Location = New System.Drawing.Point(329, 32)
        Me.Opt5.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt5.Name = "Opt5"
        Me.Opt5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt5.Size = New System.Drawing.Size(82, 22)
        Me.Opt5.TabIndex = 5
        Me.Opt5.TabStop = True
        Me.Opt5.Text = "全部"
        Me.Opt5.UseVisualStyleBackColor = False
        '
        'Opt4
        '
        Me.Opt4.BackColor = System.Drawing.SystemColors.Control
        Me.Opt4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt4.Location = New System.Drawing.Point(195, 34)
        Me.Opt4.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt4.Name = "Opt4"
        Me.Opt4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt4.Size = New System.Drawing.Size(104, 22)
        Me.Opt4.TabIndex = 4
        Me.Opt4.TabStop = True
        Me.Opt4.Text = "一般信号"
        Me.Opt4.UseVisualStyleBackColor = False
        '
        'Opt3
        '
        Me.Opt3.BackColor = System.Drawing.SystemColors.Control
        Me.Opt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt3.Location = New System.Drawing.Point(68, 32)
        Me.Opt3.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt3.Name = "Opt3"
        Me.Opt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt3.Size = New System.Drawing.Size(123, 22)
        Me.Opt3.TabIndex = 3
        Me.Opt3.TabStop = True
        Me.Opt3.Text = "電源・グランド"
        Me.Opt3.UseVisualStyleBackColor = False
        '
        '_Cmd1_1
        '
        Me._Cmd1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd1_1.Location = New System.Drawing.Point(532, 75)
        Me._Cmd1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_1.Name = "_Cmd1_1"
        Me._Cmd1_1.Size = New System.Drawing.Size(90, 25)
        Me._Cmd1_1.TabIndex = 7
        Me._Cmd1_1.Text = "ｷｬﾝｾﾙ"
        Me._Cmd1_1.UseVisualStyleBackColor = False
        '
        'F3D4
        '
        Me.F3D4.BackColor = System.Drawing.SystemColors.Control
        Me.F3D4.Controls.Add(Me.Cmd2)
        Me.F3D4.Controls.Add(Me.Lb1)
        Me.F3D4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D4.Location = New System.Drawing.Point(0, 4)
        Me.F3D4.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D4.Name = "F3D4"
        Me.F3D4.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D4.Size = New System.Drawing.Size(634, 65)
        Me.F3D4.TabIndex = 0
        Me.F3D4.TabStop = False
        Me.F3D4.Text = "信号名変更リスト ファイル名"
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd2.Location = New System.Drawing.Point(16, 35)
        Me.Cmd2.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(137, 24)
        Me.Cmd2.TabIndex = 8
        Me.Cmd2.Text = "他のファイルを開く"
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        'Lb1
        '
        Me.Lb1.BackColor = System.Drawing.SystemColors.Control
        Me.Lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb1.Location = New System.Drawing.Point(21, 16)
        Me.Lb1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb1.Size = New System.Drawing.Size(601, 17)
        Me.Lb1.TabIndex = 1
        Me.Lb1.Text = "A"
        '
        'Cnvlst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(641, 197)
        Me.ControlBox = False
        Me.Controls.Add(Me.F3D2)
        Me.Controls.Add(Me.F3D4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(161, 88)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Cnvlst"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "信号名変換表"
        Me.F3D2.ResumeLayout(False)
        Me.F3D4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
