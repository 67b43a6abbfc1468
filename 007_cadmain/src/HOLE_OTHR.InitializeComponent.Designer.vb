Partial Class HOLE_OTHR
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me._Txt1_3 = New System.Windows.Forms.TextBox
        Me._Txt1_2 = New System.Windows.Forms.TextBox
        Me._Txt1_1 = New System.Windows.Forms.TextBox
        Me._Txt1_0 = New System.Windows.Forms.TextBox
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me._LN_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._XJ_2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._XJ_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._YJ_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._YJ_2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._LN_2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._LN_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._YJ_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._XJ_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.h2 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.h1 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Line16 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line8 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line7 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line6 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line5 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line4 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._PLS1_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._PLS1_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._PULS_1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._PULS_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line15 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line14 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line13 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line12 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line11 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line10 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Line9 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._EN_5 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._EN_4 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._EN_2 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._EN_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._EN_0 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me._NA_7 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_6 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_5 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._CL_2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_0 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._NA_3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._CL_0 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._CL_1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._CL_3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Line17 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.ZOKUSEI = New System.Windows.Forms.Panel
        Me.updNo = New System.Windows.Forms.NumericUpDown
        Me._zh_11 = New System.Windows.Forms.TextBox
        Me._zh_12 = New System.Windows.Forms.TextBox
        Me._zh_13 = New System.Windows.Forms.TextBox
        Me._zh_14 = New System.Windows.Forms.TextBox
        Me._zh_15 = New System.Windows.Forms.TextBox
        Me._zh_10 = New System.Windows.Forms.TextBox
        Me._zh_16 = New System.Windows.Forms.TextBox
        Me._zh_17 = New System.Windows.Forms.TextBox
        Me._zh_18 = New System.Windows.Forms.TextBox
        Me.NAI_SEL = New System.Windows.Forms.Panel
        Me.V1 = New System.Windows.Forms.VScrollBar
        Me._Label11_2 = New System.Windows.Forms.Label
        Me._PLB_3 = New System.Windows.Forms.Label
        Me._Label11_1 = New System.Windows.Forms.Label
        Me._PLB_2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me._PLB_1 = New System.Windows.Forms.Label
        Me._PLB_0 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me._Label11_0 = New System.Windows.Forms.Label
        Me.CMD_NAI = New System.Windows.Forms.Button
        Me._LBL_1 = New System.Windows.Forms.Label
        Me._LBL_2 = New System.Windows.Forms.Label
        Me._LBL_3 = New System.Windows.Forms.Label
        Me._LBL_4 = New System.Windows.Forms.Label
        Me._LBL_5 = New System.Windows.Forms.Label
        Me.TYP = New System.Windows.Forms.Label
        Me.SOU = New System.Windows.Forms.Label
        Me.S_NAME = New System.Windows.Forms.Label
        Me.BNO = New System.Windows.Forms.Label
        Me._LBL_6 = New System.Windows.Forms.Label
        Me._LBL_7 = New System.Windows.Forms.Label
        Me._LBL_8 = New System.Windows.Forms.Label
        Me._MR_SW_1 = New System.Windows.Forms.Label
        Me._MR_SW_0 = New System.Windows.Forms.Label
        Me.GR_ZK = New System.Windows.Forms.Label
        Me.RR = New System.Windows.Forms.Label
        Me.CMD_END = New System.Windows.Forms.Button
        Me.chkZType = New System.Windows.Forms.CheckBox
        Me.MEJA = New System.Windows.Forms.GroupBox
        Me.CMD_MNext = New System.Windows.Forms.Button
        Me._LL_3 = New System.Windows.Forms.Label
        Me._LL_2 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me._LenOP_1 = New System.Windows.Forms.RadioButton
        Me._LenOP_0 = New System.Windows.Forms.RadioButton
        Me.Measure = New System.Windows.Forms.CheckBox
        Me._LB_0 = New System.Windows.Forms.Label
        Me._LB_1 = New System.Windows.Forms.Label
        Me._LL_0 = New System.Windows.Forms.Label
        Me._LL_1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CMD_GO = New System.Windows.Forms.Button
        Me.LONG_H = New System.Windows.Forms.GroupBox
        Me.ENKO_SENT = New System.Windows.Forms.CheckBox
        Me._zh_4 = New System.Windows.Forms.TextBox
        Me.DCODE = New System.Windows.Forms.ComboBox
        Me.KAKUDO = New System.Windows.Forms.ComboBox
        Me._ZH_SEL_1 = New System.Windows.Forms.RadioButton
        Me._ZH_SEL_0 = New System.Windows.Forms.RadioButton
        Me._zh_3 = New System.Windows.Forms.TextBox
        Me._zahyo_1 = New System.Windows.Forms.Label
        Me._zahyo_0 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.HABA = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.CHK_H = New System.Windows.Forms.GroupBox
        Me.KYORI = New Common.NewSSPanel
        Me.SMBG = New Common.NewSSPanel
        Me._zh_2 = New System.Windows.Forms.TextBox
        Me._JIKU_0 = New System.Windows.Forms.RadioButton
        Me._JIKU_1 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.CMD_NEXT = New System.Windows.Forms.Button
        Me.JIKU = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.LB = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LBL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label11 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LenOP = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.MR_SW = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.PLB = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.ZH_SEL = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.zahyo = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.zh = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.IpPara = New System.Windows.Forms.GroupBox
        Me.SSFrame3 = New System.Windows.Forms.GroupBox
        Me._Label3_3 = New System.Windows.Forms.Label
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me.Tani = New System.Windows.Forms.Button
        Me._IPokno_1 = New System.Windows.Forms.Button
        Me._IPokno_0 = New System.Windows.Forms.Button
        Me._Label12_6 = New System.Windows.Forms.Label
        Me._Label12_4 = New System.Windows.Forms.Label
        Me.CheckIP = New System.Windows.Forms.CheckBox
        Me._Label12_5 = New System.Windows.Forms.Label
        Me._Label12_3 = New System.Windows.Forms.Label
        Me._Label12_2 = New System.Windows.Forms.Label
        Me._Label12_1 = New System.Windows.Forms.Label
        Me._Label12_0 = New System.Windows.Forms.Label
        Me.ZOKUSEI.SuspendLayout()
        CType(Me.updNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NAI_SEL.SuspendLayout()
        Me.MEJA.SuspendLayout()
        Me.LONG_H.SuspendLayout()
        Me.CHK_H.SuspendLayout()
        CType(Me.JIKU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LenOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MR_SW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZH_SEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zahyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IpPara.SuspendLayout()
        Me.SSFrame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(0, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(73, 17)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Dコード： R"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "クリックすると下記[Dコード][スタックコード]がシステムの設定値となります")
        '
        '_Txt1_3
        '
        Me._Txt1_3.AcceptsReturn = True
        Me._Txt1_3.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._Txt1_3.Location = New System.Drawing.Point(112, 174)
        Me._Txt1_3.MaxLength = 0
        Me._Txt1_3.Name = "_Txt1_3"
        Me._Txt1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_3.Size = New System.Drawing.Size(39, 19)
        Me._Txt1_3.TabIndex = 92
        Me._Txt1_3.Text = "0"
        Me.ToolTip1.SetToolTip(Me._Txt1_3, "誘電率を指定")
        '
        '_Txt1_2
        '
        Me._Txt1_2.AcceptsReturn = True
        Me._Txt1_2.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._Txt1_2.Location = New System.Drawing.Point(96, 152)
        Me._Txt1_2.MaxLength = 0
        Me._Txt1_2.Name = "_Txt1_2"
        Me._Txt1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_2.Size = New System.Drawing.Size(55, 19)
        Me._Txt1_2.TabIndex = 88
        Me._Txt1_2.Text = "12"
        Me.ToolTip1.SetToolTip(Me._Txt1_2, "誘電率を指定")
        '
        '_Txt1_1
        '
        Me._Txt1_1.AcceptsReturn = True
        Me._Txt1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._Txt1_1.Location = New System.Drawing.Point(96, 130)
        Me._Txt1_1.MaxLength = 0
        Me._Txt1_1.Name = "_Txt1_1"
        Me._Txt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_1.Size = New System.Drawing.Size(55, 19)
        Me._Txt1_1.TabIndex = 86
        Me._Txt1_1.Text = "1"
        Me.ToolTip1.SetToolTip(Me._Txt1_1, "誘電率を指定")
        '
        '_Txt1_0
        '
        Me._Txt1_0.AcceptsReturn = True
        Me._Txt1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Txt1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Txt1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Txt1_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._Txt1_0.Location = New System.Drawing.Point(96, 108)
        Me._Txt1_0.MaxLength = 0
        Me._Txt1_0.Name = "_Txt1_0"
        Me._Txt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Txt1_0.Size = New System.Drawing.Size(55, 19)
        Me._Txt1_0.TabIndex = 84
        Me._Txt1_0.Text = "4.8"
        Me.ToolTip1.SetToolTip(Me._Txt1_0, "誘電率を指定")
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 12)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._LN_0, Me._XJ_2, Me._XJ_1, Me._YJ_1, Me._YJ_2, Me._LN_2, Me._LN_1, Me._YJ_0, Me._XJ_0, Me.h2, Me.h1})
        Me.ShapeContainer3.Size = New System.Drawing.Size(183, 155)
        Me.ShapeContainer3.TabIndex = 16
        Me.ShapeContainer3.TabStop = False
        '
        '_LN_0
        '
        Me._LN_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._LN_0.Name = "_LN_0"
        Me._LN_0.X1 = 81
        Me._LN_0.X2 = 140
        Me._LN_0.Y1 = 91
        Me._LN_0.Y2 = 91
        '
        '_XJ_2
        '
        Me._XJ_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._XJ_2.BorderWidth = 2
        Me._XJ_2.Name = "_XJ_2"
        Me._XJ_2.X1 = 138
        Me._XJ_2.X2 = 124
        Me._XJ_2.Y1 = 123
        Me._XJ_2.Y2 = 117
        '
        '_XJ_1
        '
        Me._XJ_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._XJ_1.BorderWidth = 2
        Me._XJ_1.Name = "_XJ_1"
        Me._XJ_1.X1 = 138
        Me._XJ_1.X2 = 124
        Me._XJ_1.Y1 = 123
        Me._XJ_1.Y2 = 129
        '
        '_YJ_1
        '
        Me._YJ_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._YJ_1.Name = "_YJ_1"
        Me._YJ_1.X1 = 32
        Me._YJ_1.X2 = 38
        Me._YJ_1.Y1 = 39
        Me._YJ_1.Y2 = 55
        '
        '_YJ_2
        '
        Me._YJ_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._YJ_2.Name = "_YJ_2"
        Me._YJ_2.X1 = 32
        Me._YJ_2.X2 = 26
        Me._YJ_2.Y1 = 37
        Me._YJ_2.Y2 = 57
        '
        '_LN_2
        '
        Me._LN_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._LN_2.Name = "_LN_2"
        Me._LN_2.X1 = 140
        Me._LN_2.X2 = 140
        Me._LN_2.Y1 = 73
        Me._LN_2.Y2 = 99
        '
        '_LN_1
        '
        Me._LN_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._LN_1.Name = "_LN_1"
        Me._LN_1.X1 = 81
        Me._LN_1.X2 = 81
        Me._LN_1.Y1 = 73
        Me._LN_1.Y2 = 99
        '
        '_YJ_0
        '
        Me._YJ_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._YJ_0.Name = "_YJ_0"
        Me._YJ_0.X1 = 32
        Me._YJ_0.X2 = 32
        Me._YJ_0.Y1 = 123
        Me._YJ_0.Y2 = 41
        '
        '_XJ_0
        '
        Me._XJ_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._XJ_0.BorderWidth = 2
        Me._XJ_0.Name = "_XJ_0"
        Me._XJ_0.X1 = 33
        Me._XJ_0.X2 = 138
        Me._XJ_0.Y1 = 123
        Me._XJ_0.Y2 = 123
        '
        'h2
        '
        Me.h2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.h2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.h2.BorderColor = System.Drawing.SystemColors.WindowText
        Me.h2.FillColor = System.Drawing.Color.Black
        Me.h2.Location = New System.Drawing.Point(124, 55)
        Me.h2.Name = "h2"
        Me.h2.Size = New System.Drawing.Size(33, 33)
        '
        'h1
        '
        Me.h1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.h1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.h1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.h1.FillColor = System.Drawing.Color.Black
        Me.h1.Location = New System.Drawing.Point(68, 58)
        Me.h1.Name = "h1"
        Me.h1.Size = New System.Drawing.Size(27, 27)
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 12)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line16, Me.Line8, Me.Line7, Me.Line6, Me.Line5, Me.Line4, Me.Line3, Me.Line2, Me.Line1, Me._PLS1_1, Me._PLS1_0, Me._PULS_1, Me._PULS_0, Me.Line15, Me.Line14, Me.Line13, Me.Line12, Me.Line11, Me.Line10, Me.Line9, Me._EN_5, Me._EN_4, Me._EN_2, Me._EN_1, Me._EN_0})
        Me.ShapeContainer2.Size = New System.Drawing.Size(185, 181)
        Me.ShapeContainer2.TabIndex = 23
        Me.ShapeContainer2.TabStop = False
        '
        'Line16
        '
        Me.Line16.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line16.Name = "Line16"
        Me.Line16.X1 = 58
        Me.Line16.X2 = 58
        Me.Line16.Y1 = 35
        Me.Line16.Y2 = 49
        '
        'Line8
        '
        Me.Line8.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line8.Name = "Line8"
        Me.Line8.X1 = 34
        Me.Line8.X2 = 34
        Me.Line8.Y1 = 35
        Me.Line8.Y2 = 49
        '
        'Line7
        '
        Me.Line7.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line7.Name = "Line7"
        Me.Line7.X1 = 162
        Me.Line7.X2 = 158
        Me.Line7.Y1 = 73
        Me.Line7.Y2 = 81
        '
        'Line6
        '
        Me.Line6.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line6.Name = "Line6"
        Me.Line6.X1 = 154
        Me.Line6.X2 = 158
        Me.Line6.Y1 = 73
        Me.Line6.Y2 = 80
        '
        'Line5
        '
        Me.Line5.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line5.Name = "Line5"
        Me.Line5.X1 = 158
        Me.Line5.X2 = 164
        Me.Line5.Y1 = 55
        Me.Line5.Y2 = 63
        '
        'Line4
        '
        Me.Line4.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line4.Name = "Line4"
        Me.Line4.X1 = 160
        Me.Line4.X2 = 154
        Me.Line4.Y1 = 53
        Me.Line4.Y2 = 63
        '
        'Line3
        '
        Me.Line3.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Name = "Line3"
        Me.Line3.X1 = 158
        Me.Line3.X2 = 158
        Me.Line3.Y1 = 55
        Me.Line3.Y2 = 80
        '
        'Line2
        '
        Me.Line2.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Name = "Line2"
        Me.Line2.X1 = 150
        Me.Line2.X2 = 166
        Me.Line2.Y1 = 80
        Me.Line2.Y2 = 80
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Name = "Line1"
        Me.Line1.X1 = 150
        Me.Line1.X2 = 166
        Me.Line1.Y1 = 53
        Me.Line1.Y2 = 53
        '
        '_PLS1_1
        '
        Me._PLS1_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._PLS1_1.Name = "_PLS1_1"
        Me._PLS1_1.Visible = False
        Me._PLS1_1.X1 = 34
        Me._PLS1_1.X2 = 34
        Me._PLS1_1.Y1 = 57
        Me._PLS1_1.Y2 = 75
        '
        '_PLS1_0
        '
        Me._PLS1_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._PLS1_0.Name = "_PLS1_0"
        Me._PLS1_0.Visible = False
        Me._PLS1_0.X1 = 26
        Me._PLS1_0.X2 = 42
        Me._PLS1_0.Y1 = 65
        Me._PLS1_0.Y2 = 65
        '
        '_PULS_1
        '
        Me._PULS_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._PULS_1.Name = "_PULS_1"
        Me._PULS_1.X1 = 82
        Me._PULS_1.X2 = 82
        Me._PULS_1.Y1 = 57
        Me._PULS_1.Y2 = 75
        '
        '_PULS_0
        '
        Me._PULS_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._PULS_0.Name = "_PULS_0"
        Me._PULS_0.X1 = 74
        Me._PULS_0.X2 = 92
        Me._PULS_0.Y1 = 65
        Me._PULS_0.Y2 = 65
        '
        'Line15
        '
        Me.Line15.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line15.Name = "Line15"
        Me.Line15.X1 = 142
        Me.Line15.X2 = 128
        Me.Line15.Y1 = 23
        Me.Line15.Y2 = 31
        '
        'Line14
        '
        Me.Line14.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line14.Name = "Line14"
        Me.Line14.X1 = 128
        Me.Line14.X2 = 142
        Me.Line14.Y1 = 17
        Me.Line14.Y2 = 23
        '
        'Line13
        '
        Me.Line13.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line13.Name = "Line13"
        Me.Line13.X1 = 24
        Me.Line13.X2 = 36
        Me.Line13.Y1 = 23
        Me.Line13.Y2 = 31
        '
        'Line12
        '
        Me.Line12.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line12.Name = "Line12"
        Me.Line12.X1 = 34
        Me.Line12.X2 = 22
        Me.Line12.Y1 = 17
        Me.Line12.Y2 = 23
        '
        'Line11
        '
        Me.Line11.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line11.Name = "Line11"
        Me.Line11.X1 = 22
        Me.Line11.X2 = 144
        Me.Line11.Y1 = 23
        Me.Line11.Y2 = 23
        '
        'Line10
        '
        Me.Line10.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line10.Name = "Line10"
        Me.Line10.X1 = 144
        Me.Line10.X2 = 144
        Me.Line10.Y1 = 15
        Me.Line10.Y2 = 33
        '
        'Line9
        '
        Me.Line9.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line9.Name = "Line9"
        Me.Line9.X1 = 22
        Me.Line9.X2 = 22
        Me.Line9.Y1 = 13
        Me.Line9.Y2 = 33
        '
        '_EN_5
        '
        Me._EN_5.BackColor = System.Drawing.SystemColors.Window
        Me._EN_5.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EN_5.FillColor = System.Drawing.Color.Black
        Me._EN_5.Location = New System.Drawing.Point(92, 51)
        Me._EN_5.Name = "_EN_5"
        Me._EN_5.Size = New System.Drawing.Size(29, 29)
        '
        '_EN_4
        '
        Me._EN_4.BackColor = System.Drawing.SystemColors.Window
        Me._EN_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EN_4.FillColor = System.Drawing.Color.Black
        Me._EN_4.Location = New System.Drawing.Point(44, 51)
        Me._EN_4.Name = "_EN_4"
        Me._EN_4.Size = New System.Drawing.Size(29, 29)
        '
        '_EN_2
        '
        Me._EN_2.BackColor = System.Drawing.SystemColors.Window
        Me._EN_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EN_2.FillColor = System.Drawing.Color.Black
        Me._EN_2.Location = New System.Drawing.Point(116, 51)
        Me._EN_2.Name = "_EN_2"
        Me._EN_2.Size = New System.Drawing.Size(29, 29)
        '
        '_EN_1
        '
        Me._EN_1.BackColor = System.Drawing.SystemColors.Window
        Me._EN_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EN_1.FillColor = System.Drawing.Color.Black
        Me._EN_1.Location = New System.Drawing.Point(68, 51)
        Me._EN_1.Name = "_EN_1"
        Me._EN_1.Size = New System.Drawing.Size(29, 29)
        '
        '_EN_0
        '
        Me._EN_0.BackColor = System.Drawing.SystemColors.Window
        Me._EN_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EN_0.FillColor = System.Drawing.Color.Black
        Me._EN_0.Location = New System.Drawing.Point(20, 51)
        Me._EN_0.Name = "_EN_0"
        Me._EN_0.Size = New System.Drawing.Size(29, 29)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._NA_7, Me._NA_6, Me._NA_5, Me._NA_4, Me._CL_2, Me._NA_0, Me._NA_1, Me._NA_2, Me._NA_3, Me._CL_0, Me._CL_1, Me._CL_3, Me.Line17})
        Me.ShapeContainer1.Size = New System.Drawing.Size(185, 105)
        Me.ShapeContainer1.TabIndex = 96
        Me.ShapeContainer1.TabStop = False
        '
        '_NA_7
        '
        Me._NA_7.BackColor = System.Drawing.SystemColors.Window
        Me._NA_7.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_7.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_7.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_7.Location = New System.Drawing.Point(128, 80)
        Me._NA_7.Name = "_NA_7"
        Me._NA_7.Size = New System.Drawing.Size(11, 17)
        Me._NA_7.Visible = False
        '
        '_NA_6
        '
        Me._NA_6.BackColor = System.Drawing.Color.White
        Me._NA_6.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_6.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_6.Location = New System.Drawing.Point(104, 80)
        Me._NA_6.Name = "_NA_6"
        Me._NA_6.Size = New System.Drawing.Size(11, 17)
        Me._NA_6.Visible = False
        '
        '_NA_5
        '
        Me._NA_5.BackColor = System.Drawing.SystemColors.Window
        Me._NA_5.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_5.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_5.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_5.Location = New System.Drawing.Point(128, 56)
        Me._NA_5.Name = "_NA_5"
        Me._NA_5.Size = New System.Drawing.Size(11, 17)
        Me._NA_5.Visible = False
        '
        '_NA_4
        '
        Me._NA_4.BackColor = System.Drawing.SystemColors.Window
        Me._NA_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_4.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_4.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_4.Location = New System.Drawing.Point(104, 56)
        Me._NA_4.Name = "_NA_4"
        Me._NA_4.Size = New System.Drawing.Size(11, 17)
        Me._NA_4.Visible = False
        '
        '_CL_2
        '
        Me._CL_2.BackColor = System.Drawing.Color.White
        Me._CL_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._CL_2.FillColor = System.Drawing.Color.White
        Me._CL_2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._CL_2.Location = New System.Drawing.Point(104, 56)
        Me._CL_2.Name = "_CL_2"
        Me._CL_2.Size = New System.Drawing.Size(33, 17)
        '
        '_NA_0
        '
        Me._NA_0.BackColor = System.Drawing.SystemColors.Window
        Me._NA_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_0.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_0.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_0.Location = New System.Drawing.Point(104, 8)
        Me._NA_0.Name = "_NA_0"
        Me._NA_0.Size = New System.Drawing.Size(11, 17)
        Me._NA_0.Visible = False
        '
        '_NA_1
        '
        Me._NA_1.BackColor = System.Drawing.SystemColors.Window
        Me._NA_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_1.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_1.Location = New System.Drawing.Point(128, 8)
        Me._NA_1.Name = "_NA_1"
        Me._NA_1.Size = New System.Drawing.Size(11, 17)
        Me._NA_1.Visible = False
        '
        '_NA_2
        '
        Me._NA_2.BackColor = System.Drawing.SystemColors.Window
        Me._NA_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_2.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_2.Location = New System.Drawing.Point(104, 32)
        Me._NA_2.Name = "_NA_2"
        Me._NA_2.Size = New System.Drawing.Size(11, 17)
        Me._NA_2.Visible = False
        '
        '_NA_3
        '
        Me._NA_3.BackColor = System.Drawing.SystemColors.Window
        Me._NA_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._NA_3.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._NA_3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._NA_3.Location = New System.Drawing.Point(128, 32)
        Me._NA_3.Name = "_NA_3"
        Me._NA_3.Size = New System.Drawing.Size(11, 17)
        Me._NA_3.Visible = False
        '
        '_CL_0
        '
        Me._CL_0.BackColor = System.Drawing.SystemColors.Window
        Me._CL_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._CL_0.FillColor = System.Drawing.Color.White
        Me._CL_0.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._CL_0.Location = New System.Drawing.Point(104, 8)
        Me._CL_0.Name = "_CL_0"
        Me._CL_0.Size = New System.Drawing.Size(33, 17)
        '
        '_CL_1
        '
        Me._CL_1.BackColor = System.Drawing.Color.White
        Me._CL_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._CL_1.FillColor = System.Drawing.Color.White
        Me._CL_1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._CL_1.Location = New System.Drawing.Point(104, 32)
        Me._CL_1.Name = "_CL_1"
        Me._CL_1.Size = New System.Drawing.Size(33, 17)
        '
        '_CL_3
        '
        Me._CL_3.BackColor = System.Drawing.Color.White
        Me._CL_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._CL_3.FillColor = System.Drawing.Color.White
        Me._CL_3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me._CL_3.Location = New System.Drawing.Point(104, 80)
        Me._CL_3.Name = "_CL_3"
        Me._CL_3.Size = New System.Drawing.Size(33, 17)
        '
        'Line17
        '
        Me.Line17.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line17.Name = "Line17"
        Me.Line17.X1 = 34
        Me.Line17.X2 = 58
        Me.Line17.Y1 = 41
        Me.Line17.Y2 = 41
        '
        'ZOKUSEI
        '
        Me.ZOKUSEI.BackColor = System.Drawing.SystemColors.Control
        Me.ZOKUSEI.Controls.Add(Me.updNo)
        Me.ZOKUSEI.Controls.Add(Me._zh_11)
        Me.ZOKUSEI.Controls.Add(Me._zh_12)
        Me.ZOKUSEI.Controls.Add(Me._zh_13)
        Me.ZOKUSEI.Controls.Add(Me._zh_14)
        Me.ZOKUSEI.Controls.Add(Me._zh_15)
        Me.ZOKUSEI.Controls.Add(Me._zh_10)
        Me.ZOKUSEI.Controls.Add(Me._zh_16)
        Me.ZOKUSEI.Controls.Add(Me._zh_17)
        Me.ZOKUSEI.Controls.Add(Me._zh_18)
        Me.ZOKUSEI.Controls.Add(Me.NAI_SEL)
        Me.ZOKUSEI.Controls.Add(Me.CMD_NAI)
        Me.ZOKUSEI.Controls.Add(Me._LBL_1)
        Me.ZOKUSEI.Controls.Add(Me._LBL_2)
        Me.ZOKUSEI.Controls.Add(Me._LBL_3)
        Me.ZOKUSEI.Controls.Add(Me._LBL_4)
        Me.ZOKUSEI.Controls.Add(Me._LBL_5)
        Me.ZOKUSEI.Controls.Add(Me.TYP)
        Me.ZOKUSEI.Controls.Add(Me.SOU)
        Me.ZOKUSEI.Controls.Add(Me.Label6)
        Me.ZOKUSEI.Controls.Add(Me.S_NAME)
        Me.ZOKUSEI.Controls.Add(Me.BNO)
        Me.ZOKUSEI.Controls.Add(Me._LBL_6)
        Me.ZOKUSEI.Controls.Add(Me._LBL_7)
        Me.ZOKUSEI.Controls.Add(Me._LBL_8)
        Me.ZOKUSEI.Controls.Add(Me._MR_SW_1)
        Me.ZOKUSEI.Controls.Add(Me._MR_SW_0)
        Me.ZOKUSEI.Controls.Add(Me.GR_ZK)
        Me.ZOKUSEI.Controls.Add(Me.RR)
        Me.ZOKUSEI.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZOKUSEI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZOKUSEI.Location = New System.Drawing.Point(616, 180)
        Me.ZOKUSEI.Name = "ZOKUSEI"
        Me.ZOKUSEI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZOKUSEI.Size = New System.Drawing.Size(391, 251)
        Me.ZOKUSEI.TabIndex = 24
        '
        'updNo
        '
        Me.updNo.Location = New System.Drawing.Point(168, 18)
        Me.updNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updNo.Name = "updNo"
        Me.updNo.Size = New System.Drawing.Size(16, 19)
        Me.updNo.TabIndex = 59
        Me.updNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        '_zh_11
        '
        Me._zh_11.AcceptsReturn = True
        Me._zh_11.BackColor = System.Drawing.SystemColors.Window
        Me._zh_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_11, CType(11, Short))
        Me._zh_11.Location = New System.Drawing.Point(72, 72)
        Me._zh_11.MaxLength = 0
        Me._zh_11.Name = "_zh_11"
        Me._zh_11.ReadOnly = True
        Me._zh_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_11.Size = New System.Drawing.Size(113, 19)
        Me._zh_11.TabIndex = 41
        '
        '_zh_12
        '
        Me._zh_12.AcceptsReturn = True
        Me._zh_12.BackColor = System.Drawing.SystemColors.Window
        Me._zh_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_12, CType(12, Short))
        Me._zh_12.Location = New System.Drawing.Point(72, 90)
        Me._zh_12.MaxLength = 0
        Me._zh_12.Name = "_zh_12"
        Me._zh_12.ReadOnly = True
        Me._zh_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_12.Size = New System.Drawing.Size(113, 19)
        Me._zh_12.TabIndex = 40
        '
        '_zh_13
        '
        Me._zh_13.AcceptsReturn = True
        Me._zh_13.BackColor = System.Drawing.SystemColors.Window
        Me._zh_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_13, CType(13, Short))
        Me._zh_13.Location = New System.Drawing.Point(72, 108)
        Me._zh_13.MaxLength = 0
        Me._zh_13.Name = "_zh_13"
        Me._zh_13.ReadOnly = True
        Me._zh_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_13.Size = New System.Drawing.Size(113, 19)
        Me._zh_13.TabIndex = 39
        '
        '_zh_14
        '
        Me._zh_14.AcceptsReturn = True
        Me._zh_14.BackColor = System.Drawing.SystemColors.Window
        Me._zh_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_14, CType(14, Short))
        Me._zh_14.Location = New System.Drawing.Point(72, 126)
        Me._zh_14.MaxLength = 0
        Me._zh_14.Name = "_zh_14"
        Me._zh_14.ReadOnly = True
        Me._zh_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_14.Size = New System.Drawing.Size(113, 19)
        Me._zh_14.TabIndex = 38
        '
        '_zh_15
        '
        Me._zh_15.AcceptsReturn = True
        Me._zh_15.BackColor = System.Drawing.SystemColors.Window
        Me._zh_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_15.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_15, CType(15, Short))
        Me._zh_15.Location = New System.Drawing.Point(72, 144)
        Me._zh_15.MaxLength = 0
        Me._zh_15.Name = "_zh_15"
        Me._zh_15.ReadOnly = True
        Me._zh_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_15.Size = New System.Drawing.Size(113, 19)
        Me._zh_15.TabIndex = 37
        '
        '_zh_10
        '
        Me._zh_10.AcceptsReturn = True
        Me._zh_10.BackColor = System.Drawing.Color.White
        Me._zh_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_10, CType(10, Short))
        Me._zh_10.Location = New System.Drawing.Point(0, 51)
        Me._zh_10.MaxLength = 0
        Me._zh_10.Name = "_zh_10"
        Me._zh_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_10.Size = New System.Drawing.Size(73, 19)
        Me._zh_10.TabIndex = 36
        Me._zh_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_zh_16
        '
        Me._zh_16.AcceptsReturn = True
        Me._zh_16.BackColor = System.Drawing.SystemColors.Window
        Me._zh_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_16.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_16, CType(16, Short))
        Me._zh_16.Location = New System.Drawing.Point(72, 162)
        Me._zh_16.MaxLength = 0
        Me._zh_16.Name = "_zh_16"
        Me._zh_16.ReadOnly = True
        Me._zh_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_16.Size = New System.Drawing.Size(113, 19)
        Me._zh_16.TabIndex = 35
        Me._zh_16.Visible = False
        '
        '_zh_17
        '
        Me._zh_17.AcceptsReturn = True
        Me._zh_17.BackColor = System.Drawing.SystemColors.Window
        Me._zh_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_17.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_17, CType(17, Short))
        Me._zh_17.Location = New System.Drawing.Point(200, 180)
        Me._zh_17.MaxLength = 0
        Me._zh_17.Name = "_zh_17"
        Me._zh_17.ReadOnly = True
        Me._zh_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_17.Size = New System.Drawing.Size(113, 19)
        Me._zh_17.TabIndex = 34
        Me._zh_17.Visible = False
        '
        '_zh_18
        '
        Me._zh_18.AcceptsReturn = True
        Me._zh_18.BackColor = System.Drawing.SystemColors.Window
        Me._zh_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_18.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_18, CType(18, Short))
        Me._zh_18.Location = New System.Drawing.Point(0, 216)
        Me._zh_18.MaxLength = 0
        Me._zh_18.Name = "_zh_18"
        Me._zh_18.ReadOnly = True
        Me._zh_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_18.Size = New System.Drawing.Size(185, 19)
        Me._zh_18.TabIndex = 33
        Me._zh_18.Visible = False
        '
        'NAI_SEL
        '
        Me.NAI_SEL.BackColor = System.Drawing.SystemColors.Control
        Me.NAI_SEL.Controls.Add(Me.V1)
        Me.NAI_SEL.Controls.Add(Me._Label11_2)
        Me.NAI_SEL.Controls.Add(Me._PLB_3)
        Me.NAI_SEL.Controls.Add(Me._Label11_1)
        Me.NAI_SEL.Controls.Add(Me._PLB_2)
        Me.NAI_SEL.Controls.Add(Me.Label7)
        Me.NAI_SEL.Controls.Add(Me._PLB_1)
        Me.NAI_SEL.Controls.Add(Me._PLB_0)
        Me.NAI_SEL.Controls.Add(Me.Label8)
        Me.NAI_SEL.Controls.Add(Me._Label11_0)
        Me.NAI_SEL.Controls.Add(Me.ShapeContainer1)
        Me.NAI_SEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.NAI_SEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NAI_SEL.Location = New System.Drawing.Point(200, 64)
        Me.NAI_SEL.Name = "NAI_SEL"
        Me.NAI_SEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NAI_SEL.Size = New System.Drawing.Size(185, 105)
        Me.NAI_SEL.TabIndex = 26
        '
        'V1
        '
        Me.V1.Cursor = System.Windows.Forms.Cursors.Default
        Me.V1.LargeChange = 1
        Me.V1.Location = New System.Drawing.Point(144, 0)
        Me.V1.Maximum = 32767
        Me.V1.Name = "V1"
        Me.V1.Size = New System.Drawing.Size(19, 103)
        Me.V1.TabIndex = 27
        Me.V1.TabStop = True
        '
        '_Label11_2
        '
        Me._Label11_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_2, CType(2, Short))
        Me._Label11_2.Location = New System.Drawing.Point(78, 80)
        Me._Label11_2.Name = "_Label11_2"
        Me._Label11_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_2.Size = New System.Drawing.Size(7, 15)
        Me._Label11_2.TabIndex = 95
        Me._Label11_2.Text = "p"
        '
        '_PLB_3
        '
        Me._PLB_3.BackColor = System.Drawing.SystemColors.Control
        Me._PLB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._PLB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PLB.SetIndex(Me._PLB_3, CType(3, Short))
        Me._PLB_3.Location = New System.Drawing.Point(85, 80)
        Me._PLB_3.Name = "_PLB_3"
        Me._PLB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PLB_3.Size = New System.Drawing.Size(19, 15)
        Me._PLB_3.TabIndex = 94
        Me._PLB_3.Text = "88"
        '
        '_Label11_1
        '
        Me._Label11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_1, CType(1, Short))
        Me._Label11_1.Location = New System.Drawing.Point(78, 56)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(7, 15)
        Me._Label11_1.TabIndex = 93
        Me._Label11_1.Text = "p"
        '
        '_PLB_2
        '
        Me._PLB_2.BackColor = System.Drawing.SystemColors.Control
        Me._PLB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._PLB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PLB.SetIndex(Me._PLB_2, CType(2, Short))
        Me._PLB_2.Location = New System.Drawing.Point(85, 56)
        Me._PLB_2.Name = "_PLB_2"
        Me._PLB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PLB_2.Size = New System.Drawing.Size(19, 15)
        Me._PLB_2.TabIndex = 92
        Me._PLB_2.Text = "88"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(3, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(69, 29)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "内層状態を表示します。"
        '
        '_PLB_1
        '
        Me._PLB_1.BackColor = System.Drawing.SystemColors.Control
        Me._PLB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._PLB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PLB.SetIndex(Me._PLB_1, CType(1, Short))
        Me._PLB_1.Location = New System.Drawing.Point(85, 32)
        Me._PLB_1.Name = "_PLB_1"
        Me._PLB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PLB_1.Size = New System.Drawing.Size(19, 15)
        Me._PLB_1.TabIndex = 31
        Me._PLB_1.Text = "88"
        '
        '_PLB_0
        '
        Me._PLB_0.BackColor = System.Drawing.SystemColors.Control
        Me._PLB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._PLB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PLB.SetIndex(Me._PLB_0, CType(0, Short))
        Me._PLB_0.Location = New System.Drawing.Point(85, 8)
        Me._PLB_0.Name = "_PLB_0"
        Me._PLB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PLB_0.Size = New System.Drawing.Size(19, 15)
        Me._PLB_0.TabIndex = 30
        Me._PLB_0.Text = "99"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(78, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(7, 15)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "p"
        '
        '_Label11_0
        '
        Me._Label11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_0, CType(0, Short))
        Me._Label11_0.Location = New System.Drawing.Point(78, 32)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(7, 15)
        Me._Label11_0.TabIndex = 28
        Me._Label11_0.Text = "p"
        '
        'CMD_NAI
        '
        Me.CMD_NAI.Location = New System.Drawing.Point(200, 40)
        Me.CMD_NAI.Name = "CMD_NAI"
        Me.CMD_NAI.Size = New System.Drawing.Size(185, 18)
        Me.CMD_NAI.TabIndex = 25
        Me.CMD_NAI.Visible = False
        '
        '_LBL_1
        '
        Me._LBL_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_1, CType(1, Short))
        Me._LBL_1.Location = New System.Drawing.Point(0, 72)
        Me._LBL_1.Name = "_LBL_1"
        Me._LBL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_1.Size = New System.Drawing.Size(73, 18)
        Me._LBL_1.TabIndex = 58
        Me._LBL_1.Text = "-"
        Me._LBL_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LBL_2
        '
        Me._LBL_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_2, CType(2, Short))
        Me._LBL_2.Location = New System.Drawing.Point(0, 90)
        Me._LBL_2.Name = "_LBL_2"
        Me._LBL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_2.Size = New System.Drawing.Size(73, 18)
        Me._LBL_2.TabIndex = 57
        Me._LBL_2.Text = "-"
        Me._LBL_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LBL_3
        '
        Me._LBL_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_3, CType(3, Short))
        Me._LBL_3.Location = New System.Drawing.Point(0, 108)
        Me._LBL_3.Name = "_LBL_3"
        Me._LBL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_3.Size = New System.Drawing.Size(73, 18)
        Me._LBL_3.TabIndex = 56
        Me._LBL_3.Text = "-"
        Me._LBL_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LBL_4
        '
        Me._LBL_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_4, CType(4, Short))
        Me._LBL_4.Location = New System.Drawing.Point(0, 126)
        Me._LBL_4.Name = "_LBL_4"
        Me._LBL_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_4.Size = New System.Drawing.Size(73, 18)
        Me._LBL_4.TabIndex = 55
        Me._LBL_4.Text = "-"
        Me._LBL_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LBL_5
        '
        Me._LBL_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_5, CType(5, Short))
        Me._LBL_5.Location = New System.Drawing.Point(0, 144)
        Me._LBL_5.Name = "_LBL_5"
        Me._LBL_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_5.Size = New System.Drawing.Size(73, 18)
        Me._LBL_5.TabIndex = 54
        Me._LBL_5.Text = "-"
        Me._LBL_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TYP
        '
        Me.TYP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TYP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TYP.Cursor = System.Windows.Forms.Cursors.Default
        Me.TYP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TYP.Location = New System.Drawing.Point(0, 17)
        Me.TYP.Name = "TYP"
        Me.TYP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TYP.Size = New System.Drawing.Size(73, 17)
        Me.TYP.TabIndex = 53
        Me.TYP.Text = "図形タイプ"
        Me.TYP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SOU
        '
        Me.SOU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SOU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SOU.Cursor = System.Windows.Forms.Cursors.Default
        Me.SOU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SOU.Location = New System.Drawing.Point(0, 0)
        Me.SOU.Name = "SOU"
        Me.SOU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SOU.Size = New System.Drawing.Size(49, 17)
        Me.SOU.TabIndex = 52
        Me.SOU.Text = "層名称"
        Me.SOU.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S_NAME
        '
        Me.S_NAME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.S_NAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.S_NAME.Cursor = System.Windows.Forms.Cursors.Default
        Me.S_NAME.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NAME.Location = New System.Drawing.Point(48, 0)
        Me.S_NAME.Name = "S_NAME"
        Me.S_NAME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.S_NAME.Size = New System.Drawing.Size(137, 17)
        Me.S_NAME.TabIndex = 50
        Me.S_NAME.Text = "層名称"
        Me.S_NAME.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BNO
        '
        Me.BNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BNO.Cursor = System.Windows.Forms.Cursors.Default
        Me.BNO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BNO.Location = New System.Drawing.Point(72, 17)
        Me.BNO.Name = "BNO"
        Me.BNO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BNO.Size = New System.Drawing.Size(113, 17)
        Me.BNO.TabIndex = 49
        Me.BNO.Text = "-"
        Me.BNO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LBL_6
        '
        Me._LBL_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_6, CType(6, Short))
        Me._LBL_6.Location = New System.Drawing.Point(0, 162)
        Me._LBL_6.Name = "_LBL_6"
        Me._LBL_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_6.Size = New System.Drawing.Size(73, 18)
        Me._LBL_6.TabIndex = 48
        Me._LBL_6.Text = "-"
        Me._LBL_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LBL_6.Visible = False
        '
        '_LBL_7
        '
        Me._LBL_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_7, CType(7, Short))
        Me._LBL_7.Location = New System.Drawing.Point(0, 180)
        Me._LBL_7.Name = "_LBL_7"
        Me._LBL_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_7.Size = New System.Drawing.Size(73, 18)
        Me._LBL_7.TabIndex = 47
        Me._LBL_7.Text = "-"
        Me._LBL_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LBL_7.Visible = False
        '
        '_LBL_8
        '
        Me._LBL_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LBL_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LBL_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._LBL_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL.SetIndex(Me._LBL_8, CType(8, Short))
        Me._LBL_8.Location = New System.Drawing.Point(0, 198)
        Me._LBL_8.Name = "_LBL_8"
        Me._LBL_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LBL_8.Size = New System.Drawing.Size(73, 18)
        Me._LBL_8.TabIndex = 46
        Me._LBL_8.Text = "-"
        Me._LBL_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LBL_8.Visible = False
        '
        '_MR_SW_1
        '
        Me._MR_SW_1.BackColor = System.Drawing.Color.Yellow
        Me._MR_SW_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MR_SW_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._MR_SW_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MR_SW.SetIndex(Me._MR_SW_1, CType(1, Short))
        Me._MR_SW_1.Location = New System.Drawing.Point(72, 180)
        Me._MR_SW_1.Name = "_MR_SW_1"
        Me._MR_SW_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MR_SW_1.Size = New System.Drawing.Size(57, 17)
        Me._MR_SW_1.TabIndex = 45
        Me._MR_SW_1.Text = "ON"
        Me._MR_SW_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._MR_SW_1.Visible = False
        '
        '_MR_SW_0
        '
        Me._MR_SW_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._MR_SW_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MR_SW_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._MR_SW_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MR_SW.SetIndex(Me._MR_SW_0, CType(0, Short))
        Me._MR_SW_0.Location = New System.Drawing.Point(128, 180)
        Me._MR_SW_0.Name = "_MR_SW_0"
        Me._MR_SW_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MR_SW_0.Size = New System.Drawing.Size(57, 17)
        Me._MR_SW_0.TabIndex = 44
        Me._MR_SW_0.Text = "OFF"
        Me._MR_SW_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._MR_SW_0.Visible = False
        '
        'GR_ZK
        '
        Me.GR_ZK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GR_ZK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GR_ZK.Cursor = System.Windows.Forms.Cursors.Default
        Me.GR_ZK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GR_ZK.Location = New System.Drawing.Point(72, 34)
        Me.GR_ZK.Name = "GR_ZK"
        Me.GR_ZK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GR_ZK.Size = New System.Drawing.Size(113, 17)
        Me.GR_ZK.TabIndex = 43
        Me.GR_ZK.Text = "ｸﾞﾙｰﾌﾟ図形"
        Me.GR_ZK.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GR_ZK.Visible = False
        '
        'RR
        '
        Me.RR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RR.Cursor = System.Windows.Forms.Cursors.Default
        Me.RR.ForeColor = System.Drawing.Color.Black
        Me.RR.Location = New System.Drawing.Point(72, 51)
        Me.RR.Name = "RR"
        Me.RR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RR.Size = New System.Drawing.Size(113, 18)
        Me.RR.TabIndex = 42
        Me.RR.Text = "-"
        Me.RR.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CMD_END
        '
        Me.CMD_END.Location = New System.Drawing.Point(96, 176)
        Me.CMD_END.Name = "CMD_END"
        Me.CMD_END.Size = New System.Drawing.Size(61, 23)
        Me.CMD_END.TabIndex = 67
        '
        'chkZType
        '
        Me.chkZType.BackColor = System.Drawing.SystemColors.Control
        Me.chkZType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkZType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkZType.Location = New System.Drawing.Point(8, 100)
        Me.chkZType.Name = "chkZType"
        Me.chkZType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkZType.Size = New System.Drawing.Size(122, 17)
        Me.chkZType.TabIndex = 66
        Me.chkZType.Text = "部品内図形表示"
        Me.chkZType.UseVisualStyleBackColor = False
        Me.chkZType.Visible = False
        '
        'MEJA
        '
        Me.MEJA.BackColor = System.Drawing.SystemColors.Control
        Me.MEJA.Controls.Add(Me.CMD_MNext)
        Me.MEJA.Controls.Add(Me._LL_3)
        Me.MEJA.Controls.Add(Me._LL_2)
        Me.MEJA.Controls.Add(Me.Label16)
        Me.MEJA.Controls.Add(Me.Label15)
        Me.MEJA.Controls.Add(Me.Label14)
        Me.MEJA.Controls.Add(Me.Label13)
        Me.MEJA.Controls.Add(Me._LenOP_1)
        Me.MEJA.Controls.Add(Me._LenOP_0)
        Me.MEJA.Controls.Add(Me.Measure)
        Me.MEJA.Controls.Add(Me._LB_0)
        Me.MEJA.Controls.Add(Me._LB_1)
        Me.MEJA.Controls.Add(Me._LL_0)
        Me.MEJA.Controls.Add(Me._LL_1)
        Me.MEJA.Controls.Add(Me.Label9)
        Me.MEJA.Controls.Add(Me.Label10)
        Me.MEJA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MEJA.Location = New System.Drawing.Point(384, 200)
        Me.MEJA.Name = "MEJA"
        Me.MEJA.Padding = New System.Windows.Forms.Padding(0)
        Me.MEJA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MEJA.Size = New System.Drawing.Size(178, 143)
        Me.MEJA.TabIndex = 59
        Me.MEJA.TabStop = False
        Me.MEJA.Text = "距 離"
        '
        'CMD_MNext
        '
        Me.CMD_MNext.Location = New System.Drawing.Point(96, 67)
        Me.CMD_MNext.Name = "CMD_MNext"
        Me.CMD_MNext.Size = New System.Drawing.Size(33, 23)
        Me.CMD_MNext.TabIndex = 99
        Me.CMD_MNext.Text = "次"
        Me.CMD_MNext.UseVisualStyleBackColor = True
        '
        '_LL_3
        '
        Me._LL_3.BackColor = System.Drawing.Color.White
        Me._LL_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LL_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LL_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LL.SetIndex(Me._LL_3, CType(3, Short))
        Me._LL_3.Location = New System.Drawing.Point(96, 114)
        Me._LL_3.Name = "_LL_3"
        Me._LL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LL_3.Size = New System.Drawing.Size(43, 17)
        Me._LL_3.TabIndex = 98
        '
        '_LL_2
        '
        Me._LL_2.BackColor = System.Drawing.Color.White
        Me._LL_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LL_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LL_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LL.SetIndex(Me._LL_2, CType(2, Short))
        Me._LL_2.Location = New System.Drawing.Point(96, 94)
        Me._LL_2.Name = "_LL_2"
        Me._LL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LL_2.Size = New System.Drawing.Size(43, 17)
        Me._LL_2.TabIndex = 97
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(144, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(25, 17)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "mm"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(144, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(25, 17)
        Me.Label15.TabIndex = 95
        Me.Label15.Text = "mm"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(24, 114)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 17)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "Y"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(24, 94)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 17)
        Me.Label13.TabIndex = 92
        Me.Label13.Text = "X"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LenOP_1
        '
        Me._LenOP_1.BackColor = System.Drawing.SystemColors.Control
        Me._LenOP_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LenOP_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LenOP.SetIndex(Me._LenOP_1, CType(1, Short))
        Me._LenOP_1.Location = New System.Drawing.Point(8, 46)
        Me._LenOP_1.Name = "_LenOP_1"
        Me._LenOP_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LenOP_1.Size = New System.Drawing.Size(17, 17)
        Me._LenOP_1.TabIndex = 91
        Me._LenOP_1.TabStop = True
        Me._LenOP_1.UseVisualStyleBackColor = False
        '
        '_LenOP_0
        '
        Me._LenOP_0.BackColor = System.Drawing.SystemColors.Control
        Me._LenOP_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LenOP_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LenOP.SetIndex(Me._LenOP_0, CType(0, Short))
        Me._LenOP_0.Location = New System.Drawing.Point(8, 22)
        Me._LenOP_0.Name = "_LenOP_0"
        Me._LenOP_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LenOP_0.Size = New System.Drawing.Size(17, 17)
        Me._LenOP_0.TabIndex = 90
        Me._LenOP_0.TabStop = True
        Me._LenOP_0.UseVisualStyleBackColor = False
        '
        'Measure
        '
        Me.Measure.BackColor = System.Drawing.SystemColors.Control
        Me.Measure.Cursor = System.Windows.Forms.Cursors.Default
        Me.Measure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Measure.Location = New System.Drawing.Point(8, 72)
        Me.Measure.Name = "Measure"
        Me.Measure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Measure.Size = New System.Drawing.Size(61, 17)
        Me.Measure.TabIndex = 83
        Me.Measure.Text = "メジャー"
        Me.Measure.UseVisualStyleBackColor = False
        '
        '_LB_0
        '
        Me._LB_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_0, CType(0, Short))
        Me._LB_0.Location = New System.Drawing.Point(24, 22)
        Me._LB_0.Name = "_LB_0"
        Me._LB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_0.Size = New System.Drawing.Size(73, 17)
        Me._LB_0.TabIndex = 65
        Me._LB_0.Text = "中心間距離"
        Me._LB_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB_1
        '
        Me._LB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB.SetIndex(Me._LB_1, CType(1, Short))
        Me._LB_1.Location = New System.Drawing.Point(24, 46)
        Me._LB_1.Name = "_LB_1"
        Me._LB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_1.Size = New System.Drawing.Size(73, 17)
        Me._LB_1.TabIndex = 64
        Me._LB_1.Text = "間  隔"
        Me._LB_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LL_0
        '
        Me._LL_0.BackColor = System.Drawing.Color.White
        Me._LL_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LL_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LL_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LL.SetIndex(Me._LL_0, CType(0, Short))
        Me._LL_0.Location = New System.Drawing.Point(96, 22)
        Me._LL_0.Name = "_LL_0"
        Me._LL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LL_0.Size = New System.Drawing.Size(43, 17)
        Me._LL_0.TabIndex = 63
        '
        '_LL_1
        '
        Me._LL_1.BackColor = System.Drawing.Color.White
        Me._LL_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LL.SetIndex(Me._LL_1, CType(1, Short))
        Me._LL_1.Location = New System.Drawing.Point(96, 46)
        Me._LL_1.Name = "_LL_1"
        Me._LL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LL_1.Size = New System.Drawing.Size(43, 17)
        Me._LL_1.TabIndex = 62
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(144, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(25, 17)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "mm"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(144, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(25, 17)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "mm"
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'CMD_GO
        '
        Me.CMD_GO.Location = New System.Drawing.Point(4, 176)
        Me.CMD_GO.Name = "CMD_GO"
        Me.CMD_GO.Size = New System.Drawing.Size(63, 23)
        Me.CMD_GO.TabIndex = 6
        Me.CMD_GO.Visible = False
        '
        'LONG_H
        '
        Me.LONG_H.BackColor = System.Drawing.Color.White
        Me.LONG_H.Controls.Add(Me.ENKO_SENT)
        Me.LONG_H.Controls.Add(Me._zh_4)
        Me.LONG_H.Controls.Add(Me.DCODE)
        Me.LONG_H.Controls.Add(Me.KAKUDO)
        Me.LONG_H.Controls.Add(Me._ZH_SEL_1)
        Me.LONG_H.Controls.Add(Me._ZH_SEL_0)
        Me.LONG_H.Controls.Add(Me._zh_3)
        Me.LONG_H.Controls.Add(Me._zahyo_1)
        Me.LONG_H.Controls.Add(Me._zahyo_0)
        Me.LONG_H.Controls.Add(Me.Label5)
        Me.LONG_H.Controls.Add(Me.Label2)
        Me.LONG_H.Controls.Add(Me.HABA)
        Me.LONG_H.Controls.Add(Me.Label4)
        Me.LONG_H.Controls.Add(Me._Label3_0)
        Me.LONG_H.Controls.Add(Me.ShapeContainer2)
        Me.LONG_H.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LONG_H.Location = New System.Drawing.Point(288, 0)
        Me.LONG_H.Name = "LONG_H"
        Me.LONG_H.Padding = New System.Windows.Forms.Padding(0)
        Me.LONG_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LONG_H.Size = New System.Drawing.Size(185, 193)
        Me.LONG_H.TabIndex = 1
        Me.LONG_H.TabStop = False
        Me.LONG_H.Text = "長 穴 加 工"
        '
        'ENKO_SENT
        '
        Me.ENKO_SENT.BackColor = System.Drawing.Color.White
        Me.ENKO_SENT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ENKO_SENT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ENKO_SENT.Location = New System.Drawing.Point(7, 152)
        Me.ENKO_SENT.Name = "ENKO_SENT"
        Me.ENKO_SENT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ENKO_SENT.Size = New System.Drawing.Size(175, 17)
        Me.ENKO_SENT.TabIndex = 22
        Me.ENKO_SENT.TabStop = False
        Me.ENKO_SENT.Text = "円・円弧の中心に合わせる"
        Me.ENKO_SENT.UseVisualStyleBackColor = False
        Me.ENKO_SENT.Visible = False
        '
        '_zh_4
        '
        Me._zh_4.AcceptsReturn = True
        Me._zh_4.BackColor = System.Drawing.Color.White
        Me._zh_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.zh.SetIndex(Me._zh_4, CType(4, Short))
        Me._zh_4.Location = New System.Drawing.Point(128, 44)
        Me._zh_4.MaxLength = 0
        Me._zh_4.Name = "_zh_4"
        Me._zh_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_4.Size = New System.Drawing.Size(45, 19)
        Me._zh_4.TabIndex = 18
        Me._zh_4.Text = " 0.1"
        '
        'DCODE
        '
        Me.DCODE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DCODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.DCODE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DCODE.Location = New System.Drawing.Point(80, 170)
        Me.DCODE.Name = "DCODE"
        Me.DCODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DCODE.Size = New System.Drawing.Size(99, 20)
        Me.DCODE.TabIndex = 13
        Me.DCODE.Text = " Ｄコード"
        '
        'KAKUDO
        '
        Me.KAKUDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KAKUDO.Cursor = System.Windows.Forms.Cursors.Default
        Me.KAKUDO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KAKUDO.Location = New System.Drawing.Point(4, 170)
        Me.KAKUDO.Name = "KAKUDO"
        Me.KAKUDO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.KAKUDO.Size = New System.Drawing.Size(75, 20)
        Me.KAKUDO.TabIndex = 12
        Me.KAKUDO.TabStop = False
        Me.KAKUDO.Text = "発生方向"
        '
        '_ZH_SEL_1
        '
        Me._ZH_SEL_1.BackColor = System.Drawing.Color.White
        Me._ZH_SEL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ZH_SEL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZH_SEL.SetIndex(Me._ZH_SEL_1, CType(1, Short))
        Me._ZH_SEL_1.Location = New System.Drawing.Point(7, 140)
        Me._ZH_SEL_1.Name = "_ZH_SEL_1"
        Me._ZH_SEL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ZH_SEL_1.Size = New System.Drawing.Size(114, 17)
        Me._ZH_SEL_1.TabIndex = 11
        Me._ZH_SEL_1.Text = "２点座標指定"
        Me._ZH_SEL_1.UseVisualStyleBackColor = False
        '
        '_ZH_SEL_0
        '
        Me._ZH_SEL_0.BackColor = System.Drawing.Color.White
        Me._ZH_SEL_0.Checked = True
        Me._ZH_SEL_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ZH_SEL_0.ForeColor = System.Drawing.Color.Red
        Me.ZH_SEL.SetIndex(Me._ZH_SEL_0, CType(0, Short))
        Me._ZH_SEL_0.Location = New System.Drawing.Point(7, 96)
        Me._ZH_SEL_0.Name = "_ZH_SEL_0"
        Me._ZH_SEL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ZH_SEL_0.Size = New System.Drawing.Size(97, 17)
        Me._ZH_SEL_0.TabIndex = 10
        Me._ZH_SEL_0.TabStop = True
        Me._ZH_SEL_0.Text = "１点座標指定"
        Me._ZH_SEL_0.UseVisualStyleBackColor = False
        '
        '_zh_3
        '
        Me._zh_3.AcceptsReturn = True
        Me._zh_3.BackColor = System.Drawing.Color.White
        Me._zh_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.zh.SetIndex(Me._zh_3, CType(3, Short))
        Me._zh_3.Location = New System.Drawing.Point(78, 14)
        Me._zh_3.MaxLength = 0
        Me._zh_3.Name = "_zh_3"
        Me._zh_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_3.Size = New System.Drawing.Size(45, 19)
        Me._zh_3.TabIndex = 8
        Me._zh_3.Text = " 10.0"
        '
        '_zahyo_1
        '
        Me._zahyo_1.BackColor = System.Drawing.SystemColors.Control
        Me._zahyo_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._zahyo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zahyo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zahyo.SetIndex(Me._zahyo_1, CType(1, Short))
        Me._zahyo_1.Location = New System.Drawing.Point(88, 112)
        Me._zahyo_1.Name = "_zahyo_1"
        Me._zahyo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zahyo_1.Size = New System.Drawing.Size(65, 17)
        Me._zahyo_1.TabIndex = 21
        Me._zahyo_1.Text = "始点座標"
        Me._zahyo_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_zahyo_0
        '
        Me._zahyo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._zahyo_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._zahyo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zahyo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zahyo.SetIndex(Me._zahyo_0, CType(0, Short))
        Me._zahyo_0.Location = New System.Drawing.Point(24, 112)
        Me._zahyo_0.Name = "_zahyo_0"
        Me._zahyo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zahyo_0.Size = New System.Drawing.Size(65, 17)
        Me._zahyo_0.TabIndex = 20
        Me._zahyo_0.Text = "中心座標"
        Me._zahyo_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(160, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(25, 15)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "ｍｍ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(60, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "終了ギャップ"
        '
        'HABA
        '
        Me.HABA.BackColor = System.Drawing.Color.Transparent
        Me.HABA.Cursor = System.Windows.Forms.Cursors.Default
        Me.HABA.ForeColor = System.Drawing.Color.Blue
        Me.HABA.Location = New System.Drawing.Point(104, 96)
        Me.HABA.Name = "HABA"
        Me.HABA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HABA.Size = New System.Drawing.Size(78, 15)
        Me.HABA.TabIndex = 16
        Me.HABA.Text = "幅"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(124, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(25, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "ｍｍ"
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(36, 16)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(37, 19)
        Me._Label3_0.TabIndex = 7
        Me._Label3_0.Text = "長穴長"
        '
        'CHK_H
        '
        Me.CHK_H.BackColor = System.Drawing.Color.White
        Me.CHK_H.Controls.Add(Me.KYORI)
        Me.CHK_H.Controls.Add(Me.SMBG)
        Me.CHK_H.Controls.Add(Me._zh_2)
        Me.CHK_H.Controls.Add(Me._JIKU_0)
        Me.CHK_H.Controls.Add(Me._JIKU_1)
        Me.CHK_H.Controls.Add(Me.Label1)
        Me.CHK_H.Controls.Add(Me.ShapeContainer3)
        Me.CHK_H.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_H.Location = New System.Drawing.Point(480, 0)
        Me.CHK_H.Name = "CHK_H"
        Me.CHK_H.Padding = New System.Windows.Forms.Padding(0)
        Me.CHK_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_H.Size = New System.Drawing.Size(183, 167)
        Me.CHK_H.TabIndex = 0
        Me.CHK_H.TabStop = False
        Me.CHK_H.Text = "チェック 穴生成 条件"
        '
        'KYORI
        '
        Me.KYORI.BevelOuter = CType(1, Short)
        Me.KYORI.Caption = ""
        Me.KYORI.Location = New System.Drawing.Point(64, 44)
        Me.KYORI.Name = "KYORI"
        Me.KYORI.Size = New System.Drawing.Size(91, 21)
        Me.KYORI.TabIndex = 19
        '
        'SMBG
        '
        Me.SMBG.BevelOuter = CType(1, Short)
        Me.SMBG.Caption = ""
        Me.SMBG.Location = New System.Drawing.Point(82, 16)
        Me.SMBG.Name = "SMBG"
        Me.SMBG.Size = New System.Drawing.Size(95, 21)
        Me.SMBG.TabIndex = 18
        '
        '_zh_2
        '
        Me._zh_2.AcceptsReturn = True
        Me._zh_2.BackColor = System.Drawing.Color.White
        Me._zh_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._zh_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zh_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.zh.SetIndex(Me._zh_2, CType(2, Short))
        Me._zh_2.Location = New System.Drawing.Point(80, 114)
        Me._zh_2.MaxLength = 0
        Me._zh_2.Name = "_zh_2"
        Me._zh_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zh_2.Size = New System.Drawing.Size(39, 19)
        Me._zh_2.TabIndex = 4
        Me._zh_2.Text = " 10.0"
        '
        '_JIKU_0
        '
        Me._JIKU_0.BackColor = System.Drawing.Color.White
        Me._JIKU_0.Checked = True
        Me._JIKU_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._JIKU_0.ForeColor = System.Drawing.Color.Red
        Me.JIKU.SetIndex(Me._JIKU_0, CType(0, Short))
        Me._JIKU_0.Location = New System.Drawing.Point(98, 144)
        Me._JIKU_0.Name = "_JIKU_0"
        Me._JIKU_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._JIKU_0.Size = New System.Drawing.Size(60, 19)
        Me._JIKU_0.TabIndex = 3
        Me._JIKU_0.TabStop = True
        Me._JIKU_0.Text = "Ｘ方向"
        Me._JIKU_0.UseVisualStyleBackColor = False
        '
        '_JIKU_1
        '
        Me._JIKU_1.BackColor = System.Drawing.Color.White
        Me._JIKU_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._JIKU_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JIKU.SetIndex(Me._JIKU_1, CType(1, Short))
        Me._JIKU_1.Location = New System.Drawing.Point(16, 22)
        Me._JIKU_1.Name = "_JIKU_1"
        Me._JIKU_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._JIKU_1.Size = New System.Drawing.Size(57, 25)
        Me._JIKU_1.TabIndex = 2
        Me._JIKU_1.Text = "Ｙ方向"
        Me._JIKU_1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(124, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(27, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ｍｍ"
        '
        'CMD_NEXT
        '
        Me.CMD_NEXT.Location = New System.Drawing.Point(67, 176)
        Me.CMD_NEXT.Name = "CMD_NEXT"
        Me.CMD_NEXT.Size = New System.Drawing.Size(29, 23)
        Me.CMD_NEXT.TabIndex = 23
        Me.CMD_NEXT.Visible = False
        '
        'IpPara
        '
        Me.IpPara.Controls.Add(Me.SSFrame3)
        Me.IpPara.Controls.Add(Me.Tani)
        Me.IpPara.Controls.Add(Me._IPokno_1)
        Me.IpPara.Controls.Add(Me._IPokno_0)
        Me.IpPara.Controls.Add(Me._Label12_6)
        Me.IpPara.Controls.Add(Me._Label12_4)
        Me.IpPara.Controls.Add(Me.CheckIP)
        Me.IpPara.Controls.Add(Me._Txt1_3)
        Me.IpPara.Controls.Add(Me._Label12_5)
        Me.IpPara.Controls.Add(Me._Txt1_2)
        Me.IpPara.Controls.Add(Me._Label12_3)
        Me.IpPara.Controls.Add(Me._Txt1_1)
        Me.IpPara.Controls.Add(Me._Label12_2)
        Me.IpPara.Controls.Add(Me._Txt1_0)
        Me.IpPara.Controls.Add(Me._Label12_1)
        Me.IpPara.Controls.Add(Me._Label12_0)
        Me.IpPara.Location = New System.Drawing.Point(179, 200)
        Me.IpPara.Name = "IpPara"
        Me.IpPara.Size = New System.Drawing.Size(192, 253)
        Me.IpPara.TabIndex = 97
        Me.IpPara.TabStop = False
        Me.IpPara.Text = "インピーダンス計算"
        '
        'SSFrame3
        '
        Me.SSFrame3.Controls.Add(Me._Label3_3)
        Me.SSFrame3.Controls.Add(Me._Label3_2)
        Me.SSFrame3.Controls.Add(Me._Label3_1)
        Me.SSFrame3.Location = New System.Drawing.Point(6, 32)
        Me.SSFrame3.Name = "SSFrame3"
        Me.SSFrame3.Size = New System.Drawing.Size(183, 73)
        Me.SSFrame3.TabIndex = 99
        Me.SSFrame3.TabStop = False
        '
        '_Label3_3
        '
        Me._Label3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_3.Location = New System.Drawing.Point(6, 12)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(171, 13)
        Me._Label3_3.TabIndex = 76
        Me._Label3_3.Text = "ガラスエポキシ基板εｒ＝４．８"
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(6, 28)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(171, 13)
        Me._Label3_2.TabIndex = 75
        Me._Label3_2.Text = "テフロン基板          εｒ＝２．６"
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(6, 44)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(171, 13)
        Me._Label3_1.TabIndex = 74
        Me._Label3_1.Text = "セラミック基板         εｒ＝１０．０"
        '
        'Tani
        '
        Me.Tani.Location = New System.Drawing.Point(152, 128)
        Me.Tani.Name = "Tani"
        Me.Tani.Size = New System.Drawing.Size(37, 21)
        Me.Tani.TabIndex = 98
        Me.Tani.Text = "mm"
        '
        '_IPokno_1
        '
        Me._IPokno_1.Location = New System.Drawing.Point(108, 228)
        Me._IPokno_1.Name = "_IPokno_1"
        Me._IPokno_1.Size = New System.Drawing.Size(69, 21)
        Me._IPokno_1.TabIndex = 97
        Me._IPokno_1.Text = "キャンセル"
        '
        '_IPokno_0
        '
        Me._IPokno_0.Location = New System.Drawing.Point(16, 228)
        Me._IPokno_0.Name = "_IPokno_0"
        Me._IPokno_0.Size = New System.Drawing.Size(69, 21)
        Me._IPokno_0.TabIndex = 96
        Me._IPokno_0.Text = "設定"
        '
        '_Label12_6
        '
        Me._Label12_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_6.Location = New System.Drawing.Point(154, 176)
        Me._Label12_6.Name = "_Label12_6"
        Me._Label12_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_6.Size = New System.Drawing.Size(32, 15)
        Me._Label12_6.TabIndex = 95
        Me._Label12_6.Text = "mm"
        '
        '_Label12_4
        '
        Me._Label12_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_4.Location = New System.Drawing.Point(152, 154)
        Me._Label12_4.Name = "_Label12_4"
        Me._Label12_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_4.Size = New System.Drawing.Size(38, 13)
        Me._Label12_4.TabIndex = 94
        Me._Label12_4.Text = "μｍ"
        '
        'CheckIP
        '
        Me.CheckIP.Location = New System.Drawing.Point(6, 203)
        Me.CheckIP.Name = "CheckIP"
        Me.CheckIP.Size = New System.Drawing.Size(83, 19)
        Me.CheckIP.TabIndex = 93
        Me.CheckIP.Text = "計算しない"
        '
        '_Label12_5
        '
        Me._Label12_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_5.Location = New System.Drawing.Point(6, 176)
        Me._Label12_5.Name = "_Label12_5"
        Me._Label12_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_5.Size = New System.Drawing.Size(107, 15)
        Me._Label12_5.TabIndex = 91
        Me._Label12_5.Text = "エッジングファクター"
        Me._Label12_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label12_3
        '
        Me._Label12_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_3.Location = New System.Drawing.Point(6, 154)
        Me._Label12_3.Name = "_Label12_3"
        Me._Label12_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_3.Size = New System.Drawing.Size(75, 15)
        Me._Label12_3.TabIndex = 87
        Me._Label12_3.Text = "導体の厚さ ｔ"
        Me._Label12_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label12_2
        '
        Me._Label12_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_2.Location = New System.Drawing.Point(6, 132)
        Me._Label12_2.Name = "_Label12_2"
        Me._Label12_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_2.Size = New System.Drawing.Size(91, 15)
        Me._Label12_2.TabIndex = 85
        Me._Label12_2.Text = "絶縁体の厚さ ｈ"
        Me._Label12_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label12_1
        '
        Me._Label12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_1.Location = New System.Drawing.Point(6, 110)
        Me._Label12_1.Name = "_Label12_1"
        Me._Label12_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_1.Size = New System.Drawing.Size(87, 13)
        Me._Label12_1.TabIndex = 83
        Me._Label12_1.Text = "誘電率εｒ"
        Me._Label12_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label12_0
        '
        Me._Label12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label12_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label12_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label12_0.Location = New System.Drawing.Point(6, 18)
        Me._Label12_0.Name = "_Label12_0"
        Me._Label12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label12_0.Size = New System.Drawing.Size(81, 13)
        Me._Label12_0.TabIndex = 80
        Me._Label12_0.Text = "パラメータ設定"
        '
        'HOLE_OTHR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1018, 514)
        Me.Controls.Add(Me.IpPara)
        Me.Controls.Add(Me.ZOKUSEI)
        Me.Controls.Add(Me.CMD_END)
        Me.Controls.Add(Me.chkZType)
        Me.Controls.Add(Me.MEJA)
        Me.Controls.Add(Me.CMD_GO)
        Me.Controls.Add(Me.LONG_H)
        Me.Controls.Add(Me.CHK_H)
        Me.Controls.Add(Me.CMD_NEXT)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(20, 163)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HOLE_OTHR"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.ZOKUSEI.ResumeLayout(False)
        Me.ZOKUSEI.PerformLayout()
        CType(Me.updNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NAI_SEL.ResumeLayout(False)
        Me.MEJA.ResumeLayout(False)
        Me.LONG_H.ResumeLayout(False)
        Me.LONG_H.PerformLayout()
        Me.CHK_H.ResumeLayout(False)
        Me.CHK_H.PerformLayout()
        CType(Me.JIKU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LenOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MR_SW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZH_SEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zahyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IpPara.ResumeLayout(False)
        Me.IpPara.PerformLayout()
        Me.SSFrame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
