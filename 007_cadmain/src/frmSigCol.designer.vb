<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigCol
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents chkAll As System.Windows.Forms.CheckBox
	Public WithEvents txtSig As System.Windows.Forms.TextBox
	Public WithEvents _cmdMove_0 As System.Windows.Forms.Button
	Public WithEvents _lvwSig_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwSig_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwSig As System.Windows.Forms.ListView
	Public WithEvents _cmdMove_1 As System.Windows.Forms.Button
	Public WithEvents _cmdMove_2 As System.Windows.Forms.Button
	Public WithEvents _cmdMove_3 As System.Windows.Forms.Button
	Public WithEvents _lvwSel_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwSel_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lvwSel_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwSel As System.Windows.Forms.ListView
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents lblTSig As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblFSig As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkAll = New System.Windows.Forms.CheckBox
		Me.txtSig = New System.Windows.Forms.TextBox
		Me._cmdMove_0 = New System.Windows.Forms.Button
		Me.lvwSig = New System.Windows.Forms.ListView
		Me._lvwSig_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lvwSig_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me._cmdMove_1 = New System.Windows.Forms.Button
		Me._cmdMove_2 = New System.Windows.Forms.Button
		Me._cmdMove_3 = New System.Windows.Forms.Button
		Me.lvwSel = New System.Windows.Forms.ListView
		Me._lvwSel_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lvwSel_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me._lvwSel_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me.lblTSig = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.lblFSig = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.CMD1 = New System.Windows.Forms.Button
		Me.CMD2 = New System.Windows.Forms.Button
		Me.XYFrm = New System.Windows.Forms.GroupBox
		Me.Chk1 = New System.Windows.Forms.CheckBox
		Me.LWCombo = New System.Windows.Forms.ComboBox
		Me.MarkCombo = New System.Windows.Forms.ComboBox
		Me.Lb8 = New System.Windows.Forms.Label
		Me.Lb7 = New System.Windows.Forms.Label
		Me.Cmd11_1 = New System.Windows.Forms.Button
		Me.Cmd11_0 = New System.Windows.Forms.Button
		Me.Txt1_3 = New System.Windows.Forms.TextBox
		Me.Txt1_2 = New System.Windows.Forms.TextBox
		Me.Txt1_1 = New System.Windows.Forms.TextBox
		Me.Txt1_0 = New System.Windows.Forms.TextBox
		Me.Lb6 = New System.Windows.Forms.Label
		Me.Lb5 = New System.Windows.Forms.Label
		Me.Lb2 = New System.Windows.Forms.Label
		Me.Lb4 = New System.Windows.Forms.Label
		Me.Lb3 = New System.Windows.Forms.Label
		Me.Lb1 = New System.Windows.Forms.Label
		Me.Opt1_1 = New System.Windows.Forms.RadioButton
		Me.Opt1_0 = New System.Windows.Forms.RadioButton
		Me.LbName = New System.Windows.Forms.Label
		Me.LbName0 = New System.Windows.Forms.Label
		Me.DispFrm = New System.Windows.Forms.GroupBox
		Me.Opt2_2 = New System.Windows.Forms.RadioButton
		Me.Opt2_1 = New System.Windows.Forms.RadioButton
		Me.Opt2_0 = New System.Windows.Forms.RadioButton
		Me.LvwPart = New System.Windows.Forms.ListView
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
		Me.cmdErase = New System.Windows.Forms.Button
		Me.Cmd3 = New System.Windows.Forms.Button
		Me.Cmd4 = New System.Windows.Forms.Button
		Me.XYFrm.SuspendLayout()
		Me.DispFrm.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'chkAll
		'
		Me.chkAll.BackColor = System.Drawing.SystemColors.Control
		Me.chkAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAll.Location = New System.Drawing.Point(464, 432)
		Me.chkAll.Name = "chkAll"
		Me.chkAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAll.Size = New System.Drawing.Size(105, 25)
		Me.chkAll.TabIndex = 12
		Me.chkAll.Text = "全データ再設定"
		Me.chkAll.UseVisualStyleBackColor = False
		Me.chkAll.Visible = False
		'
		'txtSig
		'
		Me.txtSig.AcceptsReturn = True
		Me.txtSig.BackColor = System.Drawing.SystemColors.Window
		Me.txtSig.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSig.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSig.Location = New System.Drawing.Point(112, 488)
		Me.txtSig.MaxLength = 0
		Me.txtSig.Name = "txtSig"
		Me.txtSig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSig.Size = New System.Drawing.Size(81, 19)
		Me.txtSig.TabIndex = 0
		'
		'_cmdMove_0
		'
		Me._cmdMove_0.Location = New System.Drawing.Point(208, 160)
		Me._cmdMove_0.Name = "_cmdMove_0"
		Me._cmdMove_0.Size = New System.Drawing.Size(25, 25)
		Me._cmdMove_0.TabIndex = 2
		Me._cmdMove_0.Text = ">"
		'
		'lvwSig
		'
		Me.lvwSig.BackColor = System.Drawing.SystemColors.Window
		Me.lvwSig.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwSig_ColumnHeader_1, Me._lvwSig_ColumnHeader_2})
		Me.lvwSig.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvwSig.FullRowSelect = True
		Me.lvwSig.HideSelection = False
		Me.lvwSig.LabelEdit = True
		Me.lvwSig.Location = New System.Drawing.Point(16, 64)
		Me.lvwSig.Name = "lvwSig"
		Me.lvwSig.Size = New System.Drawing.Size(177, 393)
		Me.lvwSig.TabIndex = 1
		Me.lvwSig.UseCompatibleStateImageBehavior = False
		Me.lvwSig.View = System.Windows.Forms.View.Details
		'
		'_lvwSig_ColumnHeader_1
		'
		Me._lvwSig_ColumnHeader_1.Text = "選択可能な信号名"
		Me._lvwSig_ColumnHeader_1.Width = 304
		'
		'_lvwSig_ColumnHeader_2
		'
		Me._lvwSig_ColumnHeader_2.Text = "sigリンク"
		Me._lvwSig_ColumnHeader_2.Width = 43
		'
		'_cmdMove_1
		'
		Me._cmdMove_1.Location = New System.Drawing.Point(208, 304)
		Me._cmdMove_1.Name = "_cmdMove_1"
		Me._cmdMove_1.Size = New System.Drawing.Size(25, 25)
		Me._cmdMove_1.TabIndex = 3
		Me._cmdMove_1.Text = ">>"
		'
		'_cmdMove_2
		'
		Me._cmdMove_2.Location = New System.Drawing.Point(208, 192)
		Me._cmdMove_2.Name = "_cmdMove_2"
		Me._cmdMove_2.Size = New System.Drawing.Size(25, 25)
		Me._cmdMove_2.TabIndex = 5
		Me._cmdMove_2.Text = "<"
		'
		'_cmdMove_3
		'
		Me._cmdMove_3.Location = New System.Drawing.Point(208, 336)
		Me._cmdMove_3.Name = "_cmdMove_3"
		Me._cmdMove_3.Size = New System.Drawing.Size(25, 25)
		Me._cmdMove_3.TabIndex = 6
		Me._cmdMove_3.Text = "<<"
		'
		'lvwSel
		'
		Me.lvwSel.BackColor = System.Drawing.SystemColors.Window
		Me.lvwSel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwSel_ColumnHeader_1, Me._lvwSel_ColumnHeader_2, Me._lvwSel_ColumnHeader_3})
		Me.lvwSel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvwSel.FullRowSelect = True
		Me.lvwSel.HideSelection = False
		Me.lvwSel.LabelEdit = True
		Me.lvwSel.Location = New System.Drawing.Point(248, 64)
		Me.lvwSel.Name = "lvwSel"
		Me.lvwSel.Size = New System.Drawing.Size(209, 393)
		Me.lvwSel.TabIndex = 4
		Me.lvwSel.UseCompatibleStateImageBehavior = False
		Me.lvwSel.View = System.Windows.Forms.View.Details
		'
		'_lvwSel_ColumnHeader_1
		'
		Me._lvwSel_ColumnHeader_1.Text = "色"
		Me._lvwSel_ColumnHeader_1.Width = 50
		'
		'_lvwSel_ColumnHeader_2
		'
		Me._lvwSel_ColumnHeader_2.Text = "選択した信号名"
		Me._lvwSel_ColumnHeader_2.Width = 307
		'
		'_lvwSel_ColumnHeader_3
		'
		Me._lvwSel_ColumnHeader_3.Text = "sigリンク"
		Me._lvwSel_ColumnHeader_3.Width = 43
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(481, 107)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(98, 25)
		Me.cmdOK.TabIndex = 7
		Me.cmdOK.Text = "設定OK"
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(481, 138)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(98, 25)
		Me.cmdClose.TabIndex = 8
		Me.cmdClose.Text = "閉じる"
		'
		'lblTSig
		'
		Me.lblTSig.BackColor = System.Drawing.SystemColors.Control
		Me.lblTSig.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTSig.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTSig.Location = New System.Drawing.Point(360, 464)
		Me.lblTSig.Name = "lblTSig"
		Me.lblTSig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTSig.Size = New System.Drawing.Size(49, 17)
		Me.lblTSig.TabIndex = 16
		Me.lblTSig.Text = "99999"
		Me.lblTSig.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(288, 464)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(61, 17)
		Me.Label5.TabIndex = 15
		Me.Label5.Text = "< 信号数 >"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblFSig
		'
		Me.lblFSig.BackColor = System.Drawing.SystemColors.Control
		Me.lblFSig.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFSig.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFSig.Location = New System.Drawing.Point(112, 464)
		Me.lblFSig.Name = "lblFSig"
		Me.lblFSig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFSig.Size = New System.Drawing.Size(49, 17)
		Me.lblFSig.TabIndex = 14
		Me.lblFSig.Text = "99999"
		Me.lblFSig.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(40, 464)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(61, 17)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "< 信号数 >"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(16, 491)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(81, 17)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = "信号名検索"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 40)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(529, 25)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "右側のボックスから信号名を選択し、カラーパレットから設定する色をクリックして下さい。"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(529, 25)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "左側のボックスから色設定する信号名を選択し、追加ボタン「＞」をクリックして下さい。"
		'
		'CMD1
		'
		Me.CMD1.Location = New System.Drawing.Point(481, 169)
		Me.CMD1.Name = "CMD1"
		Me.CMD1.Size = New System.Drawing.Size(98, 25)
		Me.CMD1.TabIndex = 17
		Me.CMD1.Text = "設定読込"
		Me.CMD1.UseVisualStyleBackColor = True
		'
		'CMD2
		'
		Me.CMD2.Location = New System.Drawing.Point(481, 200)
		Me.CMD2.Name = "CMD2"
		Me.CMD2.Size = New System.Drawing.Size(98, 25)
		Me.CMD2.TabIndex = 18
		Me.CMD2.Text = "設定保存"
		Me.CMD2.UseVisualStyleBackColor = True
		'
		'XYFrm
		'
		Me.XYFrm.Controls.Add(Me.Chk1)
		Me.XYFrm.Controls.Add(Me.LWCombo)
		Me.XYFrm.Controls.Add(Me.MarkCombo)
		Me.XYFrm.Controls.Add(Me.Lb8)
		Me.XYFrm.Controls.Add(Me.Lb7)
		Me.XYFrm.Controls.Add(Me.Cmd11_1)
		Me.XYFrm.Controls.Add(Me.Cmd11_0)
		Me.XYFrm.Controls.Add(Me.Txt1_3)
		Me.XYFrm.Controls.Add(Me.Txt1_2)
		Me.XYFrm.Controls.Add(Me.Txt1_1)
		Me.XYFrm.Controls.Add(Me.Txt1_0)
		Me.XYFrm.Controls.Add(Me.Lb6)
		Me.XYFrm.Controls.Add(Me.Lb5)
		Me.XYFrm.Controls.Add(Me.Lb2)
		Me.XYFrm.Controls.Add(Me.Lb4)
		Me.XYFrm.Controls.Add(Me.Lb3)
		Me.XYFrm.Controls.Add(Me.Lb1)
		Me.XYFrm.Controls.Add(Me.Opt1_1)
		Me.XYFrm.Controls.Add(Me.Opt1_0)
		Me.XYFrm.Controls.Add(Me.LbName)
		Me.XYFrm.Controls.Add(Me.LbName0)
		Me.XYFrm.ForeColor = System.Drawing.Color.Black
		Me.XYFrm.Location = New System.Drawing.Point(1, 336)
		Me.XYFrm.Name = "XYFrm"
		Me.XYFrm.Size = New System.Drawing.Size(578, 94)
		Me.XYFrm.TabIndex = 19
		Me.XYFrm.TabStop = False
		Me.XYFrm.Text = "マーク枠　位置・サイズ"
		Me.XYFrm.Visible = False
		'
		'Chk1
		'
		Me.Chk1.AutoSize = True
		Me.Chk1.Location = New System.Drawing.Point(205, 67)
		Me.Chk1.Name = "Chk1"
		Me.Chk1.Size = New System.Drawing.Size(101, 16)
		Me.Chk1.TabIndex = 29
		Me.Chk1.Text = "中心サイズ指定"
		Me.Chk1.UseVisualStyleBackColor = True
		'
		'LWCombo
		'
		Me.LWCombo.FormattingEnabled = True
		Me.LWCombo.Location = New System.Drawing.Point(126, 72)
		Me.LWCombo.Name = "LWCombo"
		Me.LWCombo.Size = New System.Drawing.Size(63, 20)
		Me.LWCombo.TabIndex = 28
		'
		'MarkCombo
		'
		Me.MarkCombo.FormattingEnabled = True
		Me.MarkCombo.Location = New System.Drawing.Point(8, 72)
		Me.MarkCombo.Name = "MarkCombo"
		Me.MarkCombo.Size = New System.Drawing.Size(70, 20)
		Me.MarkCombo.TabIndex = 27
		'
		'Lb8
		'
		Me.Lb8.AutoSize = True
		Me.Lb8.Location = New System.Drawing.Point(144, 58)
		Me.Lb8.Name = "Lb8"
		Me.Lb8.Size = New System.Drawing.Size(29, 12)
		Me.Lb8.TabIndex = 26
		Me.Lb8.Text = "線幅"
		'
		'Lb7
		'
		Me.Lb7.AutoSize = True
		Me.Lb7.Location = New System.Drawing.Point(10, 58)
		Me.Lb7.Name = "Lb7"
		Me.Lb7.Size = New System.Drawing.Size(56, 12)
		Me.Lb7.TabIndex = 25
		Me.Lb7.Text = "追加マーク"
		'
		'Cmd11_1
		'
		Me.Cmd11_1.Location = New System.Drawing.Point(504, 59)
		Me.Cmd11_1.Name = "Cmd11_1"
		Me.Cmd11_1.Size = New System.Drawing.Size(63, 24)
		Me.Cmd11_1.TabIndex = 24
		Me.Cmd11_1.Text = "キャンセル"
		Me.Cmd11_1.UseVisualStyleBackColor = True
		'
		'Cmd11_0
		'
		Me.Cmd11_0.Location = New System.Drawing.Point(505, 27)
		Me.Cmd11_0.Name = "Cmd11_0"
		Me.Cmd11_0.Size = New System.Drawing.Size(61, 22)
		Me.Cmd11_0.TabIndex = 23
		Me.Cmd11_0.Text = "設定OK"
		Me.Cmd11_0.UseVisualStyleBackColor = True
		'
		'Txt1_3
		'
		Me.Txt1_3.Location = New System.Drawing.Point(435, 43)
		Me.Txt1_3.Name = "Txt1_3"
		Me.Txt1_3.Size = New System.Drawing.Size(47, 19)
		Me.Txt1_3.TabIndex = 22
		'
		'Txt1_2
		'
		Me.Txt1_2.Location = New System.Drawing.Point(356, 42)
		Me.Txt1_2.Name = "Txt1_2"
		Me.Txt1_2.Size = New System.Drawing.Size(44, 19)
		Me.Txt1_2.TabIndex = 21
		'
		'Txt1_1
		'
		Me.Txt1_1.Location = New System.Drawing.Point(289, 42)
		Me.Txt1_1.Name = "Txt1_1"
		Me.Txt1_1.Size = New System.Drawing.Size(42, 19)
		Me.Txt1_1.TabIndex = 20
		'
		'Txt1_0
		'
		Me.Txt1_0.Location = New System.Drawing.Point(216, 43)
		Me.Txt1_0.Name = "Txt1_0"
		Me.Txt1_0.Size = New System.Drawing.Size(54, 19)
		Me.Txt1_0.TabIndex = 19
		'
		'Lb6
		'
		Me.Lb6.AutoSize = True
		Me.Lb6.Location = New System.Drawing.Point(404, 45)
		Me.Lb6.Name = "Lb6"
		Me.Lb6.Size = New System.Drawing.Size(25, 12)
		Me.Lb6.TabIndex = 18
		Me.Lb6.Text = "高さ"
		'
		'Lb5
		'
		Me.Lb5.AutoSize = True
		Me.Lb5.Location = New System.Drawing.Point(333, 46)
		Me.Lb5.Name = "Lb5"
		Me.Lb5.Size = New System.Drawing.Size(17, 12)
		Me.Lb5.TabIndex = 17
		Me.Lb5.Text = "幅"
		'
		'Lb2
		'
		Me.Lb2.AutoSize = True
		Me.Lb2.Location = New System.Drawing.Point(385, 27)
		Me.Lb2.Name = "Lb2"
		Me.Lb2.Size = New System.Drawing.Size(34, 12)
		Me.Lb2.TabIndex = 16
		Me.Lb2.Text = "サイズ"
		'
		'Lb4
		'
		Me.Lb4.AutoSize = True
		Me.Lb4.Location = New System.Drawing.Point(276, 45)
		Me.Lb4.Name = "Lb4"
		Me.Lb4.Size = New System.Drawing.Size(12, 12)
		Me.Lb4.TabIndex = 15
		Me.Lb4.Text = "Y"
		'
		'Lb3
		'
		Me.Lb3.AutoSize = True
		Me.Lb3.Location = New System.Drawing.Point(198, 45)
		Me.Lb3.Name = "Lb3"
		Me.Lb3.Size = New System.Drawing.Size(12, 12)
		Me.Lb3.TabIndex = 14
		Me.Lb3.Text = "X"
		'
		'Lb1
		'
		Me.Lb1.AutoSize = True
		Me.Lb1.Location = New System.Drawing.Point(202, 27)
		Me.Lb1.Name = "Lb1"
		Me.Lb1.Size = New System.Drawing.Size(129, 12)
		Me.Lb1.TabIndex = 13
		Me.Lb1.Text = "配置位置から左下の座標"
		'
		'Opt1_1
		'
		Me.Opt1_1.Location = New System.Drawing.Point(8, 34)
		Me.Opt1_1.Name = "Opt1_1"
		Me.Opt1_1.Size = New System.Drawing.Size(97, 22)
		Me.Opt1_1.TabIndex = 12
		Me.Opt1_1.Text = "リード部品" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me.Opt1_1.UseVisualStyleBackColor = True
		'
		'Opt1_0
		'
		Me.Opt1_0.Checked = True
		Me.Opt1_0.Location = New System.Drawing.Point(8, 15)
		Me.Opt1_0.Name = "Opt1_0"
		Me.Opt1_0.Size = New System.Drawing.Size(97, 22)
		Me.Opt1_0.TabIndex = 11
		Me.Opt1_0.TabStop = True
		Me.Opt1_0.Text = "面実装部品" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me.Opt1_0.UseVisualStyleBackColor = True
		'
		'LbName
		'
		Me.LbName.Location = New System.Drawing.Point(155, 14)
		Me.LbName.Name = "LbName"
		Me.LbName.Size = New System.Drawing.Size(417, 12)
		Me.LbName.TabIndex = 10
		Me.LbName.Text = "Parts"
		'
		'LbName0
		'
		Me.LbName0.Location = New System.Drawing.Point(111, 14)
		Me.LbName0.Name = "LbName0"
		Me.LbName0.Size = New System.Drawing.Size(85, 13)
		Me.LbName0.TabIndex = 9
		Me.LbName0.Text = "部品名"
		'
		'DispFrm
		'
		Me.DispFrm.Controls.Add(Me.Opt2_2)
		Me.DispFrm.Controls.Add(Me.Opt2_1)
		Me.DispFrm.Controls.Add(Me.Opt2_0)
		Me.DispFrm.ForeColor = System.Drawing.Color.Black
		Me.DispFrm.Location = New System.Drawing.Point(481, 463)
		Me.DispFrm.Name = "DispFrm"
		Me.DispFrm.Size = New System.Drawing.Size(110, 70)
		Me.DispFrm.TabIndex = 20
		Me.DispFrm.TabStop = False
		Me.DispFrm.Text = "表示部品指定"
		Me.DispFrm.Visible = False
		'
		'Opt2_2
		'
		Me.Opt2_2.AutoSize = True
		Me.Opt2_2.Location = New System.Drawing.Point(7, 45)
		Me.Opt2_2.Name = "Opt2_2"
		Me.Opt2_2.Size = New System.Drawing.Size(73, 16)
		Me.Opt2_2.TabIndex = 2
		Me.Opt2_2.TabStop = True
		Me.Opt2_2.Text = "リード部品"
		Me.Opt2_2.UseVisualStyleBackColor = True
		'
		'Opt2_1
		'
		Me.Opt2_1.AutoSize = True
		Me.Opt2_1.Location = New System.Drawing.Point(7, 29)
		Me.Opt2_1.Name = "Opt2_1"
		Me.Opt2_1.Size = New System.Drawing.Size(71, 16)
		Me.Opt2_1.TabIndex = 1
		Me.Opt2_1.TabStop = True
		Me.Opt2_1.Text = "SMD部品"
		Me.Opt2_1.UseVisualStyleBackColor = True
		'
		'Opt2_0
		'
		Me.Opt2_0.AutoSize = True
		Me.Opt2_0.Location = New System.Drawing.Point(7, 12)
		Me.Opt2_0.Name = "Opt2_0"
		Me.Opt2_0.Size = New System.Drawing.Size(59, 16)
		Me.Opt2_0.TabIndex = 0
		Me.Opt2_0.TabStop = True
		Me.Opt2_0.Text = "全部品"
		Me.Opt2_0.UseVisualStyleBackColor = True
		'
		'LvwPart
		'
		Me.LvwPart.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
		Me.LvwPart.FullRowSelect = True
		Me.LvwPart.Location = New System.Drawing.Point(12, 464)
		Me.LvwPart.Name = "LvwPart"
		Me.LvwPart.Size = New System.Drawing.Size(459, 420)
		Me.LvwPart.TabIndex = 21
		Me.LvwPart.UseCompatibleStateImageBehavior = False
		Me.LvwPart.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "色"
		Me.ColumnHeader1.Width = 31
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "マーク"
		Me.ColumnHeader2.Width = 46
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Text = "線幅"
		Me.ColumnHeader3.Width = 44
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Text = "部品名"
		Me.ColumnHeader4.Width = 83
		'
		'ColumnHeader5
		'
		Me.ColumnHeader5.Text = "種別SMD"
		'
		'ColumnHeader6
		'
		Me.ColumnHeader6.Text = "部品面"
		'
		'ColumnHeader7
		'
		Me.ColumnHeader7.Text = "半田面"
		Me.ColumnHeader7.Width = 52
		'
		'ColumnHeader8
		'
		Me.ColumnHeader8.Text = "左下X座標"
		Me.ColumnHeader8.Width = 71
		'
		'ColumnHeader9
		'
		Me.ColumnHeader9.Text = "左下Y座標"
		Me.ColumnHeader9.Width = 70
		'
		'ColumnHeader10
		'
		Me.ColumnHeader10.Text = "右上X座標"
		Me.ColumnHeader10.Width = 70
		'
		'ColumnHeader11
		'
		Me.ColumnHeader11.Text = "右上Y座標"
		Me.ColumnHeader11.Width = 70
		'
		'cmdErase
		'
		Me.cmdErase.Location = New System.Drawing.Point(481, 242)
		Me.cmdErase.Name = "cmdErase"
		Me.cmdErase.Size = New System.Drawing.Size(98, 25)
		Me.cmdErase.TabIndex = 18
		Me.cmdErase.Text = "初期化"
		Me.cmdErase.UseVisualStyleBackColor = True
		'
		'Cmd3
		'
		Me.Cmd3.Location = New System.Drawing.Point(481, 273)
		Me.Cmd3.Name = "Cmd3"
		Me.Cmd3.Size = New System.Drawing.Size(98, 25)
		Me.Cmd3.TabIndex = 22
		Me.Cmd3.Text = "初期値より変更"
		Me.Cmd3.UseVisualStyleBackColor = True
		'
		'Cmd4
		'
		Me.Cmd4.Location = New System.Drawing.Point(481, 304)
		Me.Cmd4.Name = "Cmd4"
		Me.Cmd4.Size = New System.Drawing.Size(98, 25)
		Me.Cmd4.TabIndex = 23
		Me.Cmd4.Text = "初期値に設定"
		Me.Cmd4.UseVisualStyleBackColor = True
		'
		'frmSigCol
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(586, 518)
		Me.Controls.Add(Me.Cmd4)
		Me.Controls.Add(Me.Cmd3)
		Me.Controls.Add(Me.DispFrm)
		Me.Controls.Add(Me.LvwPart)
		Me.Controls.Add(Me.XYFrm)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdErase)
		Me.Controls.Add(Me.CMD2)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.CMD1)
		Me.Controls.Add(Me.chkAll)
		Me.Controls.Add(Me.txtSig)
		Me.Controls.Add(Me._cmdMove_0)
		Me.Controls.Add(Me.lvwSig)
		Me.Controls.Add(Me._cmdMove_1)
		Me.Controls.Add(Me._cmdMove_2)
		Me.Controls.Add(Me._cmdMove_3)
		Me.Controls.Add(Me.lvwSel)
		Me.Controls.Add(Me.lblTSig)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.lblFSig)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(2, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSigCol"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "信号の色設定"
		Me.XYFrm.ResumeLayout(False)
		Me.XYFrm.PerformLayout()
		Me.DispFrm.ResumeLayout(False)
		Me.DispFrm.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

End Sub
	Friend WithEvents CMD1 As System.Windows.Forms.Button
	Friend WithEvents CMD2 As System.Windows.Forms.Button
	Friend WithEvents XYFrm As System.Windows.Forms.GroupBox
	Friend WithEvents LbName0 As System.Windows.Forms.Label
	Friend WithEvents LbName As System.Windows.Forms.Label
	Friend WithEvents Opt1_0 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt1_1 As System.Windows.Forms.RadioButton
	Friend WithEvents Lb1 As System.Windows.Forms.Label
	Friend WithEvents Lb6 As System.Windows.Forms.Label
	Friend WithEvents Lb5 As System.Windows.Forms.Label
	Friend WithEvents Lb2 As System.Windows.Forms.Label
	Friend WithEvents Lb4 As System.Windows.Forms.Label
	Friend WithEvents Lb3 As System.Windows.Forms.Label
	Friend WithEvents Txt1_3 As System.Windows.Forms.TextBox
	Friend WithEvents Txt1_2 As System.Windows.Forms.TextBox
	Friend WithEvents Txt1_1 As System.Windows.Forms.TextBox
	Friend WithEvents Txt1_0 As System.Windows.Forms.TextBox
	Friend WithEvents Cmd11_1 As System.Windows.Forms.Button
	Friend WithEvents Cmd11_0 As System.Windows.Forms.Button
	Friend WithEvents Lb8 As System.Windows.Forms.Label
	Friend WithEvents Lb7 As System.Windows.Forms.Label
	Friend WithEvents LWCombo As System.Windows.Forms.ComboBox
	Friend WithEvents MarkCombo As System.Windows.Forms.ComboBox
	Friend WithEvents DispFrm As System.Windows.Forms.GroupBox
	Friend WithEvents Opt2_0 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt2_2 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt2_1 As System.Windows.Forms.RadioButton
	Friend WithEvents LvwPart As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
	Friend WithEvents Chk1 As System.Windows.Forms.CheckBox
	Friend WithEvents cmdErase As System.Windows.Forms.Button
	Friend WithEvents Cmd3 As System.Windows.Forms.Button
	Friend WithEvents Cmd4 As System.Windows.Forms.Button
#End Region 
End Class
