Partial Class ODBIn
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_tgz = New System.Windows.Forms.Button()
        Me.ChkBtn = New System.Windows.Forms.Button()
        Me.FldRefBtn = New System.Windows.Forms.Button()
        Me.InFld = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CompBox = New System.Windows.Forms.GroupBox()
        Me.CompPlnCmb = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CompCB = New System.Windows.Forms.CheckBox()
        Me.LayerBox = New System.Windows.Forms.GroupBox()
        Me.ALONBtn = New System.Windows.Forms.Button()
        Me.ALOFFBtn = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Poj_5 = New System.Windows.Forms.Label()
        Me.Poj_4 = New System.Windows.Forms.Label()
        Me.Poj_3 = New System.Windows.Forms.Label()
        Me.poj_2 = New System.Windows.Forms.Label()
        Me.Poj_1 = New System.Windows.Forms.Label()
        Me.Poj_0 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LayerAttr_5 = New System.Windows.Forms.Label()
        Me.LayerAttr_4 = New System.Windows.Forms.Label()
        Me.LayerAttr_3 = New System.Windows.Forms.Label()
        Me.LayerAttr_2 = New System.Windows.Forms.Label()
        Me.LayerAttr_1 = New System.Windows.Forms.Label()
        Me.LayerAttr_0 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SouNameCmb = New System.Windows.Forms.ComboBox()
        Me.SouName_5 = New System.Windows.Forms.Label()
        Me.SouName_4 = New System.Windows.Forms.Label()
        Me.SouName_3 = New System.Windows.Forms.Label()
        Me.SouName_2 = New System.Windows.Forms.Label()
        Me.SouName_1 = New System.Windows.Forms.Label()
        Me.LayerName_5 = New System.Windows.Forms.Label()
        Me.LayerName_4 = New System.Windows.Forms.Label()
        Me.LayerName_3 = New System.Windows.Forms.Label()
        Me.LayerName_2 = New System.Windows.Forms.Label()
        Me.LayerName_1 = New System.Windows.Forms.Label()
        Me.LayerName_0 = New System.Windows.Forms.Label()
        Me.SouName_0 = New System.Windows.Forms.Label()
        Me.LayerVS = New System.Windows.Forms.VScrollBar()
        Me.LayerCb_5 = New System.Windows.Forms.CheckBox()
        Me.LayerCb_4 = New System.Windows.Forms.CheckBox()
        Me.LayerCb_3 = New System.Windows.Forms.CheckBox()
        Me.LayerCb_2 = New System.Windows.Forms.CheckBox()
        Me.LayerCb_1 = New System.Windows.Forms.CheckBox()
        Me.LayerCb_0 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LayerCB = New System.Windows.Forms.CheckBox()
        Me.DrillBox = New System.Windows.Forms.GroupBox()
        Me.Thr_5 = New System.Windows.Forms.Label()
        Me.Thr_4 = New System.Windows.Forms.Label()
        Me.Thr_3 = New System.Windows.Forms.Label()
        Me.Thr_2 = New System.Windows.Forms.Label()
        Me.Thr_1 = New System.Windows.Forms.Label()
        Me.Thr_0 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DLayerName_5 = New System.Windows.Forms.Label()
        Me.DLayerName_4 = New System.Windows.Forms.Label()
        Me.DLayerName_3 = New System.Windows.Forms.Label()
        Me.DLayerName_2 = New System.Windows.Forms.Label()
        Me.DLayerName_1 = New System.Windows.Forms.Label()
        Me.DLayerName_0 = New System.Windows.Forms.Label()
        Me.DLayerVS = New System.Windows.Forms.VScrollBar()
        Me.DLayerCb_5 = New System.Windows.Forms.CheckBox()
        Me.DLayerCb_4 = New System.Windows.Forms.CheckBox()
        Me.DLayerCb_3 = New System.Windows.Forms.CheckBox()
        Me.DLayerCb_2 = New System.Windows.Forms.CheckBox()
        Me.DLayerCb_1 = New System.Windows.Forms.CheckBox()
        Me.DLayerCb_0 = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DrillCb = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DocCB = New System.Windows.Forms.CheckBox()
        Me.StpBtn = New System.Windows.Forms.Button()
        Me.PhlCnt = New System.Windows.Forms.Label()
        Me.PdctName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StepCmb = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NetGb = New System.Windows.Forms.GroupBox()
        Me.chkNB = New System.Windows.Forms.CheckBox()
        Me.NetCb = New System.Windows.Forms.CheckBox()
        Me.ProfileBox = New System.Windows.Forms.GroupBox()
        Me.GaikeiSouNameCmb = New System.Windows.Forms.ComboBox()
        Me.BoardCB = New System.Windows.Forms.CheckBox()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.RoutBox = New System.Windows.Forms.GroupBox()
        Me.SouNameCmb2 = New System.Windows.Forms.ComboBox()
        Me.RSouName_5 = New System.Windows.Forms.Label()
        Me.RSouName_4 = New System.Windows.Forms.Label()
        Me.RSouName_3 = New System.Windows.Forms.Label()
        Me.RSouName_2 = New System.Windows.Forms.Label()
        Me.RSouName_1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.RSouName_0 = New System.Windows.Forms.Label()
        Me.RLayerVS = New System.Windows.Forms.VScrollBar()
        Me.Rout_5 = New System.Windows.Forms.Label()
        Me.Rout_4 = New System.Windows.Forms.Label()
        Me.Rout_3 = New System.Windows.Forms.Label()
        Me.Rout_2 = New System.Windows.Forms.Label()
        Me.Rout_1 = New System.Windows.Forms.Label()
        Me.Rout_0 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.RLayerName_5 = New System.Windows.Forms.Label()
        Me.RLayerName_4 = New System.Windows.Forms.Label()
        Me.RLayerName_3 = New System.Windows.Forms.Label()
        Me.RLayerName_2 = New System.Windows.Forms.Label()
        Me.RLayerName_1 = New System.Windows.Forms.Label()
        Me.RLayerName_0 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RLayerCb_5 = New System.Windows.Forms.CheckBox()
        Me.RLayerCb_4 = New System.Windows.Forms.CheckBox()
        Me.RLayerCb_3 = New System.Windows.Forms.CheckBox()
        Me.RLayerCb_2 = New System.Windows.Forms.CheckBox()
        Me.RLayerCb_1 = New System.Windows.Forms.CheckBox()
        Me.RLayerCb_0 = New System.Windows.Forms.CheckBox()
        Me.RoutCB = New System.Windows.Forms.CheckBox()
        Me.SouNameToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ParaPutBtn = New System.Windows.Forms.Button()
        Me.ParaGetBtn = New System.Windows.Forms.Button()
        Me.AllData_Del = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.ExecBtn = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MessageTxt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.Panel1.SuspendLayout()
        Me.CompBox.SuspendLayout()
        Me.LayerBox.SuspendLayout()
        Me.DrillBox.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.NetGb.SuspendLayout()
        Me.ProfileBox.SuspendLayout()
        Me.RoutBox.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btn_tgz)
        Me.Panel1.Controls.Add(Me.ChkBtn)
        Me.Panel1.Controls.Add(Me.FldRefBtn)
        Me.Panel1.Controls.Add(Me.InFld)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(657, 33)
        Me.Panel1.TabIndex = 1
        '
        'btn_tgz
        '
        Me.btn_tgz.Location = New System.Drawing.Point(548, 6)
        Me.btn_tgz.Name = "btn_tgz"
        Me.btn_tgz.Size = New System.Drawing.Size(106, 23)
        Me.btn_tgz.TabIndex = 38
        Me.btn_tgz.Text = "圧縮ファイル選択"
        Me.btn_tgz.UseVisualStyleBackColor = True
        '
        'ChkBtn
        '
        Me.ChkBtn.Location = New System.Drawing.Point(454, 35)
        Me.ChkBtn.Name = "ChkBtn"
        Me.ChkBtn.Size = New System.Drawing.Size(70, 23)
        Me.ChkBtn.TabIndex = 7
        Me.ChkBtn.Text = "チェック"
        Me.ChkBtn.UseVisualStyleBackColor = True
        '
        'FldRefBtn
        '
        Me.FldRefBtn.Location = New System.Drawing.Point(454, 6)
        Me.FldRefBtn.Name = "FldRefBtn"
        Me.FldRefBtn.Size = New System.Drawing.Size(88, 23)
        Me.FldRefBtn.TabIndex = 2
        Me.FldRefBtn.Text = "フォルダ選択"
        Me.FldRefBtn.UseVisualStyleBackColor = True
        '
        'InFld
        '
        Me.InFld.Location = New System.Drawing.Point(118, 6)
        Me.InFld.Name = "InFld"
        Me.InFld.Size = New System.Drawing.Size(330, 19)
        Me.InFld.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "入力データ"
        '
        'CompBox
        '
        Me.CompBox.Controls.Add(Me.CompPlnCmb)
        Me.CompBox.Controls.Add(Me.Label6)
        Me.CompBox.Controls.Add(Me.CompCB)
        Me.CompBox.Location = New System.Drawing.Point(12, 153)
        Me.CompBox.Name = "CompBox"
        Me.CompBox.Size = New System.Drawing.Size(265, 45)
        Me.CompBox.TabIndex = 3
        Me.CompBox.TabStop = False
        '
        'CompPlnCmb
        '
        Me.CompPlnCmb.FormattingEnabled = True
        Me.CompPlnCmb.Items.AddRange(New Object() {"両面", "表面", "裏面"})
        Me.CompPlnCmb.Location = New System.Drawing.Point(163, 15)
        Me.CompPlnCmb.Name = "CompPlnCmb"
        Me.CompPlnCmb.Size = New System.Drawing.Size(78, 20)
        Me.CompPlnCmb.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(116, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "入力面"
        '
        'CompCB
        '
        Me.CompCB.AutoSize = True
        Me.CompCB.Location = New System.Drawing.Point(10, 17)
        Me.CompCB.Name = "CompCB"
        Me.CompCB.Size = New System.Drawing.Size(100, 16)
        Me.CompCB.TabIndex = 29
        Me.CompCB.Text = "部品データ入力"
        Me.CompCB.UseVisualStyleBackColor = True
        '
        'LayerBox
        '
        Me.LayerBox.Controls.Add(Me.ALONBtn)
        Me.LayerBox.Controls.Add(Me.ALOFFBtn)
        Me.LayerBox.Controls.Add(Me.Label16)
        Me.LayerBox.Controls.Add(Me.Poj_5)
        Me.LayerBox.Controls.Add(Me.Poj_4)
        Me.LayerBox.Controls.Add(Me.Poj_3)
        Me.LayerBox.Controls.Add(Me.poj_2)
        Me.LayerBox.Controls.Add(Me.Poj_1)
        Me.LayerBox.Controls.Add(Me.Poj_0)
        Me.LayerBox.Controls.Add(Me.Label14)
        Me.LayerBox.Controls.Add(Me.LayerAttr_5)
        Me.LayerBox.Controls.Add(Me.LayerAttr_4)
        Me.LayerBox.Controls.Add(Me.LayerAttr_3)
        Me.LayerBox.Controls.Add(Me.LayerAttr_2)
        Me.LayerBox.Controls.Add(Me.LayerAttr_1)
        Me.LayerBox.Controls.Add(Me.LayerAttr_0)
        Me.LayerBox.Controls.Add(Me.Label10)
        Me.LayerBox.Controls.Add(Me.SouNameCmb)
        Me.LayerBox.Controls.Add(Me.SouName_5)
        Me.LayerBox.Controls.Add(Me.SouName_4)
        Me.LayerBox.Controls.Add(Me.SouName_3)
        Me.LayerBox.Controls.Add(Me.SouName_2)
        Me.LayerBox.Controls.Add(Me.SouName_1)
        Me.LayerBox.Controls.Add(Me.LayerName_5)
        Me.LayerBox.Controls.Add(Me.LayerName_4)
        Me.LayerBox.Controls.Add(Me.LayerName_3)
        Me.LayerBox.Controls.Add(Me.LayerName_2)
        Me.LayerBox.Controls.Add(Me.LayerName_1)
        Me.LayerBox.Controls.Add(Me.LayerName_0)
        Me.LayerBox.Controls.Add(Me.SouName_0)
        Me.LayerBox.Controls.Add(Me.LayerVS)
        Me.LayerBox.Controls.Add(Me.LayerCb_5)
        Me.LayerBox.Controls.Add(Me.LayerCb_4)
        Me.LayerBox.Controls.Add(Me.LayerCb_3)
        Me.LayerBox.Controls.Add(Me.LayerCb_2)
        Me.LayerBox.Controls.Add(Me.LayerCb_1)
        Me.LayerBox.Controls.Add(Me.LayerCb_0)
        Me.LayerBox.Controls.Add(Me.Label8)
        Me.LayerBox.Controls.Add(Me.Label7)
        Me.LayerBox.Controls.Add(Me.LayerCB)
        Me.LayerBox.Location = New System.Drawing.Point(12, 204)
        Me.LayerBox.Name = "LayerBox"
        Me.LayerBox.Size = New System.Drawing.Size(607, 193)
        Me.LayerBox.TabIndex = 4
        Me.LayerBox.TabStop = False
        '
        'ALONBtn
        '
        Me.ALONBtn.Location = New System.Drawing.Point(242, 11)
        Me.ALONBtn.Name = "ALONBtn"
        Me.ALONBtn.Size = New System.Drawing.Size(95, 23)
        Me.ALONBtn.TabIndex = 107
        Me.ALONBtn.Text = "全層オン"
        Me.ALONBtn.UseVisualStyleBackColor = True
        '
        'ALOFFBtn
        '
        Me.ALOFFBtn.Location = New System.Drawing.Point(130, 11)
        Me.ALOFFBtn.Name = "ALOFFBtn"
        Me.ALOFFBtn.Size = New System.Drawing.Size(95, 23)
        Me.ALOFFBtn.TabIndex = 106
        Me.ALOFFBtn.Text = "全層オフ"
        Me.ALOFFBtn.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(191, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 12)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "Layer属性"
        '
        'Poj_5
        '
        Me.Poj_5.BackColor = System.Drawing.Color.White
        Me.Poj_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Poj_5.Location = New System.Drawing.Point(306, 161)
        Me.Poj_5.Name = "Poj_5"
        Me.Poj_5.Size = New System.Drawing.Size(40, 19)
        Me.Poj_5.TabIndex = 104
        Me.Poj_5.Tag = "0"
        Me.Poj_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Poj_4
        '
        Me.Poj_4.BackColor = System.Drawing.Color.White
        Me.Poj_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Poj_4.Location = New System.Drawing.Point(306, 141)
        Me.Poj_4.Name = "Poj_4"
        Me.Poj_4.Size = New System.Drawing.Size(40, 19)
        Me.Poj_4.TabIndex = 103
        Me.Poj_4.Tag = "0"
        Me.Poj_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Poj_3
        '
        Me.Poj_3.BackColor = System.Drawing.Color.White
        Me.Poj_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Poj_3.Location = New System.Drawing.Point(306, 121)
        Me.Poj_3.Name = "Poj_3"
        Me.Poj_3.Size = New System.Drawing.Size(40, 19)
        Me.Poj_3.TabIndex = 102
        Me.Poj_3.Tag = "0"
        Me.Poj_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'poj_2
        '
        Me.poj_2.BackColor = System.Drawing.Color.White
        Me.poj_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.poj_2.Location = New System.Drawing.Point(306, 101)
        Me.poj_2.Name = "poj_2"
        Me.poj_2.Size = New System.Drawing.Size(40, 19)
        Me.poj_2.TabIndex = 101
        Me.poj_2.Tag = "0"
        Me.poj_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Poj_1
        '
        Me.Poj_1.BackColor = System.Drawing.Color.White
        Me.Poj_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Poj_1.Location = New System.Drawing.Point(306, 81)
        Me.Poj_1.Name = "Poj_1"
        Me.Poj_1.Size = New System.Drawing.Size(40, 19)
        Me.Poj_1.TabIndex = 100
        Me.Poj_1.Tag = "0"
        Me.Poj_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Poj_0
        '
        Me.Poj_0.BackColor = System.Drawing.Color.White
        Me.Poj_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Poj_0.Location = New System.Drawing.Point(306, 61)
        Me.Poj_0.Name = "Poj_0"
        Me.Poj_0.Size = New System.Drawing.Size(40, 19)
        Me.Poj_0.TabIndex = 99
        Me.Poj_0.Tag = "0"
        Me.Poj_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(301, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 28)
        Me.Label14.TabIndex = 98
        Me.Label14.Text = "ポジ/ネガ"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LayerAttr_5
        '
        Me.LayerAttr_5.BackColor = System.Drawing.Color.White
        Me.LayerAttr_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_5.Location = New System.Drawing.Point(184, 161)
        Me.LayerAttr_5.Name = "LayerAttr_5"
        Me.LayerAttr_5.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_5.TabIndex = 97
        Me.LayerAttr_5.Tag = "0"
        '
        'LayerAttr_4
        '
        Me.LayerAttr_4.BackColor = System.Drawing.Color.White
        Me.LayerAttr_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_4.Location = New System.Drawing.Point(184, 141)
        Me.LayerAttr_4.Name = "LayerAttr_4"
        Me.LayerAttr_4.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_4.TabIndex = 96
        Me.LayerAttr_4.Tag = "0"
        '
        'LayerAttr_3
        '
        Me.LayerAttr_3.BackColor = System.Drawing.Color.White
        Me.LayerAttr_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_3.Location = New System.Drawing.Point(184, 121)
        Me.LayerAttr_3.Name = "LayerAttr_3"
        Me.LayerAttr_3.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_3.TabIndex = 95
        Me.LayerAttr_3.Tag = "0"
        '
        'LayerAttr_2
        '
        Me.LayerAttr_2.BackColor = System.Drawing.Color.White
        Me.LayerAttr_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_2.Location = New System.Drawing.Point(184, 101)
        Me.LayerAttr_2.Name = "LayerAttr_2"
        Me.LayerAttr_2.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_2.TabIndex = 94
        Me.LayerAttr_2.Tag = "0"
        '
        'LayerAttr_1
        '
        Me.LayerAttr_1.BackColor = System.Drawing.Color.White
        Me.LayerAttr_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_1.Location = New System.Drawing.Point(184, 81)
        Me.LayerAttr_1.Name = "LayerAttr_1"
        Me.LayerAttr_1.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_1.TabIndex = 93
        Me.LayerAttr_1.Tag = "0"
        '
        'LayerAttr_0
        '
        Me.LayerAttr_0.BackColor = System.Drawing.Color.White
        Me.LayerAttr_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_0.Location = New System.Drawing.Point(184, 61)
        Me.LayerAttr_0.Name = "LayerAttr_0"
        Me.LayerAttr_0.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_0.TabIndex = 92
        Me.LayerAttr_0.Tag = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(354, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "層名称"
        '
        'SouNameCmb
        '
        Me.SouNameCmb.FormattingEnabled = True
        Me.SouNameCmb.Location = New System.Drawing.Point(417, 38)
        Me.SouNameCmb.Name = "SouNameCmb"
        Me.SouNameCmb.Size = New System.Drawing.Size(175, 20)
        Me.SouNameCmb.TabIndex = 90
        Me.SouNameCmb.Visible = False
        '
        'SouName_5
        '
        Me.SouName_5.BackColor = System.Drawing.Color.White
        Me.SouName_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_5.Location = New System.Drawing.Point(347, 161)
        Me.SouName_5.Name = "SouName_5"
        Me.SouName_5.Size = New System.Drawing.Size(175, 19)
        Me.SouName_5.TabIndex = 89
        Me.SouName_5.Tag = "5"
        '
        'SouName_4
        '
        Me.SouName_4.BackColor = System.Drawing.Color.White
        Me.SouName_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_4.Location = New System.Drawing.Point(347, 141)
        Me.SouName_4.Name = "SouName_4"
        Me.SouName_4.Size = New System.Drawing.Size(175, 19)
        Me.SouName_4.TabIndex = 88
        Me.SouName_4.Tag = "4"
        '
        'SouName_3
        '
        Me.SouName_3.BackColor = System.Drawing.Color.White
        Me.SouName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_3.Location = New System.Drawing.Point(347, 121)
        Me.SouName_3.Name = "SouName_3"
        Me.SouName_3.Size = New System.Drawing.Size(175, 19)
        Me.SouName_3.TabIndex = 87
        Me.SouName_3.Tag = "3"
        '
        'SouName_2
        '
        Me.SouName_2.BackColor = System.Drawing.Color.White
        Me.SouName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_2.Location = New System.Drawing.Point(347, 101)
        Me.SouName_2.Name = "SouName_2"
        Me.SouName_2.Size = New System.Drawing.Size(175, 19)
        Me.SouName_2.TabIndex = 86
        Me.SouName_2.Tag = "2"
        '
        'SouName_1
        '
        Me.SouName_1.BackColor = System.Drawing.Color.White
        Me.SouName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_1.Location = New System.Drawing.Point(347, 81)
        Me.SouName_1.Name = "SouName_1"
        Me.SouName_1.Size = New System.Drawing.Size(175, 19)
        Me.SouName_1.TabIndex = 85
        Me.SouName_1.Tag = "1"
        '
        'LayerName_5
        '
        Me.LayerName_5.BackColor = System.Drawing.Color.White
        Me.LayerName_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_5.Location = New System.Drawing.Point(37, 161)
        Me.LayerName_5.Name = "LayerName_5"
        Me.LayerName_5.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_5.TabIndex = 78
        Me.LayerName_5.Tag = "5"
        '
        'LayerName_4
        '
        Me.LayerName_4.BackColor = System.Drawing.Color.White
        Me.LayerName_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_4.Location = New System.Drawing.Point(37, 141)
        Me.LayerName_4.Name = "LayerName_4"
        Me.LayerName_4.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_4.TabIndex = 77
        Me.LayerName_4.Tag = "4"
        '
        'LayerName_3
        '
        Me.LayerName_3.BackColor = System.Drawing.Color.White
        Me.LayerName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_3.Location = New System.Drawing.Point(37, 121)
        Me.LayerName_3.Name = "LayerName_3"
        Me.LayerName_3.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_3.TabIndex = 76
        Me.LayerName_3.Tag = "3"
        '
        'LayerName_2
        '
        Me.LayerName_2.BackColor = System.Drawing.Color.White
        Me.LayerName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_2.Location = New System.Drawing.Point(37, 101)
        Me.LayerName_2.Name = "LayerName_2"
        Me.LayerName_2.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_2.TabIndex = 75
        Me.LayerName_2.Tag = "2"
        '
        'LayerName_1
        '
        Me.LayerName_1.BackColor = System.Drawing.Color.White
        Me.LayerName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_1.Location = New System.Drawing.Point(37, 81)
        Me.LayerName_1.Name = "LayerName_1"
        Me.LayerName_1.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_1.TabIndex = 74
        Me.LayerName_1.Tag = "1"
        '
        'LayerName_0
        '
        Me.LayerName_0.BackColor = System.Drawing.Color.White
        Me.LayerName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerName_0.Location = New System.Drawing.Point(37, 61)
        Me.LayerName_0.Name = "LayerName_0"
        Me.LayerName_0.Size = New System.Drawing.Size(146, 19)
        Me.LayerName_0.TabIndex = 73
        Me.LayerName_0.Tag = "0"
        '
        'SouName_0
        '
        Me.SouName_0.BackColor = System.Drawing.Color.White
        Me.SouName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_0.Location = New System.Drawing.Point(347, 61)
        Me.SouName_0.Name = "SouName_0"
        Me.SouName_0.Size = New System.Drawing.Size(175, 19)
        Me.SouName_0.TabIndex = 72
        Me.SouName_0.Tag = "0"
        '
        'LayerVS
        '
        Me.LayerVS.LargeChange = 1
        Me.LayerVS.Location = New System.Drawing.Point(525, 61)
        Me.LayerVS.Name = "LayerVS"
        Me.LayerVS.Size = New System.Drawing.Size(17, 119)
        Me.LayerVS.TabIndex = 66
        Me.LayerVS.Visible = False
        '
        'LayerCb_5
        '
        Me.LayerCb_5.AutoSize = True
        Me.LayerCb_5.Location = New System.Drawing.Point(16, 164)
        Me.LayerCb_5.Name = "LayerCb_5"
        Me.LayerCb_5.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_5.TabIndex = 61
        Me.LayerCb_5.Tag = "5"
        Me.LayerCb_5.UseVisualStyleBackColor = True
        '
        'LayerCb_4
        '
        Me.LayerCb_4.AutoSize = True
        Me.LayerCb_4.Location = New System.Drawing.Point(16, 144)
        Me.LayerCb_4.Name = "LayerCb_4"
        Me.LayerCb_4.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_4.TabIndex = 56
        Me.LayerCb_4.Tag = "4"
        Me.LayerCb_4.UseVisualStyleBackColor = True
        '
        'LayerCb_3
        '
        Me.LayerCb_3.AutoSize = True
        Me.LayerCb_3.Location = New System.Drawing.Point(16, 124)
        Me.LayerCb_3.Name = "LayerCb_3"
        Me.LayerCb_3.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_3.TabIndex = 51
        Me.LayerCb_3.Tag = "3"
        Me.LayerCb_3.UseVisualStyleBackColor = True
        '
        'LayerCb_2
        '
        Me.LayerCb_2.AutoSize = True
        Me.LayerCb_2.Location = New System.Drawing.Point(16, 104)
        Me.LayerCb_2.Name = "LayerCb_2"
        Me.LayerCb_2.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_2.TabIndex = 46
        Me.LayerCb_2.Tag = "2"
        Me.LayerCb_2.UseVisualStyleBackColor = True
        '
        'LayerCb_1
        '
        Me.LayerCb_1.AutoSize = True
        Me.LayerCb_1.Location = New System.Drawing.Point(16, 84)
        Me.LayerCb_1.Name = "LayerCb_1"
        Me.LayerCb_1.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_1.TabIndex = 41
        Me.LayerCb_1.Tag = "1"
        Me.LayerCb_1.UseVisualStyleBackColor = True
        '
        'LayerCb_0
        '
        Me.LayerCb_0.AutoSize = True
        Me.LayerCb_0.Location = New System.Drawing.Point(16, 64)
        Me.LayerCb_0.Name = "LayerCb_0"
        Me.LayerCb_0.Size = New System.Drawing.Size(15, 14)
        Me.LayerCb_0.TabIndex = 36
        Me.LayerCb_0.Tag = "0"
        Me.LayerCb_0.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(41, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 12)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Layer名"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "入力"
        '
        'LayerCB
        '
        Me.LayerCB.AutoSize = True
        Me.LayerCB.Location = New System.Drawing.Point(10, 18)
        Me.LayerCB.Name = "LayerCB"
        Me.LayerCB.Size = New System.Drawing.Size(104, 16)
        Me.LayerCB.TabIndex = 30
        Me.LayerCB.Text = "Layerデータ入力"
        Me.LayerCB.UseVisualStyleBackColor = True
        '
        'DrillBox
        '
        Me.DrillBox.Controls.Add(Me.Thr_5)
        Me.DrillBox.Controls.Add(Me.Thr_4)
        Me.DrillBox.Controls.Add(Me.Thr_3)
        Me.DrillBox.Controls.Add(Me.Thr_2)
        Me.DrillBox.Controls.Add(Me.Thr_1)
        Me.DrillBox.Controls.Add(Me.Thr_0)
        Me.DrillBox.Controls.Add(Me.Label13)
        Me.DrillBox.Controls.Add(Me.DLayerName_5)
        Me.DrillBox.Controls.Add(Me.DLayerName_4)
        Me.DrillBox.Controls.Add(Me.DLayerName_3)
        Me.DrillBox.Controls.Add(Me.DLayerName_2)
        Me.DrillBox.Controls.Add(Me.DLayerName_1)
        Me.DrillBox.Controls.Add(Me.DLayerName_0)
        Me.DrillBox.Controls.Add(Me.DLayerVS)
        Me.DrillBox.Controls.Add(Me.DLayerCb_5)
        Me.DrillBox.Controls.Add(Me.DLayerCb_4)
        Me.DrillBox.Controls.Add(Me.DLayerCb_3)
        Me.DrillBox.Controls.Add(Me.DLayerCb_2)
        Me.DrillBox.Controls.Add(Me.DLayerCb_1)
        Me.DrillBox.Controls.Add(Me.DLayerCb_0)
        Me.DrillBox.Controls.Add(Me.Label12)
        Me.DrillBox.Controls.Add(Me.Label11)
        Me.DrillBox.Controls.Add(Me.DrillCb)
        Me.DrillBox.Location = New System.Drawing.Point(12, 407)
        Me.DrillBox.Name = "DrillBox"
        Me.DrillBox.Size = New System.Drawing.Size(264, 193)
        Me.DrillBox.TabIndex = 5
        Me.DrillBox.TabStop = False
        '
        'Thr_5
        '
        Me.Thr_5.BackColor = System.Drawing.Color.White
        Me.Thr_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_5.Location = New System.Drawing.Point(182, 163)
        Me.Thr_5.Name = "Thr_5"
        Me.Thr_5.Size = New System.Drawing.Size(46, 19)
        Me.Thr_5.TabIndex = 111
        '
        'Thr_4
        '
        Me.Thr_4.BackColor = System.Drawing.Color.White
        Me.Thr_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_4.Location = New System.Drawing.Point(182, 143)
        Me.Thr_4.Name = "Thr_4"
        Me.Thr_4.Size = New System.Drawing.Size(46, 19)
        Me.Thr_4.TabIndex = 110
        '
        'Thr_3
        '
        Me.Thr_3.BackColor = System.Drawing.Color.White
        Me.Thr_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_3.Location = New System.Drawing.Point(182, 123)
        Me.Thr_3.Name = "Thr_3"
        Me.Thr_3.Size = New System.Drawing.Size(46, 19)
        Me.Thr_3.TabIndex = 109
        '
        'Thr_2
        '
        Me.Thr_2.BackColor = System.Drawing.Color.White
        Me.Thr_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_2.Location = New System.Drawing.Point(182, 103)
        Me.Thr_2.Name = "Thr_2"
        Me.Thr_2.Size = New System.Drawing.Size(46, 19)
        Me.Thr_2.TabIndex = 108
        '
        'Thr_1
        '
        Me.Thr_1.BackColor = System.Drawing.Color.White
        Me.Thr_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_1.Location = New System.Drawing.Point(182, 83)
        Me.Thr_1.Name = "Thr_1"
        Me.Thr_1.Size = New System.Drawing.Size(46, 19)
        Me.Thr_1.TabIndex = 107
        '
        'Thr_0
        '
        Me.Thr_0.BackColor = System.Drawing.Color.White
        Me.Thr_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Thr_0.Location = New System.Drawing.Point(182, 63)
        Me.Thr_0.Name = "Thr_0"
        Me.Thr_0.Size = New System.Drawing.Size(46, 19)
        Me.Thr_0.TabIndex = 106
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(193, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 97
        Me.Label13.Text = "範囲"
        '
        'DLayerName_5
        '
        Me.DLayerName_5.BackColor = System.Drawing.Color.White
        Me.DLayerName_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_5.Location = New System.Drawing.Point(35, 163)
        Me.DLayerName_5.Name = "DLayerName_5"
        Me.DLayerName_5.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_5.TabIndex = 96
        Me.DLayerName_5.Tag = "5"
        '
        'DLayerName_4
        '
        Me.DLayerName_4.BackColor = System.Drawing.Color.White
        Me.DLayerName_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_4.Location = New System.Drawing.Point(35, 143)
        Me.DLayerName_4.Name = "DLayerName_4"
        Me.DLayerName_4.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_4.TabIndex = 95
        Me.DLayerName_4.Tag = "4"
        '
        'DLayerName_3
        '
        Me.DLayerName_3.BackColor = System.Drawing.Color.White
        Me.DLayerName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_3.Location = New System.Drawing.Point(35, 123)
        Me.DLayerName_3.Name = "DLayerName_3"
        Me.DLayerName_3.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_3.TabIndex = 94
        Me.DLayerName_3.Tag = "3"
        '
        'DLayerName_2
        '
        Me.DLayerName_2.BackColor = System.Drawing.Color.White
        Me.DLayerName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_2.Location = New System.Drawing.Point(35, 103)
        Me.DLayerName_2.Name = "DLayerName_2"
        Me.DLayerName_2.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_2.TabIndex = 93
        Me.DLayerName_2.Tag = "2"
        '
        'DLayerName_1
        '
        Me.DLayerName_1.BackColor = System.Drawing.Color.White
        Me.DLayerName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_1.Location = New System.Drawing.Point(35, 83)
        Me.DLayerName_1.Name = "DLayerName_1"
        Me.DLayerName_1.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_1.TabIndex = 92
        Me.DLayerName_1.Tag = "1"
        '
        'DLayerName_0
        '
        Me.DLayerName_0.BackColor = System.Drawing.Color.White
        Me.DLayerName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DLayerName_0.Location = New System.Drawing.Point(35, 63)
        Me.DLayerName_0.Name = "DLayerName_0"
        Me.DLayerName_0.Size = New System.Drawing.Size(146, 19)
        Me.DLayerName_0.TabIndex = 91
        Me.DLayerName_0.Tag = "0"
        '
        'DLayerVS
        '
        Me.DLayerVS.LargeChange = 1
        Me.DLayerVS.Location = New System.Drawing.Point(231, 63)
        Me.DLayerVS.Name = "DLayerVS"
        Me.DLayerVS.Size = New System.Drawing.Size(17, 119)
        Me.DLayerVS.TabIndex = 90
        Me.DLayerVS.Visible = False
        '
        'DLayerCb_5
        '
        Me.DLayerCb_5.AutoSize = True
        Me.DLayerCb_5.Location = New System.Drawing.Point(14, 166)
        Me.DLayerCb_5.Name = "DLayerCb_5"
        Me.DLayerCb_5.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_5.TabIndex = 87
        Me.DLayerCb_5.Tag = "5"
        Me.DLayerCb_5.UseVisualStyleBackColor = True
        '
        'DLayerCb_4
        '
        Me.DLayerCb_4.AutoSize = True
        Me.DLayerCb_4.Location = New System.Drawing.Point(14, 146)
        Me.DLayerCb_4.Name = "DLayerCb_4"
        Me.DLayerCb_4.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_4.TabIndex = 84
        Me.DLayerCb_4.Tag = "4"
        Me.DLayerCb_4.UseVisualStyleBackColor = True
        '
        'DLayerCb_3
        '
        Me.DLayerCb_3.AutoSize = True
        Me.DLayerCb_3.Location = New System.Drawing.Point(14, 126)
        Me.DLayerCb_3.Name = "DLayerCb_3"
        Me.DLayerCb_3.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_3.TabIndex = 81
        Me.DLayerCb_3.Tag = "3"
        Me.DLayerCb_3.UseVisualStyleBackColor = True
        '
        'DLayerCb_2
        '
        Me.DLayerCb_2.AutoSize = True
        Me.DLayerCb_2.Location = New System.Drawing.Point(14, 106)
        Me.DLayerCb_2.Name = "DLayerCb_2"
        Me.DLayerCb_2.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_2.TabIndex = 78
        Me.DLayerCb_2.Tag = "2"
        Me.DLayerCb_2.UseVisualStyleBackColor = True
        '
        'DLayerCb_1
        '
        Me.DLayerCb_1.AutoSize = True
        Me.DLayerCb_1.Location = New System.Drawing.Point(14, 88)
        Me.DLayerCb_1.Name = "DLayerCb_1"
        Me.DLayerCb_1.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_1.TabIndex = 75
        Me.DLayerCb_1.Tag = "1"
        Me.DLayerCb_1.UseVisualStyleBackColor = True
        '
        'DLayerCb_0
        '
        Me.DLayerCb_0.AutoSize = True
        Me.DLayerCb_0.Location = New System.Drawing.Point(14, 68)
        Me.DLayerCb_0.Name = "DLayerCb_0"
        Me.DLayerCb_0.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_0.TabIndex = 72
        Me.DLayerCb_0.Tag = "0"
        Me.DLayerCb_0.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(41, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 12)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Layer名"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "入力"
        '
        'DrillCb
        '
        Me.DrillCb.AutoSize = True
        Me.DrillCb.Location = New System.Drawing.Point(8, 18)
        Me.DrillCb.Name = "DrillCb"
        Me.DrillCb.Size = New System.Drawing.Size(102, 16)
        Me.DrillCb.TabIndex = 31
        Me.DrillCb.Text = "ドリルデータ入力"
        Me.DrillCb.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DocCB)
        Me.Panel2.Controls.Add(Me.StpBtn)
        Me.Panel2.Controls.Add(Me.PhlCnt)
        Me.Panel2.Controls.Add(Me.PdctName)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.StepCmb)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(12, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(533, 96)
        Me.Panel2.TabIndex = 14
        '
        'DocCB
        '
        Me.DocCB.AutoSize = True
        Me.DocCB.Enabled = False
        Me.DocCB.Location = New System.Drawing.Point(340, 73)
        Me.DocCB.Name = "DocCB"
        Me.DocCB.Size = New System.Drawing.Size(108, 16)
        Me.DocCB.TabIndex = 16
        Me.DocCB.Text = "物理層以外読込"
        Me.DocCB.UseVisualStyleBackColor = True
        Me.DocCB.Visible = False
        '
        'StpBtn
        '
        Me.StpBtn.Location = New System.Drawing.Point(454, 39)
        Me.StpBtn.Name = "StpBtn"
        Me.StpBtn.Size = New System.Drawing.Size(70, 23)
        Me.StpBtn.TabIndex = 15
        Me.StpBtn.Text = "チェック"
        Me.StpBtn.UseVisualStyleBackColor = True
        Me.StpBtn.Visible = False
        '
        'PhlCnt
        '
        Me.PhlCnt.BackColor = System.Drawing.Color.White
        Me.PhlCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhlCnt.Location = New System.Drawing.Point(118, 68)
        Me.PhlCnt.Name = "PhlCnt"
        Me.PhlCnt.Size = New System.Drawing.Size(44, 20)
        Me.PhlCnt.TabIndex = 14
        '
        'PdctName
        '
        Me.PdctName.BackColor = System.Drawing.Color.White
        Me.PdctName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PdctName.Location = New System.Drawing.Point(118, 13)
        Me.PdctName.Name = "PdctName"
        Me.PdctName.Size = New System.Drawing.Size(330, 20)
        Me.PdctName.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "物理層数"
        '
        'StepCmb
        '
        Me.StepCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StepCmb.FormattingEnabled = True
        Me.StepCmb.Location = New System.Drawing.Point(118, 41)
        Me.StepCmb.Name = "StepCmb"
        Me.StepCmb.Size = New System.Drawing.Size(330, 20)
        Me.StepCmb.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "ステップ名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "プロダクト名"
        '
        'NetGb
        '
        Me.NetGb.Controls.Add(Me.chkNB)
        Me.NetGb.Controls.Add(Me.NetCb)
        Me.NetGb.Location = New System.Drawing.Point(423, 153)
        Me.NetGb.Name = "NetGb"
        Me.NetGb.Size = New System.Drawing.Size(122, 56)
        Me.NetGb.TabIndex = 15
        Me.NetGb.TabStop = False
        Me.NetGb.Text = "詳細オプション"
        '
        'chkNB
        '
        Me.chkNB.AutoSize = True
        Me.chkNB.Checked = True
        Me.chkNB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNB.Location = New System.Drawing.Point(6, 36)
        Me.chkNB.Name = "chkNB"
        Me.chkNB.Size = New System.Drawing.Size(94, 16)
        Me.chkNB.TabIndex = 32
        Me.chkNB.Text = "ベタデータ入力"
        Me.chkNB.UseVisualStyleBackColor = True
        '
        'NetCb
        '
        Me.NetCb.AutoSize = True
        Me.NetCb.Checked = True
        Me.NetCb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NetCb.Location = New System.Drawing.Point(6, 14)
        Me.NetCb.Name = "NetCb"
        Me.NetCb.Size = New System.Drawing.Size(101, 16)
        Me.NetCb.TabIndex = 32
        Me.NetCb.Text = "ネットデータ入力"
        Me.NetCb.UseVisualStyleBackColor = True
        '
        'ProfileBox
        '
        Me.ProfileBox.Controls.Add(Me.GaikeiSouNameCmb)
        Me.ProfileBox.Controls.Add(Me.BoardCB)
        Me.ProfileBox.Location = New System.Drawing.Point(627, 480)
        Me.ProfileBox.Name = "ProfileBox"
        Me.ProfileBox.Size = New System.Drawing.Size(332, 45)
        Me.ProfileBox.TabIndex = 16
        Me.ProfileBox.TabStop = False
        Me.ProfileBox.Visible = False
        '
        'GaikeiSouNameCmb
        '
        Me.GaikeiSouNameCmb.FormattingEnabled = True
        Me.GaikeiSouNameCmb.Location = New System.Drawing.Point(140, 16)
        Me.GaikeiSouNameCmb.Name = "GaikeiSouNameCmb"
        Me.GaikeiSouNameCmb.Size = New System.Drawing.Size(175, 20)
        Me.GaikeiSouNameCmb.TabIndex = 96
        '
        'BoardCB
        '
        Me.BoardCB.AutoSize = True
        Me.BoardCB.Location = New System.Drawing.Point(10, 18)
        Me.BoardCB.Name = "BoardCB"
        Me.BoardCB.Size = New System.Drawing.Size(115, 16)
        Me.BoardCB.TabIndex = 30
        Me.BoardCB.Text = "Profileファイル取込"
        Me.BoardCB.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'RoutBox
        '
        Me.RoutBox.Controls.Add(Me.SouNameCmb2)
        Me.RoutBox.Controls.Add(Me.RSouName_5)
        Me.RoutBox.Controls.Add(Me.RSouName_4)
        Me.RoutBox.Controls.Add(Me.RSouName_3)
        Me.RoutBox.Controls.Add(Me.RSouName_2)
        Me.RoutBox.Controls.Add(Me.RSouName_1)
        Me.RoutBox.Controls.Add(Me.Label19)
        Me.RoutBox.Controls.Add(Me.RSouName_0)
        Me.RoutBox.Controls.Add(Me.RLayerVS)
        Me.RoutBox.Controls.Add(Me.Rout_5)
        Me.RoutBox.Controls.Add(Me.Rout_4)
        Me.RoutBox.Controls.Add(Me.Rout_3)
        Me.RoutBox.Controls.Add(Me.Rout_2)
        Me.RoutBox.Controls.Add(Me.Rout_1)
        Me.RoutBox.Controls.Add(Me.Rout_0)
        Me.RoutBox.Controls.Add(Me.Label17)
        Me.RoutBox.Controls.Add(Me.RLayerName_5)
        Me.RoutBox.Controls.Add(Me.RLayerName_4)
        Me.RoutBox.Controls.Add(Me.RLayerName_3)
        Me.RoutBox.Controls.Add(Me.RLayerName_2)
        Me.RoutBox.Controls.Add(Me.RLayerName_1)
        Me.RoutBox.Controls.Add(Me.RLayerName_0)
        Me.RoutBox.Controls.Add(Me.Label15)
        Me.RoutBox.Controls.Add(Me.Label5)
        Me.RoutBox.Controls.Add(Me.RLayerCb_5)
        Me.RoutBox.Controls.Add(Me.RLayerCb_4)
        Me.RoutBox.Controls.Add(Me.RLayerCb_3)
        Me.RoutBox.Controls.Add(Me.RLayerCb_2)
        Me.RoutBox.Controls.Add(Me.RLayerCb_1)
        Me.RoutBox.Controls.Add(Me.RLayerCb_0)
        Me.RoutBox.Controls.Add(Me.RoutCB)
        Me.RoutBox.Location = New System.Drawing.Point(627, 281)
        Me.RoutBox.Name = "RoutBox"
        Me.RoutBox.Size = New System.Drawing.Size(446, 193)
        Me.RoutBox.TabIndex = 33
        Me.RoutBox.TabStop = False
        Me.RoutBox.Visible = False
        '
        'SouNameCmb2
        '
        Me.SouNameCmb2.FormattingEnabled = True
        Me.SouNameCmb2.Location = New System.Drawing.Point(241, 18)
        Me.SouNameCmb2.Name = "SouNameCmb2"
        Me.SouNameCmb2.Size = New System.Drawing.Size(175, 20)
        Me.SouNameCmb2.TabIndex = 121
        Me.SouNameCmb2.Visible = False
        '
        'RSouName_5
        '
        Me.RSouName_5.BackColor = System.Drawing.Color.White
        Me.RSouName_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_5.Location = New System.Drawing.Point(241, 163)
        Me.RSouName_5.Name = "RSouName_5"
        Me.RSouName_5.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_5.TabIndex = 120
        Me.RSouName_5.Tag = "0"
        '
        'RSouName_4
        '
        Me.RSouName_4.BackColor = System.Drawing.Color.White
        Me.RSouName_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_4.Location = New System.Drawing.Point(241, 143)
        Me.RSouName_4.Name = "RSouName_4"
        Me.RSouName_4.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_4.TabIndex = 119
        Me.RSouName_4.Tag = "0"
        '
        'RSouName_3
        '
        Me.RSouName_3.BackColor = System.Drawing.Color.White
        Me.RSouName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_3.Location = New System.Drawing.Point(241, 123)
        Me.RSouName_3.Name = "RSouName_3"
        Me.RSouName_3.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_3.TabIndex = 118
        Me.RSouName_3.Tag = "0"
        '
        'RSouName_2
        '
        Me.RSouName_2.BackColor = System.Drawing.Color.White
        Me.RSouName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_2.Location = New System.Drawing.Point(241, 103)
        Me.RSouName_2.Name = "RSouName_2"
        Me.RSouName_2.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_2.TabIndex = 117
        Me.RSouName_2.Tag = "0"
        '
        'RSouName_1
        '
        Me.RSouName_1.BackColor = System.Drawing.Color.White
        Me.RSouName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_1.Location = New System.Drawing.Point(241, 83)
        Me.RSouName_1.Name = "RSouName_1"
        Me.RSouName_1.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_1.TabIndex = 116
        Me.RSouName_1.Tag = "0"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(246, 46)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 12)
        Me.Label19.TabIndex = 115
        Me.Label19.Text = "層名称"
        '
        'RSouName_0
        '
        Me.RSouName_0.BackColor = System.Drawing.Color.White
        Me.RSouName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RSouName_0.Location = New System.Drawing.Point(241, 63)
        Me.RSouName_0.Name = "RSouName_0"
        Me.RSouName_0.Size = New System.Drawing.Size(175, 19)
        Me.RSouName_0.TabIndex = 114
        Me.RSouName_0.Tag = "0"
        '
        'RLayerVS
        '
        Me.RLayerVS.LargeChange = 1
        Me.RLayerVS.Location = New System.Drawing.Point(419, 61)
        Me.RLayerVS.Name = "RLayerVS"
        Me.RLayerVS.Size = New System.Drawing.Size(17, 119)
        Me.RLayerVS.TabIndex = 113
        Me.RLayerVS.Visible = False
        '
        'Rout_5
        '
        Me.Rout_5.BackColor = System.Drawing.Color.White
        Me.Rout_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_5.Location = New System.Drawing.Point(195, 163)
        Me.Rout_5.Name = "Rout_5"
        Me.Rout_5.Size = New System.Drawing.Size(45, 19)
        Me.Rout_5.TabIndex = 112
        '
        'Rout_4
        '
        Me.Rout_4.BackColor = System.Drawing.Color.White
        Me.Rout_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_4.Location = New System.Drawing.Point(195, 143)
        Me.Rout_4.Name = "Rout_4"
        Me.Rout_4.Size = New System.Drawing.Size(45, 19)
        Me.Rout_4.TabIndex = 111
        '
        'Rout_3
        '
        Me.Rout_3.BackColor = System.Drawing.Color.White
        Me.Rout_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_3.Location = New System.Drawing.Point(195, 123)
        Me.Rout_3.Name = "Rout_3"
        Me.Rout_3.Size = New System.Drawing.Size(45, 19)
        Me.Rout_3.TabIndex = 110
        '
        'Rout_2
        '
        Me.Rout_2.BackColor = System.Drawing.Color.White
        Me.Rout_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_2.Location = New System.Drawing.Point(195, 103)
        Me.Rout_2.Name = "Rout_2"
        Me.Rout_2.Size = New System.Drawing.Size(45, 19)
        Me.Rout_2.TabIndex = 109
        '
        'Rout_1
        '
        Me.Rout_1.BackColor = System.Drawing.Color.White
        Me.Rout_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_1.Location = New System.Drawing.Point(195, 83)
        Me.Rout_1.Name = "Rout_1"
        Me.Rout_1.Size = New System.Drawing.Size(45, 19)
        Me.Rout_1.TabIndex = 108
        '
        'Rout_0
        '
        Me.Rout_0.BackColor = System.Drawing.Color.White
        Me.Rout_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rout_0.Location = New System.Drawing.Point(195, 63)
        Me.Rout_0.Name = "Rout_0"
        Me.Rout_0.Size = New System.Drawing.Size(45, 19)
        Me.Rout_0.TabIndex = 107
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(199, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 12)
        Me.Label17.TabIndex = 98
        Me.Label17.Text = "対象層"
        '
        'RLayerName_5
        '
        Me.RLayerName_5.BackColor = System.Drawing.Color.White
        Me.RLayerName_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_5.Location = New System.Drawing.Point(48, 163)
        Me.RLayerName_5.Name = "RLayerName_5"
        Me.RLayerName_5.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_5.TabIndex = 97
        Me.RLayerName_5.Tag = "0"
        '
        'RLayerName_4
        '
        Me.RLayerName_4.BackColor = System.Drawing.Color.White
        Me.RLayerName_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_4.Location = New System.Drawing.Point(48, 143)
        Me.RLayerName_4.Name = "RLayerName_4"
        Me.RLayerName_4.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_4.TabIndex = 96
        Me.RLayerName_4.Tag = "0"
        '
        'RLayerName_3
        '
        Me.RLayerName_3.BackColor = System.Drawing.Color.White
        Me.RLayerName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_3.Location = New System.Drawing.Point(48, 123)
        Me.RLayerName_3.Name = "RLayerName_3"
        Me.RLayerName_3.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_3.TabIndex = 95
        Me.RLayerName_3.Tag = "0"
        '
        'RLayerName_2
        '
        Me.RLayerName_2.BackColor = System.Drawing.Color.White
        Me.RLayerName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_2.Location = New System.Drawing.Point(48, 103)
        Me.RLayerName_2.Name = "RLayerName_2"
        Me.RLayerName_2.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_2.TabIndex = 94
        Me.RLayerName_2.Tag = "0"
        '
        'RLayerName_1
        '
        Me.RLayerName_1.BackColor = System.Drawing.Color.White
        Me.RLayerName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_1.Location = New System.Drawing.Point(48, 83)
        Me.RLayerName_1.Name = "RLayerName_1"
        Me.RLayerName_1.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_1.TabIndex = 93
        Me.RLayerName_1.Tag = "0"
        '
        'RLayerName_0
        '
        Me.RLayerName_0.BackColor = System.Drawing.Color.White
        Me.RLayerName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RLayerName_0.Location = New System.Drawing.Point(48, 63)
        Me.RLayerName_0.Name = "RLayerName_0"
        Me.RLayerName_0.Size = New System.Drawing.Size(146, 19)
        Me.RLayerName_0.TabIndex = 92
        Me.RLayerName_0.Tag = "0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(56, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 12)
        Me.Label15.TabIndex = 71
        Me.Label15.Text = "Layer名"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "入力"
        '
        'RLayerCb_5
        '
        Me.RLayerCb_5.AutoSize = True
        Me.RLayerCb_5.Location = New System.Drawing.Point(27, 166)
        Me.RLayerCb_5.Name = "RLayerCb_5"
        Me.RLayerCb_5.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_5.TabIndex = 7
        Me.RLayerCb_5.UseVisualStyleBackColor = True
        '
        'RLayerCb_4
        '
        Me.RLayerCb_4.AutoSize = True
        Me.RLayerCb_4.Location = New System.Drawing.Point(27, 146)
        Me.RLayerCb_4.Name = "RLayerCb_4"
        Me.RLayerCb_4.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_4.TabIndex = 6
        Me.RLayerCb_4.UseVisualStyleBackColor = True
        '
        'RLayerCb_3
        '
        Me.RLayerCb_3.AutoSize = True
        Me.RLayerCb_3.Location = New System.Drawing.Point(27, 126)
        Me.RLayerCb_3.Name = "RLayerCb_3"
        Me.RLayerCb_3.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_3.TabIndex = 5
        Me.RLayerCb_3.UseVisualStyleBackColor = True
        '
        'RLayerCb_2
        '
        Me.RLayerCb_2.AutoSize = True
        Me.RLayerCb_2.Location = New System.Drawing.Point(27, 106)
        Me.RLayerCb_2.Name = "RLayerCb_2"
        Me.RLayerCb_2.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_2.TabIndex = 4
        Me.RLayerCb_2.UseVisualStyleBackColor = True
        '
        'RLayerCb_1
        '
        Me.RLayerCb_1.AutoSize = True
        Me.RLayerCb_1.Location = New System.Drawing.Point(27, 86)
        Me.RLayerCb_1.Name = "RLayerCb_1"
        Me.RLayerCb_1.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_1.TabIndex = 3
        Me.RLayerCb_1.UseVisualStyleBackColor = True
        '
        'RLayerCb_0
        '
        Me.RLayerCb_0.AutoSize = True
        Me.RLayerCb_0.Location = New System.Drawing.Point(27, 66)
        Me.RLayerCb_0.Name = "RLayerCb_0"
        Me.RLayerCb_0.Size = New System.Drawing.Size(15, 14)
        Me.RLayerCb_0.TabIndex = 2
        Me.RLayerCb_0.UseVisualStyleBackColor = True
        '
        'RoutCB
        '
        Me.RoutCB.AutoSize = True
        Me.RoutCB.Location = New System.Drawing.Point(8, 18)
        Me.RoutCB.Name = "RoutCB"
        Me.RoutCB.Size = New System.Drawing.Size(114, 16)
        Me.RoutCB.TabIndex = 1
        Me.RoutCB.Text = "ルーターデータ入力"
        Me.RoutCB.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ParaPutBtn)
        Me.Panel4.Controls.Add(Me.ParaGetBtn)
        Me.Panel4.Controls.Add(Me.AllData_Del)
        Me.Panel4.Controls.Add(Me.CancelBtn)
        Me.Panel4.Controls.Add(Me.ExecBtn)
        Me.Panel4.Location = New System.Drawing.Point(473, 563)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(204, 37)
        Me.Panel4.TabIndex = 36
        '
        'ParaPutBtn
        '
        Me.ParaPutBtn.Location = New System.Drawing.Point(3, 130)
        Me.ParaPutBtn.Name = "ParaPutBtn"
        Me.ParaPutBtn.Size = New System.Drawing.Size(95, 23)
        Me.ParaPutBtn.TabIndex = 37
        Me.ParaPutBtn.Text = "パラメータ保存"
        Me.ParaPutBtn.UseVisualStyleBackColor = True
        Me.ParaPutBtn.Visible = False
        '
        'ParaGetBtn
        '
        Me.ParaGetBtn.Location = New System.Drawing.Point(3, 99)
        Me.ParaGetBtn.Name = "ParaGetBtn"
        Me.ParaGetBtn.Size = New System.Drawing.Size(95, 23)
        Me.ParaGetBtn.TabIndex = 36
        Me.ParaGetBtn.Text = "パラメータ読込"
        Me.ParaGetBtn.UseVisualStyleBackColor = True
        Me.ParaGetBtn.Visible = False
        '
        'AllData_Del
        '
        Me.AllData_Del.Location = New System.Drawing.Point(3, 68)
        Me.AllData_Del.Name = "AllData_Del"
        Me.AllData_Del.Size = New System.Drawing.Size(95, 23)
        Me.AllData_Del.TabIndex = 35
        Me.AllData_Del.Text = "全データ削除"
        Me.AllData_Del.UseVisualStyleBackColor = True
        Me.AllData_Del.Visible = False
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(104, 7)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(95, 23)
        Me.CancelBtn.TabIndex = 12
        Me.CancelBtn.Text = "閉じる"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'ExecBtn
        '
        Me.ExecBtn.Location = New System.Drawing.Point(3, 6)
        Me.ExecBtn.Name = "ExecBtn"
        Me.ExecBtn.Size = New System.Drawing.Size(95, 23)
        Me.ExecBtn.TabIndex = 11
        Me.ExecBtn.Text = "実　行"
        Me.ExecBtn.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MessageTxt, Me.Progress})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 609)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(688, 23)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 37
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MessageTxt
        '
        Me.MessageTxt.Name = "MessageTxt"
        Me.MessageTxt.Size = New System.Drawing.Size(58, 18)
        Me.MessageTxt.Text = "Message"
        '
        'Progress
        '
        Me.Progress.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(100, 17)
        Me.Progress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'ODBIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 632)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.RoutBox)
        Me.Controls.Add(Me.ProfileBox)
        Me.Controls.Add(Me.NetGb)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DrillBox)
        Me.Controls.Add(Me.LayerBox)
        Me.Controls.Add(Me.CompBox)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "ODBIn"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "ODB++入力"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.CompBox.ResumeLayout(False)
        Me.CompBox.PerformLayout()
        Me.LayerBox.ResumeLayout(False)
        Me.LayerBox.PerformLayout()
        Me.DrillBox.ResumeLayout(False)
        Me.DrillBox.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.NetGb.ResumeLayout(False)
        Me.NetGb.PerformLayout()
        Me.ProfileBox.ResumeLayout(False)
        Me.ProfileBox.PerformLayout()
        Me.RoutBox.ResumeLayout(False)
        Me.RoutBox.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
