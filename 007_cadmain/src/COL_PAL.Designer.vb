<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class COL_PAL
#Region "Windows フォーム デザイナによって生成されたコード "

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
	Public WithEvents SSRibbon1 As System.Windows.Forms.Button
    'VB の注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    Public WithEvents vs1 As System.Windows.Forms.VScrollBar
    Public WithEvents _CMD_1 As System.Windows.Forms.Button
    Public WithEvents _CMD_2 As System.Windows.Forms.Button
    Public WithEvents _CMD_3 As System.Windows.Forms.Button
    Public WithEvents _CMD_4 As System.Windows.Forms.Button
    Public WithEvents _CMD_5 As System.Windows.Forms.Button
    Public WithEvents _CMD_0 As System.Windows.Forms.Button
    Public WithEvents _CMD_6 As System.Windows.Forms.Button
    Public WithEvents DISP_ON As System.Windows.Forms.Button
    Public WithEvents DISP_OFF As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_5 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_4 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_3 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_2 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_1 As System.Windows.Forms.Label
    Public WithEvents _SCOL1_0 As System.Windows.Forms.Label
    Public WithEvents _SCOL_5 As System.Windows.Forms.Label
    Public WithEvents _SCOL_4 As System.Windows.Forms.Label
    Public WithEvents _SCOL_3 As System.Windows.Forms.Label
    Public WithEvents _SCOL_2 As System.Windows.Forms.Label
    Public WithEvents _SCOL_1 As System.Windows.Forms.Label
    Public WithEvents _SCOL_0 As System.Windows.Forms.Label
    Public WithEvents _SNO_5 As System.Windows.Forms.Label
    Public WithEvents _SNO_4 As System.Windows.Forms.Label
    Public WithEvents _SNO_3 As System.Windows.Forms.Label
    Public WithEvents _SNO_2 As System.Windows.Forms.Label
    Public WithEvents _SNO_1 As System.Windows.Forms.Label
    Public WithEvents _SNO_0 As System.Windows.Forms.Label
    Public WithEvents _SNM_5 As System.Windows.Forms.Label
    Public WithEvents _SNM_4 As System.Windows.Forms.Label
    Public WithEvents _SNM_3 As System.Windows.Forms.Label
    Public WithEvents _SNM_2 As System.Windows.Forms.Label
    Public WithEvents _SNM_1 As System.Windows.Forms.Label
    Public WithEvents _SNM_0 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents ERR_msg1 As Common.NewSSPanel
    Public WithEvents SOU As System.Windows.Forms.ComboBox
    Public WithEvents CMD_OK As System.Windows.Forms.Button
    Public WithEvents CMD_CAN As System.Windows.Forms.Button
    Public WithEvents NOIN As System.Windows.Forms.TextBox
    Public WithEvents S_HANI As System.Windows.Forms.Label
    Public WithEvents NO_IN As System.Windows.Forms.GroupBox
    Public WithEvents R_NO As System.Windows.Forms.Label
    Public WithEvents _c_8 As System.Windows.Forms.Label
    Public WithEvents _c_0 As System.Windows.Forms.Label
    Public WithEvents SCOL As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents SCOL1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents SNM As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents SNO As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents c As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(COL_PAL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.SSRibbon1 = New System.Windows.Forms.Button
        Me.vs1 = New System.Windows.Forms.VScrollBar
        Me._CMD_1 = New System.Windows.Forms.Button
        Me._CMD_2 = New System.Windows.Forms.Button
        Me._CMD_3 = New System.Windows.Forms.Button
        Me._CMD_4 = New System.Windows.Forms.Button
        Me._CMD_5 = New System.Windows.Forms.Button
        Me._CMD_0 = New System.Windows.Forms.Button
        Me._CMD_6 = New System.Windows.Forms.Button
        Me.DISP_ON = New System.Windows.Forms.Button
        Me.DISP_OFF = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me._SCOL1_5 = New System.Windows.Forms.Label
        Me._SCOL1_4 = New System.Windows.Forms.Label
        Me._SCOL1_3 = New System.Windows.Forms.Label
        Me._SCOL1_2 = New System.Windows.Forms.Label
        Me._SCOL1_1 = New System.Windows.Forms.Label
        Me._SCOL1_0 = New System.Windows.Forms.Label
        Me._SCOL_5 = New System.Windows.Forms.Label
        Me._SCOL_4 = New System.Windows.Forms.Label
        Me._SCOL_3 = New System.Windows.Forms.Label
        Me._SCOL_2 = New System.Windows.Forms.Label
        Me._SCOL_1 = New System.Windows.Forms.Label
        Me._SCOL_0 = New System.Windows.Forms.Label
        Me._SNO_5 = New System.Windows.Forms.Label
        Me._SNO_4 = New System.Windows.Forms.Label
        Me._SNO_3 = New System.Windows.Forms.Label
        Me._SNO_2 = New System.Windows.Forms.Label
        Me._SNO_1 = New System.Windows.Forms.Label
        Me._SNO_0 = New System.Windows.Forms.Label
        Me._SNM_5 = New System.Windows.Forms.Label
        Me._SNM_4 = New System.Windows.Forms.Label
        Me._SNM_3 = New System.Windows.Forms.Label
        Me._SNM_2 = New System.Windows.Forms.Label
        Me._SNM_1 = New System.Windows.Forms.Label
        Me._SNM_0 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ERR_msg1 = New Common.NewSSPanel
        Me.SOU = New System.Windows.Forms.ComboBox
        Me.CMD_OK = New System.Windows.Forms.Button
        Me.CMD_CAN = New System.Windows.Forms.Button
        Me.NO_IN = New System.Windows.Forms.GroupBox
        Me.NOIN = New System.Windows.Forms.TextBox
        Me.S_HANI = New System.Windows.Forms.Label
        Me.R_NO = New System.Windows.Forms.Label
        Me._c_8 = New System.Windows.Forms.Label
        Me._c_0 = New System.Windows.Forms.Label
        Me.SCOL = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SCOL1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SNM = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SNO = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.c = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Frame1.SuspendLayout()
        Me.NO_IN.SuspendLayout()
        CType(Me.SCOL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCOL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SNO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.SSRibbon1)
        Me.Frame1.Controls.Add(Me.vs1)
        Me.Frame1.Controls.Add(Me._CMD_1)
        Me.Frame1.Controls.Add(Me._CMD_2)
        Me.Frame1.Controls.Add(Me._CMD_3)
        Me.Frame1.Controls.Add(Me._CMD_4)
        Me.Frame1.Controls.Add(Me._CMD_5)
        Me.Frame1.Controls.Add(Me._CMD_0)
        Me.Frame1.Controls.Add(Me._CMD_6)
        Me.Frame1.Controls.Add(Me.DISP_ON)
        Me.Frame1.Controls.Add(Me.DISP_OFF)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me._SCOL1_5)
        Me.Frame1.Controls.Add(Me._SCOL1_4)
        Me.Frame1.Controls.Add(Me._SCOL1_3)
        Me.Frame1.Controls.Add(Me._SCOL1_2)
        Me.Frame1.Controls.Add(Me._SCOL1_1)
        Me.Frame1.Controls.Add(Me._SCOL1_0)
        Me.Frame1.Controls.Add(Me._SCOL_5)
        Me.Frame1.Controls.Add(Me._SCOL_4)
        Me.Frame1.Controls.Add(Me._SCOL_3)
        Me.Frame1.Controls.Add(Me._SCOL_2)
        Me.Frame1.Controls.Add(Me._SCOL_1)
        Me.Frame1.Controls.Add(Me._SCOL_0)
        Me.Frame1.Controls.Add(Me._SNO_5)
        Me.Frame1.Controls.Add(Me._SNO_4)
        Me.Frame1.Controls.Add(Me._SNO_3)
        Me.Frame1.Controls.Add(Me._SNO_2)
        Me.Frame1.Controls.Add(Me._SNO_1)
        Me.Frame1.Controls.Add(Me._SNO_0)
        Me.Frame1.Controls.Add(Me._SNM_5)
        Me.Frame1.Controls.Add(Me._SNM_4)
        Me.Frame1.Controls.Add(Me._SNM_3)
        Me.Frame1.Controls.Add(Me._SNM_2)
        Me.Frame1.Controls.Add(Me._SNM_1)
        Me.Frame1.Controls.Add(Me._SNM_0)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(-4, 134)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(329, 262)
        Me.Frame1.TabIndex = 10
        Me.Frame1.TabStop = False
        '
        'SSRibbon1
        '
        Me.SSRibbon1.Location = New System.Drawing.Point(16, 16)
        Me.SSRibbon1.Name = "SSRibbon1"
        Me.SSRibbon1.Size = New System.Drawing.Size(33, 33)
        Me.SSRibbon1.TabIndex = 20
        '
        'vs1
        '
        Me.vs1.Cursor = System.Windows.Forms.Cursors.Default
        Me.vs1.LargeChange = 1
        Me.vs1.Location = New System.Drawing.Point(307, 96)
        Me.vs1.Maximum = 0
        Me.vs1.Name = "vs1"
        Me.vs1.Size = New System.Drawing.Size(17, 137)
        Me.vs1.TabIndex = 19
        Me.vs1.Visible = False
        '
        '_CMD_1
        '
        Me._CMD_1.Location = New System.Drawing.Point(48, 16)
        Me._CMD_1.Name = "_CMD_1"
        Me._CMD_1.Size = New System.Drawing.Size(33, 33)
        Me._CMD_1.TabIndex = 11
        '
        '_CMD_2
        '
        Me._CMD_2.Location = New System.Drawing.Point(80, 16)
        Me._CMD_2.Name = "_CMD_2"
        Me._CMD_2.Size = New System.Drawing.Size(33, 33)
        Me._CMD_2.TabIndex = 12
        '
        '_CMD_3
        '
        Me._CMD_3.Location = New System.Drawing.Point(16, 48)
        Me._CMD_3.Name = "_CMD_3"
        Me._CMD_3.Size = New System.Drawing.Size(33, 33)
        Me._CMD_3.TabIndex = 13
        '
        '_CMD_4
        '
        Me._CMD_4.Location = New System.Drawing.Point(48, 48)
        Me._CMD_4.Name = "_CMD_4"
        Me._CMD_4.Size = New System.Drawing.Size(33, 33)
        Me._CMD_4.TabIndex = 14
        '
        '_CMD_5
        '
        Me._CMD_5.Location = New System.Drawing.Point(80, 48)
        Me._CMD_5.Name = "_CMD_5"
        Me._CMD_5.Size = New System.Drawing.Size(33, 33)
        Me._CMD_5.TabIndex = 15
        '
        '_CMD_0
        '
        Me._CMD_0.Location = New System.Drawing.Point(120, 232)
        Me._CMD_0.Name = "_CMD_0"
        Me._CMD_0.Size = New System.Drawing.Size(97, 25)
        Me._CMD_0.TabIndex = 41
        '
        '_CMD_6
        '
        Me._CMD_6.Location = New System.Drawing.Point(219, 232)
        Me._CMD_6.Name = "_CMD_6"
        Me._CMD_6.Size = New System.Drawing.Size(89, 25)
        Me._CMD_6.TabIndex = 42
        '
        'DISP_ON
        '
        Me.DISP_ON.Location = New System.Drawing.Point(202, 70)
        Me.DISP_ON.Name = "DISP_ON"
        Me.DISP_ON.Size = New System.Drawing.Size(51, 18)
        Me.DISP_ON.TabIndex = 50
        '
        'DISP_OFF
        '
        Me.DISP_OFF.Location = New System.Drawing.Point(254, 70)
        Me.DISP_OFF.Name = "DISP_OFF"
        Me.DISP_OFF.Size = New System.Drawing.Size(51, 18)
        Me.DISP_OFF.TabIndex = 51
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(97, 17)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "↑　ここをクリック"
        '
        '_SCOL1_5
        '
        Me._SCOL1_5.BackColor = System.Drawing.Color.White
        Me._SCOL1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_5, CType(5, Short))
        Me._SCOL1_5.Location = New System.Drawing.Point(254, 209)
        Me._SCOL1_5.Name = "_SCOL1_5"
        Me._SCOL1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_5.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_5.TabIndex = 48
        Me._SCOL1_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL1_4
        '
        Me._SCOL1_4.BackColor = System.Drawing.Color.White
        Me._SCOL1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_4, CType(4, Short))
        Me._SCOL1_4.Location = New System.Drawing.Point(254, 189)
        Me._SCOL1_4.Name = "_SCOL1_4"
        Me._SCOL1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_4.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_4.TabIndex = 47
        Me._SCOL1_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL1_3
        '
        Me._SCOL1_3.BackColor = System.Drawing.Color.White
        Me._SCOL1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_3, CType(3, Short))
        Me._SCOL1_3.Location = New System.Drawing.Point(254, 169)
        Me._SCOL1_3.Name = "_SCOL1_3"
        Me._SCOL1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_3.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_3.TabIndex = 46
        Me._SCOL1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL1_2
        '
        Me._SCOL1_2.BackColor = System.Drawing.Color.White
        Me._SCOL1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_2, CType(2, Short))
        Me._SCOL1_2.Location = New System.Drawing.Point(254, 149)
        Me._SCOL1_2.Name = "_SCOL1_2"
        Me._SCOL1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_2.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_2.TabIndex = 45
        Me._SCOL1_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL1_1
        '
        Me._SCOL1_1.BackColor = System.Drawing.Color.White
        Me._SCOL1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_1, CType(1, Short))
        Me._SCOL1_1.Location = New System.Drawing.Point(254, 129)
        Me._SCOL1_1.Name = "_SCOL1_1"
        Me._SCOL1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_1.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_1.TabIndex = 44
        Me._SCOL1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL1_0
        '
        Me._SCOL1_0.BackColor = System.Drawing.Color.White
        Me._SCOL1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL1.SetIndex(Me._SCOL1_0, CType(0, Short))
        Me._SCOL1_0.Location = New System.Drawing.Point(254, 109)
        Me._SCOL1_0.Name = "_SCOL1_0"
        Me._SCOL1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL1_0.Size = New System.Drawing.Size(52, 20)
        Me._SCOL1_0.TabIndex = 43
        Me._SCOL1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_5
        '
        Me._SCOL_5.BackColor = System.Drawing.Color.White
        Me._SCOL_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_5, CType(5, Short))
        Me._SCOL_5.Location = New System.Drawing.Point(200, 209)
        Me._SCOL_5.Name = "_SCOL_5"
        Me._SCOL_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_5.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_5.TabIndex = 40
        Me._SCOL_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_4
        '
        Me._SCOL_4.BackColor = System.Drawing.Color.White
        Me._SCOL_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_4, CType(4, Short))
        Me._SCOL_4.Location = New System.Drawing.Point(200, 189)
        Me._SCOL_4.Name = "_SCOL_4"
        Me._SCOL_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_4.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_4.TabIndex = 39
        Me._SCOL_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_3
        '
        Me._SCOL_3.BackColor = System.Drawing.Color.White
        Me._SCOL_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_3, CType(3, Short))
        Me._SCOL_3.Location = New System.Drawing.Point(200, 169)
        Me._SCOL_3.Name = "_SCOL_3"
        Me._SCOL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_3.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_3.TabIndex = 38
        Me._SCOL_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_2
        '
        Me._SCOL_2.BackColor = System.Drawing.Color.White
        Me._SCOL_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_2, CType(2, Short))
        Me._SCOL_2.Location = New System.Drawing.Point(200, 149)
        Me._SCOL_2.Name = "_SCOL_2"
        Me._SCOL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_2.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_2.TabIndex = 37
        Me._SCOL_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_1
        '
        Me._SCOL_1.BackColor = System.Drawing.Color.White
        Me._SCOL_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_1, CType(1, Short))
        Me._SCOL_1.Location = New System.Drawing.Point(200, 129)
        Me._SCOL_1.Name = "_SCOL_1"
        Me._SCOL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_1.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_1.TabIndex = 36
        Me._SCOL_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SCOL_0
        '
        Me._SCOL_0.BackColor = System.Drawing.Color.White
        Me._SCOL_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SCOL_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SCOL_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SCOL.SetIndex(Me._SCOL_0, CType(0, Short))
        Me._SCOL_0.Location = New System.Drawing.Point(200, 109)
        Me._SCOL_0.Name = "_SCOL_0"
        Me._SCOL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SCOL_0.Size = New System.Drawing.Size(53, 20)
        Me._SCOL_0.TabIndex = 35
        Me._SCOL_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_5
        '
        Me._SNO_5.BackColor = System.Drawing.Color.White
        Me._SNO_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_5, CType(5, Short))
        Me._SNO_5.Location = New System.Drawing.Point(128, 209)
        Me._SNO_5.Name = "_SNO_5"
        Me._SNO_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_5.Size = New System.Drawing.Size(73, 20)
        Me._SNO_5.TabIndex = 34
        Me._SNO_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_4
        '
        Me._SNO_4.BackColor = System.Drawing.Color.White
        Me._SNO_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_4, CType(4, Short))
        Me._SNO_4.Location = New System.Drawing.Point(128, 189)
        Me._SNO_4.Name = "_SNO_4"
        Me._SNO_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_4.Size = New System.Drawing.Size(73, 20)
        Me._SNO_4.TabIndex = 33
        Me._SNO_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_3
        '
        Me._SNO_3.BackColor = System.Drawing.Color.White
        Me._SNO_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_3, CType(3, Short))
        Me._SNO_3.Location = New System.Drawing.Point(128, 169)
        Me._SNO_3.Name = "_SNO_3"
        Me._SNO_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_3.Size = New System.Drawing.Size(73, 20)
        Me._SNO_3.TabIndex = 32
        Me._SNO_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_2
        '
        Me._SNO_2.BackColor = System.Drawing.Color.White
        Me._SNO_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_2, CType(2, Short))
        Me._SNO_2.Location = New System.Drawing.Point(128, 149)
        Me._SNO_2.Name = "_SNO_2"
        Me._SNO_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_2.Size = New System.Drawing.Size(73, 20)
        Me._SNO_2.TabIndex = 31
        Me._SNO_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_1
        '
        Me._SNO_1.BackColor = System.Drawing.Color.White
        Me._SNO_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_1, CType(1, Short))
        Me._SNO_1.Location = New System.Drawing.Point(128, 129)
        Me._SNO_1.Name = "_SNO_1"
        Me._SNO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_1.Size = New System.Drawing.Size(73, 20)
        Me._SNO_1.TabIndex = 30
        Me._SNO_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNO_0
        '
        Me._SNO_0.BackColor = System.Drawing.Color.White
        Me._SNO_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNO_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNO_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNO.SetIndex(Me._SNO_0, CType(0, Short))
        Me._SNO_0.Location = New System.Drawing.Point(128, 109)
        Me._SNO_0.Name = "_SNO_0"
        Me._SNO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNO_0.Size = New System.Drawing.Size(73, 20)
        Me._SNO_0.TabIndex = 29
        Me._SNO_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_SNM_5
        '
        Me._SNM_5.BackColor = System.Drawing.Color.White
        Me._SNM_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_5, CType(5, Short))
        Me._SNM_5.Location = New System.Drawing.Point(16, 209)
        Me._SNM_5.Name = "_SNM_5"
        Me._SNM_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_5.Size = New System.Drawing.Size(113, 20)
        Me._SNM_5.TabIndex = 28
        '
        '_SNM_4
        '
        Me._SNM_4.BackColor = System.Drawing.Color.White
        Me._SNM_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_4, CType(4, Short))
        Me._SNM_4.Location = New System.Drawing.Point(16, 189)
        Me._SNM_4.Name = "_SNM_4"
        Me._SNM_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_4.Size = New System.Drawing.Size(113, 20)
        Me._SNM_4.TabIndex = 27
        '
        '_SNM_3
        '
        Me._SNM_3.BackColor = System.Drawing.Color.White
        Me._SNM_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_3, CType(3, Short))
        Me._SNM_3.Location = New System.Drawing.Point(16, 169)
        Me._SNM_3.Name = "_SNM_3"
        Me._SNM_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_3.Size = New System.Drawing.Size(113, 20)
        Me._SNM_3.TabIndex = 26
        '
        '_SNM_2
        '
        Me._SNM_2.BackColor = System.Drawing.Color.White
        Me._SNM_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_2, CType(2, Short))
        Me._SNM_2.Location = New System.Drawing.Point(16, 149)
        Me._SNM_2.Name = "_SNM_2"
        Me._SNM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_2.Size = New System.Drawing.Size(113, 20)
        Me._SNM_2.TabIndex = 25
        '
        '_SNM_1
        '
        Me._SNM_1.BackColor = System.Drawing.Color.White
        Me._SNM_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_1, CType(1, Short))
        Me._SNM_1.Location = New System.Drawing.Point(16, 129)
        Me._SNM_1.Name = "_SNM_1"
        Me._SNM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_1.Size = New System.Drawing.Size(113, 20)
        Me._SNM_1.TabIndex = 24
        '
        '_SNM_0
        '
        Me._SNM_0.BackColor = System.Drawing.Color.White
        Me._SNM_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._SNM_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._SNM_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SNM.SetIndex(Me._SNM_0, CType(0, Short))
        Me._SNM_0.Location = New System.Drawing.Point(16, 109)
        Me._SNM_0.Name = "_SNM_0"
        Me._SNM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._SNM_0.Size = New System.Drawing.Size(113, 20)
        Me._SNM_0.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(136, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(177, 17)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "表示層群の設定処理"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(123, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(204, 33)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "左の番号を選択後、各層の表示／非表示を設定して下さい。"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(200, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 20)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "層色 Ｌ／Ｆ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(128, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 20)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "層番号"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "層名称"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ERR_msg1
        '
        Me.ERR_msg1.Location = New System.Drawing.Point(12, 41)
        Me.ERR_msg1.Name = "ERR_msg1"
        Me.ERR_msg1.Size = New System.Drawing.Size(137, 17)
        Me.ERR_msg1.TabIndex = 8
        Me.ERR_msg1.Visible = False
        '
        'SOU
        '
        Me.SOU.BackColor = System.Drawing.SystemColors.Window
        Me.SOU.Cursor = System.Windows.Forms.Cursors.Default
        Me.SOU.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SOU.Location = New System.Drawing.Point(40, 8)
        Me.SOU.Name = "SOU"
        Me.SOU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SOU.Size = New System.Drawing.Size(113, 20)
        Me.SOU.TabIndex = 1
        Me.SOU.TabStop = False
        Me.SOU.Text = "層 名 称 選 択"
        '
        'CMD_OK
        '
        Me.CMD_OK.Location = New System.Drawing.Point(0, 64)
        Me.CMD_OK.Name = "CMD_OK"
        Me.CMD_OK.Size = New System.Drawing.Size(81, 25)
        Me.CMD_OK.TabIndex = 4
        '
        'CMD_CAN
        '
        Me.CMD_CAN.Location = New System.Drawing.Point(80, 64)
        Me.CMD_CAN.Name = "CMD_CAN"
        Me.CMD_CAN.Size = New System.Drawing.Size(83, 25)
        Me.CMD_CAN.TabIndex = 3
        '
        'NO_IN
        '
        Me.NO_IN.Controls.Add(Me.NOIN)
        Me.NO_IN.Controls.Add(Me.S_HANI)
        Me.NO_IN.Location = New System.Drawing.Point(40, 32)
        Me.NO_IN.Name = "NO_IN"
        Me.NO_IN.Size = New System.Drawing.Size(105, 49)
        Me.NO_IN.TabIndex = 5
        Me.NO_IN.Visible = False
        '
        'NOIN
        '
        Me.NOIN.AcceptsReturn = True
        Me.NOIN.BackColor = System.Drawing.SystemColors.Window
        Me.NOIN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NOIN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NOIN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NOIN.Location = New System.Drawing.Point(8, 24)
        Me.NOIN.MaxLength = 0
        Me.NOIN.Name = "NOIN"
        Me.NOIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NOIN.Size = New System.Drawing.Size(33, 19)
        Me.NOIN.TabIndex = 6
        '
        'S_HANI
        '
        Me.S_HANI.BackColor = System.Drawing.SystemColors.Control
        Me.S_HANI.Cursor = System.Windows.Forms.Cursors.Default
        Me.S_HANI.ForeColor = System.Drawing.Color.Blue
        Me.S_HANI.Location = New System.Drawing.Point(44, 24)
        Me.S_HANI.Name = "S_HANI"
        Me.S_HANI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.S_HANI.Size = New System.Drawing.Size(57, 17)
        Me.S_HANI.TabIndex = 7
        Me.S_HANI.Text = "１～240"
        Me.S_HANI.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'R_NO
        '
        Me.R_NO.BackColor = System.Drawing.SystemColors.Control
        Me.R_NO.Cursor = System.Windows.Forms.Cursors.Default
        Me.R_NO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.R_NO.Location = New System.Drawing.Point(14, 14)
        Me.R_NO.Name = "R_NO"
        Me.R_NO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.R_NO.Size = New System.Drawing.Size(25, 17)
        Me.R_NO.TabIndex = 9
        Me.R_NO.Text = "999"
        Me.R_NO.Visible = False
        '
        '_c_8
        '
        Me._c_8.BackColor = System.Drawing.Color.Red
        Me._c_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._c_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_8.ForeColor = System.Drawing.Color.Red
        Me.c.SetIndex(Me._c_8, CType(8, Short))
        Me._c_8.Location = New System.Drawing.Point(5, 44)
        Me._c_8.Name = "_c_8"
        Me._c_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_8.Size = New System.Drawing.Size(23, 18)
        Me._c_8.TabIndex = 2
        Me._c_8.Visible = False
        '
        '_c_0
        '
        Me._c_0.BackColor = System.Drawing.Color.Red
        Me._c_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._c_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_0.ForeColor = System.Drawing.Color.Red
        Me.c.SetIndex(Me._c_0, CType(0, Short))
        Me._c_0.Location = New System.Drawing.Point(5, 17)
        Me._c_0.Name = "_c_0"
        Me._c_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_0.Size = New System.Drawing.Size(23, 18)
        Me._c_0.TabIndex = 0
        Me._c_0.Visible = False
        '
        'COL_PAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(163, 90)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.ERR_msg1)
        Me.Controls.Add(Me.SOU)
        Me.Controls.Add(Me.CMD_OK)
        Me.Controls.Add(Me.CMD_CAN)
        Me.Controls.Add(Me.NO_IN)
        Me.Controls.Add(Me.R_NO)
        Me.Controls.Add(Me._c_8)
        Me.Controls.Add(Me._c_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(500, 71)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "COL_PAL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "カラーパレット"
        Me.Frame1.ResumeLayout(False)
        Me.NO_IN.ResumeLayout(False)
        CType(Me.SCOL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCOL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SNO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
