<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArtLay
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
	Public WithEvents chkAllLay As System.Windows.Forms.CheckBox
    Public WithEvents txtClear As System.Windows.Forms.TextBox
    Public WithEvents lblClear As System.Windows.Forms.Label
	Public WithEvents fraClear As System.Windows.Forms.GroupBox
	Public WithEvents chkAuto As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdNG As System.Windows.Forms.Button
    Public WithEvents cmdDefault As System.Windows.Forms.Button
    Public WithEvents cmdPut As System.Windows.Forms.Button
    Public WithEvents cmdGet As System.Windows.Forms.Button
	Public WithEvents fraCmd As System.Windows.Forms.GroupBox
    Public WithEvents _optSeq_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSeq_1 As System.Windows.Forms.RadioButton
	Public WithEvents fraSort As System.Windows.Forms.GroupBox
    Public WithEvents _lblPage_3 As System.Windows.Forms.Label
    Public WithEvents _lblPage_2 As System.Windows.Forms.Label
    Public WithEvents _lblPage_1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents fraPage As System.Windows.Forms.Panel
	Public WithEvents fraLay As System.Windows.Forms.GroupBox
    Public WithEvents _txtPWS_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtCol_1 As System.Windows.Forms.TextBox
    Public WithEvents lblMsg As System.Windows.Forms.Label
	Public WithEvents _lblHed3_0 As System.Windows.Forms.Label
    Public WithEvents _lblHed2_0 As System.Windows.Forms.Label
    Public WithEvents _lblHed1_0 As System.Windows.Forms.Label
    Public WithEvents _lblLay_1 As System.Windows.Forms.Label
	Public WithEvents lblHed1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblHed2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblHed3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblLay As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblPage As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents optSeq As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents txtCol As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txtPWS As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAllLay = New System.Windows.Forms.CheckBox
        Me.fraClear = New System.Windows.Forms.GroupBox
        Me.txtClear = New System.Windows.Forms.TextBox
        Me.lblClear = New System.Windows.Forms.Label
        Me.chkAuto = New System.Windows.Forms.CheckBox
        Me.fraCmd = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdNG = New System.Windows.Forms.Button
        Me.cmdDefault = New System.Windows.Forms.Button
        Me.cmdPut = New System.Windows.Forms.Button
        Me.cmdGet = New System.Windows.Forms.Button
        Me.fraLay = New System.Windows.Forms.GroupBox
        Me.fraSort = New System.Windows.Forms.GroupBox
        Me._optSeq_0 = New System.Windows.Forms.RadioButton
        Me._optSeq_1 = New System.Windows.Forms.RadioButton
        Me.fraPage = New System.Windows.Forms.Panel
        Me._lblPage_3 = New System.Windows.Forms.Label
        Me._lblPage_2 = New System.Windows.Forms.Label
        Me._lblPage_1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me._txtPWS_1 = New System.Windows.Forms.TextBox
        Me._txtCol_1 = New System.Windows.Forms.TextBox
        Me.lblMsg = New System.Windows.Forms.Label
        Me._lblHed3_0 = New System.Windows.Forms.Label
        Me._lblHed2_0 = New System.Windows.Forms.Label
        Me._lblHed1_0 = New System.Windows.Forms.Label
        Me._lblLay_1 = New System.Windows.Forms.Label
        Me.lblHed1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblHed2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblHed3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblLay = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPage = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.optSeq = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.txtCol = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.txtPWS = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.fraClear.SuspendLayout()
        Me.fraCmd.SuspendLayout()
        Me.fraLay.SuspendLayout()
        Me.fraSort.SuspendLayout()
        Me.fraPage.SuspendLayout()
        CType(Me.lblHed1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHed2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHed3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPWS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'chkAllLay
        '
        Me.chkAllLay.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllLay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAllLay.Location = New System.Drawing.Point(264, 248)
        Me.chkAllLay.Name = "chkAllLay"
        Me.chkAllLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllLay.Size = New System.Drawing.Size(121, 25)
        Me.chkAllLay.TabIndex = 26
        Me.chkAllLay.Text = "全層定義"
        Me.chkAllLay.UseVisualStyleBackColor = False
        Me.chkAllLay.Visible = False
        '
        'fraClear
        '
        Me.fraClear.BackColor = System.Drawing.SystemColors.Control
        Me.fraClear.Controls.Add(Me.txtClear)
        Me.fraClear.Controls.Add(Me.lblClear)
        Me.fraClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraClear.Location = New System.Drawing.Point(264, 184)
        Me.fraClear.Name = "fraClear"
        Me.fraClear.Padding = New System.Windows.Forms.Padding(0)
        Me.fraClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraClear.Size = New System.Drawing.Size(121, 41)
        Me.fraClear.TabIndex = 22
        Me.fraClear.TabStop = False
        '
        'txtClear
        '
        Me.txtClear.AcceptsReturn = True
        Me.txtClear.BackColor = System.Drawing.SystemColors.Window
        Me.txtClear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClear.Location = New System.Drawing.Point(64, 16)
        Me.txtClear.MaxLength = 0
        Me.txtClear.Name = "txtClear"
        Me.txtClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtClear.Size = New System.Drawing.Size(41, 19)
        Me.txtClear.TabIndex = 24
        Me.txtClear.Text = "999"
        Me.txtClear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblClear
        '
        Me.lblClear.BackColor = System.Drawing.SystemColors.Control
        Me.lblClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClear.Location = New System.Drawing.Point(0, 0)
        Me.lblClear.Name = "lblClear"
        Me.lblClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClear.Size = New System.Drawing.Size(113, 17)
        Me.lblClear.TabIndex = 23
        Me.lblClear.Text = "一般穴のｸﾘｱﾗﾝｽ層"
        '
        'chkAuto
        '
        Me.chkAuto.BackColor = System.Drawing.SystemColors.Control
        Me.chkAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAuto.Location = New System.Drawing.Point(16, 64)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAuto.Size = New System.Drawing.Size(81, 25)
        Me.chkAuto.TabIndex = 21
        Me.chkAuto.Text = "自動設定"
        Me.chkAuto.UseVisualStyleBackColor = False
        Me.chkAuto.Visible = False
        '
        'fraCmd
        '
        Me.fraCmd.BackColor = System.Drawing.SystemColors.Control
        Me.fraCmd.Controls.Add(Me.cmdOK)
        Me.fraCmd.Controls.Add(Me.cmdNG)
        Me.fraCmd.Controls.Add(Me.cmdDefault)
        Me.fraCmd.Controls.Add(Me.cmdPut)
        Me.fraCmd.Controls.Add(Me.cmdGet)
        Me.fraCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCmd.Location = New System.Drawing.Point(296, 16)
        Me.fraCmd.Name = "fraCmd"
        Me.fraCmd.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCmd.Size = New System.Drawing.Size(121, 129)
        Me.fraCmd.TabIndex = 12
        Me.fraCmd.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(0, 0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(121, 25)
        Me.cmdOK.TabIndex = 13
        '
        'cmdNG
        '
        Me.cmdNG.Location = New System.Drawing.Point(0, 32)
        Me.cmdNG.Name = "cmdNG"
        Me.cmdNG.Size = New System.Drawing.Size(121, 25)
        Me.cmdNG.TabIndex = 14
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(0, 64)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(121, 25)
        Me.cmdDefault.TabIndex = 15
        '
        'cmdPut
        '
        Me.cmdPut.Location = New System.Drawing.Point(0, 96)
        Me.cmdPut.Name = "cmdPut"
        Me.cmdPut.Size = New System.Drawing.Size(57, 25)
        Me.cmdPut.TabIndex = 16
        '
        'cmdGet
        '
        Me.cmdGet.Location = New System.Drawing.Point(64, 96)
        Me.cmdGet.Name = "cmdGet"
        Me.cmdGet.Size = New System.Drawing.Size(57, 25)
        Me.cmdGet.TabIndex = 17
        '
        'fraLay
        '
        Me.fraLay.BackColor = System.Drawing.SystemColors.Control
        Me.fraLay.Controls.Add(Me.fraSort)
        Me.fraLay.Controls.Add(Me.fraPage)
        Me.fraLay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLay.Location = New System.Drawing.Point(128, 56)
        Me.fraLay.Name = "fraLay"
        Me.fraLay.Padding = New System.Windows.Forms.Padding(0)
        Me.fraLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLay.Size = New System.Drawing.Size(121, 117)
        Me.fraLay.TabIndex = 6
        Me.fraLay.TabStop = False
        '
        'fraSort
        '
        Me.fraSort.BackColor = System.Drawing.SystemColors.Control
        Me.fraSort.Controls.Add(Me._optSeq_0)
        Me.fraSort.Controls.Add(Me._optSeq_1)
        Me.fraSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSort.Location = New System.Drawing.Point(8, 48)
        Me.fraSort.Name = "fraSort"
        Me.fraSort.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSort.Size = New System.Drawing.Size(105, 59)
        Me.fraSort.TabIndex = 18
        Me.fraSort.TabStop = False
        Me.fraSort.Text = "表示層順"
        '
        '_optSeq_0
        '
        Me._optSeq_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSeq_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSeq_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeq.SetIndex(Me._optSeq_0, CType(0, Short))
        Me._optSeq_0.Location = New System.Drawing.Point(8, 16)
        Me._optSeq_0.Name = "_optSeq_0"
        Me._optSeq_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSeq_0.Size = New System.Drawing.Size(89, 17)
        Me._optSeq_0.TabIndex = 20
        Me._optSeq_0.TabStop = True
        Me._optSeq_0.Text = "CADLUS層順"
        Me._optSeq_0.UseVisualStyleBackColor = False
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
        Me._optSeq_1.TabIndex = 19
        Me._optSeq_1.TabStop = True
        Me._optSeq_1.Text = "PWS層順"
        Me._optSeq_1.UseVisualStyleBackColor = False
        '
        'fraPage
        '
        Me.fraPage.BackColor = System.Drawing.SystemColors.Control
        Me.fraPage.Controls.Add(Me._lblPage_3)
        Me.fraPage.Controls.Add(Me._lblPage_2)
        Me.fraPage.Controls.Add(Me._lblPage_1)
        Me.fraPage.Controls.Add(Me.Label3)
        Me.fraPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPage.Location = New System.Drawing.Point(8, 16)
        Me.fraPage.Name = "fraPage"
        Me.fraPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPage.Size = New System.Drawing.Size(105, 25)
        Me.fraPage.TabIndex = 7
        '
        '_lblPage_3
        '
        Me._lblPage_3.BackColor = System.Drawing.Color.White
        Me._lblPage_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_3, CType(3, Short))
        Me._lblPage_3.Location = New System.Drawing.Point(80, 0)
        Me._lblPage_3.Name = "_lblPage_3"
        Me._lblPage_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_3.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_3.TabIndex = 11
        Me._lblPage_3.Text = "3"
        Me._lblPage_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPage_2
        '
        Me._lblPage_2.BackColor = System.Drawing.Color.White
        Me._lblPage_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_2, CType(2, Short))
        Me._lblPage_2.Location = New System.Drawing.Point(64, 0)
        Me._lblPage_2.Name = "_lblPage_2"
        Me._lblPage_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_2.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_2.TabIndex = 10
        Me._lblPage_2.Text = "2"
        Me._lblPage_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPage_1
        '
        Me._lblPage_1.BackColor = System.Drawing.Color.White
        Me._lblPage_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPage_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPage_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPage.SetIndex(Me._lblPage_1, CType(1, Short))
        Me._lblPage_1.Location = New System.Drawing.Point(48, 0)
        Me._lblPage_1.Name = "_lblPage_1"
        Me._lblPage_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPage_1.Size = New System.Drawing.Size(17, 18)
        Me._lblPage_1.TabIndex = 9
        Me._lblPage_1.Text = "1"
        Me._lblPage_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(41, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "ページ"
        '
        '_txtPWS_1
        '
        Me._txtPWS_1.AcceptsReturn = True
        Me._txtPWS_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtPWS_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPWS_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPWS.SetIndex(Me._txtPWS_1, CType(1, Short))
        Me._txtPWS_1.Location = New System.Drawing.Point(208, 32)
        Me._txtPWS_1.MaxLength = 0
        Me._txtPWS_1.Name = "_txtPWS_1"
        Me._txtPWS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPWS_1.Size = New System.Drawing.Size(49, 19)
        Me._txtPWS_1.TabIndex = 4
        Me._txtPWS_1.Text = "999"
        Me._txtPWS_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtCol_1
        '
        Me._txtCol_1.AcceptsReturn = True
        Me._txtCol_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtCol_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCol_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol.SetIndex(Me._txtCol_1, CType(1, Short))
        Me._txtCol_1.Location = New System.Drawing.Point(256, 32)
        Me._txtCol_1.MaxLength = 0
        Me._txtCol_1.Name = "_txtCol_1"
        Me._txtCol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCol_1.Size = New System.Drawing.Size(25, 19)
        Me._txtCol_1.TabIndex = 3
        Me._txtCol_1.Text = "99"
        Me._txtCol_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtCol_1.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(128, 184)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(121, 41)
        Me.lblMsg.TabIndex = 25
        Me.lblMsg.Text = "自動設定ボタンをチェックすると、赤字の層は自動設定されます。"
        '
        '_lblHed3_0
        '
        Me._lblHed3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblHed3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblHed3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHed3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHed3.SetIndex(Me._lblHed3_0, CType(0, Short))
        Me._lblHed3_0.Location = New System.Drawing.Point(256, 16)
        Me._lblHed3_0.Name = "_lblHed3_0"
        Me._lblHed3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHed3_0.Size = New System.Drawing.Size(25, 17)
        Me._lblHed3_0.TabIndex = 5
        Me._lblHed3_0.Text = "色"
        Me._lblHed3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lblHed3_0.Visible = False
        '
        '_lblHed2_0
        '
        Me._lblHed2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblHed2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblHed2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblHed2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHed2.SetIndex(Me._lblHed2_0, CType(0, Short))
        Me._lblHed2_0.Location = New System.Drawing.Point(208, 16)
        Me._lblHed2_0.Name = "_lblHed2_0"
        Me._lblHed2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblHed2_0.Size = New System.Drawing.Size(49, 17)
        Me._lblHed2_0.TabIndex = 2
        Me._lblHed2_0.Text = "PWS層"
        Me._lblHed2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me._lblHed1_0.Size = New System.Drawing.Size(193, 17)
        Me._lblHed1_0.TabIndex = 1
        Me._lblHed1_0.Text = "CADLUS論理層"
        Me._lblHed1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblLay_1
        '
        Me._lblLay_1.BackColor = System.Drawing.Color.White
        Me._lblLay_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblLay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLay.SetIndex(Me._lblLay_1, CType(1, Short))
        Me._lblLay_1.Location = New System.Drawing.Point(16, 32)
        Me._lblLay_1.Name = "_lblLay_1"
        Me._lblLay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLay_1.Size = New System.Drawing.Size(193, 18)
        Me._lblLay_1.TabIndex = 0
        Me._lblLay_1.Text = "999. 共通外層パタン禁止"
        '
        'frmArtLay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(432, 304)
        Me.Controls.Add(Me.chkAllLay)
        Me.Controls.Add(Me.fraClear)
        Me.Controls.Add(Me.chkAuto)
        Me.Controls.Add(Me.fraCmd)
        Me.Controls.Add(Me.fraLay)
        Me.Controls.Add(Me._txtPWS_1)
        Me.Controls.Add(Me._txtCol_1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me._lblHed3_0)
        Me.Controls.Add(Me._lblHed2_0)
        Me.Controls.Add(Me._lblHed1_0)
        Me.Controls.Add(Me._lblLay_1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(2, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArtLay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "層対応表の設定"
        Me.fraClear.ResumeLayout(False)
        Me.fraClear.PerformLayout()
        Me.fraCmd.ResumeLayout(False)
        Me.fraLay.ResumeLayout(False)
        Me.fraSort.ResumeLayout(False)
        Me.fraPage.ResumeLayout(False)
        CType(Me.lblHed1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHed2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHed3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSeq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPWS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
