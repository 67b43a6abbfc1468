<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputMode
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
	Public WithEvents Txt1 As System.Windows.Forms.TextBox
    Public WithEvents _Opt4_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt4_1 As System.Windows.Forms.RadioButton
	Public WithEvents Lb0 As System.Windows.Forms.Label
	Public WithEvents F2 As System.Windows.Forms.GroupBox
	Public WithEvents Cmd1 As System.Windows.Forms.Button
    Public WithEvents _F1_0 As System.Windows.Forms.GroupBox
    Public WithEvents _F1_1 As System.Windows.Forms.GroupBox
    Public WithEvents _F1_2 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Txt3 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F2 = New System.Windows.Forms.GroupBox
        Me.Txt1 = New System.Windows.Forms.TextBox
        Me._Opt4_0 = New System.Windows.Forms.RadioButton
        Me._Opt4_1 = New System.Windows.Forms.RadioButton
        Me.Lb0 = New System.Windows.Forms.Label
        Me.Cmd1 = New System.Windows.Forms.Button
        Me._F1_0 = New System.Windows.Forms.GroupBox
        Me._Txt3_0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me._F1_1 = New System.Windows.Forms.GroupBox
        Me._Txt3_1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me._F1_2 = New System.Windows.Forms.GroupBox
        Me._Txt3_2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.F3 = New System.Windows.Forms.GroupBox
        Me.Opt5_1 = New System.Windows.Forms.RadioButton
        Me.Opt5_0 = New System.Windows.Forms.RadioButton
        Me.F4 = New System.Windows.Forms.GroupBox
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me._Opt6_0 = New System.Windows.Forms.RadioButton
        Me._Opt6_1 = New System.Windows.Forms.RadioButton
        Me.Lb1 = New System.Windows.Forms.Label
        Me.Cmd2 = New System.Windows.Forms.Button
        Me.Txt3 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.F2.SuspendLayout()
        Me._F1_0.SuspendLayout()
        Me._F1_1.SuspendLayout()
        Me._F1_2.SuspendLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.F3.SuspendLayout()
        Me.F4.SuspendLayout()
        CType(Me.Txt3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'F2
        '
        Me.F2.Controls.Add(Me.Txt1)
        Me.F2.Controls.Add(Me._Opt4_0)
        Me.F2.Controls.Add(Me._Opt4_1)
        Me.F2.Controls.Add(Me.Lb0)
        Me.F2.Location = New System.Drawing.Point(3, 132)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(460, 74)
        Me.F2.TabIndex = 19
        Me.F2.TabStop = False
        Me.F2.Text = "信号名"
        '
        'Txt1
        '
        Me.Txt1.AcceptsReturn = True
        Me.Txt1.BackColor = System.Drawing.SystemColors.Window
        Me.Txt1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt1.Location = New System.Drawing.Point(430, 29)
        Me.Txt1.MaxLength = 0
        Me.Txt1.Name = "Txt1"
        Me.Txt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt1.Size = New System.Drawing.Size(26, 19)
        Me.Txt1.TabIndex = 24
        Me.Txt1.Text = "8"
        '
        '_Opt4_0
        '
        Me._Opt4_0.Location = New System.Drawing.Point(6, 18)
        Me._Opt4_0.Name = "_Opt4_0"
        Me._Opt4_0.Size = New System.Drawing.Size(418, 17)
        Me._Opt4_0.TabIndex = 20
        Me._Opt4_0.Text = "信号名の数値にゼロを付ける"
        '
        '_Opt4_1
        '
        Me._Opt4_1.Checked = True
        Me._Opt4_1.Location = New System.Drawing.Point(6, 51)
        Me._Opt4_1.Name = "_Opt4_1"
        Me._Opt4_1.Size = New System.Drawing.Size(433, 17)
        Me._Opt4_1.TabIndex = 21
        Me._Opt4_1.TabStop = True
        Me._Opt4_1.Text = "信号名の数値にゼロを付け無い"
        '
        'Lb0
        '
        Me.Lb0.BackColor = System.Drawing.SystemColors.Control
        Me.Lb0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb0.Location = New System.Drawing.Point(235, 32)
        Me.Lb0.Name = "Lb0"
        Me.Lb0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb0.Size = New System.Drawing.Size(196, 16)
        Me.Lb0.TabIndex = 22
        Me.Lb0.Text = "数値部桁数："
        Me.Lb0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cmd1
        '
        Me.Cmd1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cmd1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd1.ForeColor = System.Drawing.Color.Black
        Me.Cmd1.Location = New System.Drawing.Point(148, 345)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(61, 29)
        Me.Cmd1.TabIndex = 1
        Me.Cmd1.Text = "設定"
        Me.Cmd1.UseVisualStyleBackColor = False
        '
        '_F1_0
        '
        Me._F1_0.Controls.Add(Me._Txt3_0)
        Me._F1_0.Controls.Add(Me.Label2)
        Me._F1_0.Controls.Add(Me.Check1)
        Me._F1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._F1_0.Location = New System.Drawing.Point(4, 60)
        Me._F1_0.Name = "_F1_0"
        Me._F1_0.Size = New System.Drawing.Size(153, 66)
        Me._F1_0.TabIndex = 0
        Me._F1_0.TabStop = False
        Me._F1_0.Text = "信号名"
        '
        '_Txt3_0
        '
        Me.Txt3.SetIndex(Me._Txt3_0, CType(0, Short))
        Me._Txt3_0.Location = New System.Drawing.Point(62, 14)
        Me._Txt3_0.Name = "_Txt3_0"
        Me._Txt3_0.Size = New System.Drawing.Size(45, 19)
        Me._Txt3_0.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "桁数"
        '
        'Check1
        '
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Location = New System.Drawing.Point(6, 44)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(135, 16)
        Me.Check1.TabIndex = 17
        Me.Check1.Text = "文字部 固定"
        Me.Check1.UseVisualStyleBackColor = True
        '
        '_F1_1
        '
        Me._F1_1.Controls.Add(Me._Txt3_1)
        Me._F1_1.Controls.Add(Me.Label3)
        Me._F1_1.Controls.Add(Me.Check2)
        Me._F1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._F1_1.Location = New System.Drawing.Point(157, 60)
        Me._F1_1.Name = "_F1_1"
        Me._F1_1.Size = New System.Drawing.Size(142, 66)
        Me._F1_1.TabIndex = 6
        Me._F1_1.TabStop = False
        Me._F1_1.Text = "部品参照名"
        '
        '_Txt3_1
        '
        Me.Txt3.SetIndex(Me._Txt3_1, CType(1, Short))
        Me._Txt3_1.Location = New System.Drawing.Point(60, 14)
        Me._Txt3_1.Name = "_Txt3_1"
        Me._Txt3_1.Size = New System.Drawing.Size(45, 19)
        Me._Txt3_1.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "桁数"
        '
        'Check2
        '
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Location = New System.Drawing.Point(6, 44)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(130, 16)
        Me.Check2.TabIndex = 18
        Me.Check2.Text = "文字部固定"
        Me.Check2.UseVisualStyleBackColor = True
        '
        '_F1_2
        '
        Me._F1_2.Controls.Add(Me._Txt3_2)
        Me._F1_2.Controls.Add(Me.Label4)
        Me._F1_2.Controls.Add(Me.Check3)
        Me._F1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._F1_2.Location = New System.Drawing.Point(299, 60)
        Me._F1_2.Name = "_F1_2"
        Me._F1_2.Size = New System.Drawing.Size(165, 66)
        Me._F1_2.TabIndex = 11
        Me._F1_2.TabStop = False
        Me._F1_2.Text = "端子番号"
        '
        '_Txt3_2
        '
        Me.Txt3.SetIndex(Me._Txt3_2, CType(2, Short))
        Me._Txt3_2.Location = New System.Drawing.Point(59, 14)
        Me._Txt3_2.Name = "_Txt3_2"
        Me._Txt3_2.Size = New System.Drawing.Size(45, 19)
        Me._Txt3_2.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "桁数"
        '
        'Check3
        '
        Me.Check3.Location = New System.Drawing.Point(6, 44)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(127, 16)
        Me.Check3.TabIndex = 0
        Me.Check3.Text = "文字部固定"
        Me.Check3.UseVisualStyleBackColor = True
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(0, 36)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(462, 17)
        Me._Label1_2.TabIndex = 27
        Me._Label1_2.Text = " Ｆ５： データをクリアーして手前に戻ります"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(0, 19)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(462, 17)
        Me._Label1_1.TabIndex = 26
        Me._Label1_1.Text = " Ｆ２又はスペース：  数値部が１増加します"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(0, 2)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(466, 17)
        Me._Label1_0.TabIndex = 25
        Me._Label1_0.Text = " Ｆ１：  数値部が１減小します     "
        '
        'F3
        '
        Me.F3.Controls.Add(Me.Opt5_1)
        Me.F3.Controls.Add(Me.Opt5_0)
        Me.F3.Location = New System.Drawing.Point(3, 299)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(460, 45)
        Me.F3.TabIndex = 28
        Me.F3.TabStop = False
        Me.F3.Text = "信号名表示サイズ"
        '
        'Opt5_1
        '
        Me.Opt5_1.Location = New System.Drawing.Point(235, 20)
        Me.Opt5_1.Name = "Opt5_1"
        Me.Opt5_1.Size = New System.Drawing.Size(165, 16)
        Me.Opt5_1.TabIndex = 1
        Me.Opt5_1.TabStop = True
        Me.Opt5_1.Text = "小さい"
        Me.Opt5_1.UseVisualStyleBackColor = True
        '
        'Opt5_0
        '
        Me.Opt5_0.Location = New System.Drawing.Point(10, 20)
        Me.Opt5_0.Name = "Opt5_0"
        Me.Opt5_0.Size = New System.Drawing.Size(157, 16)
        Me.Opt5_0.TabIndex = 0
        Me.Opt5_0.TabStop = True
        Me.Opt5_0.Text = "標準"
        Me.Opt5_0.UseVisualStyleBackColor = True
        '
        'F4
        '
        Me.F4.Controls.Add(Me.Txt2)
        Me.F4.Controls.Add(Me._Opt6_0)
        Me.F4.Controls.Add(Me._Opt6_1)
        Me.F4.Controls.Add(Me.Lb1)
        Me.F4.Location = New System.Drawing.Point(3, 212)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(460, 81)
        Me.F4.TabIndex = 29
        Me.F4.TabStop = False
        Me.F4.Text = "参照名"
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.Location = New System.Drawing.Point(430, 36)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(26, 19)
        Me.Txt2.TabIndex = 24
        Me.Txt2.Text = "8"
        '
        '_Opt6_0
        '
        Me._Opt6_0.Location = New System.Drawing.Point(6, 16)
        Me._Opt6_0.Name = "_Opt6_0"
        Me._Opt6_0.Size = New System.Drawing.Size(418, 17)
        Me._Opt6_0.TabIndex = 20
        Me._Opt6_0.Text = "参照名の数値にゼロを付ける"
        '
        '_Opt6_1
        '
        Me._Opt6_1.Checked = True
        Me._Opt6_1.Location = New System.Drawing.Point(6, 58)
        Me._Opt6_1.Name = "_Opt6_1"
        Me._Opt6_1.Size = New System.Drawing.Size(425, 17)
        Me._Opt6_1.TabIndex = 21
        Me._Opt6_1.TabStop = True
        Me._Opt6_1.Text = "参照名の数値にゼロを付け無い"
        '
        'Lb1
        '
        Me.Lb1.BackColor = System.Drawing.SystemColors.Control
        Me.Lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb1.Location = New System.Drawing.Point(237, 39)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb1.Size = New System.Drawing.Size(194, 16)
        Me.Lb1.TabIndex = 22
        Me.Lb1.Text = "数値部桁数："
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cmd2.Location = New System.Drawing.Point(290, 346)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(96, 28)
        Me.Cmd2.TabIndex = 30
        Me.Cmd2.Text = "キャンセル"
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        'InputMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(469, 377)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cmd2)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.Cmd1)
        Me.Controls.Add(Me._F1_0)
        Me.Controls.Add(Me._F1_1)
        Me.Controls.Add(Me._F1_2)
        Me.Controls.Add(Me._Label1_2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(523, 215)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputMode"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "入力モード設定"
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me._F1_0.ResumeLayout(False)
        Me._F1_0.PerformLayout()
        Me._F1_1.ResumeLayout(False)
        Me._F1_1.PerformLayout()
        Me._F1_2.ResumeLayout(False)
        Me._F1_2.PerformLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.F3.ResumeLayout(False)
        Me.F4.ResumeLayout(False)
        Me.F4.PerformLayout()
        CType(Me.Txt3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Check2 As System.Windows.Forms.CheckBox
	Friend WithEvents Check3 As System.Windows.Forms.CheckBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents F3 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt5_0 As System.Windows.Forms.RadioButton
	Public WithEvents F4 As System.Windows.Forms.GroupBox
    Public WithEvents Txt2 As System.Windows.Forms.TextBox
    Public WithEvents _Opt6_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt6_1 As System.Windows.Forms.RadioButton
	Public WithEvents Lb1 As System.Windows.Forms.Label
	Friend WithEvents Cmd2 As System.Windows.Forms.Button
    Friend WithEvents _Txt3_0 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _Txt3_1 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents _Txt3_2 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
#End Region
End Class
