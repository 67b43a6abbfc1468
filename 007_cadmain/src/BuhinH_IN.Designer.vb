<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuhinH_IN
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
    Public WithEvents CheckPnm As System.Windows.Forms.CheckBox
    Public WithEvents _Opt3_16 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_7 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_8 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_9 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_11 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_12 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_13 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_14 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_15 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_17 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_99 As System.Windows.Forms.RadioButton
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents F430 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd8_1 As System.Windows.Forms.Button
    Public WithEvents _Cmd8_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd8_3 As System.Windows.Forms.Button
    Public WithEvents LbFile3 As System.Windows.Forms.Label
    Public WithEvents _Lb2_2 As System.Windows.Forms.Label
    Public WithEvents F43 As System.Windows.Forms.GroupBox
    Public WithEvents Txt2 As System.Windows.Forms.TextBox
    Public WithEvents Cmd7 As System.Windows.Forms.Button
    Public WithEvents _LV4_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _LV4_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _LV4_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents _LV4_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Public WithEvents LV4 As System.Windows.Forms.ListView
    Public WithEvents _Cmd6_1 As System.Windows.Forms.Button
    Public WithEvents _Cmd6_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd6_2 As System.Windows.Forms.Button
    Public WithEvents F42 As System.Windows.Forms.GroupBox
    Public WithEvents _Lb2_0 As System.Windows.Forms.Label
    Public WithEvents _Lb2_1 As System.Windows.Forms.Label
    Public WithEvents F4 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F4 = New System.Windows.Forms.GroupBox
        Me.CheckPnm = New System.Windows.Forms.CheckBox
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me.Cmd7 = New System.Windows.Forms.Button
        Me.LV4 = New System.Windows.Forms.ListView
        Me._LV4_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._LV4_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._LV4_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._LV4_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me.F42 = New System.Windows.Forms.GroupBox
        Me._Cmd6_1 = New System.Windows.Forms.Button
        Me._Cmd6_0 = New System.Windows.Forms.Button
        Me._Cmd6_2 = New System.Windows.Forms.Button
        Me._Lb2_0 = New System.Windows.Forms.Label
        Me._Lb2_1 = New System.Windows.Forms.Label
        Me.F43 = New System.Windows.Forms.GroupBox
        Me._Cmd8_3 = New System.Windows.Forms.Button
        Me.F430 = New System.Windows.Forms.GroupBox
        Me._Opt3_19 = New System.Windows.Forms.RadioButton
        Me._Opt3_18 = New System.Windows.Forms.RadioButton
        Me._Cmd8_1 = New System.Windows.Forms.Button
        Me._Opt3_16 = New System.Windows.Forms.RadioButton
        Me._Cmd8_0 = New System.Windows.Forms.Button
        Me._Opt3_1 = New System.Windows.Forms.RadioButton
        Me._Opt3_2 = New System.Windows.Forms.RadioButton
        Me._Opt3_3 = New System.Windows.Forms.RadioButton
        Me._Opt3_4 = New System.Windows.Forms.RadioButton
        Me._Opt3_5 = New System.Windows.Forms.RadioButton
        Me._Opt3_6 = New System.Windows.Forms.RadioButton
        Me._Opt3_7 = New System.Windows.Forms.RadioButton
        Me._Opt3_8 = New System.Windows.Forms.RadioButton
        Me._Opt3_9 = New System.Windows.Forms.RadioButton
        Me._Opt3_10 = New System.Windows.Forms.RadioButton
        Me._Opt3_11 = New System.Windows.Forms.RadioButton
        Me._Opt3_12 = New System.Windows.Forms.RadioButton
        Me._Opt3_13 = New System.Windows.Forms.RadioButton
        Me._Opt3_14 = New System.Windows.Forms.RadioButton
        Me._Opt3_15 = New System.Windows.Forms.RadioButton
        Me._Opt3_0 = New System.Windows.Forms.RadioButton
        Me._Opt3_17 = New System.Windows.Forms.RadioButton
        Me._Opt3_99 = New System.Windows.Forms.RadioButton
        Me._Label2_0 = New System.Windows.Forms.Label
        Me.LbFile3 = New System.Windows.Forms.Label
        Me._Lb2_2 = New System.Windows.Forms.Label
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lb2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.F4.SuspendLayout()
        Me.F42.SuspendLayout()
        Me.F43.SuspendLayout()
        Me.F430.SuspendLayout()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'F4
        '
        Me.F4.Controls.Add(Me.CheckPnm)
        Me.F4.Controls.Add(Me.Txt2)
        Me.F4.Controls.Add(Me.Cmd7)
        Me.F4.Controls.Add(Me.LV4)
        Me.F4.Controls.Add(Me.F42)
        Me.F4.Controls.Add(Me._Lb2_0)
        Me.F4.Controls.Add(Me._Lb2_1)
        Me.F4.Location = New System.Drawing.Point(12, 12)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(481, 529)
        Me.F4.TabIndex = 0
        Me.F4.TabStop = False
        '
        'CheckPnm
        '
        Me.CheckPnm.Location = New System.Drawing.Point(300, 474)
        Me.CheckPnm.Name = "CheckPnm"
        Me.CheckPnm.Size = New System.Drawing.Size(177, 21)
        Me.CheckPnm.TabIndex = 37
        Me.CheckPnm.Text = "同じ回路図部品名は全変更"
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt2.Location = New System.Drawing.Point(298, 496)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(107, 19)
        Me.Txt2.TabIndex = 27
        '
        'Cmd7
        '
        Me.Cmd7.Location = New System.Drawing.Point(418, 493)
        Me.Cmd7.Name = "Cmd7"
        Me.Cmd7.Size = New System.Drawing.Size(59, 25)
        Me.Cmd7.TabIndex = 28
        Me.Cmd7.Text = "設　定"
        '
        'LV4
        '
        Me.LV4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LV4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LV4_ColumnHeader_1, Me._LV4_ColumnHeader_2, Me._LV4_ColumnHeader_3, Me._LV4_ColumnHeader_4})
        Me.LV4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LV4.FullRowSelect = True
        Me.LV4.GridLines = True
        Me.LV4.HideSelection = False
        Me.LV4.LabelEdit = True
        Me.LV4.Location = New System.Drawing.Point(104, 14)
        Me.LV4.Name = "LV4"
        Me.LV4.Size = New System.Drawing.Size(371, 441)
        Me.LV4.TabIndex = 29
        Me.LV4.UseCompatibleStateImageBehavior = False
        Me.LV4.View = System.Windows.Forms.View.Details
        '
        '_LV4_ColumnHeader_1
        '
        Me._LV4_ColumnHeader_1.Text = "CADLUS部品名"
        Me._LV4_ColumnHeader_1.Width = 128
        '
        '_LV4_ColumnHeader_2
        '
        Me._LV4_ColumnHeader_2.Text = "参照名"
        Me._LV4_ColumnHeader_2.Width = 87
        '
        '_LV4_ColumnHeader_3
        '
        Me._LV4_ColumnHeader_3.Text = "回路図側部品名"
        Me._LV4_ColumnHeader_3.Width = 154
        '
        '_LV4_ColumnHeader_4
        '
        Me._LV4_ColumnHeader_4.Text = "REF"
        Me._LV4_ColumnHeader_4.Width = 0
        '
        'F42
        '
        Me.F42.Controls.Add(Me._Cmd6_1)
        Me.F42.Controls.Add(Me._Cmd6_0)
        Me.F42.Controls.Add(Me._Cmd6_2)
        Me.F42.Location = New System.Drawing.Point(1, 10)
        Me.F42.Name = "F42"
        Me.F42.Size = New System.Drawing.Size(95, 519)
        Me.F42.TabIndex = 30
        Me.F42.TabStop = False
        '
        '_Cmd6_1
        '
        Me._Cmd6_1.Location = New System.Drawing.Point(4, 30)
        Me._Cmd6_1.Name = "_Cmd6_1"
        Me._Cmd6_1.Size = New System.Drawing.Size(85, 29)
        Me._Cmd6_1.TabIndex = 31
        Me._Cmd6_1.Text = "部品表入力"
        '
        '_Cmd6_0
        '
        Me._Cmd6_0.Location = New System.Drawing.Point(4, 472)
        Me._Cmd6_0.Name = "_Cmd6_0"
        Me._Cmd6_0.Size = New System.Drawing.Size(85, 29)
        Me._Cmd6_0.TabIndex = 32
        Me._Cmd6_0.Text = "終 了"
        '
        '_Cmd6_2
        '
        Me._Cmd6_2.Location = New System.Drawing.Point(4, 426)
        Me._Cmd6_2.Name = "_Cmd6_2"
        Me._Cmd6_2.Size = New System.Drawing.Size(85, 29)
        Me._Cmd6_2.TabIndex = 33
        Me._Cmd6_2.Text = "設　定"
        '
        '_Lb2_0
        '
        Me._Lb2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_0, CType(0, Short))
        Me._Lb2_0.Location = New System.Drawing.Point(92, 502)
        Me._Lb2_0.Name = "_Lb2_0"
        Me._Lb2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_0.Size = New System.Drawing.Size(199, 17)
        Me._Lb2_0.TabIndex = 35
        Me._Lb2_0.Text = "回路図側の部品名称を指定："
        Me._Lb2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Lb2_1
        '
        Me._Lb2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_1, CType(1, Short))
        Me._Lb2_1.Location = New System.Drawing.Point(108, 460)
        Me._Lb2_1.Name = "_Lb2_1"
        Me._Lb2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_1.Size = New System.Drawing.Size(361, 17)
        Me._Lb2_1.TabIndex = 34
        Me._Lb2_1.Text = """Ctrl"",""Shift""キーにて複数選択してから指定"
        '
        'F43
        '
        Me.F43.Controls.Add(Me._Cmd8_3)
        Me.F43.Controls.Add(Me.F430)
        Me.F43.Controls.Add(Me.LbFile3)
        Me.F43.Controls.Add(Me._Lb2_2)
        Me.F43.Location = New System.Drawing.Point(303, 12)
        Me.F43.Name = "F43"
        Me.F43.Size = New System.Drawing.Size(476, 524)
        Me.F43.TabIndex = 1
        Me.F43.TabStop = False
        Me.F43.Visible = False
        '
        '_Cmd8_3
        '
        Me._Cmd8_3.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd8_3.Location = New System.Drawing.Point(362, 45)
        Me._Cmd8_3.Name = "_Cmd8_3"
        Me._Cmd8_3.Size = New System.Drawing.Size(57, 25)
        Me._Cmd8_3.TabIndex = 24
        Me._Cmd8_3.Text = "表 示"
        Me._Cmd8_3.UseVisualStyleBackColor = False
        '
        'F430
        '
        Me.F430.Controls.Add(Me._Opt3_19)
        Me.F430.Controls.Add(Me._Opt3_18)
        Me.F430.Controls.Add(Me._Cmd8_1)
        Me.F430.Controls.Add(Me._Opt3_16)
        Me.F430.Controls.Add(Me._Cmd8_0)
        Me.F430.Controls.Add(Me._Opt3_1)
        Me.F430.Controls.Add(Me._Opt3_2)
        Me.F430.Controls.Add(Me._Opt3_3)
        Me.F430.Controls.Add(Me._Opt3_4)
        Me.F430.Controls.Add(Me._Opt3_5)
        Me.F430.Controls.Add(Me._Opt3_6)
        Me.F430.Controls.Add(Me._Opt3_7)
        Me.F430.Controls.Add(Me._Opt3_8)
        Me.F430.Controls.Add(Me._Opt3_9)
        Me.F430.Controls.Add(Me._Opt3_10)
        Me.F430.Controls.Add(Me._Opt3_11)
        Me.F430.Controls.Add(Me._Opt3_12)
        Me.F430.Controls.Add(Me._Opt3_13)
        Me.F430.Controls.Add(Me._Opt3_14)
        Me.F430.Controls.Add(Me._Opt3_15)
        Me.F430.Controls.Add(Me._Opt3_0)
        Me.F430.Controls.Add(Me._Opt3_17)
        Me.F430.Controls.Add(Me._Opt3_99)
        Me.F430.Controls.Add(Me._Label2_0)
        Me.F430.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F430.Location = New System.Drawing.Point(6, 70)
        Me.F430.Name = "F430"
        Me.F430.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F430.Size = New System.Drawing.Size(462, 446)
        Me.F430.TabIndex = 2
        Me.F430.TabStop = False
        Me.F430.Text = "＜＜フォーマット 選択＞＞"
        '
        '_Opt3_19
        '
        Me._Opt3_19.Location = New System.Drawing.Point(10, 319)
        Me._Opt3_19.Name = "_Opt3_19"
        Me._Opt3_19.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_19.TabIndex = 38
        Me._Opt3_19.Text = "PWS MDF"
        '
        '_Opt3_18
        '
        Me._Opt3_18.Location = New System.Drawing.Point(250, 294)
        Me._Opt3_18.Name = "_Opt3_18"
        Me._Opt3_18.Size = New System.Drawing.Size(173, 19)
        Me._Opt3_18.TabIndex = 37
        Me._Opt3_18.Text = "OrCAD 部品表 xxx.BOM"
        '
        '_Cmd8_1
        '
        Me._Cmd8_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd8_1.Location = New System.Drawing.Point(348, 387)
        Me._Cmd8_1.Name = "_Cmd8_1"
        Me._Cmd8_1.Size = New System.Drawing.Size(65, 25)
        Me._Cmd8_1.TabIndex = 22
        Me._Cmd8_1.Text = "終了"
        Me._Cmd8_1.UseVisualStyleBackColor = False
        '
        '_Opt3_16
        '
        Me._Opt3_16.Location = New System.Drawing.Point(10, 60)
        Me._Opt3_16.Name = "_Opt3_16"
        Me._Opt3_16.Size = New System.Drawing.Size(303, 19)
        Me._Opt3_16.TabIndex = 3
        Me._Opt3_16.Text = "CSV形式　（部品名 参照名 参照名/参照名）"
        '
        '_Cmd8_0
        '
        Me._Cmd8_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd8_0.Location = New System.Drawing.Point(230, 387)
        Me._Cmd8_0.Name = "_Cmd8_0"
        Me._Cmd8_0.Size = New System.Drawing.Size(81, 25)
        Me._Cmd8_0.TabIndex = 23
        Me._Cmd8_0.Text = "実 行"
        Me._Cmd8_0.UseVisualStyleBackColor = False
        '
        '_Opt3_1
        '
        Me._Opt3_1.Location = New System.Drawing.Point(250, 164)
        Me._Opt3_1.Name = "_Opt3_1"
        Me._Opt3_1.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_1.TabIndex = 4
        Me._Opt3_1.Text = "PADS2000"
        '
        '_Opt3_2
        '
        Me._Opt3_2.Location = New System.Drawing.Point(250, 112)
        Me._Opt3_2.Name = "_Opt3_2"
        Me._Opt3_2.Size = New System.Drawing.Size(121, 19)
        Me._Opt3_2.TabIndex = 5
        Me._Opt3_2.Text = "CCF"
        '
        '_Opt3_3
        '
        Me._Opt3_3.Location = New System.Drawing.Point(250, 86)
        Me._Opt3_3.Name = "_Opt3_3"
        Me._Opt3_3.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_3.TabIndex = 6
        Me._Opt3_3.Text = "Visura"
        '
        '_Opt3_4
        '
        Me._Opt3_4.Location = New System.Drawing.Point(10, 112)
        Me._Opt3_4.Name = "_Opt3_4"
        Me._Opt3_4.Size = New System.Drawing.Size(199, 19)
        Me._Opt3_4.TabIndex = 7
        Me._Opt3_4.Text = "メンター部品表 (COMPS)"
        '
        '_Opt3_5
        '
        Me._Opt3_5.Location = New System.Drawing.Point(10, 138)
        Me._Opt3_5.Name = "_Opt3_5"
        Me._Opt3_5.Size = New System.Drawing.Size(215, 19)
        Me._Opt3_5.TabIndex = 8
        Me._Opt3_5.Text = "ｷｬﾄﾞﾈﾃｨｯｸｽ､ ｻｲｶ-ｽﾞ"
        '
        '_Opt3_6
        '
        Me._Opt3_6.Location = New System.Drawing.Point(250, 138)
        Me._Opt3_6.Name = "_Opt3_6"
        Me._Opt3_6.Size = New System.Drawing.Size(144, 19)
        Me._Opt3_6.TabIndex = 9
        Me._Opt3_6.Text = "ｲﾝﾀ-ｸﾞﾗﾌ"
        '
        '_Opt3_7
        '
        Me._Opt3_7.Location = New System.Drawing.Point(10, 164)
        Me._Opt3_7.Name = "_Opt3_7"
        Me._Opt3_7.Size = New System.Drawing.Size(233, 19)
        Me._Opt3_7.TabIndex = 10
        Me._Opt3_7.Text = "ﾃﾚｼｽ､ｱﾚｸﾞﾛ,  WorkView,  BSCH"
        '
        '_Opt3_8
        '
        Me._Opt3_8.Location = New System.Drawing.Point(250, 190)
        Me._Opt3_8.Name = "_Opt3_8"
        Me._Opt3_8.Size = New System.Drawing.Size(144, 19)
        Me._Opt3_8.TabIndex = 11
        Me._Opt3_8.Text = "ﾌｭﾁｬ-ﾈｯﾄ､ ﾀﾞｯｼｭ2"
        '
        '_Opt3_9
        '
        Me._Opt3_9.Location = New System.Drawing.Point(10, 190)
        Me._Opt3_9.Name = "_Opt3_9"
        Me._Opt3_9.Size = New System.Drawing.Size(233, 19)
        Me._Opt3_9.TabIndex = 12
        Me._Opt3_9.Text = "ｿﾌｨｱｼｽﾃﾑ(ｽﾃﾗ-)ワイヤーリスト"
        '
        '_Opt3_10
        '
        Me._Opt3_10.Location = New System.Drawing.Point(10, 216)
        Me._Opt3_10.Name = "_Opt3_10"
        Me._Opt3_10.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_10.TabIndex = 13
        Me._Opt3_10.Text = "CADVANCE α"
        '
        '_Opt3_11
        '
        Me._Opt3_11.Location = New System.Drawing.Point(250, 216)
        Me._Opt3_11.Name = "_Opt3_11"
        Me._Opt3_11.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_11.TabIndex = 14
        Me._Opt3_11.Text = "CADVANCE V"
        '
        '_Opt3_12
        '
        Me._Opt3_12.Location = New System.Drawing.Point(10, 242)
        Me._Opt3_12.Name = "_Opt3_12"
        Me._Opt3_12.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_12.TabIndex = 15
        Me._Opt3_12.Text = "PROTEL"
        '
        '_Opt3_13
        '
        Me._Opt3_13.Location = New System.Drawing.Point(250, 242)
        Me._Opt3_13.Name = "_Opt3_13"
        Me._Opt3_13.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_13.TabIndex = 16
        Me._Opt3_13.Text = "PROTEL2"
        '
        '_Opt3_14
        '
        Me._Opt3_14.Location = New System.Drawing.Point(10, 268)
        Me._Opt3_14.Name = "_Opt3_14"
        Me._Opt3_14.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_14.TabIndex = 17
        Me._Opt3_14.Text = "CSI"
        '
        '_Opt3_15
        '
        Me._Opt3_15.Location = New System.Drawing.Point(250, 266)
        Me._Opt3_15.Name = "_Opt3_15"
        Me._Opt3_15.Size = New System.Drawing.Size(194, 19)
        Me._Opt3_15.TabIndex = 18
        Me._Opt3_15.Text = "CSIEDA Standard 5.0"
        '
        '_Opt3_0
        '
        Me._Opt3_0.Location = New System.Drawing.Point(10, 86)
        Me._Opt3_0.Name = "_Opt3_0"
        Me._Opt3_0.Size = New System.Drawing.Size(205, 19)
        Me._Opt3_0.TabIndex = 19
        Me._Opt3_0.Text = "CSV形式　（参照名　部品名）"
        '
        '_Opt3_17
        '
        Me._Opt3_17.Location = New System.Drawing.Point(10, 294)
        Me._Opt3_17.Name = "_Opt3_17"
        Me._Opt3_17.Size = New System.Drawing.Size(137, 19)
        Me._Opt3_17.TabIndex = 20
        Me._Opt3_17.Text = "PELRANO Circuit"
        '
        '_Opt3_99
        '
        Me._Opt3_99.Location = New System.Drawing.Point(10, 344)
        Me._Opt3_99.Name = "_Opt3_99"
        Me._Opt3_99.Size = New System.Drawing.Size(159, 19)
        Me._Opt3_99.TabIndex = 36
        Me._Opt3_99.Text = "自動認識"
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(36, 38)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(358, 21)
        Me._Label2_0.TabIndex = 21
        Me._Label2_0.Text = "<<自動認識されますが、CSV形式は指定して下さい>>"
        '
        'LbFile3
        '
        Me.LbFile3.BackColor = System.Drawing.SystemColors.Control
        Me.LbFile3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbFile3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbFile3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbFile3.Location = New System.Drawing.Point(6, 48)
        Me.LbFile3.Name = "LbFile3"
        Me.LbFile3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbFile3.Size = New System.Drawing.Size(351, 19)
        Me.LbFile3.TabIndex = 26
        '
        '_Lb2_2
        '
        Me._Lb2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_2, CType(2, Short))
        Me._Lb2_2.Location = New System.Drawing.Point(8, 30)
        Me._Lb2_2.Name = "_Lb2_2"
        Me._Lb2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_2.Size = New System.Drawing.Size(141, 15)
        Me._Lb2_2.TabIndex = 25
        Me._Lb2_2.Text = "部品表ファイル指定"
        '
        'BuhinH_IN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(750, 524)
        Me.Controls.Add(Me.F43)
        Me.Controls.Add(Me.F4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(270, 46)
        Me.Name = "BuhinH_IN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "部品表の入力 "
        Me.F4.ResumeLayout(False)
        Me.F4.PerformLayout()
        Me.F42.ResumeLayout(False)
        Me.F43.ResumeLayout(False)
        Me.F430.ResumeLayout(False)
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents _Opt3_18 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_19 As System.Windows.Forms.RadioButton
#End Region 
End Class
