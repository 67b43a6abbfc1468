Partial Class GBER_PRC
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GBER_PRC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F2 = New System.Windows.Forms.GroupBox
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me.F23 = New System.Windows.Forms.GroupBox
        Me._Opt3_0 = New System.Windows.Forms.RadioButton
        Me._Opt3_1 = New System.Windows.Forms.RadioButton
        Me.F22 = New System.Windows.Forms.GroupBox
        Me._Opt2_0 = New System.Windows.Forms.RadioButton
        Me._Opt2_1 = New System.Windows.Forms.RadioButton
        Me._Opt2_2 = New System.Windows.Forms.RadioButton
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
        Me._Cmd_ASCII_0 = New System.Windows.Forms.Button
        Me._Cmd_ASCII_1 = New System.Windows.Forms.Button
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
        Me.CMD_END = New System.Windows.Forms.Button
        Me.ING = New System.Windows.Forms.GroupBox
        Me.ING_FIL = New System.Windows.Forms.Label
        Me.DO_ING = New System.Windows.Forms.ProgressBar
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.NO_IN = New System.Windows.Forms.GroupBox
        Me.NOIN = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.File_EXT = New System.Windows.Forms.GroupBox
        Me.Cmd_EXT_8 = New System.Windows.Forms.Button
        Me.Cmd_EXT_7 = New System.Windows.Forms.Button
        Me.File_EXT2 = New System.Windows.Forms.GroupBox
        Me.Txt13 = New System.Windows.Forms.TextBox
        Me.Txt12 = New System.Windows.Forms.TextBox
        Me.Txt11 = New System.Windows.Forms.TextBox
        Me.Label021 = New System.Windows.Forms.Label
        Me.Label018 = New System.Windows.Forms.Label
        Me.Label017 = New System.Windows.Forms.Label
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Cmd_EXT_6 = New System.Windows.Forms.Button
        Me.Cmd_EXT_5 = New System.Windows.Forms.Button
        Me.Cmd_EXT_4 = New System.Windows.Forms.Button
        Me.Cmd_EXT_3 = New System.Windows.Forms.Button
        Me.Cmd_EXT_2 = New System.Windows.Forms.Button
        Me.Cmd_EXT_1 = New System.Windows.Forms.Button
        Me.Cmd_EXT_0 = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Label22 = New System.Windows.Forms.Label
        Me.APT_READ = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ComboBox
        Me.RinW_SW1 = New System.Windows.Forms.RadioButton
        Me.RinW_SW0 = New System.Windows.Forms.RadioButton
        Me.Auto_LAY = New System.Windows.Forms.CheckBox
        Me.CAP_SW = New System.Windows.Forms.CheckBox
        Me.LP_SW = New System.Windows.Forms.CheckBox
        Me.EXT_GBR_SW = New System.Windows.Forms.CheckBox
        Me._box_3 = New System.Windows.Forms.ComboBox
        Me._TX_IN_4 = New System.Windows.Forms.TextBox
        Me._TX_IN_3 = New System.Windows.Forms.TextBox
        Me.KARI_SW = New System.Windows.Forms.CheckBox
        Me._TX_IN_2 = New System.Windows.Forms.TextBox
        Me._TX_IN_1 = New System.Windows.Forms.TextBox
        Me._box_2 = New System.Windows.Forms.ComboBox
        Me._TX_IN_0 = New System.Windows.Forms.TextBox
        Me._box_1 = New System.Windows.Forms.ComboBox
        Me._box_0 = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me._p_9 = New System.Windows.Forms.Label
        Me._p_8 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me._p_7 = New System.Windows.Forms.Label
        Me._p_6 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me._p_4 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me._p_3 = New System.Windows.Forms.Label
        Me._p_2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._p_1 = New System.Windows.Forms.Label
        Me._p_0 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Txt0 = New System.Windows.Forms.TextBox
        Me._CMD_L_S_1 = New System.Windows.Forms.Button
        Me._CMD_L_S_0 = New System.Windows.Forms.Button
        Me.V1 = New System.Windows.Forms.VScrollBar
        Me.SOUNM = New System.Windows.Forms.ComboBox
        Me._CMD_IN_0 = New System.Windows.Forms.Button
        Me.CMD_LAY_DEL = New System.Windows.Forms.Button
        Me._CMD_IN_1 = New System.Windows.Forms.Button
        Me._CMD_L_S_2 = New System.Windows.Forms.Button
        Me.cmdDefault = New System.Windows.Forms.Button
        Me.APName = New System.Windows.Forms.Label
        Me._FIL_NM_9 = New System.Windows.Forms.Label
        Me._FIL_NM_8 = New System.Windows.Forms.Label
        Me._FIL_NM_7 = New System.Windows.Forms.Label
        Me._FIL_NM_6 = New System.Windows.Forms.Label
        Me._FIL_NM_5 = New System.Windows.Forms.Label
        Me._FIL_NM_4 = New System.Windows.Forms.Label
        Me._FIL_NM_3 = New System.Windows.Forms.Label
        Me._FIL_NM_2 = New System.Windows.Forms.Label
        Me._FIL_NM_1 = New System.Windows.Forms.Label
        Me._FIL_NM_0 = New System.Windows.Forms.Label
        Me._SNO_1 = New System.Windows.Forms.Label
        Me._S_NM_9 = New System.Windows.Forms.Label
        Me._S_NM_8 = New System.Windows.Forms.Label
        Me._S_NM_7 = New System.Windows.Forms.Label
        Me._S_NM_6 = New System.Windows.Forms.Label
        Me._S_NM_5 = New System.Windows.Forms.Label
        Me._S_NM_4 = New System.Windows.Forms.Label
        Me._S_NM_3 = New System.Windows.Forms.Label
        Me._S_NM_2 = New System.Windows.Forms.Label
        Me._S_NM_1 = New System.Windows.Forms.Label
        Me._SNO_9 = New System.Windows.Forms.Label
        Me._SNO_8 = New System.Windows.Forms.Label
        Me._SNO_7 = New System.Windows.Forms.Label
        Me._SNO_6 = New System.Windows.Forms.Label
        Me._SNO_5 = New System.Windows.Forms.Label
        Me._SNO_4 = New System.Windows.Forms.Label
        Me._SNO_3 = New System.Windows.Forms.Label
        Me._SNO_2 = New System.Windows.Forms.Label
        Me._S_NM_0 = New System.Windows.Forms.Label
        Me._SNO_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FIL_NM = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LB3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.LB4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lb2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SNO = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.S_NM = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.TX_IN = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.box = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.p = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.typ2 = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.DCode_READ = New System.Windows.Forms.Button
        Me._MIR_SW_0 = New System.Windows.Forms.Label
        Me._MIR_SW_2 = New System.Windows.Forms.Label
        Me._MIR_SW_3 = New System.Windows.Forms.Label
        Me._MIR_SW_4 = New System.Windows.Forms.Label
        Me._MIR_SW_5 = New System.Windows.Forms.Label
        Me._MIR_SW_6 = New System.Windows.Forms.Label
        Me._MIR_SW_7 = New System.Windows.Forms.Label
        Me._MIR_SW_8 = New System.Windows.Forms.Label
        Me._MIR_SW_9 = New System.Windows.Forms.Label
        Me._MIR_SW_1 = New System.Windows.Forms.Label
        Me._MIR_XY_0 = New System.Windows.Forms.Label
        Me._MIR_XY_2 = New System.Windows.Forms.Label
        Me._MIR_XY_3 = New System.Windows.Forms.Label
        Me._MIR_XY_4 = New System.Windows.Forms.Label
        Me._MIR_XY_5 = New System.Windows.Forms.Label
        Me._MIR_XY_6 = New System.Windows.Forms.Label
        Me._MIR_XY_7 = New System.Windows.Forms.Label
        Me._MIR_XY_8 = New System.Windows.Forms.Label
        Me._MIR_XY_9 = New System.Windows.Forms.Label
        Me._MIR_XY_1 = New System.Windows.Forms.Label
        Me.MIR_JIKU = New System.Windows.Forms.ListBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblFolder = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.CMD_Chenge = New System.Windows.Forms.CheckBox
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
        Me.ING.SuspendLayout()
        Me.NO_IN.SuspendLayout()
        Me.File_EXT.SuspendLayout()
        Me.File_EXT2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.FIL_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SNO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.S_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TX_IN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.box, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.typ2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'F2
        '
        Me.F2.Controls.Add(Me.Txt2)
        Me.F2.Controls.Add(Me.F23)
        Me.F2.Controls.Add(Me.F22)
        Me.F2.Controls.Add(Me.F21)
        Me.F2.Controls.Add(Me._Cmd_ASCII_0)
        Me.F2.Controls.Add(Me._Cmd_ASCII_1)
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
        Me.F2.Location = New System.Drawing.Point(529, 282)
        Me.F2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F2.Name = "F2"
        Me.F2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F2.Size = New System.Drawing.Size(499, 568)
        Me.F2.TabIndex = 105
        Me.F2.TabStop = False
        Me.F2.Visible = False
        '
        'Txt2
        '
        Me.Txt2.AcceptsReturn = True
        Me.Txt2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt2.Location = New System.Drawing.Point(447, 128)
        Me.Txt2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Txt2.MaxLength = 0
        Me.Txt2.Name = "Txt2"
        Me.Txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt2.Size = New System.Drawing.Size(26, 19)
        Me.Txt2.TabIndex = 106
        Me.Txt2.Visible = False
        '
        'F23
        '
        Me.F23.Controls.Add(Me._Opt3_0)
        Me.F23.Controls.Add(Me._Opt3_1)
        Me.F23.Location = New System.Drawing.Point(234, 370)
        Me.F23.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F23.Name = "F23"
        Me.F23.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F23.Size = New System.Drawing.Size(259, 43)
        Me.F23.TabIndex = 107
        Me.F23.TabStop = False
        Me.F23.Text = "先頭レコード"
        '
        '_Opt3_0
        '
        Me._Opt3_0.Checked = True
        Me._Opt3_0.Location = New System.Drawing.Point(6, 18)
        Me._Opt3_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt3_0.Name = "_Opt3_0"
        Me._Opt3_0.Size = New System.Drawing.Size(108, 17)
        Me._Opt3_0.TabIndex = 108
        Me._Opt3_0.TabStop = True
        Me._Opt3_0.Text = "読む"
        '
        '_Opt3_1
        '
        Me._Opt3_1.Location = New System.Drawing.Point(114, 18)
        Me._Opt3_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt3_1.Name = "_Opt3_1"
        Me._Opt3_1.Size = New System.Drawing.Size(125, 17)
        Me._Opt3_1.TabIndex = 109
        Me._Opt3_1.Text = "読まない"
        '
        'F22
        '
        Me.F22.Controls.Add(Me._Opt2_0)
        Me.F22.Controls.Add(Me._Opt2_1)
        Me.F22.Controls.Add(Me._Opt2_2)
        Me.F22.Location = New System.Drawing.Point(4, 368)
        Me.F22.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F22.Name = "F22"
        Me.F22.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F22.Size = New System.Drawing.Size(211, 41)
        Me.F22.TabIndex = 110
        Me.F22.TabStop = False
        Me.F22.Text = "単位"
        '
        '_Opt2_0
        '
        Me._Opt2_0.Checked = True
        Me._Opt2_0.Location = New System.Drawing.Point(4, 12)
        Me._Opt2_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_0.Name = "_Opt2_0"
        Me._Opt2_0.Size = New System.Drawing.Size(44, 21)
        Me._Opt2_0.TabIndex = 111
        Me._Opt2_0.TabStop = True
        Me._Opt2_0.Text = "mm"
        '
        '_Opt2_1
        '
        Me._Opt2_1.Location = New System.Drawing.Point(70, 15)
        Me._Opt2_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_1.Name = "_Opt2_1"
        Me._Opt2_1.Size = New System.Drawing.Size(60, 15)
        Me._Opt2_1.TabIndex = 112
        Me._Opt2_1.Text = "inch"
        '
        '_Opt2_2
        '
        Me._Opt2_2.Location = New System.Drawing.Point(137, 13)
        Me._Opt2_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt2_2.Name = "_Opt2_2"
        Me._Opt2_2.Size = New System.Drawing.Size(70, 19)
        Me._Opt2_2.TabIndex = 113
        Me._Opt2_2.Text = "mil"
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
        Me.F21.Location = New System.Drawing.Point(3, 186)
        Me.F21.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F21.Name = "F21"
        Me.F21.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F21.Size = New System.Drawing.Size(490, 177)
        Me.F21.TabIndex = 114
        Me.F21.TabStop = False
        '
        'Txt3
        '
        Me.Txt3.AcceptsReturn = True
        Me.Txt3.BackColor = System.Drawing.SystemColors.Window
        Me.Txt3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt3.Location = New System.Drawing.Point(268, 152)
        Me.Txt3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Txt3.MaxLength = 0
        Me.Txt3.Name = "Txt3"
        Me.Txt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt3.Size = New System.Drawing.Size(188, 19)
        Me.Txt3.TabIndex = 115
        Me.Txt3.Visible = False
        '
        '_LB3_8
        '
        Me._LB3_8.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_8, CType(8, Short))
        Me._LB3_8.Location = New System.Drawing.Point(22, 30)
        Me._LB3_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_8.Name = "_LB3_8"
        Me._LB3_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_8.Size = New System.Drawing.Size(448, 15)
        Me._LB3_8.TabIndex = 144
        Me._LB3_8.Text = "カンマで区切ると複数設定できます。　例） ROUND , circle"
        Me._LB3_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Lb2_6
        '
        Me._Lb2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_6, CType(6, Short))
        Me._Lb2_6.Location = New System.Drawing.Point(283, 116)
        Me._Lb2_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_6.Name = "_Lb2_6"
        Me._Lb2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_6.Size = New System.Drawing.Size(187, 19)
        Me._Lb2_6.TabIndex = 122
        Me._Lb2_6.Text = "THERMAL"
        '
        '_Lb2_5
        '
        Me._Lb2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_5, CType(5, Short))
        Me._Lb2_5.Location = New System.Drawing.Point(283, 84)
        Me._Lb2_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_5.Name = "_Lb2_5"
        Me._Lb2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_5.Size = New System.Drawing.Size(187, 19)
        Me._Lb2_5.TabIndex = 121
        Me._Lb2_5.Text = "THERMAL3"
        '
        '_Lb2_4
        '
        Me._Lb2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_4, CType(4, Short))
        Me._Lb2_4.Location = New System.Drawing.Point(283, 52)
        Me._Lb2_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_4.Name = "_Lb2_4"
        Me._Lb2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_4.Size = New System.Drawing.Size(187, 19)
        Me._Lb2_4.TabIndex = 120
        Me._Lb2_4.Text = "CUT"
        '
        '_Lb2_3
        '
        Me._Lb2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_3, CType(3, Short))
        Me._Lb2_3.Location = New System.Drawing.Point(20, 148)
        Me._Lb2_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_3.Name = "_Lb2_3"
        Me._Lb2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_3.Size = New System.Drawing.Size(189, 19)
        Me._Lb2_3.TabIndex = 119
        Me._Lb2_3.Text = "OVAL"
        '
        '_Lb2_2
        '
        Me._Lb2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_2, CType(2, Short))
        Me._Lb2_2.Location = New System.Drawing.Point(20, 116)
        Me._Lb2_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_2.Name = "_Lb2_2"
        Me._Lb2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_2.Size = New System.Drawing.Size(189, 19)
        Me._Lb2_2.TabIndex = 118
        Me._Lb2_2.Text = "THERMAL2"
        '
        '_Lb2_1
        '
        Me._Lb2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_1, CType(1, Short))
        Me._Lb2_1.Location = New System.Drawing.Point(20, 84)
        Me._Lb2_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_1.Name = "_Lb2_1"
        Me._Lb2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_1.Size = New System.Drawing.Size(189, 19)
        Me._Lb2_1.TabIndex = 117
        Me._Lb2_1.Text = "SQUARE"
        '
        '_Lb2_0
        '
        Me._Lb2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Lb2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lb2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lb2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lb2.SetIndex(Me._Lb2_0, CType(0, Short))
        Me._Lb2_0.Location = New System.Drawing.Point(20, 52)
        Me._Lb2_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Lb2_0.Name = "_Lb2_0"
        Me._Lb2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lb2_0.Size = New System.Drawing.Size(189, 19)
        Me._Lb2_0.TabIndex = 116
        Me._Lb2_0.Text = "ROUND"
        '
        '_typ2_6
        '
        Me._typ2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_6.Image = CType(resources.GetObject("_typ2_6.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_6, CType(6, Short))
        Me._typ2_6.Location = New System.Drawing.Point(268, 116)
        Me._typ2_6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_6.Name = "_typ2_6"
        Me._typ2_6.Size = New System.Drawing.Size(16, 21)
        Me._typ2_6.TabIndex = 145
        Me._typ2_6.TabStop = False
        '
        '_typ2_5
        '
        Me._typ2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_5.Image = CType(resources.GetObject("_typ2_5.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_5, CType(5, Short))
        Me._typ2_5.Location = New System.Drawing.Point(268, 84)
        Me._typ2_5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_5.Name = "_typ2_5"
        Me._typ2_5.Size = New System.Drawing.Size(16, 21)
        Me._typ2_5.TabIndex = 146
        Me._typ2_5.TabStop = False
        '
        '_typ2_4
        '
        Me._typ2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_4.Image = CType(resources.GetObject("_typ2_4.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_4, CType(4, Short))
        Me._typ2_4.Location = New System.Drawing.Point(268, 52)
        Me._typ2_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_4.Name = "_typ2_4"
        Me._typ2_4.Size = New System.Drawing.Size(16, 21)
        Me._typ2_4.TabIndex = 147
        Me._typ2_4.TabStop = False
        '
        '_typ2_3
        '
        Me._typ2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_3.Image = CType(resources.GetObject("_typ2_3.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_3, CType(3, Short))
        Me._typ2_3.Location = New System.Drawing.Point(4, 148)
        Me._typ2_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_3.Name = "_typ2_3"
        Me._typ2_3.Size = New System.Drawing.Size(16, 21)
        Me._typ2_3.TabIndex = 148
        Me._typ2_3.TabStop = False
        '
        '_typ2_2
        '
        Me._typ2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_2.Image = CType(resources.GetObject("_typ2_2.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_2, CType(2, Short))
        Me._typ2_2.Location = New System.Drawing.Point(4, 116)
        Me._typ2_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_2.Name = "_typ2_2"
        Me._typ2_2.Size = New System.Drawing.Size(16, 21)
        Me._typ2_2.TabIndex = 149
        Me._typ2_2.TabStop = False
        '
        '_typ2_1
        '
        Me._typ2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_1.Image = CType(resources.GetObject("_typ2_1.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_1, CType(1, Short))
        Me._typ2_1.Location = New System.Drawing.Point(4, 84)
        Me._typ2_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_1.Name = "_typ2_1"
        Me._typ2_1.Size = New System.Drawing.Size(16, 21)
        Me._typ2_1.TabIndex = 150
        Me._typ2_1.TabStop = False
        '
        '_typ2_0
        '
        Me._typ2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._typ2_0.Image = CType(resources.GetObject("_typ2_0.Image"), System.Drawing.Image)
        Me.typ2.SetIndex(Me._typ2_0, CType(0, Short))
        Me._typ2_0.Location = New System.Drawing.Point(4, 52)
        Me._typ2_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._typ2_0.Name = "_typ2_0"
        Me._typ2_0.Size = New System.Drawing.Size(16, 21)
        Me._typ2_0.TabIndex = 151
        Me._typ2_0.TabStop = False
        '
        '_Cmd_ASCII_0
        '
        Me._Cmd_ASCII_0.Location = New System.Drawing.Point(133, 438)
        Me._Cmd_ASCII_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Cmd_ASCII_0.Name = "_Cmd_ASCII_0"
        Me._Cmd_ASCII_0.Size = New System.Drawing.Size(107, 25)
        Me._Cmd_ASCII_0.TabIndex = 123
        Me._Cmd_ASCII_0.Text = "実　行"
        '
        '_Cmd_ASCII_1
        '
        Me._Cmd_ASCII_1.Location = New System.Drawing.Point(320, 438)
        Me._Cmd_ASCII_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Cmd_ASCII_1.Name = "_Cmd_ASCII_1"
        Me._Cmd_ASCII_1.Size = New System.Drawing.Size(92, 25)
        Me._Cmd_ASCII_1.TabIndex = 124
        Me._Cmd_ASCII_1.Text = "キャンセル"
        '
        'F24
        '
        Me.F24.Controls.Add(Me._Opt4_0)
        Me.F24.Controls.Add(Me._Opt4_1)
        Me.F24.Location = New System.Drawing.Point(78, 138)
        Me.F24.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F24.Name = "F24"
        Me.F24.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.F24.Size = New System.Drawing.Size(309, 39)
        Me.F24.TabIndex = 147
        Me.F24.TabStop = False
        Me.F24.Text = "区切り記号"
        '
        '_Opt4_0
        '
        Me._Opt4_0.Checked = True
        Me._Opt4_0.Location = New System.Drawing.Point(6, 18)
        Me._Opt4_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt4_0.Name = "_Opt4_0"
        Me._Opt4_0.Size = New System.Drawing.Size(136, 17)
        Me._Opt4_0.TabIndex = 148
        Me._Opt4_0.TabStop = True
        Me._Opt4_0.Text = "カンマ区切り"
        '
        '_Opt4_1
        '
        Me._Opt4_1.Location = New System.Drawing.Point(153, 18)
        Me._Opt4_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._Opt4_1.Name = "_Opt4_1"
        Me._Opt4_1.Size = New System.Drawing.Size(140, 17)
        Me._Opt4_1.TabIndex = 149
        Me._Opt4_1.Text = "スペース区切り"
        '
        '_Label6_1
        '
        Me._Label6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_1.Location = New System.Drawing.Point(4, 46)
        Me._Label6_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(130, 15)
        Me._Label6_1.TabIndex = 141
        Me._Label6_1.Text = "先頭レコード"
        '
        '_Label6_0
        '
        Me._Label6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(3, 22)
        Me._Label6_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(43, 15)
        Me._Label6_0.TabIndex = 140
        Me._Label6_0.Text = "ファイル:"
        '
        '_LB4_4
        '
        Me._LB4_4.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_4, CType(4, Short))
        Me._LB4_4.Location = New System.Drawing.Point(397, 112)
        Me._LB4_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_4.Name = "_LB4_4"
        Me._LB4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_4.Size = New System.Drawing.Size(25, 19)
        Me._LB4_4.TabIndex = 139
        Me._LB4_4.Text = "5"
        Me._LB4_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_LB4_3
        '
        Me._LB4_3.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_3, CType(3, Short))
        Me._LB4_3.Location = New System.Drawing.Point(307, 109)
        Me._LB4_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_3.Name = "_LB4_3"
        Me._LB4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_3.Size = New System.Drawing.Size(25, 19)
        Me._LB4_3.TabIndex = 138
        Me._LB4_3.Text = "4"
        Me._LB4_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_LB4_2
        '
        Me._LB4_2.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_2, CType(2, Short))
        Me._LB4_2.Location = New System.Drawing.Point(213, 109)
        Me._LB4_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_2.Name = "_LB4_2"
        Me._LB4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_2.Size = New System.Drawing.Size(25, 19)
        Me._LB4_2.TabIndex = 137
        Me._LB4_2.Text = "3"
        Me._LB4_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_LB4_1
        '
        Me._LB4_1.BackColor = System.Drawing.SystemColors.Control
        Me._LB4_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._LB4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB4.SetIndex(Me._LB4_1, CType(1, Short))
        Me._LB4_1.Location = New System.Drawing.Point(130, 108)
        Me._LB4_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB4_1.Name = "_LB4_1"
        Me._LB4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB4_1.Size = New System.Drawing.Size(25, 19)
        Me._LB4_1.TabIndex = 136
        Me._LB4_1.Text = "2"
        Me._LB4_1.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me._LB4_0.TabIndex = 135
        Me._LB4_0.Text = "1"
        Me._LB4_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_LB3_7
        '
        Me._LB3_7.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_7, CType(7, Short))
        Me._LB3_7.Location = New System.Drawing.Point(280, 93)
        Me._LB3_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_7.Name = "_LB3_7"
        Me._LB3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_7.Size = New System.Drawing.Size(91, 15)
        Me._LB3_7.TabIndex = 134
        Me._LB3_7.Text = "(内径)"
        Me._LB3_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_6
        '
        Me._LB3_6.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_6, CType(6, Short))
        Me._LB3_6.Location = New System.Drawing.Point(183, 93)
        Me._LB3_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_6.Name = "_LB3_6"
        Me._LB3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_6.Size = New System.Drawing.Size(95, 15)
        Me._LB3_6.TabIndex = 133
        Me._LB3_6.Text = "(外径)"
        Me._LB3_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_5
        '
        Me._LB3_5.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_5, CType(5, Short))
        Me._LB3_5.Location = New System.Drawing.Point(3, 114)
        Me._LB3_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_5.Name = "_LB3_5"
        Me._LB3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_5.Size = New System.Drawing.Size(45, 15)
        Me._LB3_5.TabIndex = 132
        Me._LB3_5.Text = "列"
        Me._LB3_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_LB3_4
        '
        Me._LB3_4.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_4, CType(4, Short))
        Me._LB3_4.Location = New System.Drawing.Point(375, 96)
        Me._LB3_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_4.Name = "_LB3_4"
        Me._LB3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_4.Size = New System.Drawing.Size(98, 15)
        Me._LB3_4.TabIndex = 131
        Me._LB3_4.Text = "(スリット径)"
        Me._LB3_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_3
        '
        Me._LB3_3.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_3, CType(3, Short))
        Me._LB3_3.Location = New System.Drawing.Point(278, 81)
        Me._LB3_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_3.Name = "_LB3_3"
        Me._LB3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_3.Size = New System.Drawing.Size(83, 15)
        Me._LB3_3.TabIndex = 130
        Me._LB3_3.Text = "縦幅"
        Me._LB3_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_2
        '
        Me._LB3_2.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_2, CType(2, Short))
        Me._LB3_2.Location = New System.Drawing.Point(190, 81)
        Me._LB3_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_2.Name = "_LB3_2"
        Me._LB3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_2.Size = New System.Drawing.Size(75, 15)
        Me._LB3_2.TabIndex = 129
        Me._LB3_2.Text = "横幅"
        Me._LB3_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_1
        '
        Me._LB3_1.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_1, CType(1, Short))
        Me._LB3_1.Location = New System.Drawing.Point(118, 84)
        Me._LB3_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_1.Name = "_LB3_1"
        Me._LB3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_1.Size = New System.Drawing.Size(61, 15)
        Me._LB3_1.TabIndex = 128
        Me._LB3_1.Text = "形状"
        Me._LB3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_LB3_0
        '
        Me._LB3_0.BackColor = System.Drawing.SystemColors.Control
        Me._LB3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LB3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB3.SetIndex(Me._LB3_0, CType(0, Short))
        Me._LB3_0.Location = New System.Drawing.Point(39, 88)
        Me._LB3_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._LB3_0.Name = "_LB3_0"
        Me._LB3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LB3_0.Size = New System.Drawing.Size(61, 13)
        Me._LB3_0.TabIndex = 127
        Me._LB3_0.Text = "Dコード"
        Me._LB3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(6, 61)
        Me._Label5_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(491, 15)
        Me._Label5_1.TabIndex = 126
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(61, 22)
        Me._Label5_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(432, 15)
        Me._Label5_0.TabIndex = 125
        '
        'CMD_END
        '
        Me.CMD_END.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CMD_END.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_END.Location = New System.Drawing.Point(404, 543)
        Me.CMD_END.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CMD_END.Name = "CMD_END"
        Me.CMD_END.Size = New System.Drawing.Size(95, 25)
        Me.CMD_END.TabIndex = 1
        Me.CMD_END.Text = "キャンセル"
        Me.CMD_END.UseVisualStyleBackColor = True
        '
        'ING
        '
        Me.ING.BackColor = System.Drawing.SystemColors.Control
        Me.ING.Controls.Add(Me.ING_FIL)
        Me.ING.Controls.Add(Me.DO_ING)
        Me.ING.Controls.Add(Me.Label14)
        Me.ING.Controls.Add(Me.Label9)
        Me.ING.Controls.Add(Me.NO_IN)
        Me.ING.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ING.Location = New System.Drawing.Point(9, 70)
        Me.ING.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ING.Name = "ING"
        Me.ING.Padding = New System.Windows.Forms.Padding(0)
        Me.ING.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ING.Size = New System.Drawing.Size(281, 85)
        Me.ING.TabIndex = 81
        Me.ING.TabStop = False
        Me.ING.Text = "ガーバー処理  実行中！"
        Me.ING.Visible = False
        '
        'ING_FIL
        '
        Me.ING_FIL.AutoSize = True
        Me.ING_FIL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ING_FIL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ING_FIL.Cursor = System.Windows.Forms.Cursors.Default
        Me.ING_FIL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ING_FIL.Location = New System.Drawing.Point(9, 37)
        Me.ING_FIL.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ING_FIL.Name = "ING_FIL"
        Me.ING_FIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ING_FIL.Size = New System.Drawing.Size(111, 14)
        Me.ING_FIL.TabIndex = 103
        Me.ING_FIL.Text = "                          "
        Me.ING_FIL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DO_ING
        '
        Me.DO_ING.Location = New System.Drawing.Point(9, 54)
        Me.DO_ING.Name = "DO_ING"
        Me.DO_ING.Size = New System.Drawing.Size(262, 23)
        Me.DO_ING.Step = 1
        Me.DO_ING.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.DO_ING.TabIndex = 103
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(96, 20)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(70, 17)
        Me.Label14.TabIndex = 100
        Me.Label14.Text = "拡張ガーバー"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(12, 20)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(91, 17)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "処理中ファイル名"
        '
        'NO_IN
        '
        Me.NO_IN.Controls.Add(Me.NOIN)
        Me.NO_IN.Controls.Add(Me.Label8)
        Me.NO_IN.Location = New System.Drawing.Point(220, 15)
        Me.NO_IN.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.NO_IN.Name = "NO_IN"
        Me.NO_IN.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.NO_IN.Size = New System.Drawing.Size(79, 49)
        Me.NO_IN.TabIndex = 78
        Me.NO_IN.TabStop = False
        Me.NO_IN.Visible = False
        '
        'NOIN
        '
        Me.NOIN.AcceptsReturn = True
        Me.NOIN.BackColor = System.Drawing.SystemColors.Window
        Me.NOIN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NOIN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NOIN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NOIN.Location = New System.Drawing.Point(6, 24)
        Me.NOIN.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.NOIN.MaxLength = 0
        Me.NOIN.Name = "NOIN"
        Me.NOIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NOIN.Size = New System.Drawing.Size(26, 19)
        Me.NOIN.TabIndex = 79
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(36, 24)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(31, 17)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "１～Ｎ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'File_EXT
        '
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_8)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_7)
        Me.File_EXT.Controls.Add(Me.File_EXT2)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_6)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_5)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_4)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_3)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_2)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_1)
        Me.File_EXT.Controls.Add(Me.Cmd_EXT_0)
        Me.File_EXT.Controls.Add(Me.ListView1)
        Me.File_EXT.Controls.Add(Me.Label22)
        Me.File_EXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.File_EXT.Location = New System.Drawing.Point(634, 217)
        Me.File_EXT.Name = "File_EXT"
        Me.File_EXT.Size = New System.Drawing.Size(499, 569)
        Me.File_EXT.TabIndex = 154
        Me.File_EXT.TabStop = False
        Me.File_EXT.Text = "ファイル名や拡張子から論理層の割り当て"
        Me.File_EXT.Visible = False
        '
        'Cmd_EXT_8
        '
        Me.Cmd_EXT_8.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_8.Location = New System.Drawing.Point(332, 72)
        Me.Cmd_EXT_8.Name = "Cmd_EXT_8"
        Me.Cmd_EXT_8.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_8.TabIndex = 11
        Me.Cmd_EXT_8.Text = "削除"
        Me.Cmd_EXT_8.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_7
        '
        Me.Cmd_EXT_7.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_7.Location = New System.Drawing.Point(332, 38)
        Me.Cmd_EXT_7.Name = "Cmd_EXT_7"
        Me.Cmd_EXT_7.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_7.TabIndex = 10
        Me.Cmd_EXT_7.Text = "変更"
        Me.Cmd_EXT_7.UseVisualStyleBackColor = False
        '
        'File_EXT2
        '
        Me.File_EXT2.Controls.Add(Me.Txt13)
        Me.File_EXT2.Controls.Add(Me.Txt12)
        Me.File_EXT2.Controls.Add(Me.Txt11)
        Me.File_EXT2.Controls.Add(Me.Label021)
        Me.File_EXT2.Controls.Add(Me.Label018)
        Me.File_EXT2.Controls.Add(Me.Label017)
        Me.File_EXT2.Controls.Add(Me.Command2)
        Me.File_EXT2.Controls.Add(Me.Command1)
        Me.File_EXT2.Location = New System.Drawing.Point(202, 13)
        Me.File_EXT2.Name = "File_EXT2"
        Me.File_EXT2.Size = New System.Drawing.Size(298, 98)
        Me.File_EXT2.TabIndex = 9
        Me.File_EXT2.TabStop = False
        Me.File_EXT2.Visible = False
        '
        'Txt13
        '
        Me.Txt13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt13.Location = New System.Drawing.Point(233, 35)
        Me.Txt13.Name = "Txt13"
        Me.Txt13.Size = New System.Drawing.Size(53, 23)
        Me.Txt13.TabIndex = 8
        '
        'Txt12
        '
        Me.Txt12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt12.Location = New System.Drawing.Point(70, 35)
        Me.Txt12.Name = "Txt12"
        Me.Txt12.Size = New System.Drawing.Size(157, 23)
        Me.Txt12.TabIndex = 7
        '
        'Txt11
        '
        Me.Txt11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt11.Location = New System.Drawing.Point(11, 35)
        Me.Txt11.Name = "Txt11"
        Me.Txt11.Size = New System.Drawing.Size(53, 23)
        Me.Txt11.TabIndex = 6
        '
        'Label021
        '
        Me.Label021.AutoSize = True
        Me.Label021.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label021.Location = New System.Drawing.Point(233, 17)
        Me.Label021.Name = "Label021"
        Me.Label021.Size = New System.Drawing.Size(46, 13)
        Me.Label021.TabIndex = 4
        Me.Label021.Text = "拡張子"
        '
        'Label018
        '
        Me.Label018.AutoSize = True
        Me.Label018.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label018.Location = New System.Drawing.Point(114, 17)
        Me.Label018.Name = "Label018"
        Me.Label018.Size = New System.Drawing.Size(57, 13)
        Me.Label018.TabIndex = 3
        Me.Label018.Text = "ファイル名"
        '
        'Label017
        '
        Me.Label017.AutoSize = True
        Me.Label017.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label017.Location = New System.Drawing.Point(12, 15)
        Me.Label017.Name = "Label017"
        Me.Label017.Size = New System.Drawing.Size(46, 13)
        Me.Label017.TabIndex = 2
        Me.Label017.Text = "層番号"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command2.Location = New System.Drawing.Point(187, 67)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(98, 25)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "設定"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command1.Location = New System.Drawing.Point(14, 67)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(98, 25)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "キャンセル"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_6
        '
        Me.Cmd_EXT_6.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_6.Location = New System.Drawing.Point(331, 158)
        Me.Cmd_EXT_6.Name = "Cmd_EXT_6"
        Me.Cmd_EXT_6.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_6.TabIndex = 8
        Me.Cmd_EXT_6.Text = "前画面より作成"
        Me.Cmd_EXT_6.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_5
        '
        Me.Cmd_EXT_5.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_5.Location = New System.Drawing.Point(328, 365)
        Me.Cmd_EXT_5.Name = "Cmd_EXT_5"
        Me.Cmd_EXT_5.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_5.TabIndex = 7
        Me.Cmd_EXT_5.Text = "ファイル名で実行"
        Me.Cmd_EXT_5.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_4
        '
        Me.Cmd_EXT_4.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_4.Location = New System.Drawing.Point(329, 406)
        Me.Cmd_EXT_4.Name = "Cmd_EXT_4"
        Me.Cmd_EXT_4.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_4.TabIndex = 6
        Me.Cmd_EXT_4.Text = "拡張子で実行"
        Me.Cmd_EXT_4.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_3
        '
        Me.Cmd_EXT_3.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_3.Location = New System.Drawing.Point(175, 445)
        Me.Cmd_EXT_3.Name = "Cmd_EXT_3"
        Me.Cmd_EXT_3.Size = New System.Drawing.Size(130, 28)
        Me.Cmd_EXT_3.TabIndex = 5
        Me.Cmd_EXT_3.Text = "パラメータ保存"
        Me.Cmd_EXT_3.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_2
        '
        Me.Cmd_EXT_2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_2.Location = New System.Drawing.Point(14, 445)
        Me.Cmd_EXT_2.Name = "Cmd_EXT_2"
        Me.Cmd_EXT_2.Size = New System.Drawing.Size(127, 28)
        Me.Cmd_EXT_2.TabIndex = 4
        Me.Cmd_EXT_2.Text = "パラメータ読込"
        Me.Cmd_EXT_2.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_1
        '
        Me.Cmd_EXT_1.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_1.Location = New System.Drawing.Point(331, 117)
        Me.Cmd_EXT_1.Name = "Cmd_EXT_1"
        Me.Cmd_EXT_1.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_1.TabIndex = 3
        Me.Cmd_EXT_1.Text = "追加"
        Me.Cmd_EXT_1.UseVisualStyleBackColor = False
        '
        'Cmd_EXT_0
        '
        Me.Cmd_EXT_0.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EXT_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd_EXT_0.Location = New System.Drawing.Point(330, 445)
        Me.Cmd_EXT_0.Name = "Cmd_EXT_0"
        Me.Cmd_EXT_0.Size = New System.Drawing.Size(122, 28)
        Me.Cmd_EXT_0.TabIndex = 2
        Me.Cmd_EXT_0.Text = "終　了"
        Me.Cmd_EXT_0.UseVisualStyleBackColor = False
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Control
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(14, 39)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(305, 400)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "層番号"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ファイル名"
        Me.ColumnHeader2.Width = 142
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "拡張子"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(241, 12)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "層番号をクリック後に[変更]や[削除]ボタンをクリック"
        '
        'APT_READ
        '
        Me.APT_READ.BackColor = System.Drawing.SystemColors.Control
        Me.APT_READ.Cursor = System.Windows.Forms.Cursors.Default
        Me.APT_READ.Enabled = False
        Me.APT_READ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.APT_READ.Location = New System.Drawing.Point(10, 485)
        Me.APT_READ.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.APT_READ.Name = "APT_READ"
        Me.APT_READ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.APT_READ.Size = New System.Drawing.Size(95, 25)
        Me.APT_READ.TabIndex = 62
        Me.APT_READ.Text = "アパーチャ読込"
        Me.APT_READ.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Frame1.Controls.Add(Me.GroupBox1)
        Me.Frame1.Controls.Add(Me.Auto_LAY)
        Me.Frame1.Controls.Add(Me.CAP_SW)
        Me.Frame1.Controls.Add(Me.LP_SW)
        Me.Frame1.Controls.Add(Me.EXT_GBR_SW)
        Me.Frame1.Controls.Add(Me._box_3)
        Me.Frame1.Controls.Add(Me._TX_IN_4)
        Me.Frame1.Controls.Add(Me._TX_IN_3)
        Me.Frame1.Controls.Add(Me.KARI_SW)
        Me.Frame1.Controls.Add(Me._TX_IN_2)
        Me.Frame1.Controls.Add(Me._TX_IN_1)
        Me.Frame1.Controls.Add(Me._box_2)
        Me.Frame1.Controls.Add(Me._TX_IN_0)
        Me.Frame1.Controls.Add(Me._box_1)
        Me.Frame1.Controls.Add(Me._box_0)
        Me.Frame1.Controls.Add(Me.Label55)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label66)
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me._p_9)
        Me.Frame1.Controls.Add(Me._p_8)
        Me.Frame1.Controls.Add(Me.Label16)
        Me.Frame1.Controls.Add(Me._p_7)
        Me.Frame1.Controls.Add(Me._p_6)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Controls.Add(Me._p_4)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me._p_3)
        Me.Frame1.Controls.Add(Me._p_2)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me._p_1)
        Me.Frame1.Controls.Add(Me._p_0)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 248)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(488, 236)
        Me.Frame1.TabIndex = 38
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "  ガーバー・フォーマット 情 報  "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Controls.Add(Me.RinW_SW1)
        Me.GroupBox1.Controls.Add(Me.RinW_SW0)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 187)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(479, 38)
        Me.GroupBox1.TabIndex = 149
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "輪郭線幅"
        '
        'ListBox1
        '
        Me.ListBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(366, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(84, 20)
        Me.ListBox1.TabIndex = 156
        '
        'RinW_SW1
        '
        Me.RinW_SW1.AutoSize = True
        Me.RinW_SW1.Location = New System.Drawing.Point(173, 12)
        Me.RinW_SW1.Name = "RinW_SW1"
        Me.RinW_SW1.Size = New System.Drawing.Size(127, 16)
        Me.RinW_SW1.TabIndex = 1
        Me.RinW_SW1.Text = "登録上の線幅で作成"
        Me.RinW_SW1.UseVisualStyleBackColor = True
        '
        'RinW_SW0
        '
        Me.RinW_SW0.AutoSize = True
        Me.RinW_SW0.Checked = True
        Me.RinW_SW0.Location = New System.Drawing.Point(13, 12)
        Me.RinW_SW0.Name = "RinW_SW0"
        Me.RinW_SW0.Size = New System.Drawing.Size(101, 16)
        Me.RinW_SW0.TabIndex = 0
        Me.RinW_SW0.TabStop = True
        Me.RinW_SW0.Text = "0.001mmで作成"
        Me.RinW_SW0.UseVisualStyleBackColor = True
        '
        'Auto_LAY
        '
        Me.Auto_LAY.AutoSize = True
        Me.Auto_LAY.Checked = True
        Me.Auto_LAY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Auto_LAY.Location = New System.Drawing.Point(290, 154)
        Me.Auto_LAY.Name = "Auto_LAY"
        Me.Auto_LAY.Size = New System.Drawing.Size(84, 16)
        Me.Auto_LAY.TabIndex = 148
        Me.Auto_LAY.Text = "自動層割当"
        Me.Auto_LAY.UseVisualStyleBackColor = True
        '
        'CAP_SW
        '
        Me.CAP_SW.AutoSize = True
        Me.CAP_SW.Location = New System.Drawing.Point(290, 171)
        Me.CAP_SW.Name = "CAP_SW"
        Me.CAP_SW.Size = New System.Drawing.Size(130, 16)
        Me.CAP_SW.TabIndex = 147
        Me.CAP_SW.Text = "カスタムアパーチャ置換"
        Me.CAP_SW.UseVisualStyleBackColor = True
        '
        'LP_SW
        '
        Me.LP_SW.Location = New System.Drawing.Point(6, 170)
        Me.LP_SW.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.LP_SW.Name = "LP_SW"
        Me.LP_SW.Size = New System.Drawing.Size(235, 17)
        Me.LP_SW.TabIndex = 146
        Me.LP_SW.Text = "クリアーデータ(%LPC*%)は入力しない"
        '
        'EXT_GBR_SW
        '
        Me.EXT_GBR_SW.Location = New System.Drawing.Point(6, 153)
        Me.EXT_GBR_SW.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.EXT_GBR_SW.Name = "EXT_GBR_SW"
        Me.EXT_GBR_SW.Size = New System.Drawing.Size(283, 15)
        Me.EXT_GBR_SW.TabIndex = 145
        Me.EXT_GBR_SW.Text = "拡張ガーバーのDコードは既存のDコードに合わせる。"
        '
        '_box_3
        '
        Me._box_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_3, CType(3, Short))
        Me._box_3.Location = New System.Drawing.Point(311, 34)
        Me._box_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._box_3.Name = "_box_3"
        Me._box_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_3.Size = New System.Drawing.Size(41, 20)
        Me._box_3.TabIndex = 98
        Me._box_3.Text = "CR"
        '
        '_TX_IN_4
        '
        Me._TX_IN_4.AcceptsReturn = True
        Me._TX_IN_4.BackColor = System.Drawing.Color.White
        Me._TX_IN_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_4, CType(4, Short))
        Me._TX_IN_4.Location = New System.Drawing.Point(278, 129)
        Me._TX_IN_4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._TX_IN_4.MaxLength = 0
        Me._TX_IN_4.Name = "_TX_IN_4"
        Me._TX_IN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_4.Size = New System.Drawing.Size(71, 19)
        Me._TX_IN_4.TabIndex = 85
        Me._TX_IN_4.Text = "0.0"
        Me._TX_IN_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_TX_IN_3
        '
        Me._TX_IN_3.AcceptsReturn = True
        Me._TX_IN_3.BackColor = System.Drawing.Color.White
        Me._TX_IN_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_3, CType(3, Short))
        Me._TX_IN_3.Location = New System.Drawing.Point(209, 129)
        Me._TX_IN_3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._TX_IN_3.MaxLength = 0
        Me._TX_IN_3.Name = "_TX_IN_3"
        Me._TX_IN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_3.Size = New System.Drawing.Size(70, 19)
        Me._TX_IN_3.TabIndex = 84
        Me._TX_IN_3.Text = "0.0"
        Me._TX_IN_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'KARI_SW
        '
        Me.KARI_SW.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.KARI_SW.Checked = True
        Me.KARI_SW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KARI_SW.Cursor = System.Windows.Forms.Cursors.Default
        Me.KARI_SW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KARI_SW.Location = New System.Drawing.Point(266, 65)
        Me.KARI_SW.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.KARI_SW.Name = "KARI_SW"
        Me.KARI_SW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.KARI_SW.Size = New System.Drawing.Size(67, 18)
        Me.KARI_SW.TabIndex = 67
        Me.KARI_SW.TabStop = False
        Me.KARI_SW.Text = "仮原点有効"
        Me.KARI_SW.UseVisualStyleBackColor = False
        '
        '_TX_IN_2
        '
        Me._TX_IN_2.AcceptsReturn = True
        Me._TX_IN_2.BackColor = System.Drawing.Color.White
        Me._TX_IN_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_2, CType(2, Short))
        Me._TX_IN_2.Location = New System.Drawing.Point(308, 88)
        Me._TX_IN_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._TX_IN_2.MaxLength = 0
        Me._TX_IN_2.Name = "_TX_IN_2"
        Me._TX_IN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_2.Size = New System.Drawing.Size(41, 19)
        Me._TX_IN_2.TabIndex = 64
        Me._TX_IN_2.Text = "1.0"
        Me._TX_IN_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_TX_IN_1
        '
        Me._TX_IN_1.AcceptsReturn = True
        Me._TX_IN_1.BackColor = System.Drawing.Color.White
        Me._TX_IN_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_1, CType(1, Short))
        Me._TX_IN_1.Location = New System.Drawing.Point(251, 88)
        Me._TX_IN_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._TX_IN_1.MaxLength = 0
        Me._TX_IN_1.Name = "_TX_IN_1"
        Me._TX_IN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_1.Size = New System.Drawing.Size(41, 19)
        Me._TX_IN_1.TabIndex = 63
        Me._TX_IN_1.Text = "1.0"
        Me._TX_IN_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_box_2
        '
        Me._box_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_2, CType(2, Short))
        Me._box_2.Location = New System.Drawing.Point(266, 34)
        Me._box_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._box_2.Name = "_box_2"
        Me._box_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_2.Size = New System.Drawing.Size(47, 20)
        Me._box_2.TabIndex = 61
        Me._box_2.Text = " M03"
        '
        '_TX_IN_0
        '
        Me._TX_IN_0.AcceptsReturn = True
        Me._TX_IN_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._TX_IN_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TX_IN_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TX_IN_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TX_IN.SetIndex(Me._TX_IN_0, CType(0, Short))
        Me._TX_IN_0.Location = New System.Drawing.Point(244, 64)
        Me._TX_IN_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._TX_IN_0.MaxLength = 2
        Me._TX_IN_0.Name = "_TX_IN_0"
        Me._TX_IN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TX_IN_0.Size = New System.Drawing.Size(18, 19)
        Me._TX_IN_0.TabIndex = 59
        Me._TX_IN_0.Text = "*"
        Me._TX_IN_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_box_1
        '
        Me._box_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_1, CType(1, Short))
        Me._box_1.Location = New System.Drawing.Point(207, 34)
        Me._box_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._box_1.Name = "_box_1"
        Me._box_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_1.Size = New System.Drawing.Size(51, 20)
        Me._box_1.TabIndex = 57
        Me._box_1.Text = " 3"
        '
        '_box_0
        '
        Me._box_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._box_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._box_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.box.SetIndex(Me._box_0, CType(0, Short))
        Me._box_0.Location = New System.Drawing.Point(158, 34)
        Me._box_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._box_0.Name = "_box_0"
        Me._box_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._box_0.Size = New System.Drawing.Size(51, 20)
        Me._box_0.TabIndex = 56
        Me._box_0.Text = " 4"
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(209, 112)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(140, 18)
        Me.Label55.TabIndex = 83
        Me.Label55.Text = "オフセット X、Ｙ"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(290, 88)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(22, 19)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "Y"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(209, 88)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(42, 19)
        Me.Label66.TabIndex = 65
        Me.Label66.Text = "倍率 X"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(266, 16)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(86, 18)
        Me.Label20.TabIndex = 60
        Me.Label20.Text = "ストップ・コード"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(208, 64)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(37, 19)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "ＥＯＢ"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(207, 16)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(51, 18)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "小数部"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(158, 16)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(51, 18)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "整数部"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(122, 16)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(37, 18)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "桁 数"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_9
        '
        Me._p_9.BackColor = System.Drawing.Color.Silver
        Me._p_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_9, CType(9, Short))
        Me._p_9.Location = New System.Drawing.Point(138, 112)
        Me._p_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_9.Name = "_p_9"
        Me._p_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_9.Size = New System.Drawing.Size(61, 18)
        Me._p_9.TabIndex = 52
        Me._p_9.Text = "１／４ 円"
        Me._p_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_8
        '
        Me._p_8.BackColor = System.Drawing.Color.LemonChiffon
        Me._p_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_8, CType(8, Short))
        Me._p_8.Location = New System.Drawing.Point(84, 112)
        Me._p_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_8.Name = "_p_8"
        Me._p_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_8.Size = New System.Drawing.Size(55, 18)
        Me._p_8.TabIndex = 51
        Me._p_8.Text = "全 円"
        Me._p_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(10, 112)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(73, 18)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "円 弧 制 御"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_7
        '
        Me._p_7.BackColor = System.Drawing.Color.Silver
        Me._p_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_7, CType(7, Short))
        Me._p_7.Location = New System.Drawing.Point(138, 88)
        Me._p_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_7.Name = "_p_7"
        Me._p_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_7.Size = New System.Drawing.Size(61, 18)
        Me._p_7.TabIndex = 49
        Me._p_7.Text = "ＥＢＣＤＩＣ"
        Me._p_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_6
        '
        Me._p_6.BackColor = System.Drawing.Color.LemonChiffon
        Me._p_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_6, CType(6, Short))
        Me._p_6.Location = New System.Drawing.Point(84, 88)
        Me._p_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_6.Name = "_p_6"
        Me._p_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_6.Size = New System.Drawing.Size(55, 18)
        Me._p_6.TabIndex = 48
        Me._p_6.Text = "ＡＳＣ Ｉ Ｉ"
        Me._p_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 88)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 18)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "コード"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_4
        '
        Me._p_4.BackColor = System.Drawing.SystemColors.Control
        Me._p_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_4, CType(4, Short))
        Me._p_4.Location = New System.Drawing.Point(56, 64)
        Me._p_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_4.Name = "_p_4"
        Me._p_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_4.Size = New System.Drawing.Size(143, 18)
        Me._p_4.TabIndex = 46
        Me._p_4.Text = "リーデイング・ゼロ・サプレス"
        Me._p_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 64)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(45, 18)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "ZERO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_3
        '
        Me._p_3.BackColor = System.Drawing.Color.Silver
        Me._p_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_3, CType(3, Short))
        Me._p_3.Location = New System.Drawing.Point(86, 40)
        Me._p_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_3.Name = "_p_3"
        Me._p_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_3.Size = New System.Drawing.Size(31, 18)
        Me._p_3.TabIndex = 44
        Me._p_3.Text = "相対"
        Me._p_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_2
        '
        Me._p_2.BackColor = System.Drawing.Color.LemonChiffon
        Me._p_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_2, CType(2, Short))
        Me._p_2.Location = New System.Drawing.Point(56, 40)
        Me._p_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_2.Name = "_p_2"
        Me._p_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_2.Size = New System.Drawing.Size(31, 18)
        Me._p_2.TabIndex = 43
        Me._p_2.Text = "絶対"
        Me._p_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 40)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(45, 18)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "座標系"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_1
        '
        Me._p_1.BackColor = System.Drawing.Color.Silver
        Me._p_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_1, CType(1, Short))
        Me._p_1.Location = New System.Drawing.Point(86, 16)
        Me._p_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_1.Name = "_p_1"
        Me._p_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_1.Size = New System.Drawing.Size(31, 18)
        Me._p_1.TabIndex = 41
        Me._p_1.Text = "inch"
        Me._p_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_p_0
        '
        Me._p_0.BackColor = System.Drawing.Color.LemonChiffon
        Me._p_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._p_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._p_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.p.SetIndex(Me._p_0, CType(0, Short))
        Me._p_0.Location = New System.Drawing.Point(56, 16)
        Me._p_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._p_0.Name = "_p_0"
        Me._p_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._p_0.Size = New System.Drawing.Size(31, 18)
        Me._p_0.TabIndex = 40
        Me._p_0.Text = "mm"
        Me._p_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(45, 18)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "単 位"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Txt0
        '
        Me.Txt0.Location = New System.Drawing.Point(396, 5)
        Me.Txt0.Name = "Txt0"
        Me.Txt0.Size = New System.Drawing.Size(84, 19)
        Me.Txt0.TabIndex = 147
        Me.Txt0.Visible = False
        '
        '_CMD_L_S_1
        '
        Me._CMD_L_S_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CMD_L_S_1.Location = New System.Drawing.Point(206, 516)
        Me._CMD_L_S_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._CMD_L_S_1.Name = "_CMD_L_S_1"
        Me._CMD_L_S_1.Size = New System.Drawing.Size(95, 25)
        Me._CMD_L_S_1.TabIndex = 37
        Me._CMD_L_S_1.Text = "パラメータ保存"
        Me._CMD_L_S_1.UseVisualStyleBackColor = True
        '
        '_CMD_L_S_0
        '
        Me._CMD_L_S_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CMD_L_S_0.Location = New System.Drawing.Point(107, 516)
        Me._CMD_L_S_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._CMD_L_S_0.Name = "_CMD_L_S_0"
        Me._CMD_L_S_0.Size = New System.Drawing.Size(95, 25)
        Me._CMD_L_S_0.TabIndex = 36
        Me._CMD_L_S_0.Text = "パラメータ読込"
        Me._CMD_L_S_0.UseVisualStyleBackColor = True
        '
        'V1
        '
        Me.V1.Cursor = System.Windows.Forms.Cursors.Default
        Me.V1.Enabled = False
        Me.V1.LargeChange = 1
        Me.V1.Location = New System.Drawing.Point(482, 41)
        Me.V1.Maximum = 0
        Me.V1.Name = "V1"
        Me.V1.Size = New System.Drawing.Size(17, 170)
        Me.V1.TabIndex = 8
        '
        'SOUNM
        '
        Me.SOUNM.BackColor = System.Drawing.SystemColors.Window
        Me.SOUNM.Cursor = System.Windows.Forms.Cursors.Default
        Me.SOUNM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SOUNM.Location = New System.Drawing.Point(231, 5)
        Me.SOUNM.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SOUNM.Name = "SOUNM"
        Me.SOUNM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SOUNM.Size = New System.Drawing.Size(139, 20)
        Me.SOUNM.TabIndex = 7
        Me.SOUNM.TabStop = False
        Me.SOUNM.Text = " 層名称選択"
        Me.SOUNM.Visible = False
        '
        '_CMD_IN_0
        '
        Me._CMD_IN_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CMD_IN_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CMD_IN_0.Location = New System.Drawing.Point(206, 543)
        Me._CMD_IN_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._CMD_IN_0.Name = "_CMD_IN_0"
        Me._CMD_IN_0.Size = New System.Drawing.Size(95, 25)
        Me._CMD_IN_0.TabIndex = 0
        Me._CMD_IN_0.Text = "追加・実行"
        Me._CMD_IN_0.UseVisualStyleBackColor = True
        '
        'CMD_LAY_DEL
        '
        Me.CMD_LAY_DEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_LAY_DEL.Location = New System.Drawing.Point(305, 485)
        Me.CMD_LAY_DEL.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CMD_LAY_DEL.Name = "CMD_LAY_DEL"
        Me.CMD_LAY_DEL.Size = New System.Drawing.Size(95, 25)
        Me.CMD_LAY_DEL.TabIndex = 101
        Me.CMD_LAY_DEL.Text = "基板データ削除"
        Me.CMD_LAY_DEL.UseVisualStyleBackColor = True
        Me.CMD_LAY_DEL.Visible = False
        '
        '_CMD_IN_1
        '
        Me._CMD_IN_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CMD_IN_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CMD_IN_1.Location = New System.Drawing.Point(305, 543)
        Me._CMD_IN_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._CMD_IN_1.Name = "_CMD_IN_1"
        Me._CMD_IN_1.Size = New System.Drawing.Size(95, 25)
        Me._CMD_IN_1.TabIndex = 142
        Me._CMD_IN_1.Text = "入替・実行"
        Me._CMD_IN_1.UseVisualStyleBackColor = True
        '
        '_CMD_L_S_2
        '
        Me._CMD_L_S_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._CMD_L_S_2.Location = New System.Drawing.Point(305, 516)
        Me._CMD_L_S_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._CMD_L_S_2.Name = "_CMD_L_S_2"
        Me._CMD_L_S_2.Size = New System.Drawing.Size(95, 25)
        Me._CMD_L_S_2.TabIndex = 143
        Me._CMD_L_S_2.Text = "パラメータクリア"
        Me._CMD_L_S_2.UseVisualStyleBackColor = True
        '
        'cmdDefault
        '
        Me.cmdDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefault.Location = New System.Drawing.Point(404, 516)
        Me.cmdDefault.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefault.Size = New System.Drawing.Size(95, 25)
        Me.cmdDefault.TabIndex = 150
        Me.cmdDefault.Text = "ﾃﾞﾌｫﾙﾄに設定"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        'APName
        '
        Me.APName.BackColor = System.Drawing.SystemColors.Control
        Me.APName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.APName.Cursor = System.Windows.Forms.Cursors.Default
        Me.APName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.APName.Location = New System.Drawing.Point(107, 487)
        Me.APName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.APName.Name = "APName"
        Me.APName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.APName.Size = New System.Drawing.Size(194, 22)
        Me.APName.TabIndex = 99
        '
        '_FIL_NM_9
        '
        Me._FIL_NM_9.BackColor = System.Drawing.Color.White
        Me._FIL_NM_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_9, CType(9, Short))
        Me._FIL_NM_9.Location = New System.Drawing.Point(54, 194)
        Me._FIL_NM_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_9.Name = "_FIL_NM_9"
        Me._FIL_NM_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_9.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_9.TabIndex = 77
        Me._FIL_NM_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_8
        '
        Me._FIL_NM_8.BackColor = System.Drawing.Color.White
        Me._FIL_NM_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_8, CType(8, Short))
        Me._FIL_NM_8.Location = New System.Drawing.Point(54, 177)
        Me._FIL_NM_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_8.Name = "_FIL_NM_8"
        Me._FIL_NM_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_8.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_8.TabIndex = 76
        Me._FIL_NM_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_7
        '
        Me._FIL_NM_7.BackColor = System.Drawing.Color.White
        Me._FIL_NM_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_7, CType(7, Short))
        Me._FIL_NM_7.Location = New System.Drawing.Point(54, 160)
        Me._FIL_NM_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_7.Name = "_FIL_NM_7"
        Me._FIL_NM_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_7.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_7.TabIndex = 75
        Me._FIL_NM_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_6
        '
        Me._FIL_NM_6.BackColor = System.Drawing.Color.White
        Me._FIL_NM_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_6, CType(6, Short))
        Me._FIL_NM_6.Location = New System.Drawing.Point(54, 143)
        Me._FIL_NM_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_6.Name = "_FIL_NM_6"
        Me._FIL_NM_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_6.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_6.TabIndex = 74
        Me._FIL_NM_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_5
        '
        Me._FIL_NM_5.BackColor = System.Drawing.Color.White
        Me._FIL_NM_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_5, CType(5, Short))
        Me._FIL_NM_5.Location = New System.Drawing.Point(54, 126)
        Me._FIL_NM_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_5.Name = "_FIL_NM_5"
        Me._FIL_NM_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_5.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_5.TabIndex = 73
        Me._FIL_NM_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_4
        '
        Me._FIL_NM_4.BackColor = System.Drawing.Color.White
        Me._FIL_NM_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_4, CType(4, Short))
        Me._FIL_NM_4.Location = New System.Drawing.Point(54, 109)
        Me._FIL_NM_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_4.Name = "_FIL_NM_4"
        Me._FIL_NM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_4.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_4.TabIndex = 72
        Me._FIL_NM_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_3
        '
        Me._FIL_NM_3.BackColor = System.Drawing.Color.White
        Me._FIL_NM_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_3, CType(3, Short))
        Me._FIL_NM_3.Location = New System.Drawing.Point(54, 92)
        Me._FIL_NM_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_3.Name = "_FIL_NM_3"
        Me._FIL_NM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_3.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_3.TabIndex = 71
        Me._FIL_NM_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_2
        '
        Me._FIL_NM_2.BackColor = System.Drawing.Color.White
        Me._FIL_NM_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_2, CType(2, Short))
        Me._FIL_NM_2.Location = New System.Drawing.Point(54, 75)
        Me._FIL_NM_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_2.Name = "_FIL_NM_2"
        Me._FIL_NM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_2.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_2.TabIndex = 70
        Me._FIL_NM_2.Text = "右クリックで、ファイルのテキスト表示 "
        Me._FIL_NM_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_1
        '
        Me._FIL_NM_1.BackColor = System.Drawing.Color.White
        Me._FIL_NM_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_1, CType(1, Short))
        Me._FIL_NM_1.Location = New System.Drawing.Point(54, 58)
        Me._FIL_NM_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_1.Name = "_FIL_NM_1"
        Me._FIL_NM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FIL_NM_1.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_1.TabIndex = 69
        Me._FIL_NM_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_FIL_NM_0
        '
        Me._FIL_NM_0.BackColor = System.Drawing.Color.White
        Me._FIL_NM_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._FIL_NM_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FIL_NM_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIL_NM.SetIndex(Me._FIL_NM_0, CType(0, Short))
        Me._FIL_NM_0.Location = New System.Drawing.Point(54, 41)
        Me._FIL_NM_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._FIL_NM_0.Name = "_FIL_NM_0"
        Me._FIL_NM_0.Size = New System.Drawing.Size(178, 17)
        Me._FIL_NM_0.TabIndex = 68
        Me._FIL_NM_0.Text = "ここを左クリックして、ファイル名を指定 "
        Me._FIL_NM_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_SNO_1
        '
        Me._SNO_1.BackColor = System.Drawing.Color.White
        Me._SNO_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_1, CType(1, Short))
        Me._SNO_1.Location = New System.Drawing.Point(11, 58)
        Me._SNO_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_1.Name = "_SNO_1"
        Me._SNO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_1.Size = New System.Drawing.Size(43, 17)
        Me._SNO_1.TabIndex = 35
        Me._SNO_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_S_NM_9
        '
        Me._S_NM_9.BackColor = System.Drawing.Color.White
        Me._S_NM_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_9, CType(9, Short))
        Me._S_NM_9.Location = New System.Drawing.Point(232, 194)
        Me._S_NM_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_9.Name = "_S_NM_9"
        Me._S_NM_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_9.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_9.TabIndex = 25
        Me._S_NM_9.Text = " "
        '
        '_S_NM_8
        '
        Me._S_NM_8.BackColor = System.Drawing.Color.White
        Me._S_NM_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_8, CType(8, Short))
        Me._S_NM_8.Location = New System.Drawing.Point(232, 177)
        Me._S_NM_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_8.Name = "_S_NM_8"
        Me._S_NM_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_8.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_8.TabIndex = 24
        Me._S_NM_8.Text = " "
        '
        '_S_NM_7
        '
        Me._S_NM_7.BackColor = System.Drawing.Color.White
        Me._S_NM_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_7, CType(7, Short))
        Me._S_NM_7.Location = New System.Drawing.Point(232, 160)
        Me._S_NM_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_7.Name = "_S_NM_7"
        Me._S_NM_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_7.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_7.TabIndex = 23
        Me._S_NM_7.Text = " "
        '
        '_S_NM_6
        '
        Me._S_NM_6.BackColor = System.Drawing.Color.White
        Me._S_NM_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_6, CType(6, Short))
        Me._S_NM_6.Location = New System.Drawing.Point(232, 143)
        Me._S_NM_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_6.Name = "_S_NM_6"
        Me._S_NM_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_6.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_6.TabIndex = 22
        Me._S_NM_6.Text = " "
        '
        '_S_NM_5
        '
        Me._S_NM_5.BackColor = System.Drawing.Color.White
        Me._S_NM_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_5, CType(5, Short))
        Me._S_NM_5.Location = New System.Drawing.Point(232, 126)
        Me._S_NM_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_5.Name = "_S_NM_5"
        Me._S_NM_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_5.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_5.TabIndex = 21
        Me._S_NM_5.Text = " "
        '
        '_S_NM_4
        '
        Me._S_NM_4.BackColor = System.Drawing.Color.White
        Me._S_NM_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_4, CType(4, Short))
        Me._S_NM_4.Location = New System.Drawing.Point(232, 109)
        Me._S_NM_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_4.Name = "_S_NM_4"
        Me._S_NM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_4.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_4.TabIndex = 20
        Me._S_NM_4.Text = " "
        '
        '_S_NM_3
        '
        Me._S_NM_3.BackColor = System.Drawing.Color.White
        Me._S_NM_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_3, CType(3, Short))
        Me._S_NM_3.Location = New System.Drawing.Point(232, 92)
        Me._S_NM_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_3.Name = "_S_NM_3"
        Me._S_NM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_3.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_3.TabIndex = 19
        Me._S_NM_3.Text = " "
        '
        '_S_NM_2
        '
        Me._S_NM_2.BackColor = System.Drawing.Color.White
        Me._S_NM_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_2, CType(2, Short))
        Me._S_NM_2.Location = New System.Drawing.Point(232, 75)
        Me._S_NM_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_2.Name = "_S_NM_2"
        Me._S_NM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_2.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_2.TabIndex = 18
        Me._S_NM_2.Text = " "
        '
        '_S_NM_1
        '
        Me._S_NM_1.BackColor = System.Drawing.Color.White
        Me._S_NM_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_1, CType(1, Short))
        Me._S_NM_1.Location = New System.Drawing.Point(232, 58)
        Me._S_NM_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_1.Name = "_S_NM_1"
        Me._S_NM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_1.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_1.TabIndex = 17
        Me._S_NM_1.Text = " "
        '
        '_SNO_9
        '
        Me._SNO_9.BackColor = System.Drawing.Color.White
        Me._SNO_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_9, CType(9, Short))
        Me._SNO_9.Location = New System.Drawing.Point(11, 194)
        Me._SNO_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_9.Name = "_SNO_9"
        Me._SNO_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_9.Size = New System.Drawing.Size(43, 17)
        Me._SNO_9.TabIndex = 16
        Me._SNO_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_8
        '
        Me._SNO_8.BackColor = System.Drawing.Color.White
        Me._SNO_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_8, CType(8, Short))
        Me._SNO_8.Location = New System.Drawing.Point(11, 177)
        Me._SNO_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_8.Name = "_SNO_8"
        Me._SNO_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_8.Size = New System.Drawing.Size(43, 17)
        Me._SNO_8.TabIndex = 15
        Me._SNO_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_7
        '
        Me._SNO_7.BackColor = System.Drawing.Color.White
        Me._SNO_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_7, CType(7, Short))
        Me._SNO_7.Location = New System.Drawing.Point(11, 160)
        Me._SNO_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_7.Name = "_SNO_7"
        Me._SNO_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_7.Size = New System.Drawing.Size(43, 17)
        Me._SNO_7.TabIndex = 14
        Me._SNO_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_6
        '
        Me._SNO_6.BackColor = System.Drawing.Color.White
        Me._SNO_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_6, CType(6, Short))
        Me._SNO_6.Location = New System.Drawing.Point(11, 143)
        Me._SNO_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_6.Name = "_SNO_6"
        Me._SNO_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_6.Size = New System.Drawing.Size(43, 17)
        Me._SNO_6.TabIndex = 13
        Me._SNO_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_5
        '
        Me._SNO_5.BackColor = System.Drawing.Color.White
        Me._SNO_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_5, CType(5, Short))
        Me._SNO_5.Location = New System.Drawing.Point(11, 126)
        Me._SNO_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_5.Name = "_SNO_5"
        Me._SNO_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_5.Size = New System.Drawing.Size(43, 17)
        Me._SNO_5.TabIndex = 12
        Me._SNO_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_4
        '
        Me._SNO_4.BackColor = System.Drawing.Color.White
        Me._SNO_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_4, CType(4, Short))
        Me._SNO_4.Location = New System.Drawing.Point(11, 109)
        Me._SNO_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_4.Name = "_SNO_4"
        Me._SNO_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_4.Size = New System.Drawing.Size(43, 17)
        Me._SNO_4.TabIndex = 11
        Me._SNO_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_3
        '
        Me._SNO_3.BackColor = System.Drawing.Color.White
        Me._SNO_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_3, CType(3, Short))
        Me._SNO_3.Location = New System.Drawing.Point(11, 92)
        Me._SNO_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_3.Name = "_SNO_3"
        Me._SNO_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_3.Size = New System.Drawing.Size(43, 17)
        Me._SNO_3.TabIndex = 10
        Me._SNO_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_2
        '
        Me._SNO_2.BackColor = System.Drawing.Color.White
        Me._SNO_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_2, CType(2, Short))
        Me._SNO_2.Location = New System.Drawing.Point(11, 75)
        Me._SNO_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_2.Name = "_SNO_2"
        Me._SNO_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_2.Size = New System.Drawing.Size(43, 17)
        Me._SNO_2.TabIndex = 9
        Me._SNO_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_S_NM_0
        '
        Me._S_NM_0.BackColor = System.Drawing.Color.White
        Me._S_NM_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._S_NM_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._S_NM_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.S_NM.SetIndex(Me._S_NM_0, CType(0, Short))
        Me._S_NM_0.Location = New System.Drawing.Point(232, 41)
        Me._S_NM_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._S_NM_0.Name = "_S_NM_0"
        Me._S_NM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._S_NM_0.Size = New System.Drawing.Size(139, 17)
        Me._S_NM_0.TabIndex = 5
        Me._S_NM_0.Text = " "
        '
        '_SNO_0
        '
        Me._SNO_0.BackColor = System.Drawing.Color.White
        Me._SNO_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_0, CType(0, Short))
        Me._SNO_0.Location = New System.Drawing.Point(11, 41)
        Me._SNO_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._SNO_0.Name = "_SNO_0"
        Me._SNO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_0.Size = New System.Drawing.Size(43, 17)
        Me._SNO_0.TabIndex = 4
        Me._SNO_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(369, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(111, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ミラー"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DCode_READ
        '
        Me.DCode_READ.BackColor = System.Drawing.SystemColors.Control
        Me.DCode_READ.Cursor = System.Windows.Forms.Cursors.Default
        Me.DCode_READ.Enabled = False
        Me.DCode_READ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DCode_READ.Location = New System.Drawing.Point(10, 516)
        Me.DCode_READ.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DCode_READ.Name = "DCode_READ"
        Me.DCode_READ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DCode_READ.Size = New System.Drawing.Size(95, 25)
        Me.DCode_READ.TabIndex = 151
        Me.DCode_READ.Text = "Dコード表読込"
        Me.DCode_READ.UseVisualStyleBackColor = True
        '
        '_MIR_SW_0
        '
        Me._MIR_SW_0.BackColor = System.Drawing.Color.White
        Me._MIR_SW_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_0.Location = New System.Drawing.Point(369, 41)
        Me._MIR_SW_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_0.Name = "_MIR_SW_0"
        Me._MIR_SW_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_0.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_0.TabIndex = 4
        Me._MIR_SW_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_2
        '
        Me._MIR_SW_2.BackColor = System.Drawing.Color.White
        Me._MIR_SW_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_2.Location = New System.Drawing.Point(369, 75)
        Me._MIR_SW_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_2.Name = "_MIR_SW_2"
        Me._MIR_SW_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_2.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_2.TabIndex = 9
        Me._MIR_SW_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_3
        '
        Me._MIR_SW_3.BackColor = System.Drawing.Color.White
        Me._MIR_SW_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_3.Location = New System.Drawing.Point(369, 92)
        Me._MIR_SW_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_3.Name = "_MIR_SW_3"
        Me._MIR_SW_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_3.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_3.TabIndex = 10
        Me._MIR_SW_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_4
        '
        Me._MIR_SW_4.BackColor = System.Drawing.Color.White
        Me._MIR_SW_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_4.Location = New System.Drawing.Point(369, 109)
        Me._MIR_SW_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_4.Name = "_MIR_SW_4"
        Me._MIR_SW_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_4.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_4.TabIndex = 11
        Me._MIR_SW_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_5
        '
        Me._MIR_SW_5.BackColor = System.Drawing.Color.White
        Me._MIR_SW_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_5.Location = New System.Drawing.Point(369, 126)
        Me._MIR_SW_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_5.Name = "_MIR_SW_5"
        Me._MIR_SW_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_5.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_5.TabIndex = 12
        Me._MIR_SW_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_6
        '
        Me._MIR_SW_6.BackColor = System.Drawing.Color.White
        Me._MIR_SW_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_6.Location = New System.Drawing.Point(369, 143)
        Me._MIR_SW_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_6.Name = "_MIR_SW_6"
        Me._MIR_SW_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_6.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_6.TabIndex = 13
        Me._MIR_SW_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_7
        '
        Me._MIR_SW_7.BackColor = System.Drawing.Color.White
        Me._MIR_SW_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_7.Location = New System.Drawing.Point(369, 160)
        Me._MIR_SW_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_7.Name = "_MIR_SW_7"
        Me._MIR_SW_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_7.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_7.TabIndex = 14
        Me._MIR_SW_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_8
        '
        Me._MIR_SW_8.BackColor = System.Drawing.Color.White
        Me._MIR_SW_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_8.Location = New System.Drawing.Point(369, 177)
        Me._MIR_SW_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_8.Name = "_MIR_SW_8"
        Me._MIR_SW_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_8.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_8.TabIndex = 15
        Me._MIR_SW_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_9
        '
        Me._MIR_SW_9.BackColor = System.Drawing.Color.White
        Me._MIR_SW_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_9.Location = New System.Drawing.Point(369, 194)
        Me._MIR_SW_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_9.Name = "_MIR_SW_9"
        Me._MIR_SW_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_9.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_9.TabIndex = 16
        Me._MIR_SW_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_SW_1
        '
        Me._MIR_SW_1.BackColor = System.Drawing.Color.White
        Me._MIR_SW_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_SW_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_SW_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_SW_1.Location = New System.Drawing.Point(369, 58)
        Me._MIR_SW_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_SW_1.Name = "_MIR_SW_1"
        Me._MIR_SW_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_SW_1.Size = New System.Drawing.Size(28, 17)
        Me._MIR_SW_1.TabIndex = 35
        Me._MIR_SW_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_0
        '
        Me._MIR_XY_0.BackColor = System.Drawing.Color.White
        Me._MIR_XY_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_0.Location = New System.Drawing.Point(396, 41)
        Me._MIR_XY_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_0.Name = "_MIR_XY_0"
        Me._MIR_XY_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_0.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_0.TabIndex = 4
        Me._MIR_XY_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_2
        '
        Me._MIR_XY_2.BackColor = System.Drawing.Color.White
        Me._MIR_XY_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_2.Location = New System.Drawing.Point(396, 75)
        Me._MIR_XY_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_2.Name = "_MIR_XY_2"
        Me._MIR_XY_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_2.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_2.TabIndex = 9
        Me._MIR_XY_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_3
        '
        Me._MIR_XY_3.BackColor = System.Drawing.Color.White
        Me._MIR_XY_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_3.Location = New System.Drawing.Point(396, 92)
        Me._MIR_XY_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_3.Name = "_MIR_XY_3"
        Me._MIR_XY_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_3.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_3.TabIndex = 10
        Me._MIR_XY_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_4
        '
        Me._MIR_XY_4.BackColor = System.Drawing.Color.White
        Me._MIR_XY_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_4.Location = New System.Drawing.Point(396, 109)
        Me._MIR_XY_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_4.Name = "_MIR_XY_4"
        Me._MIR_XY_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_4.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_4.TabIndex = 11
        Me._MIR_XY_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_5
        '
        Me._MIR_XY_5.BackColor = System.Drawing.Color.White
        Me._MIR_XY_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_5.Location = New System.Drawing.Point(396, 126)
        Me._MIR_XY_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_5.Name = "_MIR_XY_5"
        Me._MIR_XY_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_5.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_5.TabIndex = 12
        Me._MIR_XY_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_6
        '
        Me._MIR_XY_6.BackColor = System.Drawing.Color.White
        Me._MIR_XY_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_6.Location = New System.Drawing.Point(396, 143)
        Me._MIR_XY_6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_6.Name = "_MIR_XY_6"
        Me._MIR_XY_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_6.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_6.TabIndex = 13
        Me._MIR_XY_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_7
        '
        Me._MIR_XY_7.BackColor = System.Drawing.Color.White
        Me._MIR_XY_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_7.Location = New System.Drawing.Point(396, 160)
        Me._MIR_XY_7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_7.Name = "_MIR_XY_7"
        Me._MIR_XY_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_7.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_7.TabIndex = 14
        Me._MIR_XY_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_8
        '
        Me._MIR_XY_8.BackColor = System.Drawing.Color.White
        Me._MIR_XY_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_8.Location = New System.Drawing.Point(396, 177)
        Me._MIR_XY_8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_8.Name = "_MIR_XY_8"
        Me._MIR_XY_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_8.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_8.TabIndex = 15
        Me._MIR_XY_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_9
        '
        Me._MIR_XY_9.BackColor = System.Drawing.Color.White
        Me._MIR_XY_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_9.Location = New System.Drawing.Point(396, 194)
        Me._MIR_XY_9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_9.Name = "_MIR_XY_9"
        Me._MIR_XY_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_9.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_9.TabIndex = 16
        Me._MIR_XY_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_MIR_XY_1
        '
        Me._MIR_XY_1.BackColor = System.Drawing.Color.White
        Me._MIR_XY_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._MIR_XY_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._MIR_XY_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MIR_XY_1.Location = New System.Drawing.Point(396, 58)
        Me._MIR_XY_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._MIR_XY_1.Name = "_MIR_XY_1"
        Me._MIR_XY_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._MIR_XY_1.Size = New System.Drawing.Size(84, 17)
        Me._MIR_XY_1.TabIndex = 35
        Me._MIR_XY_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MIR_JIKU
        '
        Me.MIR_JIKU.FormattingEnabled = True
        Me.MIR_JIKU.ItemHeight = 12
        Me.MIR_JIKU.Location = New System.Drawing.Point(369, 5)
        Me.MIR_JIKU.Name = "MIR_JIKU"
        Me.MIR_JIKU.Size = New System.Drawing.Size(28, 40)
        Me.MIR_JIKU.TabIndex = 153
        Me.MIR_JIKU.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(11, 9)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(43, 33)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "層番号"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFolder
        '
        Me.lblFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolder.Location = New System.Drawing.Point(54, 9)
        Me.lblFolder.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolder.Size = New System.Drawing.Size(178, 33)
        Me.lblFolder.TabIndex = 3
        Me.lblFolder.Text = "ファイル／フォルダ指定"
        Me.lblFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(232, 9)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(139, 33)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "層名称"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(369, 28)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(28, 14)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "SW"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(396, 28)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(84, 14)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "軸座標"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CMD_Chenge
        '
        Me.CMD_Chenge.Appearance = System.Windows.Forms.Appearance.Button
        Me.CMD_Chenge.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_Chenge.Location = New System.Drawing.Point(11, 217)
        Me.CMD_Chenge.Name = "CMD_Chenge"
        Me.CMD_Chenge.Size = New System.Drawing.Size(81, 25)
        Me.CMD_Chenge.TabIndex = 155
        Me.CMD_Chenge.Text = "交換"
        Me.CMD_Chenge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CMD_Chenge.UseVisualStyleBackColor = False
        '
        'GBER_PRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(770, 567)
        Me.Controls.Add(Me.File_EXT)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.ING)
        Me.Controls.Add(Me.SOUNM)
        Me.Controls.Add(Me.Txt0)
        Me.Controls.Add(Me.MIR_JIKU)
        Me.Controls.Add(Me._MIR_XY_9)
        Me.Controls.Add(Me._MIR_XY_8)
        Me.Controls.Add(Me._MIR_XY_7)
        Me.Controls.Add(Me._MIR_XY_6)
        Me.Controls.Add(Me._MIR_XY_5)
        Me.Controls.Add(Me._MIR_XY_4)
        Me.Controls.Add(Me._MIR_XY_3)
        Me.Controls.Add(Me._MIR_XY_2)
        Me.Controls.Add(Me._MIR_XY_1)
        Me.Controls.Add(Me._MIR_XY_0)
        Me.Controls.Add(Me._MIR_SW_9)
        Me.Controls.Add(Me._MIR_SW_8)
        Me.Controls.Add(Me._MIR_SW_7)
        Me.Controls.Add(Me._MIR_SW_6)
        Me.Controls.Add(Me._MIR_SW_5)
        Me.Controls.Add(Me._MIR_SW_4)
        Me.Controls.Add(Me._MIR_SW_3)
        Me.Controls.Add(Me._MIR_SW_2)
        Me.Controls.Add(Me._MIR_SW_1)
        Me.Controls.Add(Me._MIR_SW_0)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me._SNO_9)
        Me.Controls.Add(Me._SNO_8)
        Me.Controls.Add(Me._SNO_7)
        Me.Controls.Add(Me._SNO_6)
        Me.Controls.Add(Me._SNO_5)
        Me.Controls.Add(Me._SNO_4)
        Me.Controls.Add(Me._SNO_3)
        Me.Controls.Add(Me._SNO_2)
        Me.Controls.Add(Me._SNO_1)
        Me.Controls.Add(Me.DCode_READ)
        Me.Controls.Add(Me.CMD_END)
        Me.Controls.Add(Me.APT_READ)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._CMD_L_S_1)
        Me.Controls.Add(Me._CMD_L_S_0)
        Me.Controls.Add(Me.V1)
        Me.Controls.Add(Me._CMD_IN_0)
        Me.Controls.Add(Me.CMD_LAY_DEL)
        Me.Controls.Add(Me._CMD_IN_1)
        Me.Controls.Add(Me._CMD_L_S_2)
        Me.Controls.Add(Me.cmdDefault)
        Me.Controls.Add(Me.APName)
        Me.Controls.Add(Me._FIL_NM_9)
        Me.Controls.Add(Me._FIL_NM_8)
        Me.Controls.Add(Me._FIL_NM_7)
        Me.Controls.Add(Me._FIL_NM_6)
        Me.Controls.Add(Me._FIL_NM_5)
        Me.Controls.Add(Me._FIL_NM_4)
        Me.Controls.Add(Me._FIL_NM_3)
        Me.Controls.Add(Me._FIL_NM_2)
        Me.Controls.Add(Me._FIL_NM_1)
        Me.Controls.Add(Me._FIL_NM_0)
        Me.Controls.Add(Me._S_NM_9)
        Me.Controls.Add(Me._S_NM_8)
        Me.Controls.Add(Me._S_NM_7)
        Me.Controls.Add(Me._S_NM_6)
        Me.Controls.Add(Me._S_NM_5)
        Me.Controls.Add(Me._S_NM_4)
        Me.Controls.Add(Me._S_NM_3)
        Me.Controls.Add(Me._S_NM_2)
        Me.Controls.Add(Me._S_NM_1)
        Me.Controls.Add(Me._S_NM_0)
        Me.Controls.Add(Me._SNO_0)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.CMD_Chenge)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(321, 70)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GBER_PRC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ガーバー・データ処理"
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
        Me.ING.ResumeLayout(False)
        Me.ING.PerformLayout()
        Me.NO_IN.ResumeLayout(False)
        Me.NO_IN.PerformLayout()
        Me.File_EXT.ResumeLayout(False)
        Me.File_EXT.PerformLayout()
        Me.File_EXT2.ResumeLayout(False)
        Me.File_EXT2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.FIL_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SNO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.S_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TX_IN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.box, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.typ2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
