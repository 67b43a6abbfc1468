<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLayerName
	Inherits System.Windows.Forms.Form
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
	Public WithEvents cmdSequence As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _lblFT_1 As System.Windows.Forms.Label
	Public WithEvents _lblFT_0 As System.Windows.Forms.Label
	Public WithEvents fraMulti As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdNG As System.Windows.Forms.Button
	Public WithEvents cmdPut As System.Windows.Forms.Button
	Public WithEvents cmdGet As System.Windows.Forms.Button
	Public WithEvents fraCmd As System.Windows.Forms.GroupBox
	Public WithEvents _lblPage_4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _lblPage_1 As System.Windows.Forms.Label
	Public WithEvents _lblPage_2 As System.Windows.Forms.Label
	Public WithEvents _lblPage_3 As System.Windows.Forms.Label
	Public WithEvents fraPage As System.Windows.Forms.Panel
	Public WithEvents _optSeq_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSeq_0 As System.Windows.Forms.RadioButton
	Public WithEvents fraSort As System.Windows.Forms.GroupBox
	Public WithEvents fraLay As System.Windows.Forms.GroupBox
	Public WithEvents _txtLName_1 As System.Windows.Forms.TextBox
	Public WithEvents lblMsg2 As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
	Public WithEvents _lblLNo_1 As System.Windows.Forms.Label
	Public WithEvents _lblNo_1 As System.Windows.Forms.Label
	Public WithEvents _lblHed3_0 As System.Windows.Forms.Label
	Public WithEvents _lblHed2_0 As System.Windows.Forms.Label
	Public WithEvents _lblHed1_0 As System.Windows.Forms.Label
	Public WithEvents lblFT As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblHed1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblHed2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblHed3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblLNo As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblNo As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblPage As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents optSeq As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents txtLName As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMulti = New System.Windows.Forms.GroupBox
        Me.cmdSequence = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me._lblFT_1 = New System.Windows.Forms.Label
        Me._lblFT_0 = New System.Windows.Forms.Label
        Me.fraCmd = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdNG = New System.Windows.Forms.Button
        Me.cmdPut = New System.Windows.Forms.Button
        Me.cmdGet = New System.Windows.Forms.Button
        Me.fraLay = New System.Windows.Forms.GroupBox
        Me.fraPage = New System.Windows.Forms.Panel
        Me._lblPage_4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._lblPage_1 = New System.Windows.Forms.Label
        Me._lblPage_2 = New System.Windows.Forms.Label
        Me._lblPage_3 = New System.Windows.Forms.Label
        Me.fraSort = New System.Windows.Forms.GroupBox
        Me._optSeq_1 = New System.Windows.Forms.RadioButton
        Me._optSeq_0 = New System.Windows.Forms.RadioButton
        Me._txtLName_1 = New System.Windows.Forms.TextBox
        Me.lblMsg2 = New System.Windows.Forms.Label
        Me.lblMsg = New System.Windows.Forms.Label
        Me._lblLNo_1 = New System.Windows.Forms.Label
        Me._lblNo_1 = New System.Windows.Forms.Label
        Me._lblHed3_0 = New System.Windows.Forms.Label
        Me._lblHed2_0 = New System.Windows.Forms.Label
        Me._lblHed1_0 = New System.Windows.Forms.Label
        Me.lblFT = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblHed1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblHed2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblHed3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblLNo = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblNo = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPage = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.optSeq = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.txtLName = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.fraMulti.SuspendLayout()
        Me.fraCmd.SuspendLayout()
        Me.fraLay.SuspendLayout()
        Me.fraPage.SuspendLayout()
        Me.fraSort.SuspendLayout()
        CType(Me.lblFT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHed1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHed2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHed3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'fraMulti
        '
        Me.fraMulti.BackColor = System.Drawing.SystemColors.Control
        Me.fraMulti.Controls.Add(Me.cmdSequence)
        Me.fraMulti.Controls.Add(Me.Label1)
        Me.fraMulti.Controls.Add(Me._lblFT_1)
        Me.fraMulti.Controls.Add(Me._lblFT_0)
        Me.fraMulti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMulti.Location = New System.Drawing.Point(264, 216)
        Me.fraMulti.Name = "fraMulti"
        Me.fraMulti.Padding = New System.Windows.Forms.Padding(0)
        Me.fraMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMulti.Size = New System.Drawing.Size(129, 125)
        Me.fraMulti.TabIndex = 21
        Me.fraMulti.TabStop = False
        Me.fraMulti.Text = "一括設定"
        '
        'cmdSequence
        '
        Me.cmdSequence.Enabled = False
        Me.cmdSequence.Location = New System.Drawing.Point(8, 15)
        Me.cmdSequence.Name = "cmdSequence"
        Me.cmdSequence.Size = New System.Drawing.Size(113, 25)
        Me.cmdSequence.TabIndex = 8
        Me.cmdSequence.Text = "連続番号設定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(55, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 17)
        Me.Label1.TabIndex = 24
        '
        '_lblFT_1
        '
        Me._lblFT_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFT_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblFT_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFT_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFT.SetIndex(Me._lblFT_1, CType(1, Short))
        Me._lblFT_1.Location = New System.Drawing.Point(8, 93)
        Me._lblFT_1.Name = "_lblFT_1"
        Me._lblFT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFT_1.Size = New System.Drawing.Size(113, 18)
        Me._lblFT_1.TabIndex = 23
        Me._lblFT_1.Text = "-"
        Me._lblFT_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblFT_0
        '
        Me._lblFT_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFT_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblFT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFT_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFT.SetIndex(Me._lblFT_0, CType(0, Short))
        Me._lblFT_0.Location = New System.Drawing.Point(8, 46)
        Me._lblFT_0.Name = "_lblFT_0"
        Me._lblFT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFT_0.Size = New System.Drawing.Size(113, 18)
        Me._lblFT_0.TabIndex = 22
        Me._lblFT_0.Text = "-"
        Me._lblFT_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraCmd
        '
        Me.fraCmd.BackColor = System.Drawing.SystemColors.Control
        Me.fraCmd.Controls.Add(Me.cmdOK)
        Me.fraCmd.Controls.Add(Me.cmdNG)
        Me.fraCmd.Controls.Add(Me.cmdPut)
        Me.fraCmd.Controls.Add(Me.cmdGet)
        Me.fraCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCmd.Location = New System.Drawing.Point(288, 16)
        Me.fraCmd.Name = "fraCmd"
        Me.fraCmd.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCmd.Size = New System.Drawing.Size(129, 89)
        Me.fraCmd.TabIndex = 19
        Me.fraCmd.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(0, 0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(129, 25)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "設計OK"
        '
        'cmdNG
        '
        Me.cmdNG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNG.Location = New System.Drawing.Point(0, 32)
        Me.cmdNG.Name = "cmdNG"
        Me.cmdNG.Size = New System.Drawing.Size(129, 25)
        Me.cmdNG.TabIndex = 10
        Me.cmdNG.Text = "閉じる"
        '
        'cmdPut
        '
        Me.cmdPut.Location = New System.Drawing.Point(0, 64)
        Me.cmdPut.Name = "cmdPut"
        Me.cmdPut.Size = New System.Drawing.Size(57, 25)
        Me.cmdPut.TabIndex = 26
        Me.cmdPut.Text = "保存"
        '
        'cmdGet
        '
        Me.cmdGet.Location = New System.Drawing.Point(72, 64)
        Me.cmdGet.Name = "cmdGet"
        Me.cmdGet.Size = New System.Drawing.Size(57, 25)
        Me.cmdGet.TabIndex = 27
        Me.cmdGet.Text = "読込"
        '
        'fraLay
        '
        Me.fraLay.BackColor = System.Drawing.SystemColors.Control
        Me.fraLay.Controls.Add(Me.fraPage)
        Me.fraLay.Controls.Add(Me.fraSort)
        Me.fraLay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLay.Location = New System.Drawing.Point(16, 64)
        Me.fraLay.Name = "fraLay"
        Me.fraLay.Padding = New System.Windows.Forms.Padding(0)
        Me.fraLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLay.Size = New System.Drawing.Size(129, 117)
        Me.fraLay.TabIndex = 15
        Me.fraLay.TabStop = False
        Me.fraLay.Text = "表示切替"
        '
        'fraPage
        '
        Me.fraPage.BackColor = System.Drawing.SystemColors.Control
        Me.fraPage.Controls.Add(Me._lblPage_4)
        Me.fraPage.Controls.Add(Me.Label3)
        Me.fraPage.Controls.Add(Me._lblPage_1)
        Me.fraPage.Controls.Add(Me._lblPage_2)
        Me.fraPage.Controls.Add(Me._lblPage_3)
        Me.fraPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPage.Location = New System.Drawing.Point(8, 16)
        Me.fraPage.Name = "fraPage"
        Me.fraPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPage.Size = New System.Drawing.Size(113, 25)
        Me.fraPage.TabIndex = 17
        '
        '_lblPage_4
        '
        Me._lblPage_4.BackColor = System.Drawing.Color.White
        Me._lblPage_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_4, CType(4, Short))
        Me._lblPage_4.Location = New System.Drawing.Point(92, 4)
        Me._lblPage_4.Name = "_lblPage_4"
        Me._lblPage_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_4.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_4.TabIndex = 5
        Me._lblPage_4.Text = "4"
        Me._lblPage_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(4, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(41, 18)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "ページ"
        '
        '_lblPage_1
        '
        Me._lblPage_1.BackColor = System.Drawing.Color.White
        Me._lblPage_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_1, CType(1, Short))
        Me._lblPage_1.Location = New System.Drawing.Point(44, 4)
        Me._lblPage_1.Name = "_lblPage_1"
        Me._lblPage_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_1.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_1.TabIndex = 2
        Me._lblPage_1.Text = "1"
        Me._lblPage_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblPage_2
        '
        Me._lblPage_2.BackColor = System.Drawing.Color.White
        Me._lblPage_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_2, CType(2, Short))
        Me._lblPage_2.Location = New System.Drawing.Point(60, 4)
        Me._lblPage_2.Name = "_lblPage_2"
        Me._lblPage_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_2.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_2.TabIndex = 3
        Me._lblPage_2.Text = "2"
        Me._lblPage_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblPage_3
        '
        Me._lblPage_3.BackColor = System.Drawing.Color.White
        Me._lblPage_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_3, CType(3, Short))
        Me._lblPage_3.Location = New System.Drawing.Point(76, 4)
        Me._lblPage_3.Name = "_lblPage_3"
        Me._lblPage_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_3.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_3.TabIndex = 4
        Me._lblPage_3.Text = "3"
        Me._lblPage_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraSort
        '
        Me.fraSort.BackColor = System.Drawing.SystemColors.Control
        Me.fraSort.Controls.Add(Me._optSeq_1)
        Me.fraSort.Controls.Add(Me._optSeq_0)
        Me.fraSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSort.Location = New System.Drawing.Point(8, 48)
        Me.fraSort.Name = "fraSort"
        Me.fraSort.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSort.Size = New System.Drawing.Size(113, 59)
        Me.fraSort.TabIndex = 16
        Me.fraSort.TabStop = False
        Me.fraSort.Text = "表示順"
        '
        '_optSeq_1
        '
        Me._optSeq_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSeq_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSeq_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeq.SetIndex(Me._optSeq_1, CType(1, Short))
        Me._optSeq_1.Location = New System.Drawing.Point(8, 36)
        Me._optSeq_1.Name = "_optSeq_1"
        Me._optSeq_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSeq_1.Size = New System.Drawing.Size(89, 17)
        Me._optSeq_1.TabIndex = 7
        Me._optSeq_1.TabStop = True
        Me._optSeq_1.Text = "層番号順"
        Me._optSeq_1.UseVisualStyleBackColor = False
        '
        '_optSeq_0
        '
        Me._optSeq_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSeq_0.Checked = True
        Me._optSeq_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSeq_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeq.SetIndex(Me._optSeq_0, CType(0, Short))
        Me._optSeq_0.Location = New System.Drawing.Point(8, 16)
        Me._optSeq_0.Name = "_optSeq_0"
        Me._optSeq_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSeq_0.Size = New System.Drawing.Size(89, 17)
        Me._optSeq_0.TabIndex = 6
        Me._optSeq_0.TabStop = True
        Me._optSeq_0.Text = "登録番号順"
        Me._optSeq_0.UseVisualStyleBackColor = False
        '
        '_txtLName_1
        '
        Me._txtLName_1.AcceptsReturn = True
        Me._txtLName_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtLName_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLName_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLName.SetIndex(Me._txtLName_1, CType(1, Short))
        Me._txtLName_1.Location = New System.Drawing.Point(72, 32)
        Me._txtLName_1.MaxLength = 0
        Me._txtLName_1.Name = "_txtLName_1"
        Me._txtLName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLName_1.Size = New System.Drawing.Size(153, 19)
        Me._txtLName_1.TabIndex = 0
        Me._txtLName_1.Text = "共通外層パタン禁止"
        '
        'lblMsg2
        '
        Me.lblMsg2.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMsg2.Location = New System.Drawing.Point(112, 200)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg2.Size = New System.Drawing.Size(129, 105)
        Me.lblMsg2.TabIndex = 25
        Me.lblMsg2.Text = "連続番号の層名称を設定する場合、設定する先頭の層名称をキー入力し、最後の項目を「Shift」キーを押してクリックした後[連続番号設定]ボタンを押して下さい。"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(264, 160)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(129, 41)
        Me.lblMsg.TabIndex = 20
        Me.lblMsg.Text = "赤字の層名称を変更するとシステム内での整合性が取れなくなります。"
        '
        '_lblLNo_1
        '
        Me._lblLNo_1.BackColor = System.Drawing.Color.White
        Me._lblLNo_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblLNo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLNo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLNo.SetIndex(Me._lblLNo_1, CType(1, Short))
        Me._lblLNo_1.Location = New System.Drawing.Point(224, 32)
        Me._lblLNo_1.Name = "_lblLNo_1"
        Me._lblLNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLNo_1.Size = New System.Drawing.Size(49, 18)
        Me._lblLNo_1.TabIndex = 14
        Me._lblLNo_1.Text = "999"
        Me._lblLNo_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblNo_1
        '
        Me._lblNo_1.BackColor = System.Drawing.Color.White
        Me._lblNo_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNo.SetIndex(Me._lblNo_1, CType(1, Short))
        Me._lblNo_1.Location = New System.Drawing.Point(16, 32)
        Me._lblNo_1.Name = "_lblNo_1"
        Me._lblNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_1.Size = New System.Drawing.Size(57, 18)
        Me._lblNo_1.TabIndex = 13
        Me._lblNo_1.Text = "999"
        Me._lblNo_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblHed3_0
        '
        Me._lblHed3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblHed3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblHed3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHed3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHed3.SetIndex(Me._lblHed3_0, CType(0, Short))
        Me._lblHed3_0.Location = New System.Drawing.Point(224, 16)
        Me._lblHed3_0.Name = "_lblHed3_0"
        Me._lblHed3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHed3_0.Size = New System.Drawing.Size(49, 17)
        Me._lblHed3_0.TabIndex = 12
        Me._lblHed3_0.Text = "層番号"
        Me._lblHed3_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._lblHed3_0.Visible = False
        '
        '_lblHed2_0
        '
        Me._lblHed2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblHed2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblHed2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHed2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHed2.SetIndex(Me._lblHed2_0, CType(0, Short))
        Me._lblHed2_0.Location = New System.Drawing.Point(72, 16)
        Me._lblHed2_0.Name = "_lblHed2_0"
        Me._lblHed2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHed2_0.Size = New System.Drawing.Size(153, 17)
        Me._lblHed2_0.TabIndex = 11
        Me._lblHed2_0.Text = "層名称"
        Me._lblHed2_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblHed1_0
        '
        Me._lblHed1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblHed1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblHed1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHed1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHed1.SetIndex(Me._lblHed1_0, CType(0, Short))
        Me._lblHed1_0.Location = New System.Drawing.Point(16, 16)
        Me._lblHed1_0.Name = "_lblHed1_0"
        Me._lblHed1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHed1_0.Size = New System.Drawing.Size(57, 17)
        Me._lblHed1_0.TabIndex = 1
        Me._lblHed1_0.Text = "登録番号"
        Me._lblHed1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmLayerName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(432, 368)
        Me.Controls.Add(Me.fraMulti)
        Me.Controls.Add(Me.fraCmd)
        Me.Controls.Add(Me.fraLay)
        Me.Controls.Add(Me._txtLName_1)
        Me.Controls.Add(Me.lblMsg2)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me._lblLNo_1)
        Me.Controls.Add(Me._lblNo_1)
        Me.Controls.Add(Me._lblHed3_0)
        Me.Controls.Add(Me._lblHed2_0)
        Me.Controls.Add(Me._lblHed1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(2, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLayerName"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "層名称の設定"
        Me.fraMulti.ResumeLayout(False)
        Me.fraCmd.ResumeLayout(False)
        Me.fraLay.ResumeLayout(False)
        Me.fraPage.ResumeLayout(False)
        Me.fraSort.ResumeLayout(False)
        CType(Me.lblFT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHed1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHed2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHed3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSeq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
