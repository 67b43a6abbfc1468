<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Breport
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
	Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Public WithEvents _Cmd1_0 As System.Windows.Forms.Button
	Public WithEvents _Cmd1_1 As System.Windows.Forms.Button
	Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_4 As System.Windows.Forms.CheckBox
	Public WithEvents F2 As System.Windows.Forms.GroupBox
	Public WithEvents _Lbl2_8 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_7 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_6 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_8 As System.Windows.Forms.Label
	Public WithEvents _Lb3_8 As System.Windows.Forms.Label
	Public WithEvents _Lb3_7 As System.Windows.Forms.Label
	Public WithEvents _Lb3_6 As System.Windows.Forms.Label
	Public WithEvents _Lb3_5 As System.Windows.Forms.Label
	Public WithEvents _Lb3_4 As System.Windows.Forms.Label
	Public WithEvents _Lb3_3 As System.Windows.Forms.Label
	Public WithEvents _Lb3_2 As System.Windows.Forms.Label
	Public WithEvents _Lb3_1 As System.Windows.Forms.Label
	Public WithEvents _Lb3_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_5 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_4 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_3 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_2 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_1 As System.Windows.Forms.Label
	Public WithEvents _Lbl2_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_7 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_6 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_5 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_4 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_3 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_2 As System.Windows.Forms.Label
	Public WithEvents _Lbl1_1 As System.Windows.Forms.Label
	Public WithEvents _F1_1 As System.Windows.Forms.GroupBox
	Public WithEvents Lb3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lbl1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lbl2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して修正できます。  
	'コード エディタを使って修正しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.F2 = New System.Windows.Forms.GroupBox
		Me._Check1_0 = New System.Windows.Forms.CheckBox
		Me._Cmd1_0 = New System.Windows.Forms.Button
		Me._Cmd1_1 = New System.Windows.Forms.Button
		Me._Check1_1 = New System.Windows.Forms.CheckBox
		Me._Check1_2 = New System.Windows.Forms.CheckBox
		Me._Check1_3 = New System.Windows.Forms.CheckBox
		Me._Check1_4 = New System.Windows.Forms.CheckBox
		Me._F1_1 = New System.Windows.Forms.GroupBox
		Me._Lbl2_8 = New System.Windows.Forms.Label
		Me._Lbl2_7 = New System.Windows.Forms.Label
		Me._Lbl2_6 = New System.Windows.Forms.Label
		Me._Lbl1_8 = New System.Windows.Forms.Label
		Me._Lb3_8 = New System.Windows.Forms.Label
		Me._Lb3_7 = New System.Windows.Forms.Label
		Me._Lb3_6 = New System.Windows.Forms.Label
		Me._Lb3_5 = New System.Windows.Forms.Label
		Me._Lb3_4 = New System.Windows.Forms.Label
		Me._Lb3_3 = New System.Windows.Forms.Label
		Me._Lb3_2 = New System.Windows.Forms.Label
		Me._Lb3_1 = New System.Windows.Forms.Label
		Me._Lb3_0 = New System.Windows.Forms.Label
		Me._Lbl2_5 = New System.Windows.Forms.Label
		Me._Lbl2_4 = New System.Windows.Forms.Label
		Me._Lbl2_3 = New System.Windows.Forms.Label
		Me._Lbl2_2 = New System.Windows.Forms.Label
		Me._Lbl2_1 = New System.Windows.Forms.Label
		Me._Lbl2_0 = New System.Windows.Forms.Label
		Me._Lbl1_7 = New System.Windows.Forms.Label
		Me._Lbl1_6 = New System.Windows.Forms.Label
		Me._Lbl1_5 = New System.Windows.Forms.Label
		Me._Lbl1_4 = New System.Windows.Forms.Label
		Me._Lbl1_0 = New System.Windows.Forms.Label
		Me._Lbl1_3 = New System.Windows.Forms.Label
		Me._Lbl1_2 = New System.Windows.Forms.Label
		Me._Lbl1_1 = New System.Windows.Forms.Label
		Me.Lb3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lbl1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lbl2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.F2.SuspendLayout()
		Me._F1_1.SuspendLayout()
		CType(Me.Lb3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lbl1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lbl2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'F2
		'
		Me.F2.Controls.Add(Me._Check1_0)
		Me.F2.Controls.Add(Me._Cmd1_0)
		Me.F2.Controls.Add(Me._Cmd1_1)
		Me.F2.Controls.Add(Me._Check1_1)
		Me.F2.Controls.Add(Me._Check1_2)
		Me.F2.Controls.Add(Me._Check1_3)
		Me.F2.Controls.Add(Me._Check1_4)
		Me.F2.Location = New System.Drawing.Point(0, 220)
		Me.F2.Name = "F2"
		Me.F2.Size = New System.Drawing.Size(333, 81)
		Me.F2.TabIndex = 1
		Me.F2.TabStop = False
		'
		'_Check1_0
		'
		Me._Check1_0.Location = New System.Drawing.Point(8, 12)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.Size = New System.Drawing.Size(97, 17)
		Me._Check1_0.TabIndex = 27
		Me._Check1_0.Text = "作成基準"
		'
		'_Cmd1_0
		'
		Me._Cmd1_0.Location = New System.Drawing.Point(175, 50)
		Me._Cmd1_0.Name = "_Cmd1_0"
		Me._Cmd1_0.Size = New System.Drawing.Size(93, 25)
		Me._Cmd1_0.TabIndex = 2
		Me._Cmd1_0.Text = "表示・印刷"
		'
		'_Cmd1_1
		'
		Me._Cmd1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd1_1.Location = New System.Drawing.Point(274, 50)
		Me._Cmd1_1.Name = "_Cmd1_1"
		Me._Cmd1_1.Size = New System.Drawing.Size(53, 25)
		Me._Cmd1_1.TabIndex = 3
		Me._Cmd1_1.Text = "終了"
		'
		'_Check1_1
		'
		Me._Check1_1.Location = New System.Drawing.Point(8, 28)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.Size = New System.Drawing.Size(97, 17)
		Me._Check1_1.TabIndex = 28
		Me._Check1_1.Text = "使用スタック"
		'
		'_Check1_2
		'
		Me._Check1_2.Location = New System.Drawing.Point(8, 44)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.Size = New System.Drawing.Size(97, 17)
		Me._Check1_2.TabIndex = 29
		Me._Check1_2.Text = "使用線幅"
		'
		'_Check1_3
		'
		Me._Check1_3.Location = New System.Drawing.Point(8, 60)
		Me._Check1_3.Name = "_Check1_3"
		Me._Check1_3.Size = New System.Drawing.Size(97, 17)
		Me._Check1_3.TabIndex = 30
		Me._Check1_3.Text = "使用層"
		'
		'_Check1_4
		'
		Me._Check1_4.Location = New System.Drawing.Point(111, 12)
		Me._Check1_4.Name = "_Check1_4"
		Me._Check1_4.Size = New System.Drawing.Size(97, 17)
		Me._Check1_4.TabIndex = 35
		Me._Check1_4.Text = "部品表"
		'
		'_F1_1
		'
		Me._F1_1.Controls.Add(Me._Lbl2_8)
		Me._F1_1.Controls.Add(Me._Lbl2_7)
		Me._F1_1.Controls.Add(Me._Lbl2_6)
		Me._F1_1.Controls.Add(Me._Lbl1_8)
		Me._F1_1.Controls.Add(Me._Lb3_8)
		Me._F1_1.Controls.Add(Me._Lb3_7)
		Me._F1_1.Controls.Add(Me._Lb3_6)
		Me._F1_1.Controls.Add(Me._Lb3_5)
		Me._F1_1.Controls.Add(Me._Lb3_4)
		Me._F1_1.Controls.Add(Me._Lb3_3)
		Me._F1_1.Controls.Add(Me._Lb3_2)
		Me._F1_1.Controls.Add(Me._Lb3_1)
		Me._F1_1.Controls.Add(Me._Lb3_0)
		Me._F1_1.Controls.Add(Me._Lbl2_5)
		Me._F1_1.Controls.Add(Me._Lbl2_4)
		Me._F1_1.Controls.Add(Me._Lbl2_3)
		Me._F1_1.Controls.Add(Me._Lbl2_2)
		Me._F1_1.Controls.Add(Me._Lbl2_1)
		Me._F1_1.Controls.Add(Me._Lbl2_0)
		Me._F1_1.Controls.Add(Me._Lbl1_7)
		Me._F1_1.Controls.Add(Me._Lbl1_6)
		Me._F1_1.Controls.Add(Me._Lbl1_5)
		Me._F1_1.Controls.Add(Me._Lbl1_4)
		Me._F1_1.Controls.Add(Me._Lbl1_0)
		Me._F1_1.Controls.Add(Me._Lbl1_3)
		Me._F1_1.Controls.Add(Me._Lbl1_2)
		Me._F1_1.Controls.Add(Me._Lbl1_1)
		Me._F1_1.Location = New System.Drawing.Point(0, 0)
		Me._F1_1.Name = "_F1_1"
		Me._F1_1.Size = New System.Drawing.Size(333, 214)
		Me._F1_1.TabIndex = 0
		Me._F1_1.TabStop = False
		'
		'_Lbl2_8
		'
		Me._Lbl2_8.BackColor = System.Drawing.Color.White
		Me._Lbl2_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_8, CType(8, Short))
		Me._Lbl2_8.Location = New System.Drawing.Point(250, 180)
		Me._Lbl2_8.Name = "_Lbl2_8"
		Me._Lbl2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_8.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_8.TabIndex = 34
		Me._Lbl2_8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_7
		'
		Me._Lbl2_7.BackColor = System.Drawing.Color.White
		Me._Lbl2_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_7, CType(7, Short))
		Me._Lbl2_7.Location = New System.Drawing.Point(250, 160)
		Me._Lbl2_7.Name = "_Lbl2_7"
		Me._Lbl2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_7.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_7.TabIndex = 33
		Me._Lbl2_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_6
		'
		Me._Lbl2_6.BackColor = System.Drawing.Color.White
		Me._Lbl2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_6, CType(6, Short))
		Me._Lbl2_6.Location = New System.Drawing.Point(250, 140)
		Me._Lbl2_6.Name = "_Lbl2_6"
		Me._Lbl2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_6.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_6.TabIndex = 32
		Me._Lbl2_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl1_8
		'
		Me._Lbl1_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_8, CType(8, Short))
		Me._Lbl1_8.Location = New System.Drawing.Point(250, 120)
		Me._Lbl1_8.Name = "_Lbl1_8"
		Me._Lbl1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_8.Size = New System.Drawing.Size(73, 21)
		Me._Lbl1_8.TabIndex = 31
		Me._Lbl1_8.Text = "パッド数"
		Me._Lbl1_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lb3_8
		'
		Me._Lb3_8.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_8, CType(8, Short))
		Me._Lb3_8.Location = New System.Drawing.Point(178, 25)
		Me._Lb3_8.Name = "_Lb3_8"
		Me._Lb3_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_8.Size = New System.Drawing.Size(117, 13)
		Me._Lb3_8.TabIndex = 26
		Me._Lb3_8.Text = "物理層数："
		'
		'_Lb3_7
		'
		Me._Lb3_7.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_7, CType(7, Short))
		Me._Lb3_7.Location = New System.Drawing.Point(7, 25)
		Me._Lb3_7.Name = "_Lb3_7"
		Me._Lb3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_7.Size = New System.Drawing.Size(165, 13)
		Me._Lb3_7.TabIndex = 25
		Me._Lb3_7.Text = "基板最大長："
		'
		'_Lb3_6
		'
		Me._Lb3_6.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_6, CType(6, Short))
		Me._Lb3_6.Location = New System.Drawing.Point(8, 103)
		Me._Lb3_6.Name = "_Lb3_6"
		Me._Lb3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_6.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_6.TabIndex = 24
		Me._Lb3_6.Text = "コメント２："
		'
		'_Lb3_5
		'
		Me._Lb3_5.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_5, CType(5, Short))
		Me._Lb3_5.Location = New System.Drawing.Point(8, 90)
		Me._Lb3_5.Name = "_Lb3_5"
		Me._Lb3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_5.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_5.TabIndex = 23
		Me._Lb3_5.Text = "コメント１："
		'
		'_Lb3_4
		'
		Me._Lb3_4.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_4, CType(4, Short))
		Me._Lb3_4.Location = New System.Drawing.Point(8, 77)
		Me._Lb3_4.Name = "_Lb3_4"
		Me._Lb3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_4.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_4.TabIndex = 22
		Me._Lb3_4.Text = "設計管理番号："
		'
		'_Lb3_3
		'
		Me._Lb3_3.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_3, CType(3, Short))
		Me._Lb3_3.Location = New System.Drawing.Point(8, 64)
		Me._Lb3_3.Name = "_Lb3_3"
		Me._Lb3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_3.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_3.TabIndex = 21
		Me._Lb3_3.Text = "基板製造番号："
		'
		'_Lb3_2
		'
		Me._Lb3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_2, CType(2, Short))
		Me._Lb3_2.Location = New System.Drawing.Point(8, 51)
		Me._Lb3_2.Name = "_Lb3_2"
		Me._Lb3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_2.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_2.TabIndex = 20
		Me._Lb3_2.Text = "設計者："
		'
		'_Lb3_1
		'
		Me._Lb3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_1, CType(1, Short))
		Me._Lb3_1.Location = New System.Drawing.Point(8, 38)
		Me._Lb3_1.Name = "_Lb3_1"
		Me._Lb3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_1.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_1.TabIndex = 19
		Me._Lb3_1.Text = "ユーザー名："
		'
		'_Lb3_0
		'
		Me._Lb3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Lb3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb3.SetIndex(Me._Lb3_0, CType(0, Short))
		Me._Lb3_0.Location = New System.Drawing.Point(8, 12)
		Me._Lb3_0.Name = "_Lb3_0"
		Me._Lb3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb3_0.Size = New System.Drawing.Size(313, 13)
		Me._Lb3_0.TabIndex = 18
		Me._Lb3_0.Text = "基板名："
		'
		'_Lbl2_5
		'
		Me._Lbl2_5.BackColor = System.Drawing.Color.White
		Me._Lbl2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_5, CType(5, Short))
		Me._Lbl2_5.Location = New System.Drawing.Point(178, 180)
		Me._Lbl2_5.Name = "_Lbl2_5"
		Me._Lbl2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_5.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_5.TabIndex = 17
		Me._Lbl2_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_4
		'
		Me._Lbl2_4.BackColor = System.Drawing.Color.White
		Me._Lbl2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_4, CType(4, Short))
		Me._Lbl2_4.Location = New System.Drawing.Point(178, 160)
		Me._Lbl2_4.Name = "_Lbl2_4"
		Me._Lbl2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_4.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_4.TabIndex = 16
		Me._Lbl2_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_3
		'
		Me._Lbl2_3.BackColor = System.Drawing.Color.White
		Me._Lbl2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_3, CType(3, Short))
		Me._Lbl2_3.Location = New System.Drawing.Point(178, 140)
		Me._Lbl2_3.Name = "_Lbl2_3"
		Me._Lbl2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_3.Size = New System.Drawing.Size(73, 21)
		Me._Lbl2_3.TabIndex = 15
		Me._Lbl2_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_2
		'
		Me._Lbl2_2.BackColor = System.Drawing.Color.White
		Me._Lbl2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_2, CType(2, Short))
		Me._Lbl2_2.Location = New System.Drawing.Point(54, 180)
		Me._Lbl2_2.Name = "_Lbl2_2"
		Me._Lbl2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_2.Size = New System.Drawing.Size(69, 21)
		Me._Lbl2_2.TabIndex = 14
		Me._Lbl2_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_1
		'
		Me._Lbl2_1.BackColor = System.Drawing.Color.White
		Me._Lbl2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_1, CType(1, Short))
		Me._Lbl2_1.Location = New System.Drawing.Point(54, 160)
		Me._Lbl2_1.Name = "_Lbl2_1"
		Me._Lbl2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_1.Size = New System.Drawing.Size(69, 21)
		Me._Lbl2_1.TabIndex = 13
		Me._Lbl2_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl2_0
		'
		Me._Lbl2_0.BackColor = System.Drawing.Color.White
		Me._Lbl2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl2.SetIndex(Me._Lbl2_0, CType(0, Short))
		Me._Lbl2_0.Location = New System.Drawing.Point(54, 140)
		Me._Lbl2_0.Name = "_Lbl2_0"
		Me._Lbl2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl2_0.Size = New System.Drawing.Size(69, 21)
		Me._Lbl2_0.TabIndex = 12
		Me._Lbl2_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'_Lbl1_7
		'
		Me._Lbl1_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_7, CType(7, Short))
		Me._Lbl1_7.Location = New System.Drawing.Point(130, 180)
		Me._Lbl1_7.Name = "_Lbl1_7"
		Me._Lbl1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_7.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_7.TabIndex = 11
		Me._Lbl1_7.Text = "合  計"
		Me._Lbl1_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_6
		'
		Me._Lbl1_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_6, CType(6, Short))
		Me._Lbl1_6.Location = New System.Drawing.Point(130, 160)
		Me._Lbl1_6.Name = "_Lbl1_6"
		Me._Lbl1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_6.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_6.TabIndex = 10
		Me._Lbl1_6.Text = "基板"
		Me._Lbl1_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_5
		'
		Me._Lbl1_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_5, CType(5, Short))
		Me._Lbl1_5.Location = New System.Drawing.Point(130, 140)
		Me._Lbl1_5.Name = "_Lbl1_5"
		Me._Lbl1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_5.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_5.TabIndex = 9
		Me._Lbl1_5.Text = "部品"
		Me._Lbl1_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_4
		'
		Me._Lbl1_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_4, CType(4, Short))
		Me._Lbl1_4.Location = New System.Drawing.Point(178, 120)
		Me._Lbl1_4.Name = "_Lbl1_4"
		Me._Lbl1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_4.Size = New System.Drawing.Size(73, 21)
		Me._Lbl1_4.TabIndex = 8
		Me._Lbl1_4.Text = "ランド数"
		Me._Lbl1_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_0
		'
		Me._Lbl1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_0, CType(0, Short))
		Me._Lbl1_0.Location = New System.Drawing.Point(6, 180)
		Me._Lbl1_0.Name = "_Lbl1_0"
		Me._Lbl1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_0.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_0.TabIndex = 4
		Me._Lbl1_0.Text = "合  計"
		Me._Lbl1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_3
		'
		Me._Lbl1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_3, CType(3, Short))
		Me._Lbl1_3.Location = New System.Drawing.Point(6, 160)
		Me._Lbl1_3.Name = "_Lbl1_3"
		Me._Lbl1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_3.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_3.TabIndex = 7
		Me._Lbl1_3.Text = "裏"
		Me._Lbl1_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_2
		'
		Me._Lbl1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_2, CType(2, Short))
		Me._Lbl1_2.Location = New System.Drawing.Point(6, 140)
		Me._Lbl1_2.Name = "_Lbl1_2"
		Me._Lbl1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_2.Size = New System.Drawing.Size(49, 21)
		Me._Lbl1_2.TabIndex = 6
		Me._Lbl1_2.Text = "表"
		Me._Lbl1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'_Lbl1_1
		'
		Me._Lbl1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Lbl1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl1.SetIndex(Me._Lbl1_1, CType(1, Short))
		Me._Lbl1_1.Location = New System.Drawing.Point(54, 120)
		Me._Lbl1_1.Name = "_Lbl1_1"
		Me._Lbl1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl1_1.Size = New System.Drawing.Size(69, 21)
		Me._Lbl1_1.TabIndex = 5
		Me._Lbl1_1.Text = "部品配置数"
		Me._Lbl1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Breport
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(335, 302)
		Me.Controls.Add(Me.F2)
		Me.Controls.Add(Me._F1_1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(244, 123)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Breport"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "基板レポート"
		Me.F2.ResumeLayout(False)
		Me._F1_1.ResumeLayout(False)
		CType(Me.Lb3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Lbl1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Lbl2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
