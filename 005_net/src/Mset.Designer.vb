<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mset
#Region "Windows フォーム デザイナーで生成されたコード "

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
    Public WithEvents _Txt2_6 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_9 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_8 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_7 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_5 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_4 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_3 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_2 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_1 As System.Windows.Forms.TextBox
    Public WithEvents _Txt2_0 As System.Windows.Forms.TextBox
    Public WithEvents F3D3 As System.Windows.Forms.GroupBox
    Public WithEvents _Txt1_9 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_8 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_7 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_6 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_5 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_4 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_3 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_2 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_1 As System.Windows.Forms.TextBox
    Public WithEvents _Txt1_0 As System.Windows.Forms.TextBox
    Public WithEvents F3D2 As System.Windows.Forms.GroupBox
    Public WithEvents Txt4 As System.Windows.Forms.TextBox
    Public WithEvents Frame3D3 As System.Windows.Forms.GroupBox
    Public WithEvents Cmd2 As System.Windows.Forms.Button
    Public WithEvents Txt3 As System.Windows.Forms.TextBox
    Public WithEvents Frame3D1 As System.Windows.Forms.GroupBox
    Public WithEvents F3D As System.Windows.Forms.GroupBox
    Public WithEvents Txt1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt2 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
Me.F3D = New System.Windows.Forms.GroupBox
Me.SIGCheck1 = New System.Windows.Forms.CheckBox
Me.Check1 = New System.Windows.Forms.CheckBox
Me.CCmd1_1 = New System.Windows.Forms.Button
Me.CCmd1_0 = New System.Windows.Forms.Button
Me.F3D3 = New System.Windows.Forms.GroupBox
Me._Txt2_6 = New System.Windows.Forms.TextBox
Me._Txt2_9 = New System.Windows.Forms.TextBox
Me._Txt2_8 = New System.Windows.Forms.TextBox
Me._Txt2_7 = New System.Windows.Forms.TextBox
Me._Txt2_5 = New System.Windows.Forms.TextBox
Me._Txt2_4 = New System.Windows.Forms.TextBox
Me._Txt2_3 = New System.Windows.Forms.TextBox
Me._Txt2_2 = New System.Windows.Forms.TextBox
Me._Txt2_1 = New System.Windows.Forms.TextBox
Me._Txt2_0 = New System.Windows.Forms.TextBox
Me.F3D2 = New System.Windows.Forms.GroupBox
Me._Txt1_9 = New System.Windows.Forms.TextBox
Me._Txt1_8 = New System.Windows.Forms.TextBox
Me._Txt1_7 = New System.Windows.Forms.TextBox
Me._Txt1_6 = New System.Windows.Forms.TextBox
Me._Txt1_5 = New System.Windows.Forms.TextBox
Me._Txt1_4 = New System.Windows.Forms.TextBox
Me._Txt1_3 = New System.Windows.Forms.TextBox
Me._Txt1_2 = New System.Windows.Forms.TextBox
Me._Txt1_1 = New System.Windows.Forms.TextBox
Me._Txt1_0 = New System.Windows.Forms.TextBox
Me.Frame3D1 = New System.Windows.Forms.GroupBox
Me.Cmd2 = New System.Windows.Forms.Button
Me.Txt3 = New System.Windows.Forms.TextBox
Me.Frame3D3 = New System.Windows.Forms.GroupBox
Me.Txt4 = New System.Windows.Forms.TextBox
Me.F1D = New System.Windows.Forms.GroupBox
Me.CCmd3_1 = New System.Windows.Forms.Button
Me.CCmd3_0 = New System.Windows.Forms.Button
Me.Drive = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
Me.Lb1 = New System.Windows.Forms.Label
Me.Txt1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
Me.Txt2 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
Me.F3D.SuspendLayout()
Me.F3D3.SuspendLayout()
Me.F3D2.SuspendLayout()
Me.Frame3D1.SuspendLayout()
Me.Frame3D3.SuspendLayout()
Me.F1D.SuspendLayout()
CType(Me.Txt1, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.Txt2, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'ToolTip1
'
Me.ToolTip1.ShowAlways = True
'
'Dir1
'
Me.Dir1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
Me.Dir1.FormattingEnabled = True
Me.Dir1.IntegralHeight = False
Me.Dir1.Location = New System.Drawing.Point(11, 48)
Me.Dir1.Margin = New System.Windows.Forms.Padding(2)
Me.Dir1.Name = "Dir1"
Me.Dir1.Size = New System.Drawing.Size(242, 125)
Me.Dir1.TabIndex = 35
Me.ToolTip1.SetToolTip(Me.Dir1, "目的のファオルダをダブルクリックで指定して下さい")
'
'F3D
'
Me.F3D.BackColor = System.Drawing.SystemColors.Control
Me.F3D.Controls.Add(Me.SIGCheck1)
Me.F3D.Controls.Add(Me.Check1)
Me.F3D.Controls.Add(Me.CCmd1_1)
Me.F3D.Controls.Add(Me.CCmd1_0)
Me.F3D.Controls.Add(Me.F3D3)
Me.F3D.Controls.Add(Me.F3D2)
Me.F3D.Controls.Add(Me.Frame3D1)
Me.F3D.ForeColor = System.Drawing.SystemColors.ControlText
Me.F3D.Location = New System.Drawing.Point(0, 1)
Me.F3D.Margin = New System.Windows.Forms.Padding(2)
Me.F3D.Name = "F3D"
Me.F3D.Padding = New System.Windows.Forms.Padding(0)
Me.F3D.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.F3D.Size = New System.Drawing.Size(410, 318)
Me.F3D.TabIndex = 0
Me.F3D.TabStop = False
'
'SIGCheck1
'
Me.SIGCheck1.AutoSize = True
Me.SIGCheck1.Location = New System.Drawing.Point(11, 89)
Me.SIGCheck1.Margin = New System.Windows.Forms.Padding(2)
Me.SIGCheck1.Name = "SIGCheck1"
Me.SIGCheck1.Size = New System.Drawing.Size(115, 16)
Me.SIGCheck1.TabIndex = 34
Me.SIGCheck1.Text = "信号名重複チェック"
Me.SIGCheck1.UseVisualStyleBackColor = True
'
'Check1
'
Me.Check1.AutoSize = True
Me.Check1.Location = New System.Drawing.Point(11, 69)
Me.Check1.Margin = New System.Windows.Forms.Padding(2)
Me.Check1.Name = "Check1"
Me.Check1.Size = New System.Drawing.Size(219, 16)
Me.Check1.TabIndex = 33
Me.Check1.Text = "信号名をリナンバーする $$45 -> S00001"
Me.Check1.UseVisualStyleBackColor = True
'
'CCmd1_1
'
Me.CCmd1_1.BackColor = System.Drawing.SystemColors.ButtonFace
Me.CCmd1_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.CCmd1_1.ForeColor = System.Drawing.Color.Red
Me.CCmd1_1.Location = New System.Drawing.Point(291, 277)
Me.CCmd1_1.Margin = New System.Windows.Forms.Padding(2)
Me.CCmd1_1.Name = "CCmd1_1"
Me.CCmd1_1.Size = New System.Drawing.Size(102, 28)
Me.CCmd1_1.TabIndex = 32
Me.CCmd1_1.Text = "キャンセル"
Me.CCmd1_1.UseVisualStyleBackColor = False
'
'CCmd1_0
'
Me.CCmd1_0.BackColor = System.Drawing.SystemColors.ButtonFace
Me.CCmd1_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.CCmd1_0.Location = New System.Drawing.Point(168, 277)
Me.CCmd1_0.Margin = New System.Windows.Forms.Padding(2)
Me.CCmd1_0.Name = "CCmd1_0"
Me.CCmd1_0.Size = New System.Drawing.Size(79, 28)
Me.CCmd1_0.TabIndex = 31
Me.CCmd1_0.Text = "設 定"
Me.CCmd1_0.UseVisualStyleBackColor = False
'
'F3D3
'
Me.F3D3.BackColor = System.Drawing.SystemColors.Control
Me.F3D3.Controls.Add(Me._Txt2_6)
Me.F3D3.Controls.Add(Me._Txt2_9)
Me.F3D3.Controls.Add(Me._Txt2_8)
Me.F3D3.Controls.Add(Me._Txt2_7)
Me.F3D3.Controls.Add(Me._Txt2_5)
Me.F3D3.Controls.Add(Me._Txt2_4)
Me.F3D3.Controls.Add(Me._Txt2_3)
Me.F3D3.Controls.Add(Me._Txt2_2)
Me.F3D3.Controls.Add(Me._Txt2_1)
Me.F3D3.Controls.Add(Me._Txt2_0)
Me.F3D3.ForeColor = System.Drawing.SystemColors.ControlText
Me.F3D3.Location = New System.Drawing.Point(8, 209)
Me.F3D3.Margin = New System.Windows.Forms.Padding(2)
Me.F3D3.Name = "F3D3"
Me.F3D3.Padding = New System.Windows.Forms.Padding(0)
Me.F3D3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.F3D3.Size = New System.Drawing.Size(385, 59)
Me.F3D3.TabIndex = 6
Me.F3D3.TabStop = False
Me.F3D3.Text = "信号種別をグランドにする信号名"
'
'_Txt2_6
'
Me._Txt2_6.AcceptsReturn = True
Me._Txt2_6.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_6.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_6.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_6, CType(6, Short))
Me._Txt2_6.Location = New System.Drawing.Point(85, 37)
Me._Txt2_6.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_6.MaxLength = 0
Me._Txt2_6.Name = "_Txt2_6"
Me._Txt2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_6.Size = New System.Drawing.Size(66, 19)
Me._Txt2_6.TabIndex = 26
'
'_Txt2_9
'
Me._Txt2_9.AcceptsReturn = True
Me._Txt2_9.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_9.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_9.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_9, CType(9, Short))
Me._Txt2_9.Location = New System.Drawing.Point(309, 37)
Me._Txt2_9.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_9.MaxLength = 0
Me._Txt2_9.Name = "_Txt2_9"
Me._Txt2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_9.Size = New System.Drawing.Size(66, 19)
Me._Txt2_9.TabIndex = 25
'
'_Txt2_8
'
Me._Txt2_8.AcceptsReturn = True
Me._Txt2_8.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_8.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_8.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_8, CType(8, Short))
Me._Txt2_8.Location = New System.Drawing.Point(235, 37)
Me._Txt2_8.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_8.MaxLength = 0
Me._Txt2_8.Name = "_Txt2_8"
Me._Txt2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_8.Size = New System.Drawing.Size(66, 19)
Me._Txt2_8.TabIndex = 24
'
'_Txt2_7
'
Me._Txt2_7.AcceptsReturn = True
Me._Txt2_7.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_7.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_7.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_7, CType(7, Short))
Me._Txt2_7.Location = New System.Drawing.Point(160, 37)
Me._Txt2_7.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_7.MaxLength = 0
Me._Txt2_7.Name = "_Txt2_7"
Me._Txt2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_7.Size = New System.Drawing.Size(66, 19)
Me._Txt2_7.TabIndex = 23
'
'_Txt2_5
'
Me._Txt2_5.AcceptsReturn = True
Me._Txt2_5.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_5.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_5.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_5, CType(5, Short))
Me._Txt2_5.Location = New System.Drawing.Point(11, 37)
Me._Txt2_5.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_5.MaxLength = 0
Me._Txt2_5.Name = "_Txt2_5"
Me._Txt2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_5.Size = New System.Drawing.Size(66, 19)
Me._Txt2_5.TabIndex = 22
'
'_Txt2_4
'
Me._Txt2_4.AcceptsReturn = True
Me._Txt2_4.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_4.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_4.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_4, CType(4, Short))
Me._Txt2_4.Location = New System.Drawing.Point(309, 16)
Me._Txt2_4.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_4.MaxLength = 0
Me._Txt2_4.Name = "_Txt2_4"
Me._Txt2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_4.Size = New System.Drawing.Size(66, 19)
Me._Txt2_4.TabIndex = 21
'
'_Txt2_3
'
Me._Txt2_3.AcceptsReturn = True
Me._Txt2_3.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_3.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_3.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_3, CType(3, Short))
Me._Txt2_3.Location = New System.Drawing.Point(235, 16)
Me._Txt2_3.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_3.MaxLength = 0
Me._Txt2_3.Name = "_Txt2_3"
Me._Txt2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_3.Size = New System.Drawing.Size(66, 19)
Me._Txt2_3.TabIndex = 20
'
'_Txt2_2
'
Me._Txt2_2.AcceptsReturn = True
Me._Txt2_2.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_2.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_2.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_2, CType(2, Short))
Me._Txt2_2.Location = New System.Drawing.Point(160, 16)
Me._Txt2_2.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_2.MaxLength = 0
Me._Txt2_2.Name = "_Txt2_2"
Me._Txt2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_2.Size = New System.Drawing.Size(66, 19)
Me._Txt2_2.TabIndex = 19
'
'_Txt2_1
'
Me._Txt2_1.AcceptsReturn = True
Me._Txt2_1.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_1.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_1, CType(1, Short))
Me._Txt2_1.Location = New System.Drawing.Point(85, 16)
Me._Txt2_1.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_1.MaxLength = 0
Me._Txt2_1.Name = "_Txt2_1"
Me._Txt2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_1.Size = New System.Drawing.Size(66, 19)
Me._Txt2_1.TabIndex = 18
'
'_Txt2_0
'
Me._Txt2_0.AcceptsReturn = True
Me._Txt2_0.BackColor = System.Drawing.SystemColors.Window
Me._Txt2_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt2_0.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt2.SetIndex(Me._Txt2_0, CType(0, Short))
Me._Txt2_0.Location = New System.Drawing.Point(11, 16)
Me._Txt2_0.Margin = New System.Windows.Forms.Padding(2)
Me._Txt2_0.MaxLength = 0
Me._Txt2_0.Name = "_Txt2_0"
Me._Txt2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt2_0.Size = New System.Drawing.Size(66, 19)
Me._Txt2_0.TabIndex = 17
'
'F3D2
'
Me.F3D2.BackColor = System.Drawing.SystemColors.Control
Me.F3D2.Controls.Add(Me._Txt1_9)
Me.F3D2.Controls.Add(Me._Txt1_8)
Me.F3D2.Controls.Add(Me._Txt1_7)
Me.F3D2.Controls.Add(Me._Txt1_6)
Me.F3D2.Controls.Add(Me._Txt1_5)
Me.F3D2.Controls.Add(Me._Txt1_4)
Me.F3D2.Controls.Add(Me._Txt1_3)
Me.F3D2.Controls.Add(Me._Txt1_2)
Me.F3D2.Controls.Add(Me._Txt1_1)
Me.F3D2.Controls.Add(Me._Txt1_0)
Me.F3D2.ForeColor = System.Drawing.SystemColors.ControlText
Me.F3D2.Location = New System.Drawing.Point(8, 146)
Me.F3D2.Margin = New System.Windows.Forms.Padding(2)
Me.F3D2.Name = "F3D2"
Me.F3D2.Padding = New System.Windows.Forms.Padding(0)
Me.F3D2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.F3D2.Size = New System.Drawing.Size(385, 59)
Me.F3D2.TabIndex = 5
Me.F3D2.TabStop = False
Me.F3D2.Text = "信号種別を電源にする信号名"
'
'_Txt1_9
'
Me._Txt1_9.AcceptsReturn = True
Me._Txt1_9.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_9.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_9.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_9, CType(9, Short))
Me._Txt1_9.Location = New System.Drawing.Point(309, 37)
Me._Txt1_9.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_9.MaxLength = 0
Me._Txt1_9.Name = "_Txt1_9"
Me._Txt1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_9.Size = New System.Drawing.Size(66, 19)
Me._Txt1_9.TabIndex = 16
'
'_Txt1_8
'
Me._Txt1_8.AcceptsReturn = True
Me._Txt1_8.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_8.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_8.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_8, CType(8, Short))
Me._Txt1_8.Location = New System.Drawing.Point(235, 37)
Me._Txt1_8.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_8.MaxLength = 0
Me._Txt1_8.Name = "_Txt1_8"
Me._Txt1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_8.Size = New System.Drawing.Size(66, 19)
Me._Txt1_8.TabIndex = 15
'
'_Txt1_7
'
Me._Txt1_7.AcceptsReturn = True
Me._Txt1_7.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_7.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_7.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_7, CType(7, Short))
Me._Txt1_7.Location = New System.Drawing.Point(160, 37)
Me._Txt1_7.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_7.MaxLength = 0
Me._Txt1_7.Name = "_Txt1_7"
Me._Txt1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_7.Size = New System.Drawing.Size(66, 19)
Me._Txt1_7.TabIndex = 14
'
'_Txt1_6
'
Me._Txt1_6.AcceptsReturn = True
Me._Txt1_6.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_6.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_6.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_6, CType(6, Short))
Me._Txt1_6.Location = New System.Drawing.Point(85, 37)
Me._Txt1_6.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_6.MaxLength = 0
Me._Txt1_6.Name = "_Txt1_6"
Me._Txt1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_6.Size = New System.Drawing.Size(66, 19)
Me._Txt1_6.TabIndex = 13
'
'_Txt1_5
'
Me._Txt1_5.AcceptsReturn = True
Me._Txt1_5.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_5.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_5.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_5, CType(5, Short))
Me._Txt1_5.Location = New System.Drawing.Point(11, 37)
Me._Txt1_5.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_5.MaxLength = 0
Me._Txt1_5.Name = "_Txt1_5"
Me._Txt1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_5.Size = New System.Drawing.Size(66, 19)
Me._Txt1_5.TabIndex = 12
'
'_Txt1_4
'
Me._Txt1_4.AcceptsReturn = True
Me._Txt1_4.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_4.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_4.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_4, CType(4, Short))
Me._Txt1_4.Location = New System.Drawing.Point(309, 16)
Me._Txt1_4.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_4.MaxLength = 0
Me._Txt1_4.Name = "_Txt1_4"
Me._Txt1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_4.Size = New System.Drawing.Size(66, 19)
Me._Txt1_4.TabIndex = 11
'
'_Txt1_3
'
Me._Txt1_3.AcceptsReturn = True
Me._Txt1_3.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_3.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_3.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_3, CType(3, Short))
Me._Txt1_3.Location = New System.Drawing.Point(235, 16)
Me._Txt1_3.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_3.MaxLength = 0
Me._Txt1_3.Name = "_Txt1_3"
Me._Txt1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_3.Size = New System.Drawing.Size(66, 19)
Me._Txt1_3.TabIndex = 10
'
'_Txt1_2
'
Me._Txt1_2.AcceptsReturn = True
Me._Txt1_2.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_2.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_2.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_2, CType(2, Short))
Me._Txt1_2.Location = New System.Drawing.Point(160, 16)
Me._Txt1_2.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_2.MaxLength = 0
Me._Txt1_2.Name = "_Txt1_2"
Me._Txt1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_2.Size = New System.Drawing.Size(66, 19)
Me._Txt1_2.TabIndex = 9
'
'_Txt1_1
'
Me._Txt1_1.AcceptsReturn = True
Me._Txt1_1.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_1.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_1, CType(1, Short))
Me._Txt1_1.Location = New System.Drawing.Point(85, 16)
Me._Txt1_1.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_1.MaxLength = 0
Me._Txt1_1.Name = "_Txt1_1"
Me._Txt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_1.Size = New System.Drawing.Size(66, 19)
Me._Txt1_1.TabIndex = 8
'
'_Txt1_0
'
Me._Txt1_0.AcceptsReturn = True
Me._Txt1_0.BackColor = System.Drawing.SystemColors.Window
Me._Txt1_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._Txt1_0.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt1.SetIndex(Me._Txt1_0, CType(0, Short))
Me._Txt1_0.Location = New System.Drawing.Point(11, 16)
Me._Txt1_0.Margin = New System.Windows.Forms.Padding(2)
Me._Txt1_0.MaxLength = 0
Me._Txt1_0.Name = "_Txt1_0"
Me._Txt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Txt1_0.Size = New System.Drawing.Size(66, 19)
Me._Txt1_0.TabIndex = 7
'
'Frame3D1
'
Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D1.Controls.Add(Me.Cmd2)
Me.Frame3D1.Controls.Add(Me.Txt3)
Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D1.Location = New System.Drawing.Point(2, 11)
Me.Frame3D1.Margin = New System.Windows.Forms.Padding(2)
Me.Frame3D1.Name = "Frame3D1"
Me.Frame3D1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame3D1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame3D1.Size = New System.Drawing.Size(406, 43)
Me.Frame3D1.TabIndex = 1
Me.Frame3D1.TabStop = False
Me.Frame3D1.Text = "主なデータファイルの保存場所"
'
'Cmd2
'
Me.Cmd2.BackColor = System.Drawing.SystemColors.Control
Me.Cmd2.Location = New System.Drawing.Point(352, 14)
Me.Cmd2.Margin = New System.Windows.Forms.Padding(2)
Me.Cmd2.Name = "Cmd2"
Me.Cmd2.Size = New System.Drawing.Size(49, 23)
Me.Cmd2.TabIndex = 31
Me.Cmd2.Text = "参照"
Me.Cmd2.UseVisualStyleBackColor = False
'
'Txt3
'
Me.Txt3.AcceptsReturn = True
Me.Txt3.BackColor = System.Drawing.SystemColors.Window
Me.Txt3.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Txt3.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt3.Location = New System.Drawing.Point(2, 16)
Me.Txt3.Margin = New System.Windows.Forms.Padding(2)
Me.Txt3.MaxLength = 0
Me.Txt3.Name = "Txt3"
Me.Txt3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Txt3.Size = New System.Drawing.Size(346, 19)
Me.Txt3.TabIndex = 2
Me.Txt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'Frame3D3
'
Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D3.Controls.Add(Me.Txt4)
Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D3.Location = New System.Drawing.Point(414, 8)
Me.Frame3D3.Margin = New System.Windows.Forms.Padding(2)
Me.Frame3D3.Name = "Frame3D3"
Me.Frame3D3.Padding = New System.Windows.Forms.Padding(0)
Me.Frame3D3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame3D3.Size = New System.Drawing.Size(257, 43)
Me.Frame3D3.TabIndex = 3
Me.Frame3D3.TabStop = False
Me.Frame3D3.Text = "信号名変更リスト ファイル名"
Me.Frame3D3.Visible = False
'
'Txt4
'
Me.Txt4.AcceptsReturn = True
Me.Txt4.BackColor = System.Drawing.SystemColors.Window
Me.Txt4.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Txt4.ForeColor = System.Drawing.SystemColors.WindowText
Me.Txt4.Location = New System.Drawing.Point(11, 16)
Me.Txt4.Margin = New System.Windows.Forms.Padding(2)
Me.Txt4.MaxLength = 0
Me.Txt4.Name = "Txt4"
Me.Txt4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Txt4.Size = New System.Drawing.Size(242, 19)
Me.Txt4.TabIndex = 4
'
'F1D
'
Me.F1D.Controls.Add(Me.CCmd3_1)
Me.F1D.Controls.Add(Me.CCmd3_0)
Me.F1D.Controls.Add(Me.Dir1)
Me.F1D.Controls.Add(Me.Drive)
Me.F1D.Controls.Add(Me.Lb1)
Me.F1D.ForeColor = System.Drawing.SystemColors.WindowText
Me.F1D.Location = New System.Drawing.Point(414, 55)
Me.F1D.Margin = New System.Windows.Forms.Padding(2)
Me.F1D.Name = "F1D"
Me.F1D.Padding = New System.Windows.Forms.Padding(2)
Me.F1D.Size = New System.Drawing.Size(257, 264)
Me.F1D.TabIndex = 33
Me.F1D.TabStop = False
Me.F1D.Text = "主なデータファイルの保存場所を指定"
Me.F1D.Visible = False
'
'CCmd3_1
'
Me.CCmd3_1.BackColor = System.Drawing.SystemColors.ButtonFace
Me.CCmd3_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.CCmd3_1.ForeColor = System.Drawing.Color.Red
Me.CCmd3_1.Location = New System.Drawing.Point(97, 200)
Me.CCmd3_1.Margin = New System.Windows.Forms.Padding(2)
Me.CCmd3_1.Name = "CCmd3_1"
Me.CCmd3_1.Size = New System.Drawing.Size(102, 25)
Me.CCmd3_1.TabIndex = 39
Me.CCmd3_1.Text = "キャンセル"
Me.CCmd3_1.UseVisualStyleBackColor = False
'
'CCmd3_0
'
Me.CCmd3_0.BackColor = System.Drawing.SystemColors.ButtonFace
Me.CCmd3_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.CCmd3_0.Location = New System.Drawing.Point(11, 200)
Me.CCmd3_0.Margin = New System.Windows.Forms.Padding(2)
Me.CCmd3_0.Name = "CCmd3_0"
Me.CCmd3_0.Size = New System.Drawing.Size(58, 25)
Me.CCmd3_0.TabIndex = 38
Me.CCmd3_0.Text = "設 定"
Me.CCmd3_0.UseVisualStyleBackColor = False
'
'Drive
'
Me.Drive.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Drive.Cursor = System.Windows.Forms.Cursors.Default
Me.Drive.ForeColor = System.Drawing.SystemColors.WindowText
Me.Drive.FormattingEnabled = True
Me.Drive.Location = New System.Drawing.Point(11, 24)
Me.Drive.Margin = New System.Windows.Forms.Padding(2)
Me.Drive.Name = "Drive"
Me.Drive.Size = New System.Drawing.Size(79, 20)
Me.Drive.TabIndex = 34
'
'Lb1
'
Me.Lb1.BackColor = System.Drawing.SystemColors.Control
Me.Lb1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.Lb1.Cursor = System.Windows.Forms.Cursors.Default
Me.Lb1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.Lb1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Lb1.Location = New System.Drawing.Point(4, 176)
Me.Lb1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Lb1.Name = "Lb1"
Me.Lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Lb1.Size = New System.Drawing.Size(249, 17)
Me.Lb1.TabIndex = 36
'
'Mset
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 12)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(678, 326)
Me.ControlBox = False
Me.Controls.Add(Me.F3D)
Me.Controls.Add(Me.F1D)
Me.Controls.Add(Me.Frame3D3)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.ForeColor = System.Drawing.SystemColors.WindowText
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Location = New System.Drawing.Point(209, 76)
Me.Margin = New System.Windows.Forms.Padding(2)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "Mset"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "モード設定"
Me.F3D.ResumeLayout(False)
Me.F3D.PerformLayout()
Me.F3D3.ResumeLayout(False)
Me.F3D3.PerformLayout()
Me.F3D2.ResumeLayout(False)
Me.F3D2.PerformLayout()
Me.Frame3D1.ResumeLayout(False)
Me.Frame3D1.PerformLayout()
Me.Frame3D3.ResumeLayout(False)
Me.Frame3D3.PerformLayout()
Me.F1D.ResumeLayout(False)
CType(Me.Txt1, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.Txt2, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub
    Public WithEvents F1D As System.Windows.Forms.GroupBox
    Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents Drive As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents CCmd3_0 As System.Windows.Forms.Button
    Friend WithEvents CCmd3_1 As System.Windows.Forms.Button
    Friend WithEvents CCmd1_0 As System.Windows.Forms.Button
    Friend WithEvents CCmd1_1 As System.Windows.Forms.Button
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents SIGCheck1 As System.Windows.Forms.CheckBox
#End Region
End Class
