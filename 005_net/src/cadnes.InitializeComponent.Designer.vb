Partial Class cadnes
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.Fl = New System.Windows.Forms.ToolStripMenuItem()
        Me.FIldisp = New System.Windows.Forms.ToolStripMenuItem()
        Me.Slist = New System.Windows.Forms.ToolStripMenuItem()
        Me.Netin = New System.Windows.Forms.ToolStripMenuItem()
        Me.Hsort = New System.Windows.Forms.ToolStripMenuItem()
        Me._Lftocrfr_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Lftocrfr_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Wk3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Exit_Renamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mfl = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sfl = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pcnv = New System.Windows.Forms.ToolStripMenuItem()
        Me.Othercv = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sf = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mdify = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mst = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sset = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sck = New System.Windows.Forms.ToolStripMenuItem()
        Me.F3D12 = New System.Windows.Forms.GroupBox()
        Me._d_0 = New System.Windows.Forms.Button()
        Me._d_1 = New System.Windows.Forms.Button()
        Me._Label11_1 = New System.Windows.Forms.Label()
        Me._Label19_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.F3D4 = New System.Windows.Forms.GroupBox()
        Me._Opt3_0 = New System.Windows.Forms.RadioButton()
        Me._Opt3_1 = New System.Windows.Forms.RadioButton()
        Me._Cmd14_0 = New System.Windows.Forms.Button()
        Me._Cmd14_1 = New System.Windows.Forms.Button()
        Me.F3D1 = New System.Windows.Forms.GroupBox()
        Me._Opt1_60 = New System.Windows.Forms.RadioButton()
        Me._Opt1_59 = New System.Windows.Forms.RadioButton()
        Me._Opt1_58 = New System.Windows.Forms.RadioButton()
        Me._Opt1_57 = New System.Windows.Forms.RadioButton()
        Me._Opt1_56 = New System.Windows.Forms.RadioButton()
        Me._Opt1_55 = New System.Windows.Forms.RadioButton()
        Me._Opt1_54 = New System.Windows.Forms.RadioButton()
        Me._Opt1_53 = New System.Windows.Forms.RadioButton()
        Me._Opt1_52 = New System.Windows.Forms.RadioButton()
        Me._Opt1_51 = New System.Windows.Forms.RadioButton()
        Me._Opt1_50 = New System.Windows.Forms.RadioButton()
        Me._Opt1_49 = New System.Windows.Forms.RadioButton()
        Me._Opt1_48 = New System.Windows.Forms.RadioButton()
        Me._Opt1_47 = New System.Windows.Forms.RadioButton()
        Me._Opt1_46 = New System.Windows.Forms.RadioButton()
        Me._Opt1_45 = New System.Windows.Forms.RadioButton()
        Me._Opt1_44 = New System.Windows.Forms.RadioButton()
        Me._Opt1_43 = New System.Windows.Forms.RadioButton()
        Me._Opt1_42 = New System.Windows.Forms.RadioButton()
        Me._Opt1_41 = New System.Windows.Forms.RadioButton()
        Me._Opt1_40 = New System.Windows.Forms.RadioButton()
        Me._Opt1_39 = New System.Windows.Forms.RadioButton()
        Me._Opt1_38 = New System.Windows.Forms.RadioButton()
        Me._Opt1_37 = New System.Windows.Forms.RadioButton()
        Me._Opt1_36 = New System.Windows.Forms.RadioButton()
        Me._Opt1_35 = New System.Windows.Forms.RadioButton()
        Me._Opt1_34 = New System.Windows.Forms.RadioButton()
        Me._Opt1_33 = New System.Windows.Forms.RadioButton()
        Me._Opt1_32 = New System.Windows.Forms.RadioButton()
        Me._Opt1_31 = New System.Windows.Forms.RadioButton()
        Me._Opt1_30 = New System.Windows.Forms.RadioButton()
        Me._Opt1_29 = New System.Windows.Forms.RadioButton()
        Me.Cmd2 = New System.Windows.Forms.Button()
        Me._Cmd1_0 = New System.Windows.Forms.Button()
        Me._Opt1_28 = New System.Windows.Forms.RadioButton()
        Me._Opt1_27 = New System.Windows.Forms.RadioButton()
        Me._Opt1_26 = New System.Windows.Forms.RadioButton()
        Me._Opt1_25 = New System.Windows.Forms.RadioButton()
        Me._Opt1_24 = New System.Windows.Forms.RadioButton()
        Me._Opt1_23 = New System.Windows.Forms.RadioButton()
        Me._Opt1_22 = New System.Windows.Forms.RadioButton()
        Me._Opt1_21 = New System.Windows.Forms.RadioButton()
        Me._Opt1_20 = New System.Windows.Forms.RadioButton()
        Me._Opt1_19 = New System.Windows.Forms.RadioButton()
        Me._Opt1_18 = New System.Windows.Forms.RadioButton()
        Me._Opt1_17 = New System.Windows.Forms.RadioButton()
        Me._Opt1_16 = New System.Windows.Forms.RadioButton()
        Me._Opt1_15 = New System.Windows.Forms.RadioButton()
        Me._Opt1_14 = New System.Windows.Forms.RadioButton()
        Me._Opt1_13 = New System.Windows.Forms.RadioButton()
        Me._Opt1_12 = New System.Windows.Forms.RadioButton()
        Me._Opt1_11 = New System.Windows.Forms.RadioButton()
        Me._Opt1_10 = New System.Windows.Forms.RadioButton()
        Me._Opt1_9 = New System.Windows.Forms.RadioButton()
        Me._Opt1_8 = New System.Windows.Forms.RadioButton()
        Me._Opt1_7 = New System.Windows.Forms.RadioButton()
        Me._Opt1_6 = New System.Windows.Forms.RadioButton()
        Me._Opt1_5 = New System.Windows.Forms.RadioButton()
        Me._Opt1_4 = New System.Windows.Forms.RadioButton()
        Me._Opt1_3 = New System.Windows.Forms.RadioButton()
        Me._Opt1_2 = New System.Windows.Forms.RadioButton()
        Me._Opt1_1 = New System.Windows.Forms.RadioButton()
        Me._Opt1_0 = New System.Windows.Forms.RadioButton()
        Me._Cmd1_1 = New System.Windows.Forms.Button()
        Me.F3D7 = New System.Windows.Forms.GroupBox()
        Me._Cmd11_0 = New System.Windows.Forms.Button()
        Me._Cmd11_1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me._Label19_0 = New System.Windows.Forms.Label()
        Me._Label11_0 = New System.Windows.Forms.Label()
        Me.F3D5 = New System.Windows.Forms.GroupBox()
        Me.opt66 = New System.Windows.Forms.RadioButton()
        Me._Cmd7_0 = New System.Windows.Forms.Button()
        Me.Opt7 = New System.Windows.Forms.RadioButton()
        Me.Opt6 = New System.Windows.Forms.RadioButton()
        Me.Opt5 = New System.Windows.Forms.RadioButton()
        Me._Cmd7_1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.F3D11 = New System.Windows.Forms.GroupBox()
        Me._Opt12_3 = New System.Windows.Forms.RadioButton()
        Me._Cmd19_0 = New System.Windows.Forms.Button()
        Me._Opt12_2 = New System.Windows.Forms.RadioButton()
        Me._Opt12_1 = New System.Windows.Forms.RadioButton()
        Me._Opt12_0 = New System.Windows.Forms.RadioButton()
        Me._Cmd19_1 = New System.Windows.Forms.Button()
        Me.F3D8 = New System.Windows.Forms.GroupBox()
        Me._Cmd13_0 = New System.Windows.Forms.Button()
        Me._Opt10_1 = New System.Windows.Forms.RadioButton()
        Me._Opt10_0 = New System.Windows.Forms.RadioButton()
        Me._Cmd13_1 = New System.Windows.Forms.Button()
        Me.F3D10 = New System.Windows.Forms.GroupBox()
        Me._Cmd12_0 = New System.Windows.Forms.Button()
        Me._Cmd12_1 = New System.Windows.Forms.Button()
        Me._Cmd12_2 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.F3D9 = New System.Windows.Forms.GroupBox()
        Me._Cmd3_0 = New System.Windows.Forms.Button()
        Me._Opt11_1 = New System.Windows.Forms.RadioButton()
        Me._Opt11_0 = New System.Windows.Forms.RadioButton()
        Me._Cmd3_1 = New System.Windows.Forms.Button()
        Me.F3D2 = New System.Windows.Forms.GroupBox()
        Me._Opt4_0 = New System.Windows.Forms.RadioButton()
        Me._Cmd15_0 = New System.Windows.Forms.Button()
        Me._Cmd15_1 = New System.Windows.Forms.Button()
        Me._Opt4_1 = New System.Windows.Forms.RadioButton()
        Me.Lbl1 = New System.Windows.Forms.Label()
        Me.F3D6 = New System.Windows.Forms.GroupBox()
        Me._Cmd9_0 = New System.Windows.Forms.Button()
        Me.Opt9 = New System.Windows.Forms.RadioButton()
        Me.Opt8 = New System.Windows.Forms.RadioButton()
        Me._Cmd9_1 = New System.Windows.Forms.Button()
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label11 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label19 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Lftocrfr = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.Opt1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Opt10 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Opt11 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Opt3 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.F3D12.SuspendLayout()
        Me.F3D4.SuspendLayout()
        Me.F3D1.SuspendLayout()
        Me.F3D7.SuspendLayout()
        Me.F3D5.SuspendLayout()
        Me.F3D11.SuspendLayout()
        Me.F3D8.SuspendLayout()
        Me.F3D10.SuspendLayout()
        Me.F3D9.SuspendLayout()
        Me.F3D2.SuspendLayout()
        Me.F3D6.SuspendLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lftocrfr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opt10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opt11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opt3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Fl, Me.Mfl, Me.Sfl, Me.Pcnv, Me.Othercv, Me.Sf, Me.Mdify})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(4, 1, 0, 1)
        Me.MainMenu1.Size = New System.Drawing.Size(833, 24)
        Me.MainMenu1.TabIndex = 96
        '
        'Fl
        '
        Me.Fl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FIldisp, Me.Slist, Me.Netin, Me.Hsort, Me._Lftocrfr_0, Me._Lftocrfr_1, Me.Wk3, Me.Exit_Renamed})
        Me.Fl.Name = "Fl"
        Me.Fl.Size = New System.Drawing.Size(67, 22)
        Me.Fl.Text = "ファイル(&F)"
        '
        'FIldisp
        '
        Me.FIldisp.Name = "FIldisp"
        Me.FIldisp.Size = New System.Drawing.Size(223, 22)
        Me.FIldisp.Text = "ファイルの表示と印刷(&D)"
        '
        'Slist
        '
        Me.Slist.Name = "Slist"
        Me.Slist.Size = New System.Drawing.Size(223, 22)
        Me.Slist.Text = "信号名変更リスト(&L)"
        '
        'Netin
        '
        Me.Netin.Name = "Netin"
        Me.Netin.Size = New System.Drawing.Size(223, 22)
        Me.Netin.Text = "中間ファイルから接続情報へ(&T)"
        '
        'Hsort
        '
        Me.Hsort.Name = "Hsort"
        Me.Hsort.Size = New System.Drawing.Size(223, 22)
        Me.Hsort.Text = "変換ファイルのソ－ト(&S)"
        '
        '_Lftocrfr_0
        '
        Me.Lftocrfr.SetIndex(Me._Lftocrfr_0, CType(0, Short))
        Me._Lftocrfr_0.Name = "_Lftocrfr_0"
        Me._Lftocrfr_0.Size = New System.Drawing.Size(223, 22)
        Me._Lftocrfr_0.Text = "UNIXファイル変換(&U)"
        '
        '_Lftocrfr_1
        '
        Me.Lftocrfr.SetIndex(Me._Lftocrfr_1, CType(1, Short))
        Me._Lftocrfr_1.Name = "_Lftocrfr_1"
        Me._Lftocrfr_1.Size = New System.Drawing.Size(223, 22)
        Me._Lftocrfr_1.Text = "アルゴレックス信号名変換(&A)"
        '
        'Wk3
        '
        Me.Wk3.Name = "Wk3"
        Me.Wk3.Size = New System.Drawing.Size(220, 6)
        '
        'Exit_Renamed
        '
        Me.Exit_Renamed.Name = "Exit_Renamed"
        Me.Exit_Renamed.Size = New System.Drawing.Size(223, 22)
        Me.Exit_Renamed.Text = "終了(&E)"
        '
        'Mfl
        '
        Me.Mfl.Name = "Mfl"
        Me.Mfl.Size = New System.Drawing.Size(120, 22)
        Me.Mfl.Text = "中間ファイル作成(&M)"
        '
        'Sfl
        '
        Me.Sfl.Name = "Sfl"
        Me.Sfl.Size = New System.Drawing.Size(115, 22)
        Me.Sfl.Text = "送信ファイル作成(&S)"
        '
        'Pcnv
        '
        Me.Pcnv.Name = "Pcnv"
        Me.Pcnv.Size = New System.Drawing.Size(118, 22)
        Me.Pcnv.Text = "変換ファイル変更(&H)"
        '
        'Othercv
        '
        Me.Othercv.Name = "Othercv"
        Me.Othercv.Size = New System.Drawing.Size(148, 22)
        Me.Othercv.Text = "他フォ－マット変換出力(&A)"
        '
        'Sf
        '
        Me.Sf.Name = "Sf"
        Me.Sf.Size = New System.Drawing.Size(94, 22)
        Me.Sf.Text = "信号名復旧(&R)"
        '
        'Mdify
        '
        Me.Mdify.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mst, Me.Sset, Me.Sck})
        Me.Mdify.Name = "Mdify"
        Me.Mdify.Size = New System.Drawing.Size(80, 22)
        Me.Mdify.Text = "オプション(&O)"
        '
        'Mst
        '
        Me.Mst.Name = "Mst"
        Me.Mst.Size = New System.Drawing.Size(198, 22)
        Me.Mst.Text = "モード設定(&M)"
        '
        'Sset
        '
        Me.Sset.Name = "Sset"
        Me.Sset.Size = New System.Drawing.Size(198, 22)
        Me.Sset.Text = "送信・モ－ド設定表示(&H)"
        '
        'Sck
        '
        Me.Sck.Name = "Sck"
        Me.Sck.Size = New System.Drawing.Size(198, 22)
        Me.Sck.Text = "信号名重複チェック(&S)"
        '
        'F3D12
        '
        Me.F3D12.Controls.Add(Me._d_0)
        Me.F3D12.Controls.Add(Me._d_1)
        Me.F3D12.Controls.Add(Me._Label11_1)
        Me.F3D12.Controls.Add(Me._Label19_1)
        Me.F3D12.Controls.Add(Me._Label1_0)
        Me.F3D12.Controls.Add(Me._Label1_1)
        Me.F3D12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F3D12.Location = New System.Drawing.Point(724, 216)
        Me.F3D12.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D12.Name = "F3D12"
        Me.F3D12.Padding = New System.Windows.Forms.Padding(2)
        Me.F3D12.Size = New System.Drawing.Size(694, 121)
        Me.F3D12.TabIndex = 95
        Me.F3D12.TabStop = False
        Me.F3D12.Text = "ユニックス ファイルの""LF""を""CRLF""に変換"
        Me.F3D12.Visible = False
        '
        '_d_0
        '
        Me._d_0.BackColor = System.Drawing.SystemColors.Control
        Me._d_0.Location = New System.Drawing.Point(203, 83)
        Me._d_0.Margin = New System.Windows.Forms.Padding(2)
        Me._d_0.Name = "_d_0"
        Me._d_0.Size = New System.Drawing.Size(73, 27)
        Me._d_0.TabIndex = 96
        Me._d_0.Text = "実 行"
        Me._d_0.UseVisualStyleBackColor = False
        '
        '_d_1
        '
        Me._d_1.BackColor = System.Drawing.SystemColors.Control
        Me._d_1.ForeColor = System.Drawing.Color.Red
        Me._d_1.Location = New System.Drawing.Point(416, 83)
        Me._d_1.Margin = New System.Windows.Forms.Padding(2)
        Me._d_1.Name = "_d_1"
        Me._d_1.Size = New System.Drawing.Size(83, 27)
        Me._d_1.TabIndex = 97
        Me._d_1.Text = "キャンセル"
        Me._d_1.UseVisualStyleBackColor = False
        '
        '_Label11_1
        '
        Me._Label11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_1, CType(1, Short))
        Me._Label11_1.Location = New System.Drawing.Point(8, 24)
        Me._Label11_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(145, 19)
        Me._Label11_1.TabIndex = 101
        Me._Label11_1.Text = "アルゴレックス ファイル名："
        '
        '_Label19_1
        '
        Me._Label19_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_1, CType(1, Short))
        Me._Label19_1.Location = New System.Drawing.Point(8, 56)
        Me._Label19_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label19_1.Name = "_Label19_1"
        Me._Label19_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_1.Size = New System.Drawing.Size(131, 18)
        Me._Label19_1.TabIndex = 100
        Me._Label19_1.Text = " 出力ファイル名      ："
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(157, 24)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(525, 19)
        Me._Label1_0.TabIndex = 99
        Me._Label1_0.Text = "Label1"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(157, 56)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(525, 18)
        Me._Label1_1.TabIndex = 98
        Me._Label1_1.Text = "Label1"
        '
        'F3D4
        '
        Me.F3D4.BackColor = System.Drawing.SystemColors.Control
        Me.F3D4.Controls.Add(Me._Opt3_0)
        Me.F3D4.Controls.Add(Me._Opt3_1)
        Me.F3D4.Controls.Add(Me._Cmd14_0)
        Me.F3D4.Controls.Add(Me._Cmd14_1)
        Me.F3D4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D4.Location = New System.Drawing.Point(690, 240)
        Me.F3D4.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D4.Name = "F3D4"
        Me.F3D4.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D4.Size = New System.Drawing.Size(698, 161)
        Me.F3D4.TabIndex = 84
        Me.F3D4.TabStop = False
        Me.F3D4.Text = "変換（送信）ファイル指定"
        Me.F3D4.Visible = False
        '
        '_Opt3_0
        '
        Me._Opt3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt3.SetIndex(Me._Opt3_0, CType(0, Short))
        Me._Opt3_0.Location = New System.Drawing.Point(11, 29)
        Me._Opt3_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3_0.Name = "_Opt3_0"
        Me._Opt3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3_0.Size = New System.Drawing.Size(679, 25)
        Me._Opt3_0.TabIndex = 87
        Me._Opt3_0.TabStop = True
        Me._Opt3_0.UseVisualStyleBackColor = False
        '
        '_Opt3_1
        '
        Me._Opt3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt3.SetIndex(Me._Opt3_1, CType(1, Short))
        Me._Opt3_1.Location = New System.Drawing.Point(11, 58)
        Me._Opt3_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt3_1.Name = "_Opt3_1"
        Me._Opt3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt3_1.Size = New System.Drawing.Size(679, 23)
        Me._Opt3_1.TabIndex = 86
        Me._Opt3_1.TabStop = True
        Me._Opt3_1.Text = "別ファイル名"
        Me._Opt3_1.UseVisualStyleBackColor = False
        '
        '_Cmd14_0
        '
        Me._Cmd14_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd14_0.Location = New System.Drawing.Point(220, 123)
        Me._Cmd14_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd14_0.Name = "_Cmd14_0"
        Me._Cmd14_0.Size = New System.Drawing.Size(75, 28)
        Me._Cmd14_0.TabIndex = 85
        Me._Cmd14_0.Text = "設  定"
        Me._Cmd14_0.UseVisualStyleBackColor = False
        '
        '_Cmd14_1
        '
        Me._Cmd14_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd14_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd14_1.Location = New System.Drawing.Point(382, 123)
        Me._Cmd14_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd14_1.Name = "_Cmd14_1"
        Me._Cmd14_1.Size = New System.Drawing.Size(89, 28)
        Me._Cmd14_1.TabIndex = 88
        Me._Cmd14_1.Text = "キャンセル"
        Me._Cmd14_1.UseVisualStyleBackColor = False
        '
        'F3D1
        '
        Me.F3D1.BackColor = System.Drawing.SystemColors.Control
        Me.F3D1.Controls.Add(Me._Opt1_60)
        Me.F3D1.Controls.Add(Me._Opt1_59)
        Me.F3D1.Controls.Add(Me._Opt1_58)
        Me.F3D1.Controls.Add(Me._Opt1_57)
        Me.F3D1.Controls.Add(Me._Opt1_56)
        Me.F3D1.Controls.Add(Me._Opt1_55)
        Me.F3D1.Controls.Add(Me._Opt1_54)
        Me.F3D1.Controls.Add(Me._Opt1_53)
        Me.F3D1.Controls.Add(Me._Opt1_52)
        Me.F3D1.Controls.Add(Me._Opt1_51)
        Me.F3D1.Controls.Add(Me._Opt1_50)
        Me.F3D1.Controls.Add(Me._Opt1_49)
        Me.F3D1.Controls.Add(Me._Opt1_48)
        Me.F3D1.Controls.Add(Me._Opt1_47)
        Me.F3D1.Controls.Add(Me._Opt1_46)
        Me.F3D1.Controls.Add(Me._Opt1_45)
        Me.F3D1.Controls.Add(Me._Opt1_44)
        Me.F3D1.Controls.Add(Me._Opt1_43)
        Me.F3D1.Controls.Add(Me._Opt1_42)
        Me.F3D1.Controls.Add(Me._Opt1_41)
        Me.F3D1.Controls.Add(Me._Opt1_40)
        Me.F3D1.Controls.Add(Me._Opt1_39)
        Me.F3D1.Controls.Add(Me._Opt1_38)
        Me.F3D1.Controls.Add(Me._Opt1_37)
        Me.F3D1.Controls.Add(Me._Opt1_36)
        Me.F3D1.Controls.Add(Me._Opt1_35)
        Me.F3D1.Controls.Add(Me._Opt1_34)
        Me.F3D1.Controls.Add(Me._Opt1_33)
        Me.F3D1.Controls.Add(Me._Opt1_32)
        Me.F3D1.Controls.Add(Me._Opt1_31)
        Me.F3D1.Controls.Add(Me._Opt1_30)
        Me.F3D1.Controls.Add(Me._Opt1_29)
        Me.F3D1.Controls.Add(Me.Cmd2)
        Me.F3D1.Controls.Add(Me._Cmd1_0)
        Me.F3D1.Controls.Add(Me._Opt1_28)
        Me.F3D1.Controls.Add(Me._Opt1_27)
        Me.F3D1.Controls.Add(Me._Opt1_26)
        Me.F3D1.Controls.Add(Me._Opt1_25)
        Me.F3D1.Controls.Add(Me._Opt1_24)
        Me.F3D1.Controls.Add(Me._Opt1_23)
        Me.F3D1.Controls.Add(Me._Opt1_22)
        Me.F3D1.Controls.Add(Me._Opt1_21)
        Me.F3D1.Controls.Add(Me._Opt1_20)
        Me.F3D1.Controls.Add(Me._Opt1_19)
        Me.F3D1.Controls.Add(Me._Opt1_18)
        Me.F3D1.Controls.Add(Me._Opt1_17)
        Me.F3D1.Controls.Add(Me._Opt1_16)
        Me.F3D1.Controls.Add(Me._Opt1_15)
        Me.F3D1.Controls.Add(Me._Opt1_14)
        Me.F3D1.Controls.Add(Me._Opt1_13)
        Me.F3D1.Controls.Add(Me._Opt1_12)
        Me.F3D1.Controls.Add(Me._Opt1_11)
        Me.F3D1.Controls.Add(Me._Opt1_10)
        Me.F3D1.Controls.Add(Me._Opt1_9)
        Me.F3D1.Controls.Add(Me._Opt1_8)
        Me.F3D1.Controls.Add(Me._Opt1_7)
        Me.F3D1.Controls.Add(Me._Opt1_6)
        Me.F3D1.Controls.Add(Me._Opt1_5)
        Me.F3D1.Controls.Add(Me._Opt1_4)
        Me.F3D1.Controls.Add(Me._Opt1_3)
        Me.F3D1.Controls.Add(Me._Opt1_2)
        Me.F3D1.Controls.Add(Me._Opt1_1)
        Me.F3D1.Controls.Add(Me._Opt1_0)
        Me.F3D1.Controls.Add(Me._Cmd1_1)
        Me.F3D1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D1.Location = New System.Drawing.Point(11, 26)
        Me.F3D1.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D1.Name = "F3D1"
        Me.F3D1.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D1.Size = New System.Drawing.Size(613, 640)
        Me.F3D1.TabIndex = 31
        Me.F3D1.TabStop = False
        Me.F3D1.Text = "データ形式   右クリックで設定解除"
        Me.F3D1.Visible = False
        '
        '_Opt1_60
        '
        Me._Opt1_60.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_60, CType(60, Short))
        Me._Opt1_60.Location = New System.Drawing.Point(14, 604)
        Me._Opt1_60.Name = "_Opt1_60"
        Me._Opt1_60.Size = New System.Drawing.Size(118, 19)
        Me._Opt1_60.TabIndex = 129
        Me._Opt1_60.TabStop = True
        Me._Opt1_60.Text = "STELLER CAD"
        Me._Opt1_60.UseVisualStyleBackColor = True
        '
        '_Opt1_59
        '
        Me._Opt1_59.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_59, CType(59, Short))
        Me._Opt1_59.Location = New System.Drawing.Point(282, 584)
        Me._Opt1_59.Name = "_Opt1_59"
        Me._Opt1_59.Size = New System.Drawing.Size(71, 19)
        Me._Opt1_59.TabIndex = 128
        Me._Opt1_59.TabStop = True
        Me._Opt1_59.Text = "不明11"
        Me._Opt1_59.UseVisualStyleBackColor = True
        '
        '_Opt1_58
        '
        Me._Opt1_58.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_58, CType(58, Short))
        Me._Opt1_58.Location = New System.Drawing.Point(15, 584)
        Me._Opt1_58.Name = "_Opt1_58"
        Me._Opt1_58.Size = New System.Drawing.Size(71, 19)
        Me._Opt1_58.TabIndex = 127
        Me._Opt1_58.TabStop = True
        Me._Opt1_58.Text = "不明10"
        Me._Opt1_58.UseVisualStyleBackColor = True
        '
        '_Opt1_57
        '
        Me._Opt1_57.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_57, CType(57, Short))
        Me._Opt1_57.Location = New System.Drawing.Point(282, 567)
        Me._Opt1_57.Name = "_Opt1_57"
        Me._Opt1_57.Size = New System.Drawing.Size(74, 19)
        Me._Opt1_57.TabIndex = 126
        Me._Opt1_57.TabStop = True
        Me._Opt1_57.Text = "KiCad 2"
        Me._Opt1_57.UseVisualStyleBackColor = True
        '
        '_Opt1_56
        '
        Me._Opt1_56.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_56, CType(56, Short))
        Me._Opt1_56.Location = New System.Drawing.Point(281, 547)
        Me._Opt1_56.Name = "_Opt1_56"
        Me._Opt1_56.Size = New System.Drawing.Size(63, 19)
        Me._Opt1_56.TabIndex = 125
        Me._Opt1_56.TabStop = True
        Me._Opt1_56.Text = "不明9"
        Me._Opt1_56.UseVisualStyleBackColor = True
        '
        '_Opt1_55
        '
        Me._Opt1_55.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_55, CType(55, Short))
        Me._Opt1_55.Location = New System.Drawing.Point(15, 564)
        Me._Opt1_55.Name = "_Opt1_55"
        Me._Opt1_55.Size = New System.Drawing.Size(61, 19)
        Me._Opt1_55.TabIndex = 124
        Me._Opt1_55.TabStop = True
        Me._Opt1_55.Text = "KiCad"
        Me._Opt1_55.UseVisualStyleBackColor = True
        '
        '_Opt1_54
        '
        Me._Opt1_54.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_54, CType(54, Short))
        Me._Opt1_54.Location = New System.Drawing.Point(15, 545)
        Me._Opt1_54.Name = "_Opt1_54"
        Me._Opt1_54.Size = New System.Drawing.Size(58, 19)
        Me._Opt1_54.TabIndex = 123
        Me._Opt1_54.TabStop = True
        Me._Opt1_54.Text = "タンゴ"
        Me._Opt1_54.UseVisualStyleBackColor = True
        '
        '_Opt1_53
        '
        Me.Opt1.SetIndex(Me._Opt1_53, CType(53, Short))
        Me._Opt1_53.Location = New System.Drawing.Point(15, 403)
        Me._Opt1_53.Name = "_Opt1_53"
        Me._Opt1_53.Size = New System.Drawing.Size(154, 19)
        Me._Opt1_53.TabIndex = 122
        Me._Opt1_53.TabStop = True
        Me._Opt1_53.Text = "P-CAD Ascii"
        Me._Opt1_53.UseVisualStyleBackColor = True
        '
        '_Opt1_52
        '
        Me._Opt1_52.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_52, CType(52, Short))
        Me._Opt1_52.Location = New System.Drawing.Point(281, 507)
        Me._Opt1_52.Name = "_Opt1_52"
        Me._Opt1_52.Size = New System.Drawing.Size(63, 19)
        Me._Opt1_52.TabIndex = 121
        Me._Opt1_52.TabStop = True
        Me._Opt1_52.Text = "不明7"
        Me._Opt1_52.UseVisualStyleBackColor = True
        '
        '_Opt1_51
        '
        Me._Opt1_51.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_51, CType(51, Short))
        Me._Opt1_51.Location = New System.Drawing.Point(278, 286)
        Me._Opt1_51.Name = "_Opt1_51"
        Me._Opt1_51.Size = New System.Drawing.Size(110, 19)
        Me._Opt1_51.TabIndex = 120
        Me._Opt1_51.TabStop = True
        Me._Opt1_51.Text = "PADS LOGIC"
        Me._Opt1_51.UseVisualStyleBackColor = True
        '
        '_Opt1_50
        '
        Me._Opt1_50.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_50, CType(50, Short))
        Me._Opt1_50.Location = New System.Drawing.Point(15, 527)
        Me._Opt1_50.Name = "_Opt1_50"
        Me._Opt1_50.Size = New System.Drawing.Size(158, 19)
        Me._Opt1_50.TabIndex = 119
        Me._Opt1_50.TabStop = True
        Me._Opt1_50.Text = "デザイン スパークPCB2"
        Me._Opt1_50.UseVisualStyleBackColor = True
        '
        '_Opt1_49
        '
        Me._Opt1_49.AutoSize = True
        Me.Opt1.SetIndex(Me._Opt1_49, CType(49, Short))
        Me._Opt1_49.Location = New System.Drawing.Point(15, 506)
        Me._Opt1_49.Name = "_Opt1_49"
        Me._Opt1_49.Size = New System.Drawing.Size(63, 19)
        Me._Opt1_49.TabIndex = 118
        Me._Opt1_49.TabStop = True
        Me._Opt1_49.Text = "不明6"
        Me._Opt1_49.UseVisualStyleBackColor = True
        '
        '_Opt1_48
        '
        Me._Opt1_48.AutoSize = True
        Me._Opt1_48.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Opt1.SetIndex(Me._Opt1_48, CType(48, Short))
        Me._Opt1_48.Location = New System.Drawing.Point(281, 486)
        Me._Opt1_48.Name = "_Opt1_48"
        Me._Opt1_48.Size = New System.Drawing.Size(66, 20)
        Me._Opt1_48.TabIndex = 117
        Me._Opt1_48.TabStop = True
        Me._Opt1_48.Text = "不明5"
        Me._Opt1_48.UseVisualStyleBackColor = True
        '
        '_Opt1_47
        '
        Me._Opt1_47.AutoSize = True
        Me._Opt1_47.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Opt1.SetIndex(Me._Opt1_47, CType(47, Short))
        Me._Opt1_47.Location = New System.Drawing.Point(15, 486)
        Me._Opt1_47.Name = "_Opt1_47"
        Me._Opt1_47.Size = New System.Drawing.Size(80, 20)
        Me._Opt1_47.TabIndex = 117
        Me._Opt1_47.TabStop = True
        Me._Opt1_47.Text = "D2 CAD"
        Me._Opt1_47.UseVisualStyleBackColor = True
        '
        '_Opt1_46
        '
        Me._Opt1_46.AutoSize = True
        Me._Opt1_46.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Opt1.SetIndex(Me._Opt1_46, CType(46, Short))
        Me._Opt1_46.Location = New System.Drawing.Point(281, 467)
        Me._Opt1_46.Name = "_Opt1_46"
        Me._Opt1_46.Size = New System.Drawing.Size(161, 20)
        Me._Opt1_46.TabIndex = 116
        Me._Opt1_46.TabStop = True
        Me._Opt1_46.Text = "デザイン スパークPCB"
        Me._Opt1_46.UseVisualStyleBackColor = True
        '
        '_Opt1_45
        '
        Me._Opt1_45.AutoSize = True
        Me._Opt1_45.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_45.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_45, CType(45, Short))
        Me._Opt1_45.Location = New System.Drawing.Point(281, 446)
        Me._Opt1_45.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_45.Name = "_Opt1_45"
        Me._Opt1_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_45.Size = New System.Drawing.Size(66, 20)
        Me._Opt1_45.TabIndex = 115
        Me._Opt1_45.TabStop = True
        Me._Opt1_45.Text = "不明4"
        Me._Opt1_45.UseVisualStyleBackColor = False
        '
        '_Opt1_44
        '
        Me._Opt1_44.AutoSize = True
        Me._Opt1_44.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_44.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_44, CType(44, Short))
        Me._Opt1_44.Location = New System.Drawing.Point(15, 464)
        Me._Opt1_44.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_44.Name = "_Opt1_44"
        Me._Opt1_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_44.Size = New System.Drawing.Size(74, 20)
        Me._Opt1_44.TabIndex = 114
        Me._Opt1_44.TabStop = True
        Me._Opt1_44.Text = "EAGLE"
        Me._Opt1_44.UseVisualStyleBackColor = False
        '
        '_Opt1_43
        '
        Me._Opt1_43.AutoSize = True
        Me._Opt1_43.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_43.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_43, CType(43, Short))
        Me._Opt1_43.Location = New System.Drawing.Point(15, 444)
        Me._Opt1_43.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_43.Name = "_Opt1_43"
        Me._Opt1_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_43.Size = New System.Drawing.Size(69, 20)
        Me._Opt1_43.TabIndex = 113
        Me._Opt1_43.TabStop = True
        Me._Opt1_43.Text = "不明３"
        Me._Opt1_43.UseVisualStyleBackColor = False
        '
        '_Opt1_42
        '
        Me._Opt1_42.AutoSize = True
        Me._Opt1_42.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_42.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_42, CType(42, Short))
        Me._Opt1_42.Location = New System.Drawing.Point(281, 426)
        Me._Opt1_42.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_42.Name = "_Opt1_42"
        Me._Opt1_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_42.Size = New System.Drawing.Size(69, 20)
        Me._Opt1_42.TabIndex = 112
        Me._Opt1_42.TabStop = True
        Me._Opt1_42.Text = "不明２"
        Me._Opt1_42.UseVisualStyleBackColor = False
        '
        '_Opt1_41
        '
        Me._Opt1_41.AutoSize = True
        Me._Opt1_41.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_41.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_41, CType(41, Short))
        Me._Opt1_41.Location = New System.Drawing.Point(281, 386)
        Me._Opt1_41.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_41.Name = "_Opt1_41"
        Me._Opt1_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_41.Size = New System.Drawing.Size(126, 20)
        Me._Opt1_41.TabIndex = 111
        Me._Opt1_41.TabStop = True
        Me._Opt1_41.Text = "OrCAD/PCB II"
        Me._Opt1_41.UseVisualStyleBackColor = False
        '
        '_Opt1_40
        '
        Me._Opt1_40.AutoSize = True
        Me._Opt1_40.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_40.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_40, CType(40, Short))
        Me._Opt1_40.Location = New System.Drawing.Point(281, 407)
        Me._Opt1_40.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_40.Name = "_Opt1_40"
        Me._Opt1_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_40.Size = New System.Drawing.Size(75, 20)
        Me._Opt1_40.TabIndex = 110
        Me._Opt1_40.TabStop = True
        Me._Opt1_40.Text = "P-CAD"
        Me._Opt1_40.UseVisualStyleBackColor = False
        '
        '_Opt1_39
        '
        Me._Opt1_39.AutoSize = True
        Me._Opt1_39.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_39.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_39, CType(39, Short))
        Me._Opt1_39.Location = New System.Drawing.Point(281, 38)
        Me._Opt1_39.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_39.Name = "_Opt1_39"
        Me._Opt1_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_39.Size = New System.Drawing.Size(77, 20)
        Me._Opt1_39.TabIndex = 109
        Me._Opt1_39.TabStop = True
        Me._Opt1_39.Text = "ｶ-ﾚｲ90"
        Me._Opt1_39.UseVisualStyleBackColor = False
        '
        '_Opt1_38
        '
        Me._Opt1_38.AutoSize = True
        Me._Opt1_38.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_38.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_38, CType(38, Short))
        Me._Opt1_38.Location = New System.Drawing.Point(281, 95)
        Me._Opt1_38.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_38.Name = "_Opt1_38"
        Me._Opt1_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_38.Size = New System.Drawing.Size(246, 20)
        Me._Opt1_38.TabIndex = 108
        Me._Opt1_38.TabStop = True
        Me._Opt1_38.Text = "ｿﾌｨｱｼｽﾃﾑ(ｽﾃﾗ-)新ワイヤーリスト"
        Me._Opt1_38.UseVisualStyleBackColor = False
        '
        '_Opt1_37
        '
        Me._Opt1_37.AutoSize = True
        Me._Opt1_37.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_37.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_37, CType(37, Short))
        Me._Opt1_37.Location = New System.Drawing.Point(281, 306)
        Me._Opt1_37.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_37.Name = "_Opt1_37"
        Me._Opt1_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_37.Size = New System.Drawing.Size(86, 20)
        Me._Opt1_37.TabIndex = 107
        Me._Opt1_37.TabStop = True
        Me._Opt1_37.Text = "プロテル２"
        Me._Opt1_37.UseVisualStyleBackColor = False
        '
        '_Opt1_36
        '
        Me._Opt1_36.AutoSize = True
        Me._Opt1_36.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_36.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_36, CType(36, Short))
        Me._Opt1_36.Location = New System.Drawing.Point(15, 366)
        Me._Opt1_36.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_36.Name = "_Opt1_36"
        Me._Opt1_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_36.Size = New System.Drawing.Size(144, 20)
        Me._Opt1_36.TabIndex = 106
        Me._Opt1_36.TabStop = True
        Me._Opt1_36.Text = "CSIEDA5 Netlist5"
        Me._Opt1_36.UseVisualStyleBackColor = False
        '
        '_Opt1_35
        '
        Me._Opt1_35.AutoSize = True
        Me._Opt1_35.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_35.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_35, CType(35, Short))
        Me._Opt1_35.Location = New System.Drawing.Point(15, 286)
        Me._Opt1_35.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_35.Name = "_Opt1_35"
        Me._Opt1_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_35.Size = New System.Drawing.Size(174, 20)
        Me._Opt1_35.TabIndex = 105
        Me._Opt1_35.TabStop = True
        Me._Opt1_35.Text = "PADS POWER LOGIC"
        Me._Opt1_35.UseVisualStyleBackColor = False
        '
        '_Opt1_34
        '
        Me._Opt1_34.AutoSize = True
        Me._Opt1_34.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_34.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_34, CType(34, Short))
        Me._Opt1_34.Location = New System.Drawing.Point(281, 346)
        Me._Opt1_34.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_34.Name = "_Opt1_34"
        Me._Opt1_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_34.Size = New System.Drawing.Size(171, 20)
        Me._Opt1_34.TabIndex = 104
        Me._Opt1_34.TabStop = True
        Me._Opt1_34.Text = "CSIEDA Standard 5.0"
        Me._Opt1_34.UseVisualStyleBackColor = False
        '
        '_Opt1_33
        '
        Me._Opt1_33.AutoSize = True
        Me._Opt1_33.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_33.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_33, CType(33, Short))
        Me._Opt1_33.Location = New System.Drawing.Point(15, 346)
        Me._Opt1_33.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_33.Name = "_Opt1_33"
        Me._Opt1_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_33.Size = New System.Drawing.Size(54, 20)
        Me._Opt1_33.TabIndex = 103
        Me._Opt1_33.TabStop = True
        Me._Opt1_33.Text = "ＣＳＩ"
        Me._Opt1_33.UseVisualStyleBackColor = False
        '
        '_Opt1_32
        '
        Me._Opt1_32.AutoSize = True
        Me._Opt1_32.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_32.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_32, CType(32, Short))
        Me._Opt1_32.Location = New System.Drawing.Point(281, 366)
        Me._Opt1_32.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_32.Name = "_Opt1_32"
        Me._Opt1_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_32.Size = New System.Drawing.Size(85, 20)
        Me._Opt1_32.TabIndex = 102
        Me._Opt1_32.TabStop = True
        Me._Opt1_32.Text = "Wire List"
        Me._Opt1_32.UseVisualStyleBackColor = False
        '
        '_Opt1_31
        '
        Me._Opt1_31.AutoSize = True
        Me._Opt1_31.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_31.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_31, CType(31, Short))
        Me._Opt1_31.Location = New System.Drawing.Point(281, 326)
        Me._Opt1_31.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_31.Name = "_Opt1_31"
        Me._Opt1_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_31.Size = New System.Drawing.Size(96, 20)
        Me._Opt1_31.TabIndex = 83
        Me._Opt1_31.TabStop = True
        Me._Opt1_31.Text = "ＥＤＩＦ２００"
        Me._Opt1_31.UseVisualStyleBackColor = False
        '
        '_Opt1_30
        '
        Me._Opt1_30.AutoSize = True
        Me._Opt1_30.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_30.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_30, CType(30, Short))
        Me._Opt1_30.Location = New System.Drawing.Point(281, 266)
        Me._Opt1_30.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_30.Name = "_Opt1_30"
        Me._Opt1_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_30.Size = New System.Drawing.Size(145, 20)
        Me._Opt1_30.TabIndex = 81
        Me._Opt1_30.TabStop = True
        Me._Opt1_30.Text = "パッズ２０００ MILS"
        Me._Opt1_30.UseVisualStyleBackColor = False
        '
        '_Opt1_29
        '
        Me._Opt1_29.AutoSize = True
        Me._Opt1_29.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_29.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_29, CType(29, Short))
        Me._Opt1_29.Location = New System.Drawing.Point(281, 209)
        Me._Opt1_29.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_29.Name = "_Opt1_29"
        Me._Opt1_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_29.Size = New System.Drawing.Size(98, 20)
        Me._Opt1_29.TabIndex = 80
        Me._Opt1_29.TabStop = True
        Me._Opt1_29.Text = "ｷｬﾄﾞﾊﾞﾝｽV"
        Me._Opt1_29.UseVisualStyleBackColor = False
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmd2.Location = New System.Drawing.Point(466, 374)
        Me.Cmd2.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(137, 50)
        Me.Cmd2.TabIndex = 79
        Me.Cmd2.Text = "外部仕様書の表示"
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        '_Cmd1_0
        '
        Me._Cmd1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd1_0.Location = New System.Drawing.Point(519, 463)
        Me._Cmd1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_0.Name = "_Cmd1_0"
        Me._Cmd1_0.Size = New System.Drawing.Size(84, 29)
        Me._Cmd1_0.TabIndex = 77
        Me._Cmd1_0.Text = "継  続"
        Me._Cmd1_0.UseVisualStyleBackColor = False
        '
        '_Opt1_28
        '
        Me._Opt1_28.AutoSize = True
        Me._Opt1_28.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_28.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_28, CType(28, Short))
        Me._Opt1_28.Location = New System.Drawing.Point(15, 306)
        Me._Opt1_28.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_28.Name = "_Opt1_28"
        Me._Opt1_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_28.Size = New System.Drawing.Size(75, 20)
        Me._Opt1_28.TabIndex = 62
        Me._Opt1_28.TabStop = True
        Me._Opt1_28.Text = "プロテル"
        Me._Opt1_28.UseVisualStyleBackColor = False
        '
        '_Opt1_27
        '
        Me._Opt1_27.AutoSize = True
        Me._Opt1_27.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_27.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_27, CType(27, Short))
        Me._Opt1_27.Location = New System.Drawing.Point(15, 422)
        Me._Opt1_27.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_27.Name = "_Opt1_27"
        Me._Opt1_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_27.Size = New System.Drawing.Size(69, 20)
        Me._Opt1_27.TabIndex = 59
        Me._Opt1_27.TabStop = True
        Me._Opt1_27.Text = "不明１"
        Me._Opt1_27.UseVisualStyleBackColor = False
        '
        '_Opt1_26
        '
        Me._Opt1_26.AutoSize = True
        Me._Opt1_26.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_26.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_26, CType(26, Short))
        Me._Opt1_26.Location = New System.Drawing.Point(15, 171)
        Me._Opt1_26.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_26.Name = "_Opt1_26"
        Me._Opt1_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_26.Size = New System.Drawing.Size(79, 20)
        Me._Opt1_26.TabIndex = 58
        Me._Opt1_26.TabStop = True
        Me._Opt1_26.Text = "CR5000"
        Me._Opt1_26.UseVisualStyleBackColor = False
        '
        '_Opt1_25
        '
        Me._Opt1_25.AutoSize = True
        Me._Opt1_25.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_25.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_25, CType(25, Short))
        Me._Opt1_25.Location = New System.Drawing.Point(15, 326)
        Me._Opt1_25.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_25.Name = "_Opt1_25"
        Me._Opt1_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_25.Size = New System.Drawing.Size(134, 20)
        Me._Opt1_25.TabIndex = 57
        Me._Opt1_25.TabStop = True
        Me._Opt1_25.Text = "ＭＹＰＣＢ（日立）"
        Me._Opt1_25.UseVisualStyleBackColor = False
        '
        '_Opt1_24
        '
        Me._Opt1_24.AutoSize = True
        Me._Opt1_24.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_24.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_24, CType(24, Short))
        Me._Opt1_24.Location = New System.Drawing.Point(15, 266)
        Me._Opt1_24.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_24.Name = "_Opt1_24"
        Me._Opt1_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_24.Size = New System.Drawing.Size(61, 20)
        Me._Opt1_24.TabIndex = 56
        Me._Opt1_24.TabStop = True
        Me._Opt1_24.Text = "パッズ"
        Me._Opt1_24.UseVisualStyleBackColor = False
        '
        '_Opt1_23
        '
        Me._Opt1_23.AutoSize = True
        Me._Opt1_23.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_23.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_23, CType(23, Short))
        Me._Opt1_23.Location = New System.Drawing.Point(281, 228)
        Me._Opt1_23.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_23.Name = "_Opt1_23"
        Me._Opt1_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_23.Size = New System.Drawing.Size(134, 20)
        Me._Opt1_23.TabIndex = 55
        Me._Opt1_23.TabStop = True
        Me._Opt1_23.Text = "ｺﾝｾﾌﾟﾄ(ｹ-ﾃﾞﾝｽ)"
        Me._Opt1_23.UseVisualStyleBackColor = False
        '
        '_Opt1_22
        '
        Me._Opt1_22.AutoSize = True
        Me._Opt1_22.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_22.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_22, CType(22, Short))
        Me._Opt1_22.Location = New System.Drawing.Point(281, 246)
        Me._Opt1_22.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_22.Name = "_Opt1_22"
        Me._Opt1_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_22.Size = New System.Drawing.Size(66, 20)
        Me._Opt1_22.TabIndex = 54
        Me._Opt1_22.TabStop = True
        Me._Opt1_22.Text = "MM-2"
        Me._Opt1_22.UseVisualStyleBackColor = False
        '
        '_Opt1_21
        '
        Me._Opt1_21.AutoSize = True
        Me._Opt1_21.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_21.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_21, CType(21, Short))
        Me._Opt1_21.Location = New System.Drawing.Point(15, 386)
        Me._Opt1_21.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_21.Name = "_Opt1_21"
        Me._Opt1_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_21.Size = New System.Drawing.Size(82, 20)
        Me._Opt1_21.TabIndex = 53
        Me._Opt1_21.TabStop = True
        Me._Opt1_21.Text = "ＤＫ－Σ"
        Me._Opt1_21.UseVisualStyleBackColor = False
        '
        '_Opt1_20
        '
        Me._Opt1_20.AutoSize = True
        Me._Opt1_20.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_20.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_20, CType(20, Short))
        Me._Opt1_20.Location = New System.Drawing.Point(15, 209)
        Me._Opt1_20.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_20.Name = "_Opt1_20"
        Me._Opt1_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_20.Size = New System.Drawing.Size(104, 20)
        Me._Opt1_20.TabIndex = 52
        Me._Opt1_20.TabStop = True
        Me._Opt1_20.Text = "ｷｬﾄﾞﾊﾞﾝｽα"
        Me._Opt1_20.UseVisualStyleBackColor = False
        '
        '_Opt1_19
        '
        Me._Opt1_19.AutoSize = True
        Me._Opt1_19.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_19, CType(19, Short))
        Me._Opt1_19.Location = New System.Drawing.Point(281, 152)
        Me._Opt1_19.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_19.Name = "_Opt1_19"
        Me._Opt1_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_19.Size = New System.Drawing.Size(79, 20)
        Me._Opt1_19.TabIndex = 51
        Me._Opt1_19.TabStop = True
        Me._Opt1_19.Text = "CR3000"
        Me._Opt1_19.UseVisualStyleBackColor = False
        '
        '_Opt1_18
        '
        Me._Opt1_18.AutoSize = True
        Me._Opt1_18.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_18.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_18, CType(18, Short))
        Me._Opt1_18.Location = New System.Drawing.Point(15, 190)
        Me._Opt1_18.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_18.Name = "_Opt1_18"
        Me._Opt1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_18.Size = New System.Drawing.Size(59, 20)
        Me._Opt1_18.TabIndex = 50
        Me._Opt1_18.TabStop = True
        Me._Opt1_18.Text = "ﾒﾝﾀ-"
        Me._Opt1_18.UseVisualStyleBackColor = False
        '
        '_Opt1_17
        '
        Me._Opt1_17.AutoSize = True
        Me._Opt1_17.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_17.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_17, CType(17, Short))
        Me._Opt1_17.Location = New System.Drawing.Point(15, 228)
        Me._Opt1_17.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_17.Name = "_Opt1_17"
        Me._Opt1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_17.Size = New System.Drawing.Size(82, 20)
        Me._Opt1_17.TabIndex = 49
        Me._Opt1_17.TabStop = True
        Me._Opt1_17.Text = "ﾜｰｸﾋﾞｭ-"
        Me._Opt1_17.UseVisualStyleBackColor = False
        '
        '_Opt1_16
        '
        Me._Opt1_16.AutoSize = True
        Me._Opt1_16.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_16.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_16, CType(16, Short))
        Me._Opt1_16.Location = New System.Drawing.Point(281, 527)
        Me._Opt1_16.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_16.Name = "_Opt1_16"
        Me._Opt1_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_16.Size = New System.Drawing.Size(67, 20)
        Me._Opt1_16.TabIndex = 48
        Me._Opt1_16.TabStop = True
        Me._Opt1_16.Text = "ﾊﾞﾘｯﾄﾞ"
        Me._Opt1_16.UseVisualStyleBackColor = False
        '
        '_Opt1_15
        '
        Me._Opt1_15.AutoSize = True
        Me._Opt1_15.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_15, CType(15, Short))
        Me._Opt1_15.Location = New System.Drawing.Point(281, 190)
        Me._Opt1_15.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_15.Name = "_Opt1_15"
        Me._Opt1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_15.Size = New System.Drawing.Size(83, 20)
        Me._Opt1_15.TabIndex = 47
        Me._Opt1_15.TabStop = True
        Me._Opt1_15.Text = "HP-EDS"
        Me._Opt1_15.UseVisualStyleBackColor = False
        '
        '_Opt1_14
        '
        Me._Opt1_14.AutoSize = True
        Me._Opt1_14.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_14.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_14, CType(14, Short))
        Me._Opt1_14.Location = New System.Drawing.Point(15, 152)
        Me._Opt1_14.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_14.Name = "_Opt1_14"
        Me._Opt1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_14.Size = New System.Drawing.Size(79, 20)
        Me._Opt1_14.TabIndex = 46
        Me._Opt1_14.TabStop = True
        Me._Opt1_14.Text = "CR2000"
        Me._Opt1_14.UseVisualStyleBackColor = False
        '
        '_Opt1_13
        '
        Me._Opt1_13.AutoSize = True
        Me._Opt1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_13, CType(13, Short))
        Me._Opt1_13.Location = New System.Drawing.Point(281, 133)
        Me._Opt1_13.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_13.Name = "_Opt1_13"
        Me._Opt1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_13.Size = New System.Drawing.Size(143, 20)
        Me._Opt1_13.TabIndex = 45
        Me._Opt1_13.TabStop = True
        Me._Opt1_13.Text = "ECAD(ｼﾝﾌﾟﾙﾘｽﾄ)"
        Me._Opt1_13.UseVisualStyleBackColor = False
        '
        '_Opt1_12
        '
        Me._Opt1_12.AutoSize = True
        Me._Opt1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_12, CType(12, Short))
        Me._Opt1_12.Location = New System.Drawing.Point(15, 133)
        Me._Opt1_12.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_12.Name = "_Opt1_12"
        Me._Opt1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_12.Size = New System.Drawing.Size(158, 20)
        Me._Opt1_12.TabIndex = 44
        Me._Opt1_12.TabStop = True
        Me._Opt1_12.Text = "ECAD(標準ﾈｯﾄﾘｽﾄ)"
        Me._Opt1_12.UseVisualStyleBackColor = False
        '
        '_Opt1_11
        '
        Me._Opt1_11.AutoSize = True
        Me._Opt1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_11, CType(11, Short))
        Me._Opt1_11.Location = New System.Drawing.Point(281, 114)
        Me._Opt1_11.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_11.Name = "_Opt1_11"
        Me._Opt1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_11.Size = New System.Drawing.Size(71, 20)
        Me._Opt1_11.TabIndex = 43
        Me._Opt1_11.TabStop = True
        Me._Opt1_11.Text = "ﾀﾞｯｼｭ4"
        Me._Opt1_11.UseVisualStyleBackColor = False
        '
        '_Opt1_10
        '
        Me._Opt1_10.AutoSize = True
        Me._Opt1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_10, CType(10, Short))
        Me._Opt1_10.Location = New System.Drawing.Point(15, 114)
        Me._Opt1_10.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_10.Name = "_Opt1_10"
        Me._Opt1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_10.Size = New System.Drawing.Size(151, 20)
        Me._Opt1_10.TabIndex = 42
        Me._Opt1_10.TabStop = True
        Me._Opt1_10.Text = "ﾌｭﾁｬ-ﾈｯﾄ､ ﾀﾞｯｼｭ2"
        Me._Opt1_10.UseVisualStyleBackColor = False
        '
        '_Opt1_9
        '
        Me._Opt1_9.AutoSize = True
        Me._Opt1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_9, CType(9, Short))
        Me._Opt1_9.Location = New System.Drawing.Point(281, 171)
        Me._Opt1_9.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_9.Name = "_Opt1_9"
        Me._Opt1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_9.Size = New System.Drawing.Size(112, 20)
        Me._Opt1_9.TabIndex = 41
        Me._Opt1_9.TabStop = True
        Me._Opt1_9.Text = "ﾃﾚｼｽ､ｱﾚｸﾞﾛ"
        Me._Opt1_9.UseVisualStyleBackColor = False
        '
        '_Opt1_8
        '
        Me._Opt1_8.AutoSize = True
        Me._Opt1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_8, CType(8, Short))
        Me._Opt1_8.Location = New System.Drawing.Point(15, 95)
        Me._Opt1_8.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_8.Name = "_Opt1_8"
        Me._Opt1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_8.Size = New System.Drawing.Size(230, 20)
        Me._Opt1_8.TabIndex = 40
        Me._Opt1_8.TabStop = True
        Me._Opt1_8.Text = "ｿﾌｨｱｼｽﾃﾑ(ｽﾃﾗ-)ワイヤーリスト"
        Me._Opt1_8.UseVisualStyleBackColor = False
        '
        '_Opt1_7
        '
        Me._Opt1_7.AutoSize = True
        Me._Opt1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_7, CType(7, Short))
        Me._Opt1_7.Location = New System.Drawing.Point(281, 76)
        Me._Opt1_7.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_7.Name = "_Opt1_7"
        Me._Opt1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_7.Size = New System.Drawing.Size(74, 20)
        Me._Opt1_7.TabIndex = 39
        Me._Opt1_7.TabStop = True
        Me._Opt1_7.Text = "ﾍﾞｸﾄﾛﾝ"
        Me._Opt1_7.UseVisualStyleBackColor = False
        '
        '_Opt1_6
        '
        Me._Opt1_6.AutoSize = True
        Me._Opt1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_6, CType(6, Short))
        Me._Opt1_6.Location = New System.Drawing.Point(15, 76)
        Me._Opt1_6.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_6.Name = "_Opt1_6"
        Me._Opt1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_6.Size = New System.Drawing.Size(182, 20)
        Me._Opt1_6.TabIndex = 38
        Me._Opt1_6.TabStop = True
        Me._Opt1_6.Text = "ﾚ-ｶﾙ･ﾘ-ﾀﾞｯｸ（VISURA)"
        Me._Opt1_6.UseVisualStyleBackColor = False
        '
        '_Opt1_5
        '
        Me._Opt1_5.AutoSize = True
        Me._Opt1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_5, CType(5, Short))
        Me._Opt1_5.Location = New System.Drawing.Point(281, 57)
        Me._Opt1_5.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_5.Name = "_Opt1_5"
        Me._Opt1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_5.Size = New System.Drawing.Size(91, 20)
        Me._Opt1_5.TabIndex = 37
        Me._Opt1_5.TabStop = True
        Me._Opt1_5.Text = "ｲﾝﾀ-ｸﾞﾗﾌ"
        Me._Opt1_5.UseVisualStyleBackColor = False
        '
        '_Opt1_4
        '
        Me._Opt1_4.AutoSize = True
        Me._Opt1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_4, CType(4, Short))
        Me._Opt1_4.Location = New System.Drawing.Point(15, 57)
        Me._Opt1_4.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_4.Name = "_Opt1_4"
        Me._Opt1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_4.Size = New System.Drawing.Size(154, 20)
        Me._Opt1_4.TabIndex = 36
        Me._Opt1_4.TabStop = True
        Me._Opt1_4.Text = "ﾏﾙﾁﾜｲﾔ-､ ｷｬﾄﾞﾗｽ"
        Me._Opt1_4.UseVisualStyleBackColor = False
        '
        '_Opt1_3
        '
        Me._Opt1_3.AutoSize = True
        Me._Opt1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_3, CType(3, Short))
        Me._Opt1_3.Location = New System.Drawing.Point(15, 38)
        Me._Opt1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_3.Name = "_Opt1_3"
        Me._Opt1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_3.Size = New System.Drawing.Size(61, 20)
        Me._Opt1_3.TabIndex = 35
        Me._Opt1_3.TabStop = True
        Me._Opt1_3.Text = "ｶ-ﾚｲ"
        Me._Opt1_3.UseVisualStyleBackColor = False
        '
        '_Opt1_2
        '
        Me._Opt1_2.AutoSize = True
        Me._Opt1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_2, CType(2, Short))
        Me._Opt1_2.Location = New System.Drawing.Point(15, 248)
        Me._Opt1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_2.Name = "_Opt1_2"
        Me._Opt1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_2.Size = New System.Drawing.Size(172, 20)
        Me._Opt1_2.TabIndex = 34
        Me._Opt1_2.TabStop = True
        Me._Opt1_2.Text = "ｷｬﾄﾞﾈﾃｨｯｸｽ､ ｻｲｶ-ｽﾞ"
        Me._Opt1_2.UseVisualStyleBackColor = False
        '
        '_Opt1_1
        '
        Me._Opt1_1.AutoSize = True
        Me._Opt1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_1, CType(1, Short))
        Me._Opt1_1.Location = New System.Drawing.Point(281, 19)
        Me._Opt1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_1.Name = "_Opt1_1"
        Me._Opt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_1.Size = New System.Drawing.Size(95, 20)
        Me._Opt1_1.TabIndex = 33
        Me._Opt1_1.TabStop = True
        Me._Opt1_1.Text = "ｱﾙｺﾞﾚｯｸｽ"
        Me._Opt1_1.UseVisualStyleBackColor = False
        '
        '_Opt1_0
        '
        Me._Opt1_0.AutoSize = True
        Me._Opt1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt1_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Opt1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.SetIndex(Me._Opt1_0, CType(0, Short))
        Me._Opt1_0.Location = New System.Drawing.Point(15, 19)
        Me._Opt1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt1_0.Name = "_Opt1_0"
        Me._Opt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt1_0.Size = New System.Drawing.Size(151, 20)
        Me._Opt1_0.TabIndex = 32
        Me._Opt1_0.TabStop = True
        Me._Opt1_0.Text = "コンピュータヴィジョン"
        Me._Opt1_0.UseVisualStyleBackColor = False
        '
        '_Cmd1_1
        '
        Me._Cmd1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd1_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd1_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd1_1.Location = New System.Drawing.Point(519, 506)
        Me._Cmd1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd1_1.Name = "_Cmd1_1"
        Me._Cmd1_1.Size = New System.Drawing.Size(84, 28)
        Me._Cmd1_1.TabIndex = 78
        Me._Cmd1_1.Text = "キャンセル"
        Me._Cmd1_1.UseVisualStyleBackColor = False
        '
        'F3D7
        '
        Me.F3D7.BackColor = System.Drawing.SystemColors.Control
        Me.F3D7.Controls.Add(Me._Cmd11_0)
        Me.F3D7.Controls.Add(Me._Cmd11_1)
        Me.F3D7.Controls.Add(Me.Label10)
        Me.F3D7.Controls.Add(Me.Label7)
        Me.F3D7.Controls.Add(Me.Label9)
        Me.F3D7.Controls.Add(Me.Label8)
        Me.F3D7.Controls.Add(Me.Label20)
        Me.F3D7.Controls.Add(Me._Label19_0)
        Me.F3D7.Controls.Add(Me._Label11_0)
        Me.F3D7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D7.Location = New System.Drawing.Point(106, 488)
        Me.F3D7.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D7.Name = "F3D7"
        Me.F3D7.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D7.Size = New System.Drawing.Size(701, 168)
        Me.F3D7.TabIndex = 12
        Me.F3D7.TabStop = False
        Me.F3D7.Text = "他フォーマット変換出力"
        Me.F3D7.Visible = False
        '
        '_Cmd11_0
        '
        Me._Cmd11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_0.Location = New System.Drawing.Point(160, 134)
        Me._Cmd11_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd11_0.Name = "_Cmd11_0"
        Me._Cmd11_0.Size = New System.Drawing.Size(88, 25)
        Me._Cmd11_0.TabIndex = 63
        Me._Cmd11_0.Text = "実  行"
        Me._Cmd11_0.UseVisualStyleBackColor = False
        '
        '_Cmd11_1
        '
        Me._Cmd11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd11_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd11_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd11_1.Location = New System.Drawing.Point(391, 134)
        Me._Cmd11_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd11_1.Name = "_Cmd11_1"
        Me._Cmd11_1.Size = New System.Drawing.Size(96, 25)
        Me._Cmd11_1.TabIndex = 64
        Me._Cmd11_1.Text = "キャンセル"
        Me._Cmd11_1.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(109, 106)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(425, 17)
        Me.Label10.TabIndex = 61
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(101, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(596, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Label4"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(100, 79)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(590, 17)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Label4"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(100, 51)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(595, 19)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Label4"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(12, 79)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(105, 25)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "フォ－マット  ："
        '
        '_Label19_0
        '
        Me._Label19_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label19_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label19_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.SetIndex(Me._Label19_0, CType(0, Short))
        Me._Label19_0.Location = New System.Drawing.Point(11, 53)
        Me._Label19_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label19_0.Name = "_Label19_0"
        Me._Label19_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label19_0.Size = New System.Drawing.Size(89, 17)
        Me._Label19_0.TabIndex = 14
        Me._Label19_0.Text = "出力ファイル名："
        '
        '_Label11_0
        '
        Me._Label11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.SetIndex(Me._Label11_0, CType(0, Short))
        Me._Label11_0.Location = New System.Drawing.Point(11, 27)
        Me._Label11_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(86, 17)
        Me._Label11_0.TabIndex = 13
        Me._Label11_0.Text = "入力ファイル名："
        '
        'F3D5
        '
        Me.F3D5.BackColor = System.Drawing.SystemColors.Control
        Me.F3D5.Controls.Add(Me.opt66)
        Me.F3D5.Controls.Add(Me._Cmd7_0)
        Me.F3D5.Controls.Add(Me.Opt7)
        Me.F3D5.Controls.Add(Me.Opt6)
        Me.F3D5.Controls.Add(Me.Opt5)
        Me.F3D5.Controls.Add(Me._Cmd7_1)
        Me.F3D5.Controls.Add(Me.Label4)
        Me.F3D5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D5.Location = New System.Drawing.Point(746, 178)
        Me.F3D5.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D5.Name = "F3D5"
        Me.F3D5.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D5.Size = New System.Drawing.Size(701, 165)
        Me.F3D5.TabIndex = 27
        Me.F3D5.TabStop = False
        Me.F3D5.Text = "変換ファイル指定"
        Me.F3D5.Visible = False
        '
        'opt66
        '
        Me.opt66.Location = New System.Drawing.Point(19, 23)
        Me.opt66.Name = "opt66"
        Me.opt66.Size = New System.Drawing.Size(149, 19)
        Me.opt66.TabIndex = 69
        Me.opt66.TabStop = True
        Me.opt66.Text = "ネットデータ"
        Me.opt66.UseVisualStyleBackColor = True
        '
        '_Cmd7_0
        '
        Me._Cmd7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_0.Location = New System.Drawing.Point(214, 125)
        Me._Cmd7_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd7_0.Name = "_Cmd7_0"
        Me._Cmd7_0.Size = New System.Drawing.Size(81, 31)
        Me._Cmd7_0.TabIndex = 67
        Me._Cmd7_0.Text = "実  行"
        Me._Cmd7_0.UseVisualStyleBackColor = False
        '
        'Opt7
        '
        Me.Opt7.BackColor = System.Drawing.SystemColors.Control
        Me.Opt7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt7.Location = New System.Drawing.Point(19, 100)
        Me.Opt7.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt7.Name = "Opt7"
        Me.Opt7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt7.Size = New System.Drawing.Size(676, 21)
        Me.Opt7.TabIndex = 30
        Me.Opt7.TabStop = True
        Me.Opt7.Text = "別ファイル名"
        Me.Opt7.UseVisualStyleBackColor = False
        '
        'Opt6
        '
        Me.Opt6.BackColor = System.Drawing.SystemColors.Control
        Me.Opt6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt6.Location = New System.Drawing.Point(19, 74)
        Me.Opt6.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt6.Name = "Opt6"
        Me.Opt6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt6.Size = New System.Drawing.Size(676, 22)
        Me.Opt6.TabIndex = 29
        Me.Opt6.TabStop = True
        Me.Opt6.UseVisualStyleBackColor = False
        '
        'Opt5
        '
        Me.Opt5.BackColor = System.Drawing.SystemColors.Control
        Me.Opt5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.Location = New System.Drawing.Point(19, 47)
        Me.Opt5.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt5.Name = "Opt5"
        Me.Opt5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt5.Size = New System.Drawing.Size(671, 23)
        Me.Opt5.TabIndex = 28
        Me.Opt5.TabStop = True
        Me.Opt5.UseVisualStyleBackColor = False
        '
        '_Cmd7_1
        '
        Me._Cmd7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd7_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd7_1.Location = New System.Drawing.Point(392, 125)
        Me._Cmd7_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd7_1.Name = "_Cmd7_1"
        Me._Cmd7_1.Size = New System.Drawing.Size(89, 31)
        Me._Cmd7_1.TabIndex = 68
        Me._Cmd7_1.Text = "キャンセル"
        Me._Cmd7_1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(80, 123)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(6, 1)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Label4"
        '
        'F3D11
        '
        Me.F3D11.BackColor = System.Drawing.SystemColors.Control
        Me.F3D11.Controls.Add(Me._Opt12_3)
        Me.F3D11.Controls.Add(Me._Cmd19_0)
        Me.F3D11.Controls.Add(Me._Opt12_2)
        Me.F3D11.Controls.Add(Me._Opt12_1)
        Me.F3D11.Controls.Add(Me._Opt12_0)
        Me.F3D11.Controls.Add(Me._Cmd19_1)
        Me.F3D11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D11.Location = New System.Drawing.Point(9, 561)
        Me.F3D11.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D11.Name = "F3D11"
        Me.F3D11.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D11.Size = New System.Drawing.Size(693, 161)
        Me.F3D11.TabIndex = 19
        Me.F3D11.TabStop = False
        Me.F3D11.Text = "ファイル表示 印刷"
        Me.F3D11.Visible = False
        '
        '_Opt12_3
        '
        Me._Opt12_3.BackColor = System.Drawing.SystemColors.Control
        Me._Opt12_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt12_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt12_3.Location = New System.Drawing.Point(16, 92)
        Me._Opt12_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt12_3.Name = "_Opt12_3"
        Me._Opt12_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt12_3.Size = New System.Drawing.Size(668, 27)
        Me._Opt12_3.TabIndex = 23
        Me._Opt12_3.TabStop = True
        Me._Opt12_3.Text = "他ファイル"
        Me._Opt12_3.UseVisualStyleBackColor = False
        '
        '_Cmd19_0
        '
        Me._Cmd19_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd19_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd19_0.Location = New System.Drawing.Point(163, 123)
        Me._Cmd19_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd19_0.Name = "_Cmd19_0"
        Me._Cmd19_0.Size = New System.Drawing.Size(99, 31)
        Me._Cmd19_0.TabIndex = 73
        Me._Cmd19_0.Text = "実  行"
        Me._Cmd19_0.UseVisualStyleBackColor = False
        '
        '_Opt12_2
        '
        Me._Opt12_2.BackColor = System.Drawing.SystemColors.Control
        Me._Opt12_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt12_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt12_2.Location = New System.Drawing.Point(16, 69)
        Me._Opt12_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt12_2.Name = "_Opt12_2"
        Me._Opt12_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt12_2.Size = New System.Drawing.Size(668, 19)
        Me._Opt12_2.TabIndex = 22
        Me._Opt12_2.TabStop = True
        Me._Opt12_2.Text = "エラーファイル"
        Me._Opt12_2.UseVisualStyleBackColor = False
        '
        '_Opt12_1
        '
        Me._Opt12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt12_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt12_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt12_1.Location = New System.Drawing.Point(16, 43)
        Me._Opt12_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt12_1.Name = "_Opt12_1"
        Me._Opt12_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt12_1.Size = New System.Drawing.Size(671, 22)
        Me._Opt12_1.TabIndex = 21
        Me._Opt12_1.TabStop = True
        Me._Opt12_1.Text = "送信ファイル"
        Me._Opt12_1.UseVisualStyleBackColor = False
        '
        '_Opt12_0
        '
        Me._Opt12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt12_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt12_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt12_0.Location = New System.Drawing.Point(16, 19)
        Me._Opt12_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt12_0.Name = "_Opt12_0"
        Me._Opt12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt12_0.Size = New System.Drawing.Size(668, 20)
        Me._Opt12_0.TabIndex = 20
        Me._Opt12_0.TabStop = True
        Me._Opt12_0.Text = "中間ファイル"
        Me._Opt12_0.UseVisualStyleBackColor = False
        '
        '_Cmd19_1
        '
        Me._Cmd19_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd19_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd19_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd19_1.Location = New System.Drawing.Point(391, 123)
        Me._Cmd19_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd19_1.Name = "_Cmd19_1"
        Me._Cmd19_1.Size = New System.Drawing.Size(98, 31)
        Me._Cmd19_1.TabIndex = 74
        Me._Cmd19_1.Text = "キャンセル"
        Me._Cmd19_1.UseVisualStyleBackColor = False
        '
        'F3D8
        '
        Me.F3D8.BackColor = System.Drawing.SystemColors.Control
        Me.F3D8.Controls.Add(Me._Cmd13_0)
        Me.F3D8.Controls.Add(Me._Opt10_1)
        Me.F3D8.Controls.Add(Me._Opt10_0)
        Me.F3D8.Controls.Add(Me._Cmd13_1)
        Me.F3D8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D8.Location = New System.Drawing.Point(171, 452)
        Me.F3D8.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D8.Name = "F3D8"
        Me.F3D8.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D8.Size = New System.Drawing.Size(690, 126)
        Me.F3D8.TabIndex = 9
        Me.F3D8.TabStop = False
        Me.F3D8.Text = "信号名復旧入力ファイル名指定"
        Me.F3D8.Visible = False
        '
        '_Cmd13_0
        '
        Me._Cmd13_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd13_0.Location = New System.Drawing.Point(125, 88)
        Me._Cmd13_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd13_0.Name = "_Cmd13_0"
        Me._Cmd13_0.Size = New System.Drawing.Size(75, 32)
        Me._Cmd13_0.TabIndex = 69
        Me._Cmd13_0.Text = "設  定"
        Me._Cmd13_0.UseVisualStyleBackColor = False
        '
        '_Opt10_1
        '
        Me._Opt10_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt10.SetIndex(Me._Opt10_1, CType(1, Short))
        Me._Opt10_1.Location = New System.Drawing.Point(16, 48)
        Me._Opt10_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt10_1.Name = "_Opt10_1"
        Me._Opt10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt10_1.Size = New System.Drawing.Size(666, 34)
        Me._Opt10_1.TabIndex = 11
        Me._Opt10_1.TabStop = True
        Me._Opt10_1.Text = "別ファイル名"
        Me._Opt10_1.UseVisualStyleBackColor = False
        '
        '_Opt10_0
        '
        Me._Opt10_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt10_0.Checked = True
        Me._Opt10_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt10_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt10.SetIndex(Me._Opt10_0, CType(0, Short))
        Me._Opt10_0.Location = New System.Drawing.Point(16, 21)
        Me._Opt10_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt10_0.Name = "_Opt10_0"
        Me._Opt10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt10_0.Size = New System.Drawing.Size(666, 23)
        Me._Opt10_0.TabIndex = 10
        Me._Opt10_0.TabStop = True
        Me._Opt10_0.UseVisualStyleBackColor = False
        '
        '_Cmd13_1
        '
        Me._Cmd13_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd13_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd13_1.Location = New System.Drawing.Point(299, 88)
        Me._Cmd13_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd13_1.Name = "_Cmd13_1"
        Me._Cmd13_1.Size = New System.Drawing.Size(89, 32)
        Me._Cmd13_1.TabIndex = 70
        Me._Cmd13_1.Text = "キャンセル"
        Me._Cmd13_1.UseVisualStyleBackColor = False
        '
        'F3D10
        '
        Me.F3D10.BackColor = System.Drawing.SystemColors.Control
        Me.F3D10.Controls.Add(Me._Cmd12_0)
        Me.F3D10.Controls.Add(Me._Cmd12_1)
        Me.F3D10.Controls.Add(Me._Cmd12_2)
        Me.F3D10.Controls.Add(Me.Label16)
        Me.F3D10.Controls.Add(Me.Label15)
        Me.F3D10.Controls.Add(Me.Label14)
        Me.F3D10.Controls.Add(Me.Label13)
        Me.F3D10.Controls.Add(Me.Label12)
        Me.F3D10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D10.Location = New System.Drawing.Point(32, 534)
        Me.F3D10.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D10.Name = "F3D10"
        Me.F3D10.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D10.Size = New System.Drawing.Size(676, 134)
        Me.F3D10.TabIndex = 0
        Me.F3D10.TabStop = False
        Me.F3D10.Text = "信号名復旧"
        Me.F3D10.Visible = False
        '
        '_Cmd12_0
        '
        Me._Cmd12_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd12_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd12_0.Location = New System.Drawing.Point(192, 101)
        Me._Cmd12_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd12_0.Name = "_Cmd12_0"
        Me._Cmd12_0.Size = New System.Drawing.Size(84, 27)
        Me._Cmd12_0.TabIndex = 65
        Me._Cmd12_0.Text = "実  行"
        Me._Cmd12_0.UseVisualStyleBackColor = False
        '
        '_Cmd12_1
        '
        Me._Cmd12_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd12_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd12_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd12_1.Location = New System.Drawing.Point(338, 101)
        Me._Cmd12_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd12_1.Name = "_Cmd12_1"
        Me._Cmd12_1.Size = New System.Drawing.Size(95, 27)
        Me._Cmd12_1.TabIndex = 66
        Me._Cmd12_1.Text = "キャンセル"
        Me._Cmd12_1.UseVisualStyleBackColor = False
        '
        '_Cmd12_2
        '
        Me._Cmd12_2.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd12_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd12_2.Location = New System.Drawing.Point(11, 101)
        Me._Cmd12_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd12_2.Name = "_Cmd12_2"
        Me._Cmd12_2.Size = New System.Drawing.Size(117, 27)
        Me._Cmd12_2.TabIndex = 82
        Me._Cmd12_2.Text = "変換リスト変更"
        Me._Cmd12_2.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(16, 69)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(653, 25)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "変換リスト  ："
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(85, 44)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(584, 22)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Label15"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(85, 27)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(584, 17)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Label14"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(16, 49)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 17)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "出力ファイル："
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(16, 27)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 21)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "入力ファイル："
        '
        'F3D9
        '
        Me.F3D9.BackColor = System.Drawing.SystemColors.Control
        Me.F3D9.Controls.Add(Me._Cmd3_0)
        Me.F3D9.Controls.Add(Me._Opt11_1)
        Me.F3D9.Controls.Add(Me._Opt11_0)
        Me.F3D9.Controls.Add(Me._Cmd3_1)
        Me.F3D9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D9.Location = New System.Drawing.Point(84, 506)
        Me.F3D9.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D9.Name = "F3D9"
        Me.F3D9.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D9.Size = New System.Drawing.Size(693, 129)
        Me.F3D9.TabIndex = 6
        Me.F3D9.TabStop = False
        Me.F3D9.Text = "信号名復旧出力ファイル名指定"
        Me.F3D9.Visible = False
        '
        '_Cmd3_0
        '
        Me._Cmd3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd3_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd3_0.Location = New System.Drawing.Point(183, 87)
        Me._Cmd3_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd3_0.Name = "_Cmd3_0"
        Me._Cmd3_0.Size = New System.Drawing.Size(88, 28)
        Me._Cmd3_0.TabIndex = 71
        Me._Cmd3_0.Text = "設  定"
        Me._Cmd3_0.UseVisualStyleBackColor = False
        '
        '_Opt11_1
        '
        Me._Opt11_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt11.SetIndex(Me._Opt11_1, CType(1, Short))
        Me._Opt11_1.Location = New System.Drawing.Point(13, 59)
        Me._Opt11_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt11_1.Name = "_Opt11_1"
        Me._Opt11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt11_1.Size = New System.Drawing.Size(677, 24)
        Me._Opt11_1.TabIndex = 8
        Me._Opt11_1.TabStop = True
        Me._Opt11_1.Text = "別ファイル名"
        Me._Opt11_1.UseVisualStyleBackColor = False
        '
        '_Opt11_0
        '
        Me._Opt11_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt11_0.Checked = True
        Me._Opt11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt11.SetIndex(Me._Opt11_0, CType(0, Short))
        Me._Opt11_0.Location = New System.Drawing.Point(13, 32)
        Me._Opt11_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt11_0.Name = "_Opt11_0"
        Me._Opt11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt11_0.Size = New System.Drawing.Size(669, 23)
        Me._Opt11_0.TabIndex = 7
        Me._Opt11_0.TabStop = True
        Me._Opt11_0.UseVisualStyleBackColor = False
        '
        '_Cmd3_1
        '
        Me._Cmd3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd3_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Cmd3_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd3_1.Location = New System.Drawing.Point(370, 87)
        Me._Cmd3_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd3_1.Name = "_Cmd3_1"
        Me._Cmd3_1.Size = New System.Drawing.Size(103, 28)
        Me._Cmd3_1.TabIndex = 72
        Me._Cmd3_1.Text = "キャンセル"
        Me._Cmd3_1.UseVisualStyleBackColor = False
        '
        'F3D2
        '
        Me.F3D2.Controls.Add(Me._Opt4_0)
        Me.F3D2.Controls.Add(Me._Cmd15_0)
        Me.F3D2.Controls.Add(Me._Cmd15_1)
        Me.F3D2.Controls.Add(Me._Opt4_1)
        Me.F3D2.Controls.Add(Me.Lbl1)
        Me.F3D2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F3D2.Location = New System.Drawing.Point(320, 365)
        Me.F3D2.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D2.Name = "F3D2"
        Me.F3D2.Padding = New System.Windows.Forms.Padding(2)
        Me.F3D2.Size = New System.Drawing.Size(388, 123)
        Me.F3D2.TabIndex = 89
        Me.F3D2.TabStop = False
        Me.F3D2.Text = "接続情報データへ出力"
        Me.F3D2.Visible = False
        '
        '_Opt4_0
        '
        Me._Opt4_0.Location = New System.Drawing.Point(69, 33)
        Me._Opt4_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt4_0.Name = "_Opt4_0"
        Me._Opt4_0.Size = New System.Drawing.Size(97, 22)
        Me._Opt4_0.TabIndex = 93
        Me._Opt4_0.Text = "追加出力"
        '
        '_Cmd15_0
        '
        Me._Cmd15_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd15_0.Location = New System.Drawing.Point(180, 89)
        Me._Cmd15_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd15_0.Name = "_Cmd15_0"
        Me._Cmd15_0.Size = New System.Drawing.Size(75, 27)
        Me._Cmd15_0.TabIndex = 90
        Me._Cmd15_0.Text = "実　行"
        Me._Cmd15_0.UseVisualStyleBackColor = False
        '
        '_Cmd15_1
        '
        Me._Cmd15_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd15_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd15_1.Location = New System.Drawing.Point(284, 89)
        Me._Cmd15_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd15_1.Name = "_Cmd15_1"
        Me._Cmd15_1.Size = New System.Drawing.Size(98, 27)
        Me._Cmd15_1.TabIndex = 91
        Me._Cmd15_1.Text = "キャンセル"
        Me._Cmd15_1.UseVisualStyleBackColor = False
        '
        '_Opt4_1
        '
        Me._Opt4_1.Location = New System.Drawing.Point(69, 59)
        Me._Opt4_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Opt4_1.Name = "_Opt4_1"
        Me._Opt4_1.Size = New System.Drawing.Size(80, 21)
        Me._Opt4_1.TabIndex = 92
        Me._Opt4_1.Text = "置替え"
        '
        'Lbl1
        '
        Me.Lbl1.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl1.Location = New System.Drawing.Point(11, 19)
        Me.Lbl1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl1.Size = New System.Drawing.Size(373, 19)
        Me.Lbl1.TabIndex = 94
        Me.Lbl1.Text = "Lbl1"
        '
        'F3D6
        '
        Me.F3D6.BackColor = System.Drawing.SystemColors.Control
        Me.F3D6.Controls.Add(Me._Cmd9_0)
        Me.F3D6.Controls.Add(Me.Opt9)
        Me.F3D6.Controls.Add(Me.Opt8)
        Me.F3D6.Controls.Add(Me._Cmd9_1)
        Me.F3D6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D6.Location = New System.Drawing.Point(144, 467)
        Me.F3D6.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D6.Name = "F3D6"
        Me.F3D6.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D6.Size = New System.Drawing.Size(321, 97)
        Me.F3D6.TabIndex = 24
        Me.F3D6.TabStop = False
        Me.F3D6.Text = "送信ファイル作成時・モード設定表示"
        Me.F3D6.Visible = False
        '
        '_Cmd9_0
        '
        Me._Cmd9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd9_0.Location = New System.Drawing.Point(224, 25)
        Me._Cmd9_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd9_0.Name = "_Cmd9_0"
        Me._Cmd9_0.Size = New System.Drawing.Size(91, 29)
        Me._Cmd9_0.TabIndex = 75
        Me._Cmd9_0.Text = "設  定"
        Me._Cmd9_0.UseVisualStyleBackColor = False
        '
        'Opt9
        '
        Me.Opt9.BackColor = System.Drawing.SystemColors.Control
        Me.Opt9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt9.Location = New System.Drawing.Point(27, 58)
        Me.Opt9.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt9.Name = "Opt9"
        Me.Opt9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt9.Size = New System.Drawing.Size(143, 22)
        Me.Opt9.TabIndex = 26
        Me.Opt9.TabStop = True
        Me.Opt9.Text = "表示する"
        Me.Opt9.UseVisualStyleBackColor = False
        '
        'Opt8
        '
        Me.Opt8.BackColor = System.Drawing.SystemColors.Control
        Me.Opt8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt8.Location = New System.Drawing.Point(27, 32)
        Me.Opt8.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt8.Name = "Opt8"
        Me.Opt8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt8.Size = New System.Drawing.Size(143, 22)
        Me.Opt8.TabIndex = 25
        Me.Opt8.TabStop = True
        Me.Opt8.Text = "表示しない"
        Me.Opt8.UseVisualStyleBackColor = False
        '
        '_Cmd9_1
        '
        Me._Cmd9_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd9_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd9_1.Location = New System.Drawing.Point(224, 63)
        Me._Cmd9_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd9_1.Name = "_Cmd9_1"
        Me._Cmd9_1.Size = New System.Drawing.Size(91, 28)
        Me._Cmd9_1.TabIndex = 76
        Me._Cmd9_1.Text = "キャンセル"
        Me._Cmd9_1.UseVisualStyleBackColor = False
        '
        'cadnes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(833, 647)
        Me.Controls.Add(Me.F3D5)
        Me.Controls.Add(Me.F3D1)
        Me.Controls.Add(Me.F3D12)
        Me.Controls.Add(Me.F3D4)
        Me.Controls.Add(Me.F3D8)
        Me.Controls.Add(Me.F3D7)
        Me.Controls.Add(Me.F3D10)
        Me.Controls.Add(Me.F3D6)
        Me.Controls.Add(Me.F3D2)
        Me.Controls.Add(Me.F3D11)
        Me.Controls.Add(Me.F3D9)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(67, 124)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cadnes"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "他社ネット入力"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.F3D12.ResumeLayout(False)
        Me.F3D4.ResumeLayout(False)
        Me.F3D1.ResumeLayout(False)
        Me.F3D1.PerformLayout()
        Me.F3D7.ResumeLayout(False)
        Me.F3D5.ResumeLayout(False)
        Me.F3D11.ResumeLayout(False)
        Me.F3D8.ResumeLayout(False)
        Me.F3D10.ResumeLayout(False)
        Me.F3D9.ResumeLayout(False)
        Me.F3D2.ResumeLayout(False)
        Me.F3D6.ResumeLayout(False)
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lftocrfr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opt10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opt11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Opt3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
