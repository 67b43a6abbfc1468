<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPaintBeta
#Region "Windows フォーム デザイナ で生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		FrmInitialize = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		FrmInitialize = False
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
	Public WithEvents txtHatch As System.Windows.Forms.TextBox
	Public WithEvents cmbHatch As System.Windows.Forms.ComboBox
	Public WithEvents _optPaint_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optPaint_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPaint_2 As System.Windows.Forms.RadioButton
	Public WithEvents cmbPS As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _tabDis_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents chkBlink As System.Windows.Forms.CheckBox
	Public WithEvents chkGray As System.Windows.Forms.CheckBox
	Public WithEvents cmdCol As System.Windows.Forms.Button
	Public WithEvents _optSig_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSig_0 As System.Windows.Forms.RadioButton
	Public WithEvents _tabDis_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents _optPsz_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPsz_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _tabDis_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents _optDraw_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optDraw_1 As System.Windows.Forms.RadioButton
	Public WithEvents _tabDis_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents _optHOLDis_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optHOLDis_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optHOLDis_2 As System.Windows.Forms.RadioButton
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _optLNDDis_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optLNDDis_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _optLINDis_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLINDis_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _tabDis_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents tabDis As System.Windows.Forms.TabControl
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents optDraw As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optHOLDis As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optLINDis As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optLNDDis As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optPaint As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optPsz As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optSig As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'変更するには、Windows フォーム デザイナを使用して行ってください。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabDis = New System.Windows.Forms.TabControl
        Me._tabDis_TabPage0 = New System.Windows.Forms.TabPage
        Me.txtHatch = New System.Windows.Forms.TextBox
        Me.cmbHatch = New System.Windows.Forms.ComboBox
        Me._optPaint_0 = New System.Windows.Forms.RadioButton
        Me._optPaint_1 = New System.Windows.Forms.RadioButton
        Me._optPaint_2 = New System.Windows.Forms.RadioButton
        Me.cmbPS = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._tabDis_TabPage1 = New System.Windows.Forms.TabPage
        Me.chkBlink = New System.Windows.Forms.CheckBox
        Me.chkGray = New System.Windows.Forms.CheckBox
        Me.cmdCol = New System.Windows.Forms.Button
        Me._optSig_1 = New System.Windows.Forms.RadioButton
        Me._optSig_0 = New System.Windows.Forms.RadioButton
        Me._tabDis_TabPage2 = New System.Windows.Forms.TabPage
        Me.sldPin = New System.Windows.Forms.TrackBar
        Me._optPsz_1 = New System.Windows.Forms.RadioButton
        Me._optPsz_0 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me._tabDis_TabPage3 = New System.Windows.Forms.TabPage
        Me._optDraw_0 = New System.Windows.Forms.RadioButton
        Me._optDraw_1 = New System.Windows.Forms.RadioButton
        Me._tabDis_TabPage4 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._optHOLDis_1 = New System.Windows.Forms.RadioButton
        Me._optHOLDis_0 = New System.Windows.Forms.RadioButton
        Me._optHOLDis_2 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._optLNDDis_0 = New System.Windows.Forms.RadioButton
        Me._optLNDDis_1 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._optLINDis_1 = New System.Windows.Forms.RadioButton
        Me._optLINDis_0 = New System.Windows.Forms.RadioButton
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.optDraw = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optHOLDis = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optLINDis = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optLNDDis = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optPaint = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optPsz = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optSig = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.tabDis.SuspendLayout()
        Me._tabDis_TabPage0.SuspendLayout()
        Me._tabDis_TabPage1.SuspendLayout()
        Me._tabDis_TabPage2.SuspendLayout()
        CType(Me.sldPin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabDis_TabPage3.SuspendLayout()
        Me._tabDis_TabPage4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.optDraw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optHOLDis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLINDis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLNDDis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPsz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabDis
        '
        Me.tabDis.Controls.Add(Me._tabDis_TabPage0)
        Me.tabDis.Controls.Add(Me._tabDis_TabPage1)
        Me.tabDis.Controls.Add(Me._tabDis_TabPage2)
        Me.tabDis.Controls.Add(Me._tabDis_TabPage3)
        Me.tabDis.Controls.Add(Me._tabDis_TabPage4)
        Me.tabDis.ItemSize = New System.Drawing.Size(42, 22)
        Me.tabDis.Location = New System.Drawing.Point(8, 8)
        Me.tabDis.Name = "tabDis"
        Me.tabDis.SelectedIndex = 3
        Me.tabDis.Size = New System.Drawing.Size(425, 225)
        Me.tabDis.TabIndex = 6
        '
        '_tabDis_TabPage0
        '
        Me._tabDis_TabPage0.Controls.Add(Me.txtHatch)
        Me._tabDis_TabPage0.Controls.Add(Me.cmbHatch)
        Me._tabDis_TabPage0.Controls.Add(Me._optPaint_0)
        Me._tabDis_TabPage0.Controls.Add(Me._optPaint_1)
        Me._tabDis_TabPage0.Controls.Add(Me._optPaint_2)
        Me._tabDis_TabPage0.Controls.Add(Me.cmbPS)
        Me._tabDis_TabPage0.Controls.Add(Me.Label3)
        Me._tabDis_TabPage0.Controls.Add(Me.Label1)
        Me._tabDis_TabPage0.Location = New System.Drawing.Point(4, 26)
        Me._tabDis_TabPage0.Name = "_tabDis_TabPage0"
        Me._tabDis_TabPage0.Size = New System.Drawing.Size(417, 195)
        Me._tabDis_TabPage0.TabIndex = 0
        Me._tabDis_TabPage0.Text = "輪郭表示"
        '
        'txtHatch
        '
        Me.txtHatch.AcceptsReturn = True
        Me.txtHatch.BackColor = System.Drawing.SystemColors.Window
        Me.txtHatch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHatch.Location = New System.Drawing.Point(216, 73)
        Me.txtHatch.MaxLength = 0
        Me.txtHatch.Name = "txtHatch"
        Me.txtHatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHatch.Size = New System.Drawing.Size(57, 19)
        Me.txtHatch.TabIndex = 3
        '
        'cmbHatch
        '
        Me.cmbHatch.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHatch.Location = New System.Drawing.Point(216, 129)
        Me.cmbHatch.Name = "cmbHatch"
        Me.cmbHatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHatch.Size = New System.Drawing.Size(145, 20)
        Me.cmbHatch.TabIndex = 5
        '
        '_optPaint_0
        '
        Me._optPaint_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPaint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaint.SetIndex(Me._optPaint_0, CType(0, Short))
        Me._optPaint_0.Location = New System.Drawing.Point(56, 45)
        Me._optPaint_0.Name = "_optPaint_0"
        Me._optPaint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaint_0.Size = New System.Drawing.Size(137, 17)
        Me._optPaint_0.TabIndex = 0
        Me._optPaint_0.TabStop = True
        Me._optPaint_0.Text = "塗りつぶし無"
        Me._optPaint_0.UseVisualStyleBackColor = False
        '
        '_optPaint_1
        '
        Me._optPaint_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPaint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaint.SetIndex(Me._optPaint_1, CType(1, Short))
        Me._optPaint_1.Location = New System.Drawing.Point(56, 73)
        Me._optPaint_1.Name = "_optPaint_1"
        Me._optPaint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaint_1.Size = New System.Drawing.Size(137, 17)
        Me._optPaint_1.TabIndex = 1
        Me._optPaint_1.TabStop = True
        Me._optPaint_1.Text = "ハッチング間隔指定"
        Me._optPaint_1.UseVisualStyleBackColor = False
        '
        '_optPaint_2
        '
        Me._optPaint_2.BackColor = System.Drawing.SystemColors.Control
        Me._optPaint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPaint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaint.SetIndex(Me._optPaint_2, CType(2, Short))
        Me._optPaint_2.Location = New System.Drawing.Point(56, 129)
        Me._optPaint_2.Name = "_optPaint_2"
        Me._optPaint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPaint_2.Size = New System.Drawing.Size(137, 17)
        Me._optPaint_2.TabIndex = 2
        Me._optPaint_2.TabStop = True
        Me._optPaint_2.Text = "ハッチングタイプ指定"
        Me._optPaint_2.UseVisualStyleBackColor = False
        '
        'cmbPS
        '
        Me.cmbPS.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPS.Location = New System.Drawing.Point(216, 101)
        Me.cmbPS.Name = "cmbPS"
        Me.cmbPS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPS.Size = New System.Drawing.Size(145, 20)
        Me.cmbPS.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(280, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(41, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "ドット"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(72, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "< ハッチング線種 >"
        '
        '_tabDis_TabPage1
        '
        Me._tabDis_TabPage1.Controls.Add(Me.chkBlink)
        Me._tabDis_TabPage1.Controls.Add(Me.chkGray)
        Me._tabDis_TabPage1.Controls.Add(Me.cmdCol)
        Me._tabDis_TabPage1.Controls.Add(Me._optSig_1)
        Me._tabDis_TabPage1.Controls.Add(Me._optSig_0)
        Me._tabDis_TabPage1.Location = New System.Drawing.Point(4, 26)
        Me._tabDis_TabPage1.Name = "_tabDis_TabPage1"
        Me._tabDis_TabPage1.Size = New System.Drawing.Size(417, 195)
        Me._tabDis_TabPage1.TabIndex = 1
        Me._tabDis_TabPage1.Text = "信号表示"
        '
        'chkBlink
        '
        Me.chkBlink.BackColor = System.Drawing.SystemColors.Control
        Me.chkBlink.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBlink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBlink.Location = New System.Drawing.Point(108, 125)
        Me.chkBlink.Name = "chkBlink"
        Me.chkBlink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBlink.Size = New System.Drawing.Size(225, 25)
        Me.chkBlink.TabIndex = 15
        Me.chkBlink.Text = "点滅"
        Me.chkBlink.UseVisualStyleBackColor = False
        '
        'chkGray
        '
        Me.chkGray.BackColor = System.Drawing.SystemColors.Control
        Me.chkGray.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGray.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGray.Location = New System.Drawing.Point(108, 101)
        Me.chkGray.Name = "chkGray"
        Me.chkGray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGray.Size = New System.Drawing.Size(225, 25)
        Me.chkGray.TabIndex = 14
        Me.chkGray.Text = "色が未設定の信号はグレーで表示する"
        Me.chkGray.UseVisualStyleBackColor = False
        '
        'cmdCol
        '
        Me.cmdCol.Location = New System.Drawing.Point(252, 69)
        Me.cmdCol.Name = "cmdCol"
        Me.cmdCol.Size = New System.Drawing.Size(73, 25)
        Me.cmdCol.TabIndex = 13
        '
        '_optSig_1
        '
        Me._optSig_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSig_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSig_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSig.SetIndex(Me._optSig_1, CType(1, Short))
        Me._optSig_1.Location = New System.Drawing.Point(84, 73)
        Me._optSig_1.Name = "_optSig_1"
        Me._optSig_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSig_1.Size = New System.Drawing.Size(113, 17)
        Me._optSig_1.TabIndex = 12
        Me._optSig_1.TabStop = True
        Me._optSig_1.Text = "信号色別表示"
        Me._optSig_1.UseVisualStyleBackColor = False
        '
        '_optSig_0
        '
        Me._optSig_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSig_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSig_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSig.SetIndex(Me._optSig_0, CType(0, Short))
        Me._optSig_0.Location = New System.Drawing.Point(84, 45)
        Me._optSig_0.Name = "_optSig_0"
        Me._optSig_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSig_0.Size = New System.Drawing.Size(113, 17)
        Me._optSig_0.TabIndex = 11
        Me._optSig_0.TabStop = True
        Me._optSig_0.Text = "通常表示"
        Me._optSig_0.UseVisualStyleBackColor = False
        '
        '_tabDis_TabPage2
        '
        Me._tabDis_TabPage2.Controls.Add(Me.sldPin)
        Me._tabDis_TabPage2.Controls.Add(Me._optPsz_1)
        Me._tabDis_TabPage2.Controls.Add(Me._optPsz_0)
        Me._tabDis_TabPage2.Controls.Add(Me.Label2)
        Me._tabDis_TabPage2.Location = New System.Drawing.Point(4, 26)
        Me._tabDis_TabPage2.Name = "_tabDis_TabPage2"
        Me._tabDis_TabPage2.Size = New System.Drawing.Size(417, 195)
        Me._tabDis_TabPage2.TabIndex = 2
        Me._tabDis_TabPage2.Text = "端子名称表示"
        '
        'sldPin
        '
        Me.sldPin.AutoSize = False
        Me.sldPin.Location = New System.Drawing.Point(216, 88)
        Me.sldPin.Name = "sldPin"
        Me.sldPin.Size = New System.Drawing.Size(104, 21)
        Me.sldPin.TabIndex = 20
        Me.sldPin.Value = 5
        '
        '_optPsz_1
        '
        Me._optPsz_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPsz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPsz_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPsz.SetIndex(Me._optPsz_1, CType(1, Short))
        Me._optPsz_1.Location = New System.Drawing.Point(96, 121)
        Me._optPsz_1.Name = "_optPsz_1"
        Me._optPsz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPsz_1.Size = New System.Drawing.Size(113, 17)
        Me._optPsz_1.TabIndex = 17
        Me._optPsz_1.TabStop = True
        Me._optPsz_1.Text = "端子名称非表示"
        Me._optPsz_1.UseVisualStyleBackColor = False
        '
        '_optPsz_0
        '
        Me._optPsz_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPsz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPsz_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPsz.SetIndex(Me._optPsz_0, CType(0, Short))
        Me._optPsz_0.Location = New System.Drawing.Point(96, 57)
        Me._optPsz_0.Name = "_optPsz_0"
        Me._optPsz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPsz_0.Size = New System.Drawing.Size(113, 17)
        Me._optPsz_0.TabIndex = 16
        Me._optPsz_0.TabStop = True
        Me._optPsz_0.Text = "端子名称表示"
        Me._optPsz_0.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(112, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "< 表示サイズ >"
        '
        '_tabDis_TabPage3
        '
        Me._tabDis_TabPage3.Controls.Add(Me._optDraw_0)
        Me._tabDis_TabPage3.Controls.Add(Me._optDraw_1)
        Me._tabDis_TabPage3.Location = New System.Drawing.Point(4, 26)
        Me._tabDis_TabPage3.Name = "_tabDis_TabPage3"
        Me._tabDis_TabPage3.Size = New System.Drawing.Size(417, 195)
        Me._tabDis_TabPage3.TabIndex = 3
        Me._tabDis_TabPage3.Text = "描画モード"
        '
        '_optDraw_0
        '
        Me._optDraw_0.BackColor = System.Drawing.SystemColors.Control
        Me._optDraw_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDraw_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDraw.SetIndex(Me._optDraw_0, CType(0, Short))
        Me._optDraw_0.Location = New System.Drawing.Point(96, 85)
        Me._optDraw_0.Name = "_optDraw_0"
        Me._optDraw_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDraw_0.Size = New System.Drawing.Size(97, 25)
        Me._optDraw_0.TabIndex = 20
        Me._optDraw_0.TabStop = True
        Me._optDraw_0.Text = "上書き優先"
        Me._optDraw_0.UseVisualStyleBackColor = False
        '
        '_optDraw_1
        '
        Me._optDraw_1.BackColor = System.Drawing.SystemColors.Control
        Me._optDraw_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDraw_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDraw.SetIndex(Me._optDraw_1, CType(1, Short))
        Me._optDraw_1.Location = New System.Drawing.Point(224, 85)
        Me._optDraw_1.Name = "_optDraw_1"
        Me._optDraw_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDraw_1.Size = New System.Drawing.Size(97, 25)
        Me._optDraw_1.TabIndex = 21
        Me._optDraw_1.TabStop = True
        Me._optDraw_1.Text = "加色混合"
        Me._optDraw_1.UseVisualStyleBackColor = False
        '
        '_tabDis_TabPage4
        '
        Me._tabDis_TabPage4.Controls.Add(Me.Frame3)
        Me._tabDis_TabPage4.Controls.Add(Me.Frame1)
        Me._tabDis_TabPage4.Controls.Add(Me.Frame2)
        Me._tabDis_TabPage4.Location = New System.Drawing.Point(4, 26)
        Me._tabDis_TabPage4.Name = "_tabDis_TabPage4"
        Me._tabDis_TabPage4.Size = New System.Drawing.Size(417, 195)
        Me._tabDis_TabPage4.TabIndex = 4
        Me._tabDis_TabPage4.Text = "その他表示"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._optHOLDis_1)
        Me.Frame3.Controls.Add(Me._optHOLDis_0)
        Me.Frame3.Controls.Add(Me._optHOLDis_2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(40, 123)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(337, 40)
        Me.Frame3.TabIndex = 28
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "ホール表示"
        '
        '_optHOLDis_1
        '
        Me._optHOLDis_1.BackColor = System.Drawing.SystemColors.Control
        Me._optHOLDis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHOLDis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optHOLDis.SetIndex(Me._optHOLDis_1, CType(1, Short))
        Me._optHOLDis_1.Location = New System.Drawing.Point(136, 16)
        Me._optHOLDis_1.Name = "_optHOLDis_1"
        Me._optHOLDis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHOLDis_1.Size = New System.Drawing.Size(90, 20)
        Me._optHOLDis_1.TabIndex = 30
        Me._optHOLDis_1.TabStop = True
        Me._optHOLDis_1.Text = "常に表示"
        Me._optHOLDis_1.UseVisualStyleBackColor = False
        '
        '_optHOLDis_0
        '
        Me._optHOLDis_0.BackColor = System.Drawing.SystemColors.Control
        Me._optHOLDis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHOLDis_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optHOLDis.SetIndex(Me._optHOLDis_0, CType(0, Short))
        Me._optHOLDis_0.Location = New System.Drawing.Point(24, 16)
        Me._optHOLDis_0.Name = "_optHOLDis_0"
        Me._optHOLDis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHOLDis_0.Size = New System.Drawing.Size(121, 20)
        Me._optHOLDis_0.TabIndex = 31
        Me._optHOLDis_0.TabStop = True
        Me._optHOLDis_0.Text = "配線層に依存"
        Me._optHOLDis_0.UseVisualStyleBackColor = False
        '
        '_optHOLDis_2
        '
        Me._optHOLDis_2.BackColor = System.Drawing.SystemColors.Control
        Me._optHOLDis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optHOLDis_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optHOLDis.SetIndex(Me._optHOLDis_2, CType(2, Short))
        Me._optHOLDis_2.Location = New System.Drawing.Point(232, 16)
        Me._optHOLDis_2.Name = "_optHOLDis_2"
        Me._optHOLDis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optHOLDis_2.Size = New System.Drawing.Size(97, 20)
        Me._optHOLDis_2.TabIndex = 29
        Me._optHOLDis_2.TabStop = True
        Me._optHOLDis_2.Text = "常に非表示"
        Me._optHOLDis_2.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._optLNDDis_0)
        Me.Frame1.Controls.Add(Me._optLNDDis_1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(40, 31)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(337, 40)
        Me.Frame1.TabIndex = 25
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "ランド表示"
        '
        '_optLNDDis_0
        '
        Me._optLNDDis_0.BackColor = System.Drawing.SystemColors.Control
        Me._optLNDDis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLNDDis_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLNDDis.SetIndex(Me._optLNDDis_0, CType(0, Short))
        Me._optLNDDis_0.Location = New System.Drawing.Point(32, 15)
        Me._optLNDDis_0.Name = "_optLNDDis_0"
        Me._optLNDDis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLNDDis_0.Size = New System.Drawing.Size(121, 20)
        Me._optLNDDis_0.TabIndex = 27
        Me._optLNDDis_0.TabStop = True
        Me._optLNDDis_0.Text = "一面のみ表示"
        Me._optLNDDis_0.UseVisualStyleBackColor = False
        '
        '_optLNDDis_1
        '
        Me._optLNDDis_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLNDDis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLNDDis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLNDDis.SetIndex(Me._optLNDDis_1, CType(1, Short))
        Me._optLNDDis_1.Location = New System.Drawing.Point(192, 15)
        Me._optLNDDis_1.Name = "_optLNDDis_1"
        Me._optLNDDis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLNDDis_1.Size = New System.Drawing.Size(121, 20)
        Me._optLNDDis_1.TabIndex = 26
        Me._optLNDDis_1.TabStop = True
        Me._optLNDDis_1.Text = "複数面表示"
        Me._optLNDDis_1.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._optLINDis_1)
        Me.Frame2.Controls.Add(Me._optLINDis_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(40, 77)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(337, 40)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "ライン表示"
        '
        '_optLINDis_1
        '
        Me._optLINDis_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLINDis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLINDis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLINDis.SetIndex(Me._optLINDis_1, CType(1, Short))
        Me._optLINDis_1.Location = New System.Drawing.Point(192, 16)
        Me._optLINDis_1.Name = "_optLINDis_1"
        Me._optLINDis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLINDis_1.Size = New System.Drawing.Size(121, 20)
        Me._optLINDis_1.TabIndex = 24
        Me._optLINDis_1.TabStop = True
        Me._optLINDis_1.Text = "端点円弧表示"
        Me._optLINDis_1.UseVisualStyleBackColor = False
        '
        '_optLINDis_0
        '
        Me._optLINDis_0.BackColor = System.Drawing.SystemColors.Control
        Me._optLINDis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLINDis_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLINDis.SetIndex(Me._optLINDis_0, CType(0, Short))
        Me._optLINDis_0.Location = New System.Drawing.Point(32, 16)
        Me._optLINDis_0.Name = "_optLINDis_0"
        Me._optLINDis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLINDis_0.Size = New System.Drawing.Size(121, 20)
        Me._optLINDis_0.TabIndex = 23
        Me._optLINDis_0.TabStop = True
        Me._optLINDis_0.Text = "端点八角形表示"
        Me._optLINDis_0.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(344, 240)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(89, 25)
        Me.cmdClose.TabIndex = 8
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(236, 239)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(89, 25)
        Me.cmdOK.TabIndex = 7
        '
        'frmPaintBeta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(440, 272)
        Me.Controls.Add(Me.tabDis)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(326, 350)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPaintBeta"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "表示設定"
        Me.tabDis.ResumeLayout(False)
        Me._tabDis_TabPage0.ResumeLayout(False)
        Me._tabDis_TabPage0.PerformLayout()
        Me._tabDis_TabPage1.ResumeLayout(False)
        Me._tabDis_TabPage2.ResumeLayout(False)
        CType(Me.sldPin, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabDis_TabPage3.ResumeLayout(False)
        Me._tabDis_TabPage4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        CType(Me.optDraw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optHOLDis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLINDis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLNDDis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPsz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sldPin As System.Windows.Forms.TrackBar
#End Region
End Class
