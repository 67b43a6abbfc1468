<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCR
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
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
    Public WithEvents Timer1 As System.Windows.Forms.Timer
		Public WithEvents _txtCR_7 As System.Windows.Forms.TextBox
		Public WithEvents _cmdCR_7 As System.Windows.Forms.Button
		Public WithEvents _txtCR_6 As System.Windows.Forms.TextBox
		Public WithEvents _cmdCR_6 As System.Windows.Forms.Button
		Public WithEvents _txtCR_5 As System.Windows.Forms.TextBox
		Public WithEvents _cmdCR_5 As System.Windows.Forms.Button
		Public WithEvents Label7 As System.Windows.Forms.Label
		Public WithEvents Label6 As System.Windows.Forms.Label
		Public WithEvents Label5 As System.Windows.Forms.Label
		Public WithEvents fraMarge As System.Windows.Forms.GroupBox
    Public WithEvents chkDefault As System.Windows.Forms.CheckBox
		Public WithEvents _cmdCR_4 As System.Windows.Forms.Button
		Public WithEvents _txtCR_4 As System.Windows.Forms.TextBox
    Public WithEvents cmdTblGen As System.Windows.Forms.Button
    Public WithEvents cmdLoad As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdTblEdit As System.Windows.Forms.Button
    Public WithEvents cmdDel As System.Windows.Forms.Button
		Public WithEvents lblNote As System.Windows.Forms.Label
		Public WithEvents fraTBL As System.Windows.Forms.GroupBox
		Public WithEvents _cmdCR_3 As System.Windows.Forms.Button
		Public WithEvents _txtCR_2 As System.Windows.Forms.TextBox
		Public WithEvents _cmdCR_2 As System.Windows.Forms.Button
		Public WithEvents _txtCR_3 As System.Windows.Forms.TextBox
		Public WithEvents Label4 As System.Windows.Forms.Label
		Public WithEvents Label3 As System.Windows.Forms.Label
		Public WithEvents fraCROUT As System.Windows.Forms.Panel
		Public WithEvents _cmdCR_1 As System.Windows.Forms.Button
		Public WithEvents _txtCR_1 As System.Windows.Forms.TextBox
		Public WithEvents _cmdCR_0 As System.Windows.Forms.Button
		Public WithEvents _txtCR_0 As System.Windows.Forms.TextBox
		Public WithEvents Label2 As System.Windows.Forms.Label
		Public WithEvents Label1 As System.Windows.Forms.Label
		Public WithEvents fraCRIN As System.Windows.Forms.Panel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdExec As System.Windows.Forms.Button
    Public WithEvents cmdLog As System.Windows.Forms.Button
    Public WithEvents cmdErr As System.Windows.Forms.Button
    Public WithEvents cmdExp As System.Windows.Forms.Button
    Public WithEvents cmdMarge As System.Windows.Forms.Button
    Public WithEvents cmdArtlayr As System.Windows.Forms.Button
	Public WithEvents cmdCR As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents txtCR As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.fraMarge = New System.Windows.Forms.GroupBox
        Me._txtCR_7 = New System.Windows.Forms.TextBox
        Me._cmdCR_7 = New System.Windows.Forms.Button
        Me._txtCR_6 = New System.Windows.Forms.TextBox
        Me._cmdCR_6 = New System.Windows.Forms.Button
        Me._txtCR_5 = New System.Windows.Forms.TextBox
        Me._cmdCR_5 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.fraTBL = New System.Windows.Forms.GroupBox
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me._cmdCR_4 = New System.Windows.Forms.Button
        Me._txtCR_4 = New System.Windows.Forms.TextBox
        Me.cmdTblGen = New System.Windows.Forms.Button
        Me.cmdLoad = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdTblEdit = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.lblNote = New System.Windows.Forms.Label
        Me.fraCROUT = New System.Windows.Forms.Panel
        Me._cmdCR_3 = New System.Windows.Forms.Button
        Me._txtCR_2 = New System.Windows.Forms.TextBox
        Me._cmdCR_2 = New System.Windows.Forms.Button
        Me._txtCR_3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fraCRIN = New System.Windows.Forms.Panel
        Me._cmdCR_1 = New System.Windows.Forms.Button
        Me._txtCR_1 = New System.Windows.Forms.TextBox
        Me._cmdCR_0 = New System.Windows.Forms.Button
        Me._txtCR_0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdExec = New System.Windows.Forms.Button
        Me.cmdLog = New System.Windows.Forms.Button
        Me.cmdErr = New System.Windows.Forms.Button
        Me.cmdExp = New System.Windows.Forms.Button
        Me.cmdMarge = New System.Windows.Forms.Button
        Me.cmdArtlayr = New System.Windows.Forms.Button
        Me.cmdCR = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.txtCR = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.pnlWait = New System.Windows.Forms.Label
        Me.fraMarge.SuspendLayout()
        Me.fraTBL.SuspendLayout()
        Me.fraCROUT.SuspendLayout()
        Me.fraCRIN.SuspendLayout()
        CType(Me.cmdCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'fraMarge
        '
        Me.fraMarge.BackColor = System.Drawing.SystemColors.Control
        Me.fraMarge.Controls.Add(Me._txtCR_7)
        Me.fraMarge.Controls.Add(Me._cmdCR_7)
        Me.fraMarge.Controls.Add(Me._txtCR_6)
        Me.fraMarge.Controls.Add(Me._cmdCR_6)
        Me.fraMarge.Controls.Add(Me._txtCR_5)
        Me.fraMarge.Controls.Add(Me._cmdCR_5)
        Me.fraMarge.Controls.Add(Me.Label7)
        Me.fraMarge.Controls.Add(Me.Label6)
        Me.fraMarge.Controls.Add(Me.Label5)
        Me.fraMarge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMarge.Location = New System.Drawing.Point(64, 368)
        Me.fraMarge.Name = "fraMarge"
        Me.fraMarge.Padding = New System.Windows.Forms.Padding(0)
        Me.fraMarge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMarge.Size = New System.Drawing.Size(393, 153)
        Me.fraMarge.TabIndex = 30
        Me.fraMarge.TabStop = False
        Me.fraMarge.Text = "CRアスキーマージ処理"
        Me.fraMarge.Visible = False
        '
        '_txtCR_7
        '
        Me._txtCR_7.AcceptsReturn = True
        Me._txtCR_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_7, CType(7, Short))
        Me._txtCR_7.Location = New System.Drawing.Point(16, 120)
        Me._txtCR_7.MaxLength = 0
        Me._txtCR_7.Name = "_txtCR_7"
        Me._txtCR_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_7.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_7.TabIndex = 38
        Me._txtCR_7.Text = "Text1"
        '
        '_cmdCR_7
        '
        Me._cmdCR_7.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_7, CType(7, Short))
        Me._cmdCR_7.Location = New System.Drawing.Point(344, 120)
        Me._cmdCR_7.Name = "_cmdCR_7"
        Me._cmdCR_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_7.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_7.TabIndex = 37
        Me._cmdCR_7.Text = "参照"
        Me._cmdCR_7.UseVisualStyleBackColor = False
        '
        '_txtCR_6
        '
        Me._txtCR_6.AcceptsReturn = True
        Me._txtCR_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_6, CType(6, Short))
        Me._txtCR_6.Location = New System.Drawing.Point(16, 80)
        Me._txtCR_6.MaxLength = 0
        Me._txtCR_6.Name = "_txtCR_6"
        Me._txtCR_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_6.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_6.TabIndex = 34
        Me._txtCR_6.Text = "Text1"
        '
        '_cmdCR_6
        '
        Me._cmdCR_6.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_6, CType(6, Short))
        Me._cmdCR_6.Location = New System.Drawing.Point(344, 80)
        Me._cmdCR_6.Name = "_cmdCR_6"
        Me._cmdCR_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_6.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_6.TabIndex = 33
        Me._cmdCR_6.Text = "参照"
        Me._cmdCR_6.UseVisualStyleBackColor = False
        '
        '_txtCR_5
        '
        Me._txtCR_5.AcceptsReturn = True
        Me._txtCR_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_5, CType(5, Short))
        Me._txtCR_5.Location = New System.Drawing.Point(16, 40)
        Me._txtCR_5.MaxLength = 0
        Me._txtCR_5.Name = "_txtCR_5"
        Me._txtCR_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_5.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_5.TabIndex = 32
        Me._txtCR_5.Text = "Text1"
        '
        '_cmdCR_5
        '
        Me._cmdCR_5.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_5, CType(5, Short))
        Me._cmdCR_5.Location = New System.Drawing.Point(344, 40)
        Me._cmdCR_5.Name = "_cmdCR_5"
        Me._cmdCR_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_5.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_5.TabIndex = 31
        Me._cmdCR_5.Text = "参照"
        Me._cmdCR_5.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(233, 17)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "変換先ＣＲアスキーデータ"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(16, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(233, 17)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "新規ＣＲアスキーデータ"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(233, 17)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "変換元CRアスキーデータ"
        '
        'fraTBL
        '
        Me.fraTBL.BackColor = System.Drawing.SystemColors.Control
        Me.fraTBL.Controls.Add(Me.chkDefault)
        Me.fraTBL.Controls.Add(Me._cmdCR_4)
        Me.fraTBL.Controls.Add(Me._txtCR_4)
        Me.fraTBL.Controls.Add(Me.cmdTblGen)
        Me.fraTBL.Controls.Add(Me.cmdLoad)
        Me.fraTBL.Controls.Add(Me.cmdSave)
        Me.fraTBL.Controls.Add(Me.cmdTblEdit)
        Me.fraTBL.Controls.Add(Me.cmdDel)
        Me.fraTBL.Controls.Add(Me.lblNote)
        Me.fraTBL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTBL.Location = New System.Drawing.Point(16, 104)
        Me.fraTBL.Name = "fraTBL"
        Me.fraTBL.Padding = New System.Windows.Forms.Padding(0)
        Me.fraTBL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTBL.Size = New System.Drawing.Size(385, 113)
        Me.fraTBL.TabIndex = 26
        Me.fraTBL.TabStop = False
        Me.fraTBL.Text = "変換対応ファイル"
        '
        'chkDefault
        '
        Me.chkDefault.BackColor = System.Drawing.SystemColors.Control
        Me.chkDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDefault.Location = New System.Drawing.Point(8, 40)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDefault.Size = New System.Drawing.Size(313, 24)
        Me.chkDefault.TabIndex = 14
        Me.chkDefault.Text = "デフォルトパス有効"
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        '_cmdCR_4
        '
        Me._cmdCR_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_4, CType(4, Short))
        Me._cmdCR_4.Location = New System.Drawing.Point(336, 64)
        Me._cmdCR_4.Name = "_cmdCR_4"
        Me._cmdCR_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_4.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_4.TabIndex = 16
        Me._cmdCR_4.Text = "参照"
        Me._cmdCR_4.UseVisualStyleBackColor = False
        '
        '_txtCR_4
        '
        Me._txtCR_4.AcceptsReturn = True
        Me._txtCR_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_4, CType(4, Short))
        Me._txtCR_4.Location = New System.Drawing.Point(8, 64)
        Me._txtCR_4.MaxLength = 0
        Me._txtCR_4.Name = "_txtCR_4"
        Me._txtCR_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_4.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_4.TabIndex = 15
        Me._txtCR_4.Text = "Text1"
        '
        'cmdTblGen
        '
        Me.cmdTblGen.Location = New System.Drawing.Point(72, 16)
        Me.cmdTblGen.Name = "cmdTblGen"
        Me.cmdTblGen.Size = New System.Drawing.Size(57, 25)
        Me.cmdTblGen.TabIndex = 10
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(136, 16)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(57, 25)
        Me.cmdLoad.TabIndex = 11
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(200, 16)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(57, 25)
        Me.cmdSave.TabIndex = 12
        '
        'cmdTblEdit
        '
        Me.cmdTblEdit.Location = New System.Drawing.Point(8, 16)
        Me.cmdTblEdit.Name = "cmdTblEdit"
        Me.cmdTblEdit.Size = New System.Drawing.Size(57, 25)
        Me.cmdTblEdit.TabIndex = 9
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(264, 16)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(57, 25)
        Me.cmdDel.TabIndex = 13
        '
        'lblNote
        '
        Me.lblNote.BackColor = System.Drawing.SystemColors.Control
        Me.lblNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNote.Location = New System.Drawing.Point(8, 88)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNote.Size = New System.Drawing.Size(369, 17)
        Me.lblNote.TabIndex = 27
        Me.lblNote.Text = "変換対応ファイルは、ＣＲアスキーデータのフォルダに置かれます。"
        '
        'fraCROUT
        '
        Me.fraCROUT.BackColor = System.Drawing.SystemColors.Control
        Me.fraCROUT.Controls.Add(Me._cmdCR_3)
        Me.fraCROUT.Controls.Add(Me._txtCR_2)
        Me.fraCROUT.Controls.Add(Me._cmdCR_2)
        Me.fraCROUT.Controls.Add(Me._txtCR_3)
        Me.fraCROUT.Controls.Add(Me.Label4)
        Me.fraCROUT.Controls.Add(Me.Label3)
        Me.fraCROUT.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraCROUT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCROUT.Location = New System.Drawing.Point(8, 264)
        Me.fraCROUT.Name = "fraCROUT"
        Me.fraCROUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCROUT.Size = New System.Drawing.Size(401, 105)
        Me.fraCROUT.TabIndex = 22
        Me.fraCROUT.Visible = False
        '
        '_cmdCR_3
        '
        Me._cmdCR_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_3, CType(3, Short))
        Me._cmdCR_3.Location = New System.Drawing.Point(344, 72)
        Me._cmdCR_3.Name = "_cmdCR_3"
        Me._cmdCR_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_3.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_3.TabIndex = 8
        Me._cmdCR_3.Text = "参照"
        Me._cmdCR_3.UseVisualStyleBackColor = False
        '
        '_txtCR_2
        '
        Me._txtCR_2.AcceptsReturn = True
        Me._txtCR_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_2, CType(2, Short))
        Me._txtCR_2.Location = New System.Drawing.Point(16, 32)
        Me._txtCR_2.MaxLength = 0
        Me._txtCR_2.Name = "_txtCR_2"
        Me._txtCR_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_2.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_2.TabIndex = 5
        Me._txtCR_2.Text = "Text1"
        '
        '_cmdCR_2
        '
        Me._cmdCR_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_2, CType(2, Short))
        Me._cmdCR_2.Location = New System.Drawing.Point(344, 32)
        Me._cmdCR_2.Name = "_cmdCR_2"
        Me._cmdCR_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_2.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_2.TabIndex = 6
        Me._cmdCR_2.Text = "参照"
        Me._cmdCR_2.UseVisualStyleBackColor = False
        '
        '_txtCR_3
        '
        Me._txtCR_3.AcceptsReturn = True
        Me._txtCR_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_3, CType(3, Short))
        Me._txtCR_3.Location = New System.Drawing.Point(16, 72)
        Me._txtCR_3.MaxLength = 0
        Me._txtCR_3.Name = "_txtCR_3"
        Me._txtCR_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_3.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_3.TabIndex = 7
        Me._txtCR_3.Text = "Text1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(233, 17)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "変換元基板データ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(233, 17)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "変換先ＣＲアスキーデータ"
        '
        'fraCRIN
        '
        Me.fraCRIN.BackColor = System.Drawing.SystemColors.Control
        Me.fraCRIN.Controls.Add(Me._cmdCR_1)
        Me.fraCRIN.Controls.Add(Me._txtCR_1)
        Me.fraCRIN.Controls.Add(Me._cmdCR_0)
        Me.fraCRIN.Controls.Add(Me._txtCR_0)
        Me.fraCRIN.Controls.Add(Me.Label2)
        Me.fraCRIN.Controls.Add(Me.Label1)
        Me.fraCRIN.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraCRIN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCRIN.Location = New System.Drawing.Point(0, 0)
        Me.fraCRIN.Name = "fraCRIN"
        Me.fraCRIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCRIN.Size = New System.Drawing.Size(401, 105)
        Me.fraCRIN.TabIndex = 19
        '
        '_cmdCR_1
        '
        Me._cmdCR_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_1, CType(1, Short))
        Me._cmdCR_1.Location = New System.Drawing.Point(0, 0)
        Me._cmdCR_1.Name = "_cmdCR_1"
        Me._cmdCR_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_1.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_1.TabIndex = 25
        Me._cmdCR_1.Text = "参照"
        Me._cmdCR_1.UseVisualStyleBackColor = False
        Me._cmdCR_1.Visible = False
        '
        '_txtCR_1
        '
        Me._txtCR_1.AcceptsReturn = True
        Me._txtCR_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_1, CType(1, Short))
        Me._txtCR_1.Location = New System.Drawing.Point(16, 72)
        Me._txtCR_1.MaxLength = 0
        Me._txtCR_1.Name = "_txtCR_1"
        Me._txtCR_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_1.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_1.TabIndex = 4
        Me._txtCR_1.Text = "ABCDEFGAB1ABCDEFGAB2"
        '
        '_cmdCR_0
        '
        Me._cmdCR_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdCR_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdCR_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCR.SetIndex(Me._cmdCR_0, CType(0, Short))
        Me._cmdCR_0.Location = New System.Drawing.Point(344, 32)
        Me._cmdCR_0.Name = "_cmdCR_0"
        Me._cmdCR_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdCR_0.Size = New System.Drawing.Size(41, 18)
        Me._cmdCR_0.TabIndex = 3
        Me._cmdCR_0.Text = "参照"
        Me._cmdCR_0.UseVisualStyleBackColor = False
        '
        '_txtCR_0
        '
        Me._txtCR_0.AcceptsReturn = True
        Me._txtCR_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtCR_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCR_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCR.SetIndex(Me._txtCR_0, CType(0, Short))
        Me._txtCR_0.Location = New System.Drawing.Point(16, 32)
        Me._txtCR_0.MaxLength = 0
        Me._txtCR_0.Name = "_txtCR_0"
        Me._txtCR_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCR_0.Size = New System.Drawing.Size(321, 19)
        Me._txtCR_0.TabIndex = 2
        Me._txtCR_0.Text = "ABCDEFGAB1ABCDEFGAB2ABCDEFGAB3ABCDEFGAB4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(233, 17)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "変換先基板データ"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(233, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "変換元ＣＲアスキーデータ"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(416, 40)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 1
        '
        'cmdExec
        '
        Me.cmdExec.Location = New System.Drawing.Point(416, 8)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(65, 25)
        Me.cmdExec.TabIndex = 0
        '
        'cmdLog
        '
        Me.cmdLog.Location = New System.Drawing.Point(416, 80)
        Me.cmdLog.Name = "cmdLog"
        Me.cmdLog.Size = New System.Drawing.Size(65, 25)
        Me.cmdLog.TabIndex = 17
        '
        'cmdErr
        '
        Me.cmdErr.Location = New System.Drawing.Point(416, 112)
        Me.cmdErr.Name = "cmdErr"
        Me.cmdErr.Size = New System.Drawing.Size(65, 25)
        Me.cmdErr.TabIndex = 18
        '
        'cmdExp
        '
        Me.cmdExp.Location = New System.Drawing.Point(424, 184)
        Me.cmdExp.Name = "cmdExp"
        Me.cmdExp.Size = New System.Drawing.Size(48, 40)
        Me.cmdExp.TabIndex = 28
        '
        'cmdMarge
        '
        Me.cmdMarge.Location = New System.Drawing.Point(416, 152)
        Me.cmdMarge.Name = "cmdMarge"
        Me.cmdMarge.Size = New System.Drawing.Size(65, 25)
        Me.cmdMarge.TabIndex = 29
        '
        'cmdArtlayr
        '
        Me.cmdArtlayr.Location = New System.Drawing.Point(416, 248)
        Me.cmdArtlayr.Name = "cmdArtlayr"
        Me.cmdArtlayr.Size = New System.Drawing.Size(65, 25)
        Me.cmdArtlayr.TabIndex = 40
        '
        'txtCR
        '
        '
        'pnlWait
        '
        Me.pnlWait.BackColor = System.Drawing.Color.Blue
        Me.pnlWait.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlWait.ForeColor = System.Drawing.Color.White
        Me.pnlWait.Location = New System.Drawing.Point(14, 472)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(370, 49)
        Me.pnlWait.TabIndex = 42
        Me.pnlWait.Text = "　パラメータ設定中です。しばらくお待ちください。　"
        Me.pnlWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(495, 540)
        Me.Controls.Add(Me.pnlWait)
        Me.Controls.Add(Me.fraMarge)
        Me.Controls.Add(Me.fraTBL)
        Me.Controls.Add(Me.fraCROUT)
        Me.Controls.Add(Me.fraCRIN)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdExec)
        Me.Controls.Add(Me.cmdLog)
        Me.Controls.Add(Me.cmdErr)
        Me.Controls.Add(Me.cmdExp)
        Me.Controls.Add(Me.cmdMarge)
        Me.Controls.Add(Me.cmdArtlayr)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(282, 245)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCR"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ＣＲ変換"
        Me.fraMarge.ResumeLayout(False)
        Me.fraMarge.PerformLayout()
        Me.fraTBL.ResumeLayout(False)
        Me.fraTBL.PerformLayout()
        Me.fraCROUT.ResumeLayout(False)
        Me.fraCROUT.PerformLayout()
        Me.fraCRIN.ResumeLayout(False)
        Me.fraCRIN.PerformLayout()
        CType(Me.cmdCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
		Friend WithEvents pnlWait As System.Windows.Forms.Label
#End Region 
End Class
