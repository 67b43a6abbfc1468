Partial Friend Class AP_TBL
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AP_TBL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.F2 = New System.Windows.Forms.GroupBox
        Me._Cmd_ASCII_1 = New System.Windows.Forms.Button
        Me._Cmd_ASCII_0 = New System.Windows.Forms.Button
        Me.CmdHYO = New System.Windows.Forms.Button
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me.F23 = New System.Windows.Forms.GroupBox
        Me._Opt3_0 = New System.Windows.Forms.RadioButton
        Me._Opt3_1 = New System.Windows.Forms.RadioButton
        Me.F22 = New System.Windows.Forms.GroupBox
        Me._Opt2_0 = New System.Windows.Forms.RadioButton
        Me._Opt2_1 = New System.Windows.Forms.RadioButton
        Me._Opt2_2 = New System.Windows.Forms.RadioButton
        Me._Opt2_3 = New System.Windows.Forms.RadioButton
        Me.F21 = New System.Windows.Forms.GroupBox
        Me.Txt3 = New System.Windows.Forms.TextBox
        Me._LB3_8 = New System.Windows.Forms.Label
        Me._Lb2_6 = New System.Windows.Forms.Label
        Me._Lb2_5 = New System.Windows.Forms.Label
        Me._Lb2_4 = New System.Windows.Forms.Label
        Me._Lb2_3 = New System.Windows.Forms.Label
        Me._Lb2_2 = New System.Windows.Forms.Label
        Me._Lb2_1 = New System.Windows.Forms.Label
        Me._Lb2_0 = New System.Windows.Forms.Label
        Me._typ2_6 = New System.Windows.Forms.PictureBox
        Me._typ2_5 = New System.Windows.Forms.PictureBox
        Me._typ2_4 = New System.Windows.Forms.PictureBox
        Me._typ2_3 = New System.Windows.Forms.PictureBox
        Me._typ2_2 = New System.Windows.Forms.PictureBox
        Me._typ2_1 = New System.Windows.Forms.PictureBox
        Me._typ2_0 = New System.Windows.Forms.PictureBox
        Me.F24 = New System.Windows.Forms.GroupBox
        Me._Opt4_0 = New System.Windows.Forms.RadioButton
        Me._Opt4_1 = New System.Windows.Forms.RadioButton
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._Label6_0 = New System.Windows.Forms.Label
        Me._LB4_4 = New System.Windows.Forms.Label
        Me._LB4_3 = New System.Windows.Forms.Label
        Me._LB4_2 = New System.Windows.Forms.Label
        Me._LB4_1 = New System.Windows.Forms.Label
        Me._LB4_0 = New System.Windows.Forms.Label
        Me._LB3_7 = New System.Windows.Forms.Label
        Me._LB3_6 = New System.Windows.Forms.Label
        Me._LB3_5 = New System.Windows.Forms.Label
        Me._LB3_4 = New System.Windows.Forms.Label
        Me._LB3_3 = New System.Windows.Forms.Label
        Me._LB3_2 = New System.Windows.Forms.Label
        Me._LB3_1 = New System.Windows.Forms.Label
        Me._LB3_0 = New System.Windows.Forms.Label
        Me._Label5_1 = New System.Windows.Forms.Label
        Me._Label5_0 = New System.Windows.Forms.Label
        Me.F1 = New System.Windows.Forms.GroupBox
        Me._Opt1_0 = New System.Windows.Forms.RadioButton
        Me._Opt1_1 = New System.Windows.Forms.RadioButton
        Me._Opt1_2 = New System.Windows.Forms.RadioButton
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.CMD_UN_DCD = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.P1 = New System.Windows.Forms.PictureBox
        Me._KYIN_1 = New System.Windows.Forms.TextBox
        Me._KYIN_3 = New System.Windows.Forms.TextBox
        Me._KYIN_2 = New System.Windows.Forms.TextBox
        Me._KYIN_0 = New System.Windows.Forms.TextBox
        Me._typ_9 = New System.Windows.Forms.PictureBox
        Me._typ_10 = New System.Windows.Forms.PictureBox
        Me._LB_3 = New System.Windows.Forms.Label
        Me._LB_2 = New System.Windows.Forms.Label
        Me._LB_1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me._typ_7 = New System.Windows.Forms.PictureBox
        Me._typ_6 = New System.Windows.Forms.PictureBox
        Me._typ_5 = New System.Windows.Forms.PictureBox
        Me._typ_4 = New System.Windows.Forms.PictureBox
        Me._typ_3 = New System.Windows.Forms.PictureBox
        Me._typ_2 = New System.Windows.Forms.PictureBox
        Me._typ_1 = New System.Windows.Forms.PictureBox
        Me._typ_0 = New System.Windows.Forms.PictureBox
        Me._Htyp_0 = New System.Windows.Forms.PictureBox
        Me._Htyp_1 = New System.Windows.Forms.PictureBox
        Me._Htyp_2 = New System.Windows.Forms.PictureBox
        Me._Htyp_3 = New System.Windows.Forms.PictureBox
        Me._Htyp_4 = New System.Windows.Forms.PictureBox
        Me._Htyp_5 = New System.Windows.Forms.PictureBox
        Me._Htyp_6 = New System.Windows.Forms.PictureBox
        Me._Htyp_7 = New System.Windows.Forms.PictureBox
        Me._FM_cmd_1 = New System.Windows.Forms.Button
        Me._FM_cmd_0 = New System.Windows.Forms.Button
        Me.VS1 = New System.Windows.Forms.VScrollBar
        Me._D_COD_0 = New CBButton
        Me._D_COD_1 = New CBButton
        Me._D_COD_2 = New CBButton
        Me._D_COD_3 = New CBButton
        Me._D_COD_4 = New CBButton
        Me._D_COD_5 = New CBButton
        Me._D_COD_6 = New CBButton
        Me._D_COD_7 = New CBButton
        Me._D_COD_8 = New CBButton
        Me._D_COD_9 = New CBButton
        Me._FM_cmd_2 = New System.Windows.Forms.Button
        Me._FM_cmd_3 = New System.Windows.Forms.Button
        Me._FM_cmd_4 = New System.Windows.Forms.Button
        Me._FM_cmd_5 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me._keijo_9 = New System.Windows.Forms.PictureBox
        Me._SIZ_8 = New System.Windows.Forms.Label
        Me._SIZ_7 = New System.Windows.Forms.Label
        Me._SIZ_6 = New System.Windows.Forms.Label
        Me._SIZ_5 = New System.Windows.Forms.Label
        Me._SIZ_4 = New System.Windows.Forms.Label
        Me._SIZ_3 = New System.Windows.Forms.Label
        Me._SIZ_2 = New System.Windows.Forms.Label
        Me._SIZ_1 = New System.Windows.Forms.Label
        Me._SIZ_0 = New System.Windows.Forms.Label
        Me._keijo_8 = New System.Windows.Forms.PictureBox
        Me._keijo_7 = New System.Windows.Forms.PictureBox
        Me._keijo_6 = New System.Windows.Forms.PictureBox
        Me._keijo_5 = New System.Windows.Forms.PictureBox
        Me._keijo_4 = New System.Windows.Forms.PictureBox
        Me._keijo_3 = New System.Windows.Forms.PictureBox
        Me._keijo_2 = New System.Windows.Forms.PictureBox
        Me._keijo_1 = New System.Windows.Forms.PictureBox
        Me._keijo_0 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LB3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LB4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lb2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SIZ = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.keijo = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.typ2 = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.typ = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me._typ_8 = New System.Windows.Forms.PictureBox
        Me.Htyp = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me._Htyp_8 = New System.Windows.Forms.PictureBox
        Me.TOROKU = New System.Windows.Forms.GroupBox
        Me._KYIN_5 = New System.Windows.Forms.TextBox
        Me._KYIN_4 = New System.Windows.Forms.TextBox
        Me.DC_CAN = New System.Windows.Forms.Button
        Me._LB_5 = New System.Windows.Forms.Label
        Me._LB_4 = New System.Windows.Forms.Label
        Me.F2.SuspendLayout()
        Me.F23.SuspendLayout()
        Me.F22.SuspendLayout()
        Me.F21.SuspendLayout()
        CType(Me._typ2_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.F24.SuspendLayout()
        Me.F1.SuspendLayout()
        CType(Me.P1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._keijo_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.keijo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.typ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.typ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._typ_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Htyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Htyp_8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TOROKU.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'F2
        '
        Me.F2.Controls.Add(Me._Cmd_ASCII_1)
        Me.F2.Controls.Add(Me._Cmd_ASCII_0)
        Me.F2.Controls.Add(Me.CmdHYO)
        Me.F2.Controls.Add(Me.Txt2)
        Me.F2.Controls.Add(Me.F23)
        Me.F2.Controls.Add(Me.F22)
        Me.F2.Controls.Add(Me.F21)
        Me.F2.Controls.Add(Me.F24)
        Me.F2.Controls.Add(Me._Label6_1)
        Me.F2.Controls.Add(Me._Label6_0)
        Me.F2.Controls.Add(Me._LB4_4)
        Me.F2.Controls.Add(Me._LB4_3)
        Me.F2.Controls.Add(Me._LB4_2)
        Me.F2.Controls.Add(Me._LB4_1)
        Me.F2.Controls.Add(Me._LB4_0)
        Me.F2.Controls.Add(Me._LB3_7)
        Me.F2.Controls.Add(Me._LB3_6)
        Me.F2.Controls.Add(Me._LB3_5)
        Me.F2.Controls.Add(Me._LB3_4)
        Me.F2.Controls.Add(Me._LB3_3)
        Me.F2.Controls.Add(Me._LB3_2)
        Me.F2.Controls.Add(Me._LB3_1)
        Me.F2.Controls.Add(Me._LB3_0)
        Me.F2.Controls.Add(Me._Label5_1)
        Me.F2.Controls.Add(Me._Label5_0)
        Me.F2.Location = New System.Drawing.Point(443, 12)
        Me.F2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F2.Name = "F2"
        Me.F2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F2.Size = New System.Drawing.Size(344, 438)
        Me.F2.TabIndex = 49
        Me.F2.TabStop = False
        Me.F2.Text = "Dコード　テキストファイルを開く"
        Me.F2.Visible = False
        '
        '_Cmd_ASCII_1
        '
        Me._Cmd_ASCII_1.Location = New System.Drawing.Point(182, 392)
        Me._Cmd_ASCII_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Cmd_ASCII_1.Name = "_Cmd_ASCII_1"
        Me._Cmd_ASCII_1.Size = New System.Drawing.Size(70, 25)
        Me._Cmd_ASCII_1.TabIndex = 96
        Me._Cmd_ASCII_1.Text = "キャンセル"
        '
        '_Cmd_ASCII_0
        '
        Me._Cmd_ASCII_0.Location = New System.Drawing.Point(94, 392)
        Me._Cmd_ASCII_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Cmd_ASCII_0.Name = "_Cmd_ASCII_0"
        Me._Cmd_ASCII_0.Size = New System.Drawing.Size(70, 25)
        Me._Cmd_ASCII_0.TabIndex = 95
        Me._Cmd_ASCII_0.Text = "実　行"
        '
        'CmdHYO
        '
        Me.CmdHYO.Location = New System.Drawing.Point(314, 20)
        Me.CmdHYO.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CmdHYO.Name = "CmdHYO"
        Me.CmdHYO.Size = New System.Drawing.Size(29, 23)
        Me.CmdHYO.TabIndex = 94
        Me.CmdHYO.Text = "表示"
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt2.Location = New System.Drawing.Point(297, 110)
        Me.Txt2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(26, 19)
        Me.Txt2.TabIndex = 82
        Me.Txt2.Visible = False
        '
        'F23
        '
        Me.F23.Controls.Add(Me._Opt3_0)
        Me.F23.Controls.Add(Me._Opt3_1)
        Me.F23.Location = New System.Drawing.Point(207, 345)
        Me.F23.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F23.Name = "F23"
        Me.F23.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F23.Size = New System.Drawing.Size(133, 41)
        Me.F23.TabIndex = 63
        Me.F23.TabStop = False
        Me.F23.Text = "先頭レコード"
        '
        '_Opt3_0
        '
        Me._Opt3_0.Checked = True
        Me._Opt3_0.Location = New System.Drawing.Point(5, 16)
        Me._Opt3_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt3_0.Name = "_Opt3_0"
        Me._Opt3_0.Size = New System.Drawing.Size(52, 17)
        Me._Opt3_0.TabIndex = 67
        Me._Opt3_0.TabStop = True
        Me._Opt3_0.Text = "読む"
        '
        '_Opt3_1
        '
        Me._Opt3_1.Location = New System.Drawing.Point(61, 16)
        Me._Opt3_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt3_1.Name = "_Opt3_1"
        Me._Opt3_1.Size = New System.Drawing.Size(67, 17)
        Me._Opt3_1.TabIndex = 68
        Me._Opt3_1.Text = "読まない"
        '
        'F22
        '
        Me.F22.Controls.Add(Me._Opt2_0)
        Me.F22.Controls.Add(Me._Opt2_1)
        Me.F22.Controls.Add(Me._Opt2_2)
        Me.F22.Controls.Add(Me._Opt2_3)
        Me.F22.Location = New System.Drawing.Point(8, 345)
        Me.F22.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F22.Name = "F22"
        Me.F22.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F22.Size = New System.Drawing.Size(195, 41)
        Me.F22.TabIndex = 62
        Me.F22.TabStop = False
        Me.F22.Text = "単位"
        '
        '_Opt2_0
        '
        Me._Opt2_0.Checked = True
        Me._Opt2_0.Location = New System.Drawing.Point(4, 14)
        Me._Opt2_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_0.Name = "_Opt2_0"
        Me._Opt2_0.Size = New System.Drawing.Size(45, 18)
        Me._Opt2_0.TabIndex = 64
        Me._Opt2_0.TabStop = True
        Me._Opt2_0.Text = "mm"
        '
        '_Opt2_1
        '
        Me._Opt2_1.Location = New System.Drawing.Point(103, 14)
        Me._Opt2_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_1.Name = "_Opt2_1"
        Me._Opt2_1.Size = New System.Drawing.Size(45, 18)
        Me._Opt2_1.TabIndex = 65
        Me._Opt2_1.Text = "inch"
        '
        '_Opt2_2
        '
        Me._Opt2_2.Location = New System.Drawing.Point(152, 14)
        Me._Opt2_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_2.Name = "_Opt2_2"
        Me._Opt2_2.Size = New System.Drawing.Size(39, 18)
        Me._Opt2_2.TabIndex = 66
        Me._Opt2_2.Text = "mil"
        '
        '_Opt2_3
        '
        Me._Opt2_3.Location = New System.Drawing.Point(53, 14)
        Me._Opt2_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_3.Name = "_Opt2_3"
        Me._Opt2_3.Size = New System.Drawing.Size(53, 18)
        Me._Opt2_3.TabIndex = 87
        Me._Opt2_3.Text = "micron"
        '
        'F21
        '
        Me.F21.Controls.Add(Me.Txt3)
        Me.F21.Controls.Add(Me._LB3_8)
        Me.F21.Controls.Add(Me._Lb2_6)
        Me.F21.Controls.Add(Me._Lb2_5)
        Me.F21.Controls.Add(Me._Lb2_4)
        Me.F21.Controls.Add(Me._Lb2_3)
        Me.F21.Controls.Add(Me._Lb2_2)
        Me.F21.Controls.Add(Me._Lb2_1)
        Me.F21.Controls.Add(Me._Lb2_0)
        Me.F21.Controls.Add(Me._typ2_6)
        Me.F21.Controls.Add(Me._typ2_5)
        Me.F21.Controls.Add(Me._typ2_4)
        Me.F21.Controls.Add(Me._typ2_3)
        Me.F21.Controls.Add(Me._typ2_2)
        Me.F21.Controls.Add(Me._typ2_1)
        Me.F21.Controls.Add(Me._typ2_0)
        Me.F21.Location = New System.Drawing.Point(8, 179)
        Me.F21.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F21.Name = "F21"
        Me.F21.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F21.Size = New System.Drawing.Size(332, 163)
        Me.F21.TabIndex = 54
        Me.F21.TabStop = False
        Me.F21.Text = "形状の定義"
        '
        'Txt3
        '
        Me.Txt3.AcceptsReturn = True
        Me.Txt3.BackColor = System.Drawing.SystemColors.Window
        Me.Txt3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt3.Location = New System.Drawing.Point(186, 118)
        Me.Txt3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Txt3.MaxLength = 0
        Me.Txt3.Name = "Txt3"
        Me.Txt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt3.Size = New System.Drawing.Size(137, 19)
        Me.Txt3.TabIndex = 83
        Me.Txt3.Visible = False
        '
        '_LB3_8
        '
        Me._LB3_8.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_8, CType(8, Short))
        Me._LB3_8.Location = New System.Drawing.Point(20, 20)
        Me._LB3_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_8.Name = "_LB3_8"
        Me._LB3_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_8.Size = New System.Drawing.Size(299, 15)
        Me._LB3_8.TabIndex = 88
        Me._LB3_8.Text = "カンマで区切ると複数設定できます。　例） ROUND , circle"
        Me._LB3_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lb2_6
        '
        Me._Lb2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_6, CType(6, Short))
        Me._Lb2_6.Location = New System.Drawing.Point(188, 104)
        Me._Lb2_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_6.Name = "_Lb2_6"
        Me._Lb2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_6.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_6.TabIndex = 61
        Me._Lb2_6.Text = "THERMAL"
        Me._Lb2_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_5
        '
        Me._Lb2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_5, CType(5, Short))
        Me._Lb2_5.Location = New System.Drawing.Point(188, 72)
        Me._Lb2_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_5.Name = "_Lb2_5"
        Me._Lb2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_5.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_5.TabIndex = 60
        Me._Lb2_5.Text = "THERMAL3"
        Me._Lb2_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_4
        '
        Me._Lb2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_4, CType(4, Short))
        Me._Lb2_4.Location = New System.Drawing.Point(188, 40)
        Me._Lb2_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_4.Name = "_Lb2_4"
        Me._Lb2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_4.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_4.TabIndex = 59
        Me._Lb2_4.Text = "CUT"
        Me._Lb2_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_3
        '
        Me._Lb2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_3, CType(3, Short))
        Me._Lb2_3.Location = New System.Drawing.Point(26, 136)
        Me._Lb2_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_3.Name = "_Lb2_3"
        Me._Lb2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_3.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_3.TabIndex = 58
        Me._Lb2_3.Text = "OVAL"
        Me._Lb2_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_2
        '
        Me._Lb2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_2, CType(2, Short))
        Me._Lb2_2.Location = New System.Drawing.Point(26, 104)
        Me._Lb2_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_2.Name = "_Lb2_2"
        Me._Lb2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_2.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_2.TabIndex = 57
        Me._Lb2_2.Text = "THERMAL2"
        Me._Lb2_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_1
        '
        Me._Lb2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_1, CType(1, Short))
        Me._Lb2_1.Location = New System.Drawing.Point(26, 72)
        Me._Lb2_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_1.Name = "_Lb2_1"
        Me._Lb2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_1.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_1.TabIndex = 56
        Me._Lb2_1.Text = "SQUARE"
        Me._Lb2_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lb2_0
        '
        Me._Lb2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_0, CType(0, Short))
        Me._Lb2_0.Location = New System.Drawing.Point(26, 40)
        Me._Lb2_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_0.Name = "_Lb2_0"
        Me._Lb2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_0.Size = New System.Drawing.Size(136, 19)
        Me._Lb2_0.TabIndex = 55
        Me._Lb2_0.Text = "ROUND"
        Me._Lb2_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_typ2_6
        '
        Me._typ2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_6.Image = CType(resources.GetObject("_typ2_6.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_6, CType(6, Short))
        Me._typ2_6.Location = New System.Drawing.Point(165, 104)
        Me._typ2_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_6.Name = "_typ2_6"
        Me._typ2_6.Size = New System.Drawing.Size(21, 21)
        Me._typ2_6.TabIndex = 89
        Me._typ2_6.TabStop = False
        '
        '_typ2_5
        '
        Me._typ2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_5.Image = CType(resources.GetObject("_typ2_5.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_5, CType(5, Short))
        Me._typ2_5.Location = New System.Drawing.Point(165, 72)
        Me._typ2_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_5.Name = "_typ2_5"
        Me._typ2_5.Size = New System.Drawing.Size(21, 21)
        Me._typ2_5.TabIndex = 90
        Me._typ2_5.TabStop = False
        '
        '_typ2_4
        '
        Me._typ2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_4.Image = CType(resources.GetObject("_typ2_4.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_4, CType(4, Short))
        Me._typ2_4.Location = New System.Drawing.Point(165, 40)
        Me._typ2_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_4.Name = "_typ2_4"
        Me._typ2_4.Size = New System.Drawing.Size(21, 21)
        Me._typ2_4.TabIndex = 91
        Me._typ2_4.TabStop = False
        '
        '_typ2_3
        '
        Me._typ2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_3.Image = CType(resources.GetObject("_typ2_3.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_3, CType(3, Short))
        Me._typ2_3.Location = New System.Drawing.Point(4, 136)
        Me._typ2_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_3.Name = "_typ2_3"
        Me._typ2_3.Size = New System.Drawing.Size(21, 21)
        Me._typ2_3.TabIndex = 92
        Me._typ2_3.TabStop = False
        '
        '_typ2_2
        '
        Me._typ2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_2.Image = CType(resources.GetObject("_typ2_2.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_2, CType(2, Short))
        Me._typ2_2.Location = New System.Drawing.Point(4, 104)
        Me._typ2_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_2.Name = "_typ2_2"
        Me._typ2_2.Size = New System.Drawing.Size(21, 21)
        Me._typ2_2.TabIndex = 93
        Me._typ2_2.TabStop = False
        '
        '_typ2_1
        '
        Me._typ2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_1.Image = CType(resources.GetObject("_typ2_1.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_1, CType(1, Short))
        Me._typ2_1.Location = New System.Drawing.Point(4, 72)
        Me._typ2_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_1.Name = "_typ2_1"
        Me._typ2_1.Size = New System.Drawing.Size(21, 21)
        Me._typ2_1.TabIndex = 94
        Me._typ2_1.TabStop = False
        '
        '_typ2_0
        '
        Me._typ2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_0.Image = CType(resources.GetObject("_typ2_0.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_0, CType(0, Short))
        Me._typ2_0.Location = New System.Drawing.Point(4, 40)
        Me._typ2_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_0.Name = "_typ2_0"
        Me._typ2_0.Size = New System.Drawing.Size(21, 21)
        Me._typ2_0.TabIndex = 95
        Me._typ2_0.TabStop = False
        '
        'F24
        '
        Me.F24.Controls.Add(Me._Opt4_0)
        Me.F24.Controls.Add(Me._Opt4_1)
        Me.F24.Location = New System.Drawing.Point(52, 139)
        Me.F24.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F24.Name = "F24"
        Me.F24.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F24.Size = New System.Drawing.Size(275, 39)
        Me.F24.TabIndex = 89
        Me.F24.TabStop = False
        '
        '_Opt4_0
        '
        Me._Opt4_0.Checked = True
        Me._Opt4_0.Location = New System.Drawing.Point(4, 16)
        Me._Opt4_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt4_0.Name = "_Opt4_0"
        Me._Opt4_0.Size = New System.Drawing.Size(126, 17)
        Me._Opt4_0.TabIndex = 90
        Me._Opt4_0.TabStop = True
        Me._Opt4_0.Text = "カンマ区切り"
        '
        '_Opt4_1
        '
        Me._Opt4_1.Location = New System.Drawing.Point(136, 16)
        Me._Opt4_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt4_1.Name = "_Opt4_1"
        Me._Opt4_1.Size = New System.Drawing.Size(135, 17)
        Me._Opt4_1.TabIndex = 91
        Me._Opt4_1.Text = "スペース区切り"
        '
        '_Label6_1
        '
        Me._Label6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_1, CType(1, Short))
        Me._Label6_1.Location = New System.Drawing.Point(4, 46)
        Me._Label6_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(73, 15)
        Me._Label6_1.TabIndex = 85
        Me._Label6_1.Text = "先頭レコード"
        '
        '_Label6_0
        '
        Me._Label6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.SetIndex(Me._Label6_0, CType(0, Short))
        Me._Label6_0.Location = New System.Drawing.Point(3, 22)
        Me._Label6_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(54, 15)
        Me._Label6_0.TabIndex = 84
        Me._Label6_0.Text = "ファイル:"
        '
        '_LB4_4
        '
        Me._LB4_4.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_4, CType(4, Short))
        Me._LB4_4.Location = New System.Drawing.Point(254, 110)
        Me._LB4_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_4.Name = "_LB4_4"
        Me._LB4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_4.Size = New System.Drawing.Size(25, 19)
        Me._LB4_4.TabIndex = 81
        Me._LB4_4.Text = "5"
        Me._LB4_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB4_3
        '
        Me._LB4_3.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_3, CType(3, Short))
        Me._LB4_3.Location = New System.Drawing.Point(196, 110)
        Me._LB4_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_3.Name = "_LB4_3"
        Me._LB4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_3.Size = New System.Drawing.Size(25, 19)
        Me._LB4_3.TabIndex = 80
        Me._LB4_3.Text = "4"
        Me._LB4_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB4_2
        '
        Me._LB4_2.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_2, CType(2, Short))
        Me._LB4_2.Location = New System.Drawing.Point(135, 110)
        Me._LB4_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_2.Name = "_LB4_2"
        Me._LB4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_2.Size = New System.Drawing.Size(25, 19)
        Me._LB4_2.TabIndex = 79
        Me._LB4_2.Text = "3"
        Me._LB4_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB4_1
        '
        Me._LB4_1.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_1, CType(1, Short))
        Me._LB4_1.Location = New System.Drawing.Point(89, 112)
        Me._LB4_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_1.Name = "_LB4_1"
        Me._LB4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_1.Size = New System.Drawing.Size(25, 19)
        Me._LB4_1.TabIndex = 78
        Me._LB4_1.Text = "2"
        Me._LB4_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB4_0
        '
        Me._LB4_0.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_0, CType(0, Short))
        Me._LB4_0.Location = New System.Drawing.Point(52, 112)
        Me._LB4_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_0.Name = "_LB4_0"
        Me._LB4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_0.Size = New System.Drawing.Size(25, 19)
        Me._LB4_0.TabIndex = 77
        Me._LB4_0.Text = "1"
        Me._LB4_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB3_7
        '
        Me._LB3_7.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_7, CType(7, Short))
        Me._LB3_7.Location = New System.Drawing.Point(174, 97)
        Me._LB3_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_7.Name = "_LB3_7"
        Me._LB3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_7.Size = New System.Drawing.Size(73, 19)
        Me._LB3_7.TabIndex = 76
        Me._LB3_7.Text = "(内径)"
        Me._LB3_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB3_6
        '
        Me._LB3_6.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_6, CType(6, Short))
        Me._LB3_6.Location = New System.Drawing.Point(118, 98)
        Me._LB3_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_6.Name = "_LB3_6"
        Me._LB3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_6.Size = New System.Drawing.Size(74, 15)
        Me._LB3_6.TabIndex = 75
        Me._LB3_6.Text = "(外径)"
        Me._LB3_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB3_5
        '
        Me._LB3_5.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_5, CType(5, Short))
        Me._LB3_5.Location = New System.Drawing.Point(16, 114)
        Me._LB3_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_5.Name = "_LB3_5"
        Me._LB3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_5.Size = New System.Drawing.Size(32, 15)
        Me._LB3_5.TabIndex = 74
        Me._LB3_5.Text = "列"
        Me._LB3_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_LB3_4
        '
        Me._LB3_4.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB3_4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB3.SetIndex(Me._LB3_4, CType(4, Short))
        Me._LB3_4.Location = New System.Drawing.Point(252, 97)
        Me._LB3_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_4.Name = "_LB3_4"
        Me._LB3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_4.Size = New System.Drawing.Size(90, 17)
        Me._LB3_4.TabIndex = 73
        Me._LB3_4.Text = "(スリット径)"
        Me._LB3_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_LB3_3
        '
        Me._LB3_3.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_3, CType(3, Short))
        Me._LB3_3.Location = New System.Drawing.Point(186, 81)
        Me._LB3_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_3.Name = "_LB3_3"
        Me._LB3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_3.Size = New System.Drawing.Size(47, 15)
        Me._LB3_3.TabIndex = 72
        Me._LB3_3.Text = "縦幅"
        Me._LB3_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB3_2
        '
        Me._LB3_2.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_2, CType(2, Short))
        Me._LB3_2.Location = New System.Drawing.Point(132, 81)
        Me._LB3_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_2.Name = "_LB3_2"
        Me._LB3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_2.Size = New System.Drawing.Size(38, 15)
        Me._LB3_2.TabIndex = 71
        Me._LB3_2.Text = "横幅"
        Me._LB3_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB3_1
        '
        Me._LB3_1.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_1, CType(1, Short))
        Me._LB3_1.Location = New System.Drawing.Point(82, 81)
        Me._LB3_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_1.Name = "_LB3_1"
        Me._LB3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_1.Size = New System.Drawing.Size(46, 15)
        Me._LB3_1.TabIndex = 70
        Me._LB3_1.Text = "形状"
        Me._LB3_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB3_0
        '
        Me._LB3_0.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_0, CType(0, Short))
        Me._LB3_0.Location = New System.Drawing.Point(32, 81)
        Me._LB3_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_0.Name = "_LB3_0"
        Me._LB3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_0.Size = New System.Drawing.Size(53, 15)
        Me._LB3_0.TabIndex = 69
        Me._LB3_0.Text = "Dコード"
        Me._LB3_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_1, CType(1, Short))
        Me._Label5_1.Location = New System.Drawing.Point(2, 66)
        Me._Label5_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(340, 15)
        Me._Label5_1.TabIndex = 51
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.SetIndex(Me._Label5_0, CType(0, Short))
        Me._Label5_0.Location = New System.Drawing.Point(50, 24)
        Me._Label5_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(260, 15)
        Me._Label5_0.TabIndex = 50
        Me._Label5_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F1
        '
        Me.F1.Controls.Add(Me._Opt1_0)
        Me.F1.Controls.Add(Me._Opt1_1)
        Me.F1.Controls.Add(Me._Opt1_2)
        Me.F1.Location = New System.Drawing.Point(91, 1)
        Me.F1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F1.Name = "F1"
        Me.F1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F1.Size = New System.Drawing.Size(149, 31)
        Me.F1.TabIndex = 45
        Me.F1.TabStop = False
        Me.F1.Text = "入力単位"
        '
        '_Opt1_0
        '
        Me._Opt1_0.Checked = True
        Me._Opt1_0.Location = New System.Drawing.Point(4, 11)
        Me._Opt1_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt1_0.Name = "_Opt1_0"
        Me._Opt1_0.Size = New System.Drawing.Size(44, 17)
        Me._Opt1_0.TabIndex = 46
        Me._Opt1_0.TabStop = True
        Me._Opt1_0.Text = "mm"
        '
        '_Opt1_1
        '
        Me._Opt1_1.Location = New System.Drawing.Point(52, 11)
        Me._Opt1_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt1_1.Name = "_Opt1_1"
        Me._Opt1_1.Size = New System.Drawing.Size(44, 17)
        Me._Opt1_1.TabIndex = 47
        Me._Opt1_1.Text = "inch"
        '
        '_Opt1_2
        '
        Me._Opt1_2.Location = New System.Drawing.Point(100, 11)
        Me._Opt1_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt1_2.Name = "_Opt1_2"
        Me._Opt1_2.Size = New System.Drawing.Size(44, 17)
        Me._Opt1_2.TabIndex = 48
        Me._Opt1_2.Text = "mil"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(49, 10)
        Me.Text1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(38, 19)
        Me.Text1.TabIndex = 44
        '
        'CMD_UN_DCD
        '
        Me.CMD_UN_DCD.Location = New System.Drawing.Point(3, 300)
        Me.CMD_UN_DCD.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CMD_UN_DCD.Name = "CMD_UN_DCD"
        Me.CMD_UN_DCD.Size = New System.Drawing.Size(90, 25)
        Me.CMD_UN_DCD.TabIndex = 41
        Me.CMD_UN_DCD.Text = "未定義Ｄコード"
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'P1
        '
        Me.P1.BackColor = System.Drawing.Color.Silver
        Me.P1.Cursor = System.Windows.Forms.Cursors.Default
        Me.P1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P1.Location = New System.Drawing.Point(131, 111)
        Me.P1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.P1.Name = "P1"
        Me.P1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.P1.Size = New System.Drawing.Size(90, 90)
        Me.P1.TabIndex = 35
        Me.P1.TabStop = False
        Me.P1.Visible = False
        '
        '_KYIN_1
        '
        Me._KYIN_1.AcceptsReturn = True
        Me._KYIN_1.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_1.Location = New System.Drawing.Point(75, 172)
        Me._KYIN_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_1.MaxLength = 0
        Me._KYIN_1.Name = "_KYIN_1"
        Me._KYIN_1.ReadOnly = True
        Me._KYIN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_1.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_1.TabIndex = 37
        Me._KYIN_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_KYIN_3
        '
        Me._KYIN_3.AcceptsReturn = True
        Me._KYIN_3.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_3.Location = New System.Drawing.Point(75, 215)
        Me._KYIN_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_3.MaxLength = 0
        Me._KYIN_3.Name = "_KYIN_3"
        Me._KYIN_3.ReadOnly = True
        Me._KYIN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_3.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_3.TabIndex = 34
        Me._KYIN_3.Text = " "
        Me._KYIN_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_KYIN_2
        '
        Me._KYIN_2.AcceptsReturn = True
        Me._KYIN_2.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_2.Location = New System.Drawing.Point(75, 193)
        Me._KYIN_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_2.MaxLength = 0
        Me._KYIN_2.Name = "_KYIN_2"
        Me._KYIN_2.ReadOnly = True
        Me._KYIN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_2.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_2.TabIndex = 33
        Me._KYIN_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_KYIN_0
        '
        Me._KYIN_0.AcceptsReturn = True
        Me._KYIN_0.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._KYIN_0.Location = New System.Drawing.Point(75, 23)
        Me._KYIN_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_0.MaxLength = 5
        Me._KYIN_0.Name = "_KYIN_0"
        Me._KYIN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_0.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_0.TabIndex = 25
        Me._KYIN_0.Text = " ----"
        Me._KYIN_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_typ_9
        '
        Me._typ_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_9.Image = CType(resources.GetObject("_typ_9.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_9, CType(9, Short))
        Me._typ_9.Location = New System.Drawing.Point(86, 71)
        Me._typ_9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_9.Name = "_typ_9"
        Me._typ_9.Size = New System.Drawing.Size(21, 21)
        Me._typ_9.TabIndex = 38
        Me._typ_9.TabStop = False
        Me._typ_9.Visible = False
        '
        '_typ_10
        '
        Me._typ_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_10.Image = CType(resources.GetObject("_typ_10.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_10, CType(10, Short))
        Me._typ_10.Location = New System.Drawing.Point(86, 97)
        Me._typ_10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_10.Name = "_typ_10"
        Me._typ_10.Size = New System.Drawing.Size(21, 21)
        Me._typ_10.TabIndex = 39
        Me._typ_10.TabStop = False
        Me._typ_10.Visible = False
        '
        '_LB_3
        '
        Me._LB_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB_3.Location = New System.Drawing.Point(5, 215)
        Me._LB_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB_3.Name = "_LB_3"
        Me._LB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_3.Size = New System.Drawing.Size(77, 20)
        Me._LB_3.TabIndex = 32
        Me._LB_3.Text = " "
        Me._LB_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB_2
        '
        Me._LB_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB_2.Location = New System.Drawing.Point(5, 193)
        Me._LB_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB_2.Name = "_LB_2"
        Me._LB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_2.Size = New System.Drawing.Size(77, 19)
        Me._LB_2.TabIndex = 31
        Me._LB_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB_1
        '
        Me._LB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB_1.Location = New System.Drawing.Point(5, 172)
        Me._LB_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB_1.Name = "_LB_1"
        Me._LB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_1.Size = New System.Drawing.Size(77, 19)
        Me._LB_1.TabIndex = 30
        Me._LB_1.Text = "直 径"
        Me._LB_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(5, 152)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(135, 17)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "サ  イ  ズ "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(5, 47)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(135, 17)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "形    状"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(5, 23)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Ｄコード"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_typ_7
        '
        Me._typ_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_7.Image = CType(resources.GetObject("_typ_7.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_7, CType(7, Short))
        Me._typ_7.Location = New System.Drawing.Point(61, 125)
        Me._typ_7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_7.Name = "_typ_7"
        Me._typ_7.Size = New System.Drawing.Size(21, 21)
        Me._typ_7.TabIndex = 40
        Me._typ_7.TabStop = False
        Me._typ_7.Visible = False
        '
        '_typ_6
        '
        Me._typ_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_6.Image = CType(resources.GetObject("_typ_6.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_6, CType(6, Short))
        Me._typ_6.Location = New System.Drawing.Point(61, 71)
        Me._typ_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_6.Name = "_typ_6"
        Me._typ_6.Size = New System.Drawing.Size(21, 21)
        Me._typ_6.TabIndex = 41
        Me._typ_6.TabStop = False
        '
        '_typ_5
        '
        Me._typ_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_5.Image = CType(resources.GetObject("_typ_5.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_5, CType(5, Short))
        Me._typ_5.Location = New System.Drawing.Point(36, 125)
        Me._typ_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_5.Name = "_typ_5"
        Me._typ_5.Size = New System.Drawing.Size(21, 21)
        Me._typ_5.TabIndex = 42
        Me._typ_5.TabStop = False
        '
        '_typ_4
        '
        Me._typ_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_4.Image = CType(resources.GetObject("_typ_4.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_4, CType(4, Short))
        Me._typ_4.Location = New System.Drawing.Point(36, 98)
        Me._typ_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_4.Name = "_typ_4"
        Me._typ_4.Size = New System.Drawing.Size(21, 21)
        Me._typ_4.TabIndex = 43
        Me._typ_4.TabStop = False
        '
        '_typ_3
        '
        Me._typ_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_3.Image = CType(resources.GetObject("_typ_3.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_3, CType(3, Short))
        Me._typ_3.Location = New System.Drawing.Point(36, 71)
        Me._typ_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_3.Name = "_typ_3"
        Me._typ_3.Size = New System.Drawing.Size(21, 21)
        Me._typ_3.TabIndex = 44
        Me._typ_3.TabStop = False
        '
        '_typ_2
        '
        Me._typ_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_2.Image = CType(resources.GetObject("_typ_2.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_2, CType(2, Short))
        Me._typ_2.Location = New System.Drawing.Point(11, 125)
        Me._typ_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_2.Name = "_typ_2"
        Me._typ_2.Size = New System.Drawing.Size(21, 21)
        Me._typ_2.TabIndex = 45
        Me._typ_2.TabStop = False
        '
        '_typ_1
        '
        Me._typ_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_1.Image = CType(resources.GetObject("_typ_1.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_1, CType(1, Short))
        Me._typ_1.Location = New System.Drawing.Point(11, 98)
        Me._typ_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_1.Name = "_typ_1"
        Me._typ_1.Size = New System.Drawing.Size(21, 21)
        Me._typ_1.TabIndex = 46
        Me._typ_1.TabStop = False
        '
        '_typ_0
        '
        Me._typ_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_0.Image = CType(resources.GetObject("_typ_0.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_0, CType(0, Short))
        Me._typ_0.Location = New System.Drawing.Point(11, 71)
        Me._typ_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_0.Name = "_typ_0"
        Me._typ_0.Size = New System.Drawing.Size(21, 21)
        Me._typ_0.TabIndex = 47
        Me._typ_0.TabStop = False
        '
        '_Htyp_0
        '
        Me._Htyp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_0.Image = CType(resources.GetObject("_Htyp_0.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_0, CType(0, Short))
        Me._Htyp_0.Location = New System.Drawing.Point(11, 71)
        Me._Htyp_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_0.Name = "_Htyp_0"
        Me._Htyp_0.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_0.TabIndex = 48
        Me._Htyp_0.TabStop = False
        Me._Htyp_0.Visible = False
        '
        '_Htyp_1
        '
        Me._Htyp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_1.Image = CType(resources.GetObject("_Htyp_1.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_1, CType(1, Short))
        Me._Htyp_1.Location = New System.Drawing.Point(11, 98)
        Me._Htyp_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_1.Name = "_Htyp_1"
        Me._Htyp_1.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_1.TabIndex = 49
        Me._Htyp_1.TabStop = False
        Me._Htyp_1.Visible = False
        '
        '_Htyp_2
        '
        Me._Htyp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_2.Image = CType(resources.GetObject("_Htyp_2.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_2, CType(2, Short))
        Me._Htyp_2.Location = New System.Drawing.Point(11, 125)
        Me._Htyp_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_2.Name = "_Htyp_2"
        Me._Htyp_2.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_2.TabIndex = 50
        Me._Htyp_2.TabStop = False
        Me._Htyp_2.Visible = False
        '
        '_Htyp_3
        '
        Me._Htyp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_3.Image = CType(resources.GetObject("_Htyp_3.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_3, CType(3, Short))
        Me._Htyp_3.Location = New System.Drawing.Point(36, 71)
        Me._Htyp_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_3.Name = "_Htyp_3"
        Me._Htyp_3.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_3.TabIndex = 51
        Me._Htyp_3.TabStop = False
        Me._Htyp_3.Visible = False
        '
        '_Htyp_4
        '
        Me._Htyp_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_4.Image = CType(resources.GetObject("_Htyp_4.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_4, CType(4, Short))
        Me._Htyp_4.Location = New System.Drawing.Point(36, 98)
        Me._Htyp_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_4.Name = "_Htyp_4"
        Me._Htyp_4.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_4.TabIndex = 52
        Me._Htyp_4.TabStop = False
        Me._Htyp_4.Visible = False
        '
        '_Htyp_5
        '
        Me._Htyp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_5.Image = CType(resources.GetObject("_Htyp_5.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_5, CType(5, Short))
        Me._Htyp_5.Location = New System.Drawing.Point(36, 125)
        Me._Htyp_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_5.Name = "_Htyp_5"
        Me._Htyp_5.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_5.TabIndex = 53
        Me._Htyp_5.TabStop = False
        Me._Htyp_5.Visible = False
        '
        '_Htyp_6
        '
        Me._Htyp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_6.Image = CType(resources.GetObject("_Htyp_6.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_6, CType(6, Short))
        Me._Htyp_6.Location = New System.Drawing.Point(61, 71)
        Me._Htyp_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_6.Name = "_Htyp_6"
        Me._Htyp_6.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_6.TabIndex = 54
        Me._Htyp_6.TabStop = False
        Me._Htyp_6.Visible = False
        '
        '_Htyp_7
        '
        Me._Htyp_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_7.Image = CType(resources.GetObject("_Htyp_7.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_7, CType(7, Short))
        Me._Htyp_7.Location = New System.Drawing.Point(61, 124)
        Me._Htyp_7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_7.Name = "_Htyp_7"
        Me._Htyp_7.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_7.TabIndex = 55
        Me._Htyp_7.TabStop = False
        Me._Htyp_7.Visible = False
        '
        '_FM_cmd_1
        '
        Me._FM_cmd_1.Location = New System.Drawing.Point(171, 300)
        Me._FM_cmd_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_1.Name = "_FM_cmd_1"
        Me._FM_cmd_1.Size = New System.Drawing.Size(69, 25)
        Me._FM_cmd_1.TabIndex = 6
        Me._FM_cmd_1.Text = "閉じる"
        '
        '_FM_cmd_0
        '
        Me._FM_cmd_0.Location = New System.Drawing.Point(98, 300)
        Me._FM_cmd_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_0.Name = "_FM_cmd_0"
        Me._FM_cmd_0.Size = New System.Drawing.Size(69, 25)
        Me._FM_cmd_0.TabIndex = 5
        Me._FM_cmd_0.Text = "設定ＯＫ"
        '
        'VS1
        '
        Me.VS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS1.LargeChange = 9
        Me.VS1.Location = New System.Drawing.Point(223, 55)
        Me.VS1.Maximum = 17
        Me.VS1.Name = "VS1"
        Me.VS1.Size = New System.Drawing.Size(14, 214)
        Me.VS1.TabIndex = 4
        Me.VS1.Visible = False
        '
        '_D_COD_0
        '
        Me._D_COD_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_0.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_0.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me._D_COD_0.Location = New System.Drawing.Point(3, 55)
        Me._D_COD_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_0.Name = "_D_COD_0"
        Me._D_COD_0.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_0.TabIndex = 12
        Me._D_COD_0.Text = "D***"
        Me._D_COD_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_0.UseVisualStyleBackColor = True
        '
        '_D_COD_1
        '
        Me._D_COD_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_1.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_1.Location = New System.Drawing.Point(3, 79)
        Me._D_COD_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_1.Name = "_D_COD_1"
        Me._D_COD_1.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_1.TabIndex = 14
        Me._D_COD_1.Text = "D***"
        Me._D_COD_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_1.UseVisualStyleBackColor = True
        '
        '_D_COD_2
        '
        Me._D_COD_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_2.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_2.Location = New System.Drawing.Point(3, 103)
        Me._D_COD_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_2.Name = "_D_COD_2"
        Me._D_COD_2.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_2.TabIndex = 16
        Me._D_COD_2.Text = "D***"
        Me._D_COD_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_2.UseVisualStyleBackColor = True
        '
        '_D_COD_3
        '
        Me._D_COD_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_3.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_3.Location = New System.Drawing.Point(3, 127)
        Me._D_COD_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_3.Name = "_D_COD_3"
        Me._D_COD_3.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_3.TabIndex = 18
        Me._D_COD_3.Text = "D***"
        Me._D_COD_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_3.UseVisualStyleBackColor = True
        '
        '_D_COD_4
        '
        Me._D_COD_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_4.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_4.Location = New System.Drawing.Point(3, 151)
        Me._D_COD_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_4.Name = "_D_COD_4"
        Me._D_COD_4.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_4.TabIndex = 20
        Me._D_COD_4.Text = "D***"
        Me._D_COD_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_4.UseVisualStyleBackColor = True
        '
        '_D_COD_5
        '
        Me._D_COD_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_5.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_5.Location = New System.Drawing.Point(3, 175)
        Me._D_COD_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_5.Name = "_D_COD_5"
        Me._D_COD_5.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_5.TabIndex = 22
        Me._D_COD_5.Text = "D***"
        Me._D_COD_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_5.UseVisualStyleBackColor = True
        '
        '_D_COD_6
        '
        Me._D_COD_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_6.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_6.Location = New System.Drawing.Point(3, 199)
        Me._D_COD_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_6.Name = "_D_COD_6"
        Me._D_COD_6.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_6.TabIndex = 24
        Me._D_COD_6.Text = "D***"
        Me._D_COD_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_6.UseVisualStyleBackColor = True
        '
        '_D_COD_7
        '
        Me._D_COD_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_7.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_7.Location = New System.Drawing.Point(3, 223)
        Me._D_COD_7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_7.Name = "_D_COD_7"
        Me._D_COD_7.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_7.TabIndex = 26
        Me._D_COD_7.Text = "D***"
        Me._D_COD_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_7.UseVisualStyleBackColor = True
        '
        '_D_COD_8
        '
        Me._D_COD_8.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_8.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_8.Location = New System.Drawing.Point(3, 247)
        Me._D_COD_8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_8.Name = "_D_COD_8"
        Me._D_COD_8.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_8.TabIndex = 0
        Me._D_COD_8.Text = "D***"
        Me._D_COD_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_8.UseVisualStyleBackColor = True
        '
        '_D_COD_9
        '
        Me._D_COD_9.Appearance = System.Windows.Forms.Appearance.Button
        Me._D_COD_9.BackColor = System.Drawing.SystemColors.Control
        Me._D_COD_9.Location = New System.Drawing.Point(3, 271)
        Me._D_COD_9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._D_COD_9.Name = "_D_COD_9"
        Me._D_COD_9.Size = New System.Drawing.Size(52, 22)
        Me._D_COD_9.TabIndex = 28
        Me._D_COD_9.Text = "D***"
        Me._D_COD_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._D_COD_9.UseVisualStyleBackColor = True
        '
        '_FM_cmd_2
        '
        Me._FM_cmd_2.Location = New System.Drawing.Point(142, 271)
        Me._FM_cmd_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_2.Name = "_FM_cmd_2"
        Me._FM_cmd_2.Size = New System.Drawing.Size(43, 25)
        Me._FM_cmd_2.TabIndex = 38
        Me._FM_cmd_2.Text = "保存"
        '
        '_FM_cmd_3
        '
        Me._FM_cmd_3.Location = New System.Drawing.Point(55, 271)
        Me._FM_cmd_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_3.Name = "_FM_cmd_3"
        Me._FM_cmd_3.Size = New System.Drawing.Size(40, 25)
        Me._FM_cmd_3.TabIndex = 39
        Me._FM_cmd_3.Text = "ソート"
        '
        '_FM_cmd_4
        '
        Me._FM_cmd_4.Location = New System.Drawing.Point(97, 271)
        Me._FM_cmd_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_4.Name = "_FM_cmd_4"
        Me._FM_cmd_4.Size = New System.Drawing.Size(43, 25)
        Me._FM_cmd_4.TabIndex = 40
        Me._FM_cmd_4.Text = "読込"
        '
        '_FM_cmd_5
        '
        Me._FM_cmd_5.Location = New System.Drawing.Point(187, 272)
        Me._FM_cmd_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._FM_cmd_5.Name = "_FM_cmd_5"
        Me._FM_cmd_5.Size = New System.Drawing.Size(53, 25)
        Me._FM_cmd_5.TabIndex = 42
        Me._FM_cmd_5.Text = "レポート"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(1, 12)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(52, 17)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Ｄコード"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_keijo_9
        '
        Me._keijo_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_9, CType(9, Short))
        Me._keijo_9.Location = New System.Drawing.Point(86, 124)
        Me._keijo_9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_9.Name = "_keijo_9"
        Me._keijo_9.Size = New System.Drawing.Size(22, 22)
        Me._keijo_9.TabIndex = 50
        Me._keijo_9.TabStop = False
        Me._keijo_9.Visible = False
        '
        '_SIZ_8
        '
        Me._SIZ_8.BackColor = System.Drawing.Color.White
        Me._SIZ_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_8, CType(8, Short))
        Me._SIZ_8.Location = New System.Drawing.Point(86, 247)
        Me._SIZ_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_8.Name = "_SIZ_8"
        Me._SIZ_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_8.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_8.TabIndex = 21
        Me._SIZ_8.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_8.Visible = False
        '
        '_SIZ_7
        '
        Me._SIZ_7.BackColor = System.Drawing.Color.White
        Me._SIZ_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_7, CType(7, Short))
        Me._SIZ_7.Location = New System.Drawing.Point(86, 223)
        Me._SIZ_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_7.Name = "_SIZ_7"
        Me._SIZ_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_7.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_7.TabIndex = 19
        Me._SIZ_7.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_7.Visible = False
        '
        '_SIZ_6
        '
        Me._SIZ_6.BackColor = System.Drawing.Color.White
        Me._SIZ_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_6, CType(6, Short))
        Me._SIZ_6.Location = New System.Drawing.Point(86, 199)
        Me._SIZ_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_6.Name = "_SIZ_6"
        Me._SIZ_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_6.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_6.TabIndex = 17
        Me._SIZ_6.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_6.Visible = False
        '
        '_SIZ_5
        '
        Me._SIZ_5.BackColor = System.Drawing.Color.White
        Me._SIZ_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_5, CType(5, Short))
        Me._SIZ_5.Location = New System.Drawing.Point(86, 175)
        Me._SIZ_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_5.Name = "_SIZ_5"
        Me._SIZ_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_5.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_5.TabIndex = 15
        Me._SIZ_5.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_5.Visible = False
        '
        '_SIZ_4
        '
        Me._SIZ_4.BackColor = System.Drawing.Color.White
        Me._SIZ_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_4, CType(4, Short))
        Me._SIZ_4.Location = New System.Drawing.Point(86, 151)
        Me._SIZ_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_4.Name = "_SIZ_4"
        Me._SIZ_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_4.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_4.TabIndex = 13
        Me._SIZ_4.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_4.Visible = False
        '
        '_SIZ_3
        '
        Me._SIZ_3.BackColor = System.Drawing.Color.White
        Me._SIZ_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_3, CType(3, Short))
        Me._SIZ_3.Location = New System.Drawing.Point(86, 127)
        Me._SIZ_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_3.Name = "_SIZ_3"
        Me._SIZ_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_3.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_3.TabIndex = 11
        Me._SIZ_3.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_3.Visible = False
        '
        '_SIZ_2
        '
        Me._SIZ_2.BackColor = System.Drawing.Color.White
        Me._SIZ_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_2, CType(2, Short))
        Me._SIZ_2.Location = New System.Drawing.Point(86, 103)
        Me._SIZ_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_2.Name = "_SIZ_2"
        Me._SIZ_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_2.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_2.TabIndex = 10
        Me._SIZ_2.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_2.Visible = False
        '
        '_SIZ_1
        '
        Me._SIZ_1.BackColor = System.Drawing.Color.White
        Me._SIZ_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_1, CType(1, Short))
        Me._SIZ_1.Location = New System.Drawing.Point(86, 79)
        Me._SIZ_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_1.Name = "_SIZ_1"
        Me._SIZ_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_1.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_1.TabIndex = 9
        Me._SIZ_1.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_1.Visible = False
        '
        '_SIZ_0
        '
        Me._SIZ_0.BackColor = System.Drawing.Color.White
        Me._SIZ_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SIZ_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SIZ_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SIZ.SetIndex(Me._SIZ_0, CType(0, Short))
        Me._SIZ_0.Location = New System.Drawing.Point(86, 55)
        Me._SIZ_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SIZ_0.Name = "_SIZ_0"
        Me._SIZ_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SIZ_0.Size = New System.Drawing.Size(135, 19)
        Me._SIZ_0.TabIndex = 7
        Me._SIZ_0.Text = "X= 99.99,Y= 99.99,R= 11.11"
        Me._SIZ_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._SIZ_0.Visible = False
        '
        '_keijo_8
        '
        Me._keijo_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_8, CType(8, Short))
        Me._keijo_8.Location = New System.Drawing.Point(59, 247)
        Me._keijo_8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_8.Name = "_keijo_8"
        Me._keijo_8.Size = New System.Drawing.Size(22, 22)
        Me._keijo_8.TabIndex = 51
        Me._keijo_8.TabStop = False
        Me._keijo_8.Visible = False
        '
        '_keijo_7
        '
        Me._keijo_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_7, CType(7, Short))
        Me._keijo_7.Location = New System.Drawing.Point(59, 223)
        Me._keijo_7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_7.Name = "_keijo_7"
        Me._keijo_7.Size = New System.Drawing.Size(22, 22)
        Me._keijo_7.TabIndex = 52
        Me._keijo_7.TabStop = False
        Me._keijo_7.Visible = False
        '
        '_keijo_6
        '
        Me._keijo_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_6, CType(6, Short))
        Me._keijo_6.Location = New System.Drawing.Point(59, 199)
        Me._keijo_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_6.Name = "_keijo_6"
        Me._keijo_6.Size = New System.Drawing.Size(22, 22)
        Me._keijo_6.TabIndex = 53
        Me._keijo_6.TabStop = False
        Me._keijo_6.Visible = False
        '
        '_keijo_5
        '
        Me._keijo_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_5, CType(5, Short))
        Me._keijo_5.Location = New System.Drawing.Point(59, 175)
        Me._keijo_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_5.Name = "_keijo_5"
        Me._keijo_5.Size = New System.Drawing.Size(22, 22)
        Me._keijo_5.TabIndex = 54
        Me._keijo_5.TabStop = False
        Me._keijo_5.Visible = False
        '
        '_keijo_4
        '
        Me._keijo_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_4, CType(4, Short))
        Me._keijo_4.Location = New System.Drawing.Point(59, 151)
        Me._keijo_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_4.Name = "_keijo_4"
        Me._keijo_4.Size = New System.Drawing.Size(22, 22)
        Me._keijo_4.TabIndex = 55
        Me._keijo_4.TabStop = False
        Me._keijo_4.Visible = False
        '
        '_keijo_3
        '
        Me._keijo_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_3, CType(3, Short))
        Me._keijo_3.Location = New System.Drawing.Point(59, 127)
        Me._keijo_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_3.Name = "_keijo_3"
        Me._keijo_3.Size = New System.Drawing.Size(22, 22)
        Me._keijo_3.TabIndex = 56
        Me._keijo_3.TabStop = False
        Me._keijo_3.Visible = False
        '
        '_keijo_2
        '
        Me._keijo_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_2, CType(2, Short))
        Me._keijo_2.Location = New System.Drawing.Point(59, 103)
        Me._keijo_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_2.Name = "_keijo_2"
        Me._keijo_2.Size = New System.Drawing.Size(22, 22)
        Me._keijo_2.TabIndex = 57
        Me._keijo_2.TabStop = False
        Me._keijo_2.Visible = False
        '
        '_keijo_1
        '
        Me._keijo_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_1, CType(1, Short))
        Me._keijo_1.Location = New System.Drawing.Point(59, 79)
        Me._keijo_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_1.Name = "_keijo_1"
        Me._keijo_1.Size = New System.Drawing.Size(22, 22)
        Me._keijo_1.TabIndex = 58
        Me._keijo_1.TabStop = False
        Me._keijo_1.Visible = False
        '
        '_keijo_0
        '
        Me._keijo_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._keijo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.keijo.SetIndex(Me._keijo_0, CType(0, Short))
        Me._keijo_0.Location = New System.Drawing.Point(59, 55)
        Me._keijo_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._keijo_0.Name = "_keijo_0"
        Me._keijo_0.Size = New System.Drawing.Size(22, 22)
        Me._keijo_0.TabIndex = 59
        Me._keijo_0.TabStop = False
        Me._keijo_0.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(86, 32)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(135, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "サ  イ  ズ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(51, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "形状"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 32)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ｄコード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_typ_8
        '
        Me._typ_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ_8.Image = CType(resources.GetObject("_typ_8.Image"), System.Drawing.Image)
        Me.typ.SetIndex(Me._typ_8, CType(8, Short))
        Me._typ_8.Location = New System.Drawing.Point(61, 98)
        Me._typ_8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ_8.Name = "_typ_8"
        Me._typ_8.Size = New System.Drawing.Size(21, 21)
        Me._typ_8.TabIndex = 40
        Me._typ_8.TabStop = False
        Me._typ_8.Visible = False
        '
        '_Htyp_8
        '
        Me._Htyp_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Htyp_8.Image = CType(resources.GetObject("_Htyp_8.Image"), System.Drawing.Image)
        Me.Htyp.SetIndex(Me._Htyp_8, CType(8, Short))
        Me._Htyp_8.Location = New System.Drawing.Point(61, 97)
        Me._Htyp_8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Htyp_8.Name = "_Htyp_8"
        Me._Htyp_8.Size = New System.Drawing.Size(21, 21)
        Me._Htyp_8.TabIndex = 55
        Me._Htyp_8.TabStop = False
        Me._Htyp_8.Visible = False
        '
        'TOROKU
        '
        Me.TOROKU.Controls.Add(Me._KYIN_5)
        Me.TOROKU.Controls.Add(Me._KYIN_4)
        Me.TOROKU.Controls.Add(Me.DC_CAN)
        Me.TOROKU.Controls.Add(Me._KYIN_1)
        Me.TOROKU.Controls.Add(Me._Htyp_0)
        Me.TOROKU.Controls.Add(Me._typ_2)
        Me.TOROKU.Controls.Add(Me._Htyp_1)
        Me.TOROKU.Controls.Add(Me._typ_0)
        Me.TOROKU.Controls.Add(Me._Htyp_2)
        Me.TOROKU.Controls.Add(Me._KYIN_3)
        Me.TOROKU.Controls.Add(Me._Htyp_3)
        Me.TOROKU.Controls.Add(Me._typ_1)
        Me.TOROKU.Controls.Add(Me._Htyp_4)
        Me.TOROKU.Controls.Add(Me._KYIN_2)
        Me.TOROKU.Controls.Add(Me._Htyp_5)
        Me.TOROKU.Controls.Add(Me._Htyp_6)
        Me.TOROKU.Controls.Add(Me._typ_3)
        Me.TOROKU.Controls.Add(Me._Htyp_8)
        Me.TOROKU.Controls.Add(Me._Htyp_7)
        Me.TOROKU.Controls.Add(Me._KYIN_0)
        Me.TOROKU.Controls.Add(Me._typ_4)
        Me.TOROKU.Controls.Add(Me._typ_9)
        Me.TOROKU.Controls.Add(Me._typ_5)
        Me.TOROKU.Controls.Add(Me._typ_10)
        Me.TOROKU.Controls.Add(Me._typ_6)
        Me.TOROKU.Controls.Add(Me._keijo_9)
        Me.TOROKU.Controls.Add(Me._typ_8)
        Me.TOROKU.Controls.Add(Me._LB_5)
        Me.TOROKU.Controls.Add(Me._LB_4)
        Me.TOROKU.Controls.Add(Me._LB_3)
        Me.TOROKU.Controls.Add(Me._typ_7)
        Me.TOROKU.Controls.Add(Me._LB_2)
        Me.TOROKU.Controls.Add(Me.Label7)
        Me.TOROKU.Controls.Add(Me._LB_1)
        Me.TOROKU.Controls.Add(Me.Label8)
        Me.TOROKU.Controls.Add(Me.Label9)
        Me.TOROKU.Location = New System.Drawing.Point(244, 10)
        Me.TOROKU.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TOROKU.Name = "TOROKU"
        Me.TOROKU.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TOROKU.Size = New System.Drawing.Size(154, 318)
        Me.TOROKU.TabIndex = 91
        Me.TOROKU.TabStop = False
        Me.TOROKU.Text = "追加・変更・削除"
        '
        '_KYIN_5
        '
        Me._KYIN_5.AcceptsReturn = True
        Me._KYIN_5.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_5.Location = New System.Drawing.Point(75, 259)
        Me._KYIN_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_5.MaxLength = 0
        Me._KYIN_5.Name = "_KYIN_5"
        Me._KYIN_5.ReadOnly = True
        Me._KYIN_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_5.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_5.TabIndex = 93
        Me._KYIN_5.Text = " "
        Me._KYIN_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_KYIN_4
        '
        Me._KYIN_4.AcceptsReturn = True
        Me._KYIN_4.BackColor = System.Drawing.SystemColors.Window
        Me._KYIN_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._KYIN_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._KYIN_4.Location = New System.Drawing.Point(75, 237)
        Me._KYIN_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._KYIN_4.MaxLength = 0
        Me._KYIN_4.Name = "_KYIN_4"
        Me._KYIN_4.ReadOnly = True
        Me._KYIN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._KYIN_4.Size = New System.Drawing.Size(65, 19)
        Me._KYIN_4.TabIndex = 93
        Me._KYIN_4.Text = " "
        Me._KYIN_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DC_CAN
        '
        Me.DC_CAN.Location = New System.Drawing.Point(4, 286)
        Me.DC_CAN.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DC_CAN.Name = "DC_CAN"
        Me.DC_CAN.Size = New System.Drawing.Size(146, 25)
        Me.DC_CAN.TabIndex = 92
        Me.DC_CAN.Text = "追加・変更・削除 終了"
        '
        '_LB_5
        '
        Me._LB_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB_5.Location = New System.Drawing.Point(5, 259)
        Me._LB_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB_5.Name = "_LB_5"
        Me._LB_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_5.Size = New System.Drawing.Size(77, 20)
        Me._LB_5.TabIndex = 32
        Me._LB_5.Text = " "
        Me._LB_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LB_4
        '
        Me._LB_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LB_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LB_4.Location = New System.Drawing.Point(5, 237)
        Me._LB_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB_4.Name = "_LB_4"
        Me._LB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB_4.Size = New System.Drawing.Size(77, 20)
        Me._LB_4.TabIndex = 32
        Me._LB_4.Text = " "
        Me._LB_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AP_TBL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(798, 460)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.CMD_UN_DCD)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me._FM_cmd_1)
        Me.Controls.Add(Me._FM_cmd_0)
        Me.Controls.Add(Me.VS1)
        Me.Controls.Add(Me._D_COD_0)
        Me.Controls.Add(Me._D_COD_1)
        Me.Controls.Add(Me._D_COD_2)
        Me.Controls.Add(Me._D_COD_3)
        Me.Controls.Add(Me._D_COD_4)
        Me.Controls.Add(Me._D_COD_5)
        Me.Controls.Add(Me._D_COD_6)
        Me.Controls.Add(Me._D_COD_7)
        Me.Controls.Add(Me._D_COD_8)
        Me.Controls.Add(Me._D_COD_9)
        Me.Controls.Add(Me._FM_cmd_2)
        Me.Controls.Add(Me._FM_cmd_3)
        Me.Controls.Add(Me._FM_cmd_4)
        Me.Controls.Add(Me._FM_cmd_5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me._SIZ_8)
        Me.Controls.Add(Me._SIZ_7)
        Me.Controls.Add(Me._SIZ_6)
        Me.Controls.Add(Me._SIZ_5)
        Me.Controls.Add(Me._SIZ_4)
        Me.Controls.Add(Me._SIZ_3)
        Me.Controls.Add(Me._SIZ_2)
        Me.Controls.Add(Me._SIZ_1)
        Me.Controls.Add(Me._SIZ_0)
        Me.Controls.Add(Me._keijo_8)
        Me.Controls.Add(Me._keijo_7)
        Me.Controls.Add(Me._keijo_6)
        Me.Controls.Add(Me._keijo_5)
        Me.Controls.Add(Me._keijo_4)
        Me.Controls.Add(Me._keijo_3)
        Me.Controls.Add(Me._keijo_2)
        Me.Controls.Add(Me._keijo_1)
        Me.Controls.Add(Me._keijo_0)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TOROKU)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(180, 193)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AP_TBL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "アパーチャ・テーブル設定"
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me.F23.ResumeLayout(False)
        Me.F22.ResumeLayout(False)
        Me.F21.ResumeLayout(False)
        Me.F21.PerformLayout()
        CType(Me._typ2_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ2_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.F24.ResumeLayout(False)
        Me.F1.ResumeLayout(False)
        CType(Me.P1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._keijo_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.keijo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.typ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.typ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._typ_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Htyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Htyp_8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TOROKU.ResumeLayout(False)
        Me.TOROKU.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
