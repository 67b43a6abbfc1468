<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class NETF_LIST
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
	Public WithEvents txtSig As System.Windows.Forms.TextBox
	Public WithEvents _LV2_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV2_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents LV2 As System.Windows.Forms.ListView
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents _ZH_2 As System.Windows.Forms.TextBox
	Public WithEvents _ZH_1 As System.Windows.Forms.TextBox
	Public WithEvents _CMD_SRC_0 As System.Windows.Forms.Button
	Public WithEvents _CMD_SRC_1 As System.Windows.Forms.Button
	Public WithEvents _Label4_2 As System.Windows.Forms.Label
	Public WithEvents _Label4_0 As System.Windows.Forms.Label
	Public WithEvents KEY_SRC As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_0 As System.Windows.Forms.Button
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents _Label4_1 As System.Windows.Forms.Label
	Public WithEvents _FR1_2 As System.Windows.Forms.GroupBox
	Public WithEvents _ZH_0 As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _FR1_1 As System.Windows.Forms.GroupBox
	Public WithEvents _OP1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OP1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _FR1_0 As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_1 As System.Windows.Forms.Button
	Public WithEvents _CMD_2 As System.Windows.Forms.Button
	Public WithEvents _LV1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_5 As System.Windows.Forms.ColumnHeader
	Public WithEvents LV1 As System.Windows.Forms.ListView
	Public WithEvents _optType_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optType_1 As System.Windows.Forms.RadioButton
	Public WithEvents lblSig As System.Windows.Forms.Label
	Public WithEvents FR1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents OP1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents ZH As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents optType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtSig = New System.Windows.Forms.TextBox
		Me.LV2 = New System.Windows.Forms.ListView
		Me._LV2_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._LV2_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.KEY_SRC = New System.Windows.Forms.GroupBox
		Me._ZH_2 = New System.Windows.Forms.TextBox
		Me._ZH_1 = New System.Windows.Forms.TextBox
		Me._CMD_SRC_0 = New System.Windows.Forms.Button
		Me._CMD_SRC_1 = New System.Windows.Forms.Button
		Me._Label4_2 = New System.Windows.Forms.Label
		Me._Label4_0 = New System.Windows.Forms.Label
		Me._CMD_0 = New System.Windows.Forms.Button
		Me._FR1_2 = New System.Windows.Forms.GroupBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me._Label4_1 = New System.Windows.Forms.Label
		Me._FR1_1 = New System.Windows.Forms.GroupBox
		Me._ZH_0 = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me._FR1_0 = New System.Windows.Forms.GroupBox
		Me._OP1_1 = New System.Windows.Forms.RadioButton
		Me._OP1_0 = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me._CMD_1 = New System.Windows.Forms.Button
		Me._CMD_2 = New System.Windows.Forms.Button
		Me.LV1 = New System.Windows.Forms.ListView
		Me._LV1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._LV1_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me._LV1_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
		Me._LV1_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
		Me._LV1_ColumnHeader_5 = New System.Windows.Forms.ColumnHeader
		Me._optType_0 = New System.Windows.Forms.RadioButton
		Me._optType_1 = New System.Windows.Forms.RadioButton
		Me.lblSig = New System.Windows.Forms.Label
		Me.FR1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.OP1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.ZH = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.optType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.KEY_SRC.SuspendLayout()
		Me._FR1_2.SuspendLayout()
		Me._FR1_1.SuspendLayout()
		Me._FR1_0.SuspendLayout()
		CType(Me.FR1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.OP1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZH, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optType, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.txtSig.AcceptsReturn = True
		Me.txtSig.BackColor = System.Drawing.SystemColors.Window
		Me.txtSig.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSig.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSig.Location = New System.Drawing.Point(76, 328)
		Me.txtSig.MaxLength = 0
		Me.txtSig.Name = "txtSig"
		Me.txtSig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSig.Size = New System.Drawing.Size(81, 19)
		Me.txtSig.TabIndex = 1
		Me.txtSig.Visible = False
		Me.LV2.BackColor = System.Drawing.SystemColors.Window
		Me.LV2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LV2_ColumnHeader_1, Me._LV2_ColumnHeader_2})
		Me.LV2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LV2.HideSelection = False
		Me.LV2.LabelWrap = False
		Me.LV2.Location = New System.Drawing.Point(280, 8)
		Me.LV2.Name = "LV2"
		Me.LV2.Size = New System.Drawing.Size(177, 225)
		Me.LV2.TabIndex = 23
		Me.LV2.UseCompatibleStateImageBehavior = False
		Me.LV2.View = System.Windows.Forms.View.Details
		Me._LV2_ColumnHeader_1.Text = "X"
		Me._LV2_ColumnHeader_1.Width = 170
		Me._LV2_ColumnHeader_2.Text = "Y"
		Me._LV2_ColumnHeader_2.Width = 170
		Me.Timer1.Interval = 700
		Me.KEY_SRC.BackColor = System.Drawing.Color.White
		Me.KEY_SRC.Controls.Add(Me._ZH_2)
		Me.KEY_SRC.Controls.Add(Me._ZH_1)
		Me.KEY_SRC.Controls.Add(Me._CMD_SRC_0)
		Me.KEY_SRC.Controls.Add(Me._CMD_SRC_1)
		Me.KEY_SRC.Controls.Add(Me._Label4_2)
		Me.KEY_SRC.Controls.Add(Me._Label4_0)
		Me.KEY_SRC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.KEY_SRC.Location = New System.Drawing.Point(6, 72)
		Me.KEY_SRC.Name = "KEY_SRC"
		Me.KEY_SRC.Padding = New System.Windows.Forms.Padding(0)
		Me.KEY_SRC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.KEY_SRC.Size = New System.Drawing.Size(202, 105)
		Me.KEY_SRC.TabIndex = 16
		Me.KEY_SRC.TabStop = False
		Me.KEY_SRC.Text = "検索キーを指定して、選択処理"
		Me.KEY_SRC.Visible = False
		Me._ZH_2.AcceptsReturn = True
		Me._ZH_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ZH_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.ZH.SetIndex(Me._ZH_2, CType(2, Short))
		Me._ZH_2.Location = New System.Drawing.Point(114, 48)
		Me._ZH_2.MaxLength = 0
		Me._ZH_2.Name = "_ZH_2"
		Me._ZH_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_2.Size = New System.Drawing.Size(79, 19)
		Me._ZH_2.TabIndex = 20
		Me._ZH_2.Text = "   "
		Me._ZH_1.AcceptsReturn = True
		Me._ZH_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ZH_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.ZH.SetIndex(Me._ZH_1, CType(1, Short))
		Me._ZH_1.Location = New System.Drawing.Point(6, 48)
		Me._ZH_1.MaxLength = 0
		Me._ZH_1.Name = "_ZH_1"
		Me._ZH_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_1.Size = New System.Drawing.Size(107, 19)
		Me._ZH_1.TabIndex = 19
		Me._ZH_1.Text = "   "
		Me._ZH_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._CMD_SRC_0.Location = New System.Drawing.Point(16, 72)
		Me._CMD_SRC_0.Name = "_CMD_SRC_0"
		Me._CMD_SRC_0.Size = New System.Drawing.Size(97, 25)
		Me._CMD_SRC_0.TabIndex = 21
		Me._CMD_SRC_1.Location = New System.Drawing.Point(112, 72)
		Me._CMD_SRC_1.Name = "_CMD_SRC_1"
		Me._CMD_SRC_1.Size = New System.Drawing.Size(69, 25)
		Me._CMD_SRC_1.TabIndex = 22
		Me._Label4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._Label4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_2, CType(2, Short))
		Me._Label4_2.Location = New System.Drawing.Point(114, 26)
		Me._Label4_2.Name = "_Label4_2"
		Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_2.Size = New System.Drawing.Size(79, 20)
		Me._Label4_2.TabIndex = 18
		Me._Label4_2.Text = "信 号 名"
		Me._Label4_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._Label4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
		Me._Label4_0.Location = New System.Drawing.Point(6, 26)
		Me._Label4_0.Name = "_Label4_0"
		Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_0.Size = New System.Drawing.Size(107, 20)
		Me._Label4_0.TabIndex = 17
		Me._Label4_0.Text = "部品名－端子"
		Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._CMD_0.Location = New System.Drawing.Point(1, 292)
		Me._CMD_0.Name = "_CMD_0"
		Me._CMD_0.Size = New System.Drawing.Size(111, 25)
		Me._CMD_0.TabIndex = 13
		Me._FR1_2.BackColor = System.Drawing.SystemColors.Control
		Me._FR1_2.Controls.Add(Me.Check1)
		Me._FR1_2.Controls.Add(Me._Label4_1)
		Me._FR1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FR1.SetIndex(Me._FR1_2, CType(2, Short))
		Me._FR1_2.Location = New System.Drawing.Point(159, 240)
		Me._FR1_2.Name = "_FR1_2"
		Me._FR1_2.Padding = New System.Windows.Forms.Padding(0)
		Me._FR1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FR1_2.Size = New System.Drawing.Size(61, 49)
		Me._FR1_2.TabIndex = 10
		Me._FR1_2.TabStop = False
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Checked = True
		Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(6, 26)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(52, 17)
		Me.Check1.TabIndex = 12
		Me.Check1.Text = "点滅"
		Me.Check1.UseVisualStyleBackColor = False
		Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
		Me._Label4_1.Location = New System.Drawing.Point(2, 10)
		Me._Label4_1.Name = "_Label4_1"
		Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_1.Size = New System.Drawing.Size(56, 13)
		Me._Label4_1.TabIndex = 11
		Me._Label4_1.Text = "表示方法"
		Me._FR1_1.BackColor = System.Drawing.SystemColors.Control
		Me._FR1_1.Controls.Add(Me._ZH_0)
		Me._FR1_1.Controls.Add(Me.Label3)
		Me._FR1_1.Controls.Add(Me.Label2)
		Me._FR1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FR1.SetIndex(Me._FR1_1, CType(1, Short))
		Me._FR1_1.Location = New System.Drawing.Point(93, 240)
		Me._FR1_1.Name = "_FR1_1"
		Me._FR1_1.Padding = New System.Windows.Forms.Padding(0)
		Me._FR1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FR1_1.Size = New System.Drawing.Size(64, 49)
		Me._FR1_1.TabIndex = 6
		Me._FR1_1.TabStop = False
		Me._ZH_0.AcceptsReturn = True
		Me._ZH_0.BackColor = System.Drawing.SystemColors.Window
		Me._ZH_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ZH_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._ZH_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.ZH.SetIndex(Me._ZH_0, CType(0, Short))
		Me._ZH_0.Location = New System.Drawing.Point(4, 24)
		Me._ZH_0.MaxLength = 0
		Me._ZH_0.Name = "_ZH_0"
		Me._ZH_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ZH_0.Size = New System.Drawing.Size(31, 19)
		Me._ZH_0.TabIndex = 8
		Me._ZH_0.Text = "   1"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(36, 26)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(26, 17)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "mm"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(4, 10)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(56, 13)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "ﾏｰｸｻｲｽﾞ"
		Me._FR1_0.BackColor = System.Drawing.SystemColors.Control
		Me._FR1_0.Controls.Add(Me._OP1_1)
		Me._FR1_0.Controls.Add(Me._OP1_0)
		Me._FR1_0.Controls.Add(Me.Label1)
		Me._FR1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FR1.SetIndex(Me._FR1_0, CType(0, Short))
		Me._FR1_0.Location = New System.Drawing.Point(2, 240)
		Me._FR1_0.Name = "_FR1_0"
		Me._FR1_0.Padding = New System.Windows.Forms.Padding(0)
		Me._FR1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FR1_0.Size = New System.Drawing.Size(90, 49)
		Me._FR1_0.TabIndex = 2
		Me._FR1_0.TabStop = False
		Me._OP1_1.BackColor = System.Drawing.SystemColors.Control
		Me._OP1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._OP1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OP1.SetIndex(Me._OP1_1, CType(1, Short))
		Me._OP1_1.Location = New System.Drawing.Point(40, 26)
		Me._OP1_1.Name = "_OP1_1"
		Me._OP1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OP1_1.Size = New System.Drawing.Size(47, 17)
		Me._OP1_1.TabIndex = 5
		Me._OP1_1.TabStop = True
		Me._OP1_1.Text = "矩形"
		Me._OP1_1.UseVisualStyleBackColor = False
		Me._OP1_0.BackColor = System.Drawing.SystemColors.Control
		Me._OP1_0.Checked = True
		Me._OP1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._OP1_0.ForeColor = System.Drawing.Color.Red
		Me.OP1.SetIndex(Me._OP1_0, CType(0, Short))
		Me._OP1_0.Location = New System.Drawing.Point(6, 26)
		Me._OP1_0.Name = "_OP1_0"
		Me._OP1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OP1_0.Size = New System.Drawing.Size(37, 17)
		Me._OP1_0.TabIndex = 4
		Me._OP1_0.TabStop = True
		Me._OP1_0.Text = "円"
		Me._OP1_0.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Blue
		Me.Label1.Location = New System.Drawing.Point(8, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(77, 13)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "表示ﾏｰｸ形状"
		Me._CMD_1.ForeColor = System.Drawing.Color.Blue
		Me._CMD_1.Location = New System.Drawing.Point(113, 292)
		Me._CMD_1.Name = "_CMD_1"
		Me._CMD_1.Size = New System.Drawing.Size(63, 25)
		Me._CMD_1.TabIndex = 14
		Me._CMD_2.ForeColor = System.Drawing.Color.Fuchsia
		Me._CMD_2.Location = New System.Drawing.Point(175, 292)
		Me._CMD_2.Name = "_CMD_2"
		Me._CMD_2.Size = New System.Drawing.Size(45, 25)
		Me._CMD_2.TabIndex = 15
		Me.LV1.BackColor = System.Drawing.Color.White
		Me.LV1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LV1_ColumnHeader_1, Me._LV1_ColumnHeader_2, Me._LV1_ColumnHeader_3, Me._LV1_ColumnHeader_4, Me._LV1_ColumnHeader_5})
		Me.LV1.Enabled = False
		Me.LV1.ForeColor = System.Drawing.Color.White
		Me.LV1.Location = New System.Drawing.Point(2, 4)
		Me.LV1.Name = "LV1"
		Me.LV1.Size = New System.Drawing.Size(219, 235)
		Me.LV1.TabIndex = 0
		Me.LV1.UseCompatibleStateImageBehavior = False
		Me.LV1.View = System.Windows.Forms.View.Details
		Me._LV1_ColumnHeader_1.Text = "部品名－端子"
		Me._LV1_ColumnHeader_1.Width = 118
		Me._LV1_ColumnHeader_2.Text = "信号名"
		Me._LV1_ColumnHeader_2.Width = 89
		Me._LV1_ColumnHeader_3.Text = "座標 Ｘ"
		Me._LV1_ColumnHeader_3.Width = 83
		Me._LV1_ColumnHeader_4.Text = "座標 Ｙ"
		Me._LV1_ColumnHeader_4.Width = 83
		Me._LV1_ColumnHeader_5.Text = "R"
		Me._LV1_ColumnHeader_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._LV1_ColumnHeader_5.Width = 36
		Me._optType_0.BackColor = System.Drawing.SystemColors.Control
		Me._optType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optType_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optType.SetIndex(Me._optType_0, CType(0, Short))
		Me._optType_0.Location = New System.Drawing.Point(12, 240)
		Me._optType_0.Name = "_optType_0"
		Me._optType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optType_0.Size = New System.Drawing.Size(93, 25)
		Me._optType_0.TabIndex = 24
		Me._optType_0.TabStop = True
		Me._optType_0.Text = "部品端子表示"
		Me._optType_0.UseVisualStyleBackColor = False
		Me._optType_0.Visible = False
		Me._optType_1.BackColor = System.Drawing.SystemColors.Control
		Me._optType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optType_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optType.SetIndex(Me._optType_1, CType(1, Short))
		Me._optType_1.Location = New System.Drawing.Point(113, 240)
		Me._optType_1.Name = "_optType_1"
		Me._optType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optType_1.Size = New System.Drawing.Size(93, 25)
		Me._optType_1.TabIndex = 25
		Me._optType_1.TabStop = True
		Me._optType_1.Text = "配線信号表示"
		Me._optType_1.UseVisualStyleBackColor = False
		Me._optType_1.Visible = False
		Me.lblSig.BackColor = System.Drawing.SystemColors.Control
		Me.lblSig.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSig.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSig.Location = New System.Drawing.Point(6, 331)
		Me.lblSig.Name = "lblSig"
		Me.lblSig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSig.Size = New System.Drawing.Size(69, 17)
		Me.lblSig.TabIndex = 26
		Me.lblSig.Text = "信号名検索"
		Me.lblSig.Visible = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(220, 358)
		Me.Controls.Add(Me.txtSig)
		Me.Controls.Add(Me.LV2)
		Me.Controls.Add(Me.KEY_SRC)
		Me.Controls.Add(Me._CMD_0)
		Me.Controls.Add(Me._FR1_2)
		Me.Controls.Add(Me._FR1_1)
		Me.Controls.Add(Me._FR1_0)
		Me.Controls.Add(Me._CMD_1)
		Me.Controls.Add(Me._CMD_2)
		Me.Controls.Add(Me.LV1)
		Me.Controls.Add(Me._optType_0)
		Me.Controls.Add(Me._optType_1)
		Me.Controls.Add(Me.lblSig)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(296, 174)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "NETF_LIST"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "ネット情報 (NET)"
		Me.KEY_SRC.ResumeLayout(False)
		Me.KEY_SRC.PerformLayout()
		Me._FR1_2.ResumeLayout(False)
		Me._FR1_1.ResumeLayout(False)
		Me._FR1_1.PerformLayout()
		Me._FR1_0.ResumeLayout(False)
		CType(Me.FR1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.OP1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZH, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optType, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
