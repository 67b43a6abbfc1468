<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDRC
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        IsInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        IsInitializing = False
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
    Public WithEvents lstSLLay As System.Windows.Forms.ListBox
    Public WithEvents lstMLLay As System.Windows.Forms.ListBox
    Public WithEvents lstStack As System.Windows.Forms.ListBox
    Public WithEvents lstPLay As System.Windows.Forms.ListBox
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdExec As System.Windows.Forms.Button
    Public WithEvents _chkInner_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkBottom_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTop_0 As System.Windows.Forms.CheckBox
    Public WithEvents _cmbInhibit_0 As System.Windows.Forms.ComboBox
    Public WithEvents _txtGap_0 As System.Windows.Forms.TextBox
    Public WithEvents _chkInhibit_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkInhibit_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkInhibit_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkInhibit_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkInhibit_0 As System.Windows.Forms.CheckBox
    Public WithEvents _lblGapBase_0 As System.Windows.Forms.Label
    Public WithEvents _lblBase_0 As System.Windows.Forms.Label
    Public WithEvents _lblInh_2 As System.Windows.Forms.Label
    Public WithEvents _lblInh_3 As System.Windows.Forms.Label
    Public WithEvents _lblInh_0 As System.Windows.Forms.Label
    Public WithEvents _lblInhibit_0 As System.Windows.Forms.Label
    Public WithEvents _lblPrompt_1 As System.Windows.Forms.Label
    Public WithEvents _lblInhBase_0 As System.Windows.Forms.Label
    Public WithEvents _lblInh_1 As System.Windows.Forms.Label
    Public WithEvents fraInhibit As System.Windows.Forms.GroupBox
    Public WithEvents chkBottom As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents chkInhibit As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents chkInner As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents chkInnerNega As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents chkTop As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents cmbInhibit As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents lblBase As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblGapBase As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblInh As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblInhBase As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblInhibit As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblPrompt As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtGap As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.lstSLLay = New System.Windows.Forms.ListBox
        Me.lstMLLay = New System.Windows.Forms.ListBox
        Me.lstStack = New System.Windows.Forms.ListBox
        Me.lstPLay = New System.Windows.Forms.ListBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdExec = New System.Windows.Forms.Button
        Me.fraInhibit = New System.Windows.Forms.GroupBox
        Me._chkInnerNega_0 = New System.Windows.Forms.CheckBox
        Me._chkInner_0 = New System.Windows.Forms.CheckBox
        Me._chkBottom_0 = New System.Windows.Forms.CheckBox
        Me._chkTop_0 = New System.Windows.Forms.CheckBox
        Me._cmbInhibit_0 = New System.Windows.Forms.ComboBox
        Me._txtGap_0 = New System.Windows.Forms.TextBox
        Me._chkInhibit_2 = New System.Windows.Forms.CheckBox
        Me._chkInhibit_1 = New System.Windows.Forms.CheckBox
        Me._chkInhibit_4 = New System.Windows.Forms.CheckBox
        Me._chkInhibit_3 = New System.Windows.Forms.CheckBox
        Me._chkInhibit_0 = New System.Windows.Forms.CheckBox
        Me._lblGapBase_0 = New System.Windows.Forms.Label
        Me._lblBase_0 = New System.Windows.Forms.Label
        Me._lblInh_2 = New System.Windows.Forms.Label
        Me._lblInh_3 = New System.Windows.Forms.Label
        Me._lblInh_0 = New System.Windows.Forms.Label
        Me._lblInhibit_0 = New System.Windows.Forms.Label
        Me._lblPrompt_1 = New System.Windows.Forms.Label
        Me._lblInhBase_0 = New System.Windows.Forms.Label
        Me._lblInh_1 = New System.Windows.Forms.Label
        Me.chkBottom = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.chkInhibit = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.chkInner = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.chkInnerNega = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.chkTop = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.cmbInhibit = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.lblBase = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblGapBase = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblInh = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblInhBase = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblInhibit = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPrompt = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtGap = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.cmdPGet = New System.Windows.Forms.Button
        Me.cmdErrDel = New System.Windows.Forms.Button
        Me.fraInhibit.SuspendLayout()
        CType(Me.chkBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInhibit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInnerNega, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInhibit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGapBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInhBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInhibit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrompt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'lstSLLay
        '
        Me.lstSLLay.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstSLLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSLLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSLLay.ItemHeight = 12
        Me.lstSLLay.Location = New System.Drawing.Point(592, 72)
        Me.lstSLLay.Name = "lstSLLay"
        Me.lstSLLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSLLay.Size = New System.Drawing.Size(169, 76)
        Me.lstSLLay.TabIndex = 89
        Me.lstSLLay.Visible = False
        '
        'lstMLLay
        '
        Me.lstMLLay.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstMLLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstMLLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstMLLay.ItemHeight = 12
        Me.lstMLLay.Location = New System.Drawing.Point(568, 72)
        Me.lstMLLay.Name = "lstMLLay"
        Me.lstMLLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstMLLay.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstMLLay.Size = New System.Drawing.Size(169, 76)
        Me.lstMLLay.TabIndex = 88
        Me.lstMLLay.Visible = False
        '
        'lstStack
        '
        Me.lstStack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstStack.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstStack.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstStack.ItemHeight = 12
        Me.lstStack.Items.AddRange(New Object() {"ﾗﾝﾄﾞ&ﾎｰﾙ", "ﾗﾝﾄﾞ", "ﾚｼﾞｽﾄ", "ﾎｰﾙ", "無"})
        Me.lstStack.Location = New System.Drawing.Point(512, 72)
        Me.lstStack.Name = "lstStack"
        Me.lstStack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstStack.Size = New System.Drawing.Size(73, 52)
        Me.lstStack.TabIndex = 87
        Me.lstStack.Visible = False
        '
        'lstPLay
        '
        Me.lstPLay.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lstPLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPLay.ItemHeight = 12
        Me.lstPLay.Location = New System.Drawing.Point(488, 72)
        Me.lstPLay.Name = "lstPLay"
        Me.lstPLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPLay.Size = New System.Drawing.Size(49, 76)
        Me.lstPLay.TabIndex = 86
        Me.lstPLay.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Location = New System.Drawing.Point(768, 231)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(81, 25)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "閉じる"
        '
        'cmdExec
        '
        Me.cmdExec.ForeColor = System.Drawing.Color.Black
        Me.cmdExec.Location = New System.Drawing.Point(768, 8)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(81, 25)
        Me.cmdExec.TabIndex = 5
        Me.cmdExec.Text = "実  行"
        '
        'fraInhibit
        '
        Me.fraInhibit.BackColor = System.Drawing.SystemColors.Control
        Me.fraInhibit.Controls.Add(Me._chkInnerNega_0)
        Me.fraInhibit.Controls.Add(Me._chkInner_0)
        Me.fraInhibit.Controls.Add(Me._chkBottom_0)
        Me.fraInhibit.Controls.Add(Me._chkTop_0)
        Me.fraInhibit.Controls.Add(Me._cmbInhibit_0)
        Me.fraInhibit.Controls.Add(Me._txtGap_0)
        Me.fraInhibit.Controls.Add(Me._chkInhibit_2)
        Me.fraInhibit.Controls.Add(Me._chkInhibit_1)
        Me.fraInhibit.Controls.Add(Me._chkInhibit_4)
        Me.fraInhibit.Controls.Add(Me._chkInhibit_3)
        Me.fraInhibit.Controls.Add(Me._chkInhibit_0)
        Me.fraInhibit.Controls.Add(Me._lblGapBase_0)
        Me.fraInhibit.Controls.Add(Me._lblBase_0)
        Me.fraInhibit.Controls.Add(Me._lblInh_2)
        Me.fraInhibit.Controls.Add(Me._lblInh_3)
        Me.fraInhibit.Controls.Add(Me._lblInh_0)
        Me.fraInhibit.Controls.Add(Me._lblInhibit_0)
        Me.fraInhibit.Controls.Add(Me._lblPrompt_1)
        Me.fraInhibit.Controls.Add(Me._lblInhBase_0)
        Me.fraInhibit.Controls.Add(Me._lblInh_1)
        Me.fraInhibit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraInhibit.Location = New System.Drawing.Point(8, 152)
        Me.fraInhibit.Name = "fraInhibit"
        Me.fraInhibit.Padding = New System.Windows.Forms.Padding(0)
        Me.fraInhibit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraInhibit.Size = New System.Drawing.Size(673, 129)
        Me.fraInhibit.TabIndex = 0
        Me.fraInhibit.TabStop = False
        Me.fraInhibit.Visible = False
        '
        '_chkInnerNega_0
        '
        Me._chkInnerNega_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkInnerNega_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInnerNega_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInnerNega.SetIndex(Me._chkInnerNega_0, CType(0, Short))
        Me._chkInnerNega_0.Location = New System.Drawing.Point(245, 48)
        Me._chkInnerNega_0.Name = "_chkInnerNega_0"
        Me._chkInnerNega_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInnerNega_0.Size = New System.Drawing.Size(93, 16)
        Me._chkInnerNega_0.TabIndex = 62
        Me._chkInnerNega_0.Text = "内層面ネガ"
        Me._chkInnerNega_0.UseVisualStyleBackColor = False
        Me._chkInnerNega_0.Visible = False
        '
        '_chkInner_0
        '
        Me._chkInner_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkInner_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInner_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInner.SetIndex(Me._chkInner_0, CType(0, Short))
        Me._chkInner_0.Location = New System.Drawing.Point(161, 48)
        Me._chkInner_0.Name = "_chkInner_0"
        Me._chkInner_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInner_0.Size = New System.Drawing.Size(93, 16)
        Me._chkInner_0.TabIndex = 60
        Me._chkInner_0.Text = "内層面"
        Me._chkInner_0.UseVisualStyleBackColor = False
        Me._chkInner_0.Visible = False
        '
        '_chkBottom_0
        '
        Me._chkBottom_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkBottom_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkBottom_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBottom.SetIndex(Me._chkBottom_0, CType(0, Short))
        Me._chkBottom_0.Location = New System.Drawing.Point(92, 64)
        Me._chkBottom_0.Name = "_chkBottom_0"
        Me._chkBottom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkBottom_0.Size = New System.Drawing.Size(93, 16)
        Me._chkBottom_0.TabIndex = 59
        Me._chkBottom_0.Text = "半田面"
        Me._chkBottom_0.UseVisualStyleBackColor = False
        Me._chkBottom_0.Visible = False
        '
        '_chkTop_0
        '
        Me._chkTop_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkTop_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTop_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTop.SetIndex(Me._chkTop_0, CType(0, Short))
        Me._chkTop_0.Location = New System.Drawing.Point(16, 64)
        Me._chkTop_0.Name = "_chkTop_0"
        Me._chkTop_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTop_0.Size = New System.Drawing.Size(93, 16)
        Me._chkTop_0.TabIndex = 58
        Me._chkTop_0.Text = "部品面"
        Me._chkTop_0.UseVisualStyleBackColor = False
        Me._chkTop_0.Visible = False
        '
        '_cmbInhibit_0
        '
        Me._cmbInhibit_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbInhibit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbInhibit_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbInhibit.SetIndex(Me._cmbInhibit_0, CType(0, Short))
        Me._cmbInhibit_0.Location = New System.Drawing.Point(368, 18)
        Me._cmbInhibit_0.Name = "_cmbInhibit_0"
        Me._cmbInhibit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbInhibit_0.Size = New System.Drawing.Size(169, 20)
        Me._cmbInhibit_0.TabIndex = 49
        '
        '_txtGap_0
        '
        Me._txtGap_0.AcceptsReturn = True
        Me._txtGap_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtGap_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtGap_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtGap_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGap.SetIndex(Me._txtGap_0, CType(0, Short))
        Me._txtGap_0.Location = New System.Drawing.Point(272, 18)
        Me._txtGap_0.MaxLength = 0
        Me._txtGap_0.Multiline = True
        Me._txtGap_0.Name = "_txtGap_0"
        Me._txtGap_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtGap_0.Size = New System.Drawing.Size(73, 17)
        Me._txtGap_0.TabIndex = 48
        Me._txtGap_0.Text = "Text1"
        Me._txtGap_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_chkInhibit_2
        '
        Me._chkInhibit_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkInhibit_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInhibit_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInhibit.SetIndex(Me._chkInhibit_2, CType(2, Short))
        Me._chkInhibit_2.Location = New System.Drawing.Point(504, 72)
        Me._chkInhibit_2.Name = "_chkInhibit_2"
        Me._chkInhibit_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInhibit_2.Size = New System.Drawing.Size(160, 32)
        Me._chkInhibit_2.TabIndex = 7
        Me._chkInhibit_2.Text = "COC-COC領域チェック"
        Me._chkInhibit_2.UseVisualStyleBackColor = False
        '
        '_chkInhibit_1
        '
        Me._chkInhibit_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkInhibit_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInhibit_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInhibit.SetIndex(Me._chkInhibit_1, CType(1, Short))
        Me._chkInhibit_1.Location = New System.Drawing.Point(344, 72)
        Me._chkInhibit_1.Name = "_chkInhibit_1"
        Me._chkInhibit_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInhibit_1.Size = New System.Drawing.Size(160, 32)
        Me._chkInhibit_1.TabIndex = 4
        Me._chkInhibit_1.Text = "高さ制限領域チェック"
        Me._chkInhibit_1.UseVisualStyleBackColor = False
        '
        '_chkInhibit_4
        '
        Me._chkInhibit_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkInhibit_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInhibit_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInhibit.SetIndex(Me._chkInhibit_4, CType(4, Short))
        Me._chkInhibit_4.Location = New System.Drawing.Point(504, 48)
        Me._chkInhibit_4.Name = "_chkInhibit_4"
        Me._chkInhibit_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInhibit_4.Size = New System.Drawing.Size(160, 32)
        Me._chkInhibit_4.TabIndex = 3
        Me._chkInhibit_4.Text = "ビア禁止領域チェック"
        Me._chkInhibit_4.UseVisualStyleBackColor = False
        '
        '_chkInhibit_3
        '
        Me._chkInhibit_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkInhibit_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInhibit_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInhibit.SetIndex(Me._chkInhibit_3, CType(3, Short))
        Me._chkInhibit_3.Location = New System.Drawing.Point(344, 32)
        Me._chkInhibit_3.Name = "_chkInhibit_3"
        Me._chkInhibit_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInhibit_3.Size = New System.Drawing.Size(160, 64)
        Me._chkInhibit_3.TabIndex = 2
        Me._chkInhibit_3.Text = "パタン禁止領域チェック"
        Me._chkInhibit_3.UseVisualStyleBackColor = False
        '
        '_chkInhibit_0
        '
        Me._chkInhibit_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkInhibit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkInhibit_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInhibit.SetIndex(Me._chkInhibit_0, CType(0, Short))
        Me._chkInhibit_0.Location = New System.Drawing.Point(184, 72)
        Me._chkInhibit_0.Name = "_chkInhibit_0"
        Me._chkInhibit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkInhibit_0.Size = New System.Drawing.Size(160, 32)
        Me._chkInhibit_0.TabIndex = 1
        Me._chkInhibit_0.Text = "配置禁止領域チェック"
        Me._chkInhibit_0.UseVisualStyleBackColor = False
        '
        '_lblGapBase_0
        '
        Me._lblGapBase_0.BackColor = System.Drawing.Color.White
        Me._lblGapBase_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblGapBase_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGapBase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGapBase.SetIndex(Me._lblGapBase_0, CType(0, Short))
        Me._lblGapBase_0.Location = New System.Drawing.Point(72, 24)
        Me._lblGapBase_0.Name = "_lblGapBase_0"
        Me._lblGapBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGapBase_0.Size = New System.Drawing.Size(81, 40)
        Me._lblGapBase_0.TabIndex = 61
        '
        '_lblBase_0
        '
        Me._lblBase_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBase_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblBase_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBase.SetIndex(Me._lblBase_0, CType(0, Short))
        Me._lblBase_0.Location = New System.Drawing.Point(168, 16)
        Me._lblBase_0.Name = "_lblBase_0"
        Me._lblBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblBase_0.Size = New System.Drawing.Size(97, 20)
        Me._lblBase_0.TabIndex = 57
        '
        '_lblInh_2
        '
        Me._lblInh_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInh_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInh_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInh_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInh.SetIndex(Me._lblInh_2, CType(2, Short))
        Me._lblInh_2.Location = New System.Drawing.Point(368, 0)
        Me._lblInh_2.Name = "_lblInh_2"
        Me._lblInh_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInh_2.Size = New System.Drawing.Size(169, 18)
        Me._lblInh_2.TabIndex = 56
        Me._lblInh_2.Text = "エラー出力層"
        Me._lblInh_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblInh_3
        '
        Me._lblInh_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInh_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInh_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInh_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInh.SetIndex(Me._lblInh_3, CType(3, Short))
        Me._lblInh_3.Location = New System.Drawing.Point(560, 0)
        Me._lblInh_3.Name = "_lblInh_3"
        Me._lblInh_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInh_3.Size = New System.Drawing.Size(97, 18)
        Me._lblInh_3.TabIndex = 55
        Me._lblInh_3.Text = "結果"
        Me._lblInh_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblInh_0
        '
        Me._lblInh_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInh_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInh_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInh_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInh.SetIndex(Me._lblInh_0, CType(0, Short))
        Me._lblInh_0.Location = New System.Drawing.Point(0, 0)
        Me._lblInh_0.Name = "_lblInh_0"
        Me._lblInh_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInh_0.Size = New System.Drawing.Size(265, 18)
        Me._lblInh_0.TabIndex = 54
        Me._lblInh_0.Text = "禁止領域"
        Me._lblInh_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblInhibit_0
        '
        Me._lblInhibit_0.BackColor = System.Drawing.Color.White
        Me._lblInhibit_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInhibit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInhibit_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInhibit.SetIndex(Me._lblInhibit_0, CType(0, Short))
        Me._lblInhibit_0.Location = New System.Drawing.Point(560, 18)
        Me._lblInhibit_0.Name = "_lblInhibit_0"
        Me._lblInhibit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInhibit_0.Size = New System.Drawing.Size(97, 20)
        Me._lblInhibit_0.TabIndex = 53
        Me._lblInhibit_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblPrompt_1
        '
        Me._lblPrompt_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrompt_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblPrompt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrompt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrompt.SetIndex(Me._lblPrompt_1, CType(1, Short))
        Me._lblPrompt_1.Location = New System.Drawing.Point(32, 104)
        Me._lblPrompt_1.Name = "_lblPrompt_1"
        Me._lblPrompt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrompt_1.Size = New System.Drawing.Size(505, 17)
        Me._lblPrompt_1.TabIndex = 52
        '
        '_lblInhBase_0
        '
        Me._lblInhBase_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblInhBase_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInhBase_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInhBase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInhBase.SetIndex(Me._lblInhBase_0, CType(0, Short))
        Me._lblInhBase_0.Location = New System.Drawing.Point(0, 16)
        Me._lblInhBase_0.Name = "_lblInhBase_0"
        Me._lblInhBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInhBase_0.Size = New System.Drawing.Size(168, 40)
        Me._lblInhBase_0.TabIndex = 51
        '
        '_lblInh_1
        '
        Me._lblInh_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInh_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblInh_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInh_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInh.SetIndex(Me._lblInh_1, CType(1, Short))
        Me._lblInh_1.Location = New System.Drawing.Point(272, 0)
        Me._lblInh_1.Name = "_lblInh_1"
        Me._lblInh_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInh_1.Size = New System.Drawing.Size(81, 18)
        Me._lblInh_1.TabIndex = 50
        Me._lblInh_1.Text = "クリアランス"
        Me._lblInh_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdPGet
        '
        Me.cmdPGet.ForeColor = System.Drawing.Color.Black
        Me.cmdPGet.Location = New System.Drawing.Point(768, 72)
        Me.cmdPGet.Name = "cmdPGet"
        Me.cmdPGet.Size = New System.Drawing.Size(81, 25)
        Me.cmdPGet.TabIndex = 90
        Me.cmdPGet.Text = "パラメータ読込"
        '
        'cmdErrDel
        '
        Me.cmdErrDel.Location = New System.Drawing.Point(767, 103)
        Me.cmdErrDel.Name = "cmdErrDel"
        Me.cmdErrDel.Size = New System.Drawing.Size(82, 25)
        Me.cmdErrDel.TabIndex = 91
        Me.cmdErrDel.Text = "エラー層削除"
        '
        'frmDRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1260, 617)
        Me.Controls.Add(Me.cmdErrDel)
        Me.Controls.Add(Me.cmdPGet)
        Me.Controls.Add(Me.lstSLLay)
        Me.Controls.Add(Me.lstMLLay)
        Me.Controls.Add(Me.lstStack)
        Me.Controls.Add(Me.lstPLay)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdExec)
        Me.Controls.Add(Me.fraInhibit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(130, 405)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDRC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "バッチＤＲＣ処理"
        Me.fraInhibit.ResumeLayout(False)
        Me.fraInhibit.PerformLayout()
        CType(Me.chkBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInhibit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInnerNega, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInhibit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGapBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInhBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInhibit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrompt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdPGet As System.Windows.Forms.Button
    Public WithEvents _chkInnerNega_0 As System.Windows.Forms.CheckBox
    Public WithEvents cmdErrDel As System.Windows.Forms.Button
#End Region
End Class
