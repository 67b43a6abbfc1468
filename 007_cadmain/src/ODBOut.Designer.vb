Partial Class ODBOut
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GeneralPanel = New System.Windows.Forms.Panel
        Me.ProfileCmb = New System.Windows.Forms.ComboBox
        Me.SpCoord = New System.Windows.Forms.TextBox
        Me.UnitCmb = New System.Windows.Forms.ComboBox
        Me.VersCmb = New System.Windows.Forms.ComboBox
        Me.StepName = New System.Windows.Forms.TextBox
        Me.PdctName = New System.Windows.Forms.TextBox
        Me.OutFld = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.NCSpBtn = New System.Windows.Forms.Button
        Me.BrdSpBtn = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FldRefBtn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.CompGB = New System.Windows.Forms.GroupBox
        Me.CompSPCmb = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CompPlnCmb = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CompCB = New System.Windows.Forms.CheckBox
        Me.LayerGB = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Layer_PJ_5 = New System.Windows.Forms.Label
        Me.Layer_PJ_4 = New System.Windows.Forms.Label
        Me.Layer_PJ_3 = New System.Windows.Forms.Label
        Me.Layer_PJ_2 = New System.Windows.Forms.Label
        Me.Layer_PJ_1 = New System.Windows.Forms.Label
        Me.Layer_PJ_0 = New System.Windows.Forms.Label
        Me.Layer_No_5 = New System.Windows.Forms.Label
        Me.Layer_No_4 = New System.Windows.Forms.Label
        Me.Layer_No_3 = New System.Windows.Forms.Label
        Me.Layer_No_2 = New System.Windows.Forms.Label
        Me.Layer_No_1 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Layer_No_0 = New System.Windows.Forms.Label
        Me.LayerAttr_5 = New System.Windows.Forms.Label
        Me.LayerAttr_4 = New System.Windows.Forms.Label
        Me.LayerAttr_3 = New System.Windows.Forms.Label
        Me.LayerAttr_2 = New System.Windows.Forms.Label
        Me.LayerAttr_1 = New System.Windows.Forms.Label
        Me.LayerAttr_0 = New System.Windows.Forms.Label
        Me.Layer_Name_5 = New System.Windows.Forms.Label
        Me.Layer_Name_4 = New System.Windows.Forms.Label
        Me.Layer_Name_3 = New System.Windows.Forms.Label
        Me.Layer_Name_2 = New System.Windows.Forms.Label
        Me.Layer_Name_1 = New System.Windows.Forms.Label
        Me.Layer_Name_0 = New System.Windows.Forms.Label
        Me.DelBtn = New System.Windows.Forms.Button
        Me.UpdBtn = New System.Windows.Forms.Button
        Me.AddBtn = New System.Windows.Forms.Button
        Me.LayerVS = New System.Windows.Forms.VScrollBar
        Me.LayerCcb_5 = New System.Windows.Forms.CheckBox
        Me.LayerCcb_4 = New System.Windows.Forms.CheckBox
        Me.LayerCcb_3 = New System.Windows.Forms.CheckBox
        Me.LayerCcb_2 = New System.Windows.Forms.CheckBox
        Me.LayerCcb_1 = New System.Windows.Forms.CheckBox
        Me.LayerCcb_0 = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.LayerCB = New System.Windows.Forms.CheckBox
        Me.LayerSetGB = New System.Windows.Forms.GroupBox
        Me.RTSE = New System.Windows.Forms.TextBox
        Me.RTLbl = New System.Windows.Forms.Label
        Me.SouName_3 = New System.Windows.Forms.Label
        Me.SouName_2 = New System.Windows.Forms.Label
        Me.SouName_1 = New System.Windows.Forms.Label
        Me.SouName_0 = New System.Windows.Forms.Label
        Me.LayerCancel = New System.Windows.Forms.Button
        Me.LayerOK = New System.Windows.Forms.Button
        Me.DelSouBtn = New System.Windows.Forms.Button
        Me.AddSouBtn = New System.Windows.Forms.Button
        Me.SouNameCmb = New System.Windows.Forms.ComboBox
        Me.SouVS = New System.Windows.Forms.VScrollBar
        Me.Label22 = New System.Windows.Forms.Label
        Me.PNCmb = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.LayerAttrCmb = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.LayerName = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.DrillGB = New System.Windows.Forms.GroupBox
        Me.Through_5 = New System.Windows.Forms.Label
        Me.Through_4 = New System.Windows.Forms.Label
        Me.Through_3 = New System.Windows.Forms.Label
        Me.Through_2 = New System.Windows.Forms.Label
        Me.Through_1 = New System.Windows.Forms.Label
        Me.Through_0 = New System.Windows.Forms.Label
        Me.DLayerVS = New System.Windows.Forms.VScrollBar
        Me.DLayerName_5 = New System.Windows.Forms.TextBox
        Me.DLayerCb_5 = New System.Windows.Forms.CheckBox
        Me.DLayerName_4 = New System.Windows.Forms.TextBox
        Me.DLayerCb_4 = New System.Windows.Forms.CheckBox
        Me.DLayerName_3 = New System.Windows.Forms.TextBox
        Me.DLayerCb_3 = New System.Windows.Forms.CheckBox
        Me.DLayerName_2 = New System.Windows.Forms.TextBox
        Me.DLayerCb_2 = New System.Windows.Forms.CheckBox
        Me.DLayerName_1 = New System.Windows.Forms.TextBox
        Me.DLayerCb_1 = New System.Windows.Forms.CheckBox
        Me.DLayerName_0 = New System.Windows.Forms.TextBox
        Me.DLayerCb_0 = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.DrillCB = New System.Windows.Forms.CheckBox
        Me.RoutGB = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.RoutLayer = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.RoutCmb = New System.Windows.Forms.ComboBox
        Me.RoutCB = New System.Windows.Forms.CheckBox
        Me.ExecBtn = New System.Windows.Forms.Button
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.ParaGetBtn = New System.Windows.Forms.Button
        Me.ParaPutBtn = New System.Windows.Forms.Button
        Me.NetGB = New System.Windows.Forms.GroupBox
        Me.NetCB = New System.Windows.Forms.CheckBox
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.ParaInitBtn = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressPnl = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Progress = New System.Windows.Forms.ProgressBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GeneralPanel.SuspendLayout()
        Me.CompGB.SuspendLayout()
        Me.LayerGB.SuspendLayout()
        Me.LayerSetGB.SuspendLayout()
        Me.DrillGB.SuspendLayout()
        Me.RoutGB.SuspendLayout()
        Me.NetGB.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ProgressPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'GeneralPanel
        '
        Me.GeneralPanel.Controls.Add(Me.ProfileCmb)
        Me.GeneralPanel.Controls.Add(Me.SpCoord)
        Me.GeneralPanel.Controls.Add(Me.UnitCmb)
        Me.GeneralPanel.Controls.Add(Me.VersCmb)
        Me.GeneralPanel.Controls.Add(Me.StepName)
        Me.GeneralPanel.Controls.Add(Me.PdctName)
        Me.GeneralPanel.Controls.Add(Me.OutFld)
        Me.GeneralPanel.Controls.Add(Me.Label7)
        Me.GeneralPanel.Controls.Add(Me.NCSpBtn)
        Me.GeneralPanel.Controls.Add(Me.BrdSpBtn)
        Me.GeneralPanel.Controls.Add(Me.Label6)
        Me.GeneralPanel.Controls.Add(Me.Label5)
        Me.GeneralPanel.Controls.Add(Me.Label4)
        Me.GeneralPanel.Controls.Add(Me.Label3)
        Me.GeneralPanel.Controls.Add(Me.Label2)
        Me.GeneralPanel.Controls.Add(Me.FldRefBtn)
        Me.GeneralPanel.Controls.Add(Me.Label1)
        Me.GeneralPanel.Location = New System.Drawing.Point(12, 12)
        Me.GeneralPanel.Name = "GeneralPanel"
        Me.GeneralPanel.Size = New System.Drawing.Size(514, 181)
        Me.GeneralPanel.TabIndex = 0
        '
        'ProfileCmb
        '
        Me.ProfileCmb.FormattingEnabled = True
        Me.ProfileCmb.Location = New System.Drawing.Point(89, 149)
        Me.ProfileCmb.Name = "ProfileCmb"
        Me.ProfileCmb.Size = New System.Drawing.Size(175, 20)
        Me.ProfileCmb.TabIndex = 25
        Me.ProfileCmb.Visible = False
        '
        'SpCoord
        '
        Me.SpCoord.Location = New System.Drawing.Point(89, 118)
        Me.SpCoord.Name = "SpCoord"
        Me.SpCoord.Size = New System.Drawing.Size(147, 19)
        Me.SpCoord.TabIndex = 24
        '
        'UnitCmb
        '
        Me.UnitCmb.FormattingEnabled = True
        Me.UnitCmb.Location = New System.Drawing.Point(202, 89)
        Me.UnitCmb.Name = "UnitCmb"
        Me.UnitCmb.Size = New System.Drawing.Size(62, 20)
        Me.UnitCmb.TabIndex = 23
        '
        'VersCmb
        '
        Me.VersCmb.FormattingEnabled = True
        Me.VersCmb.Location = New System.Drawing.Point(91, 89)
        Me.VersCmb.Name = "VersCmb"
        Me.VersCmb.Size = New System.Drawing.Size(54, 20)
        Me.VersCmb.TabIndex = 22
        '
        'StepName
        '
        Me.StepName.Location = New System.Drawing.Point(91, 59)
        Me.StepName.MaxLength = 64
        Me.StepName.Name = "StepName"
        Me.StepName.Size = New System.Drawing.Size(359, 19)
        Me.StepName.TabIndex = 21
        '
        'PdctName
        '
        Me.PdctName.Location = New System.Drawing.Point(91, 34)
        Me.PdctName.MaxLength = 64
        Me.PdctName.Name = "PdctName"
        Me.PdctName.Size = New System.Drawing.Size(359, 19)
        Me.PdctName.TabIndex = 20
        '
        'OutFld
        '
        Me.OutFld.Location = New System.Drawing.Point(91, 9)
        Me.OutFld.MaxLength = 256
        Me.OutFld.Name = "OutFld"
        Me.OutFld.Size = New System.Drawing.Size(359, 19)
        Me.OutFld.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(2, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "基板外形データ"
        Me.Label7.Visible = False
        '
        'NCSpBtn
        '
        Me.NCSpBtn.Location = New System.Drawing.Point(389, 116)
        Me.NCSpBtn.Name = "NCSpBtn"
        Me.NCSpBtn.Size = New System.Drawing.Size(115, 23)
        Me.NCSpBtn.TabIndex = 16
        Me.NCSpBtn.Text = "NC基準点設定"
        Me.NCSpBtn.UseVisualStyleBackColor = True
        '
        'BrdSpBtn
        '
        Me.BrdSpBtn.Location = New System.Drawing.Point(244, 116)
        Me.BrdSpBtn.Name = "BrdSpBtn"
        Me.BrdSpBtn.Size = New System.Drawing.Size(135, 23)
        Me.BrdSpBtn.TabIndex = 15
        Me.BrdSpBtn.Text = "基板基準点設定"
        Me.BrdSpBtn.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(32, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "基準座標"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(167, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "単位"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "バージョン"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ステップ名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "プロダクト名"
        '
        'FldRefBtn
        '
        Me.FldRefBtn.Location = New System.Drawing.Point(454, 7)
        Me.FldRefBtn.Name = "FldRefBtn"
        Me.FldRefBtn.Size = New System.Drawing.Size(50, 23)
        Me.FldRefBtn.TabIndex = 2
        Me.FldRefBtn.Text = "参照"
        Me.FldRefBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力フォルダ"
        '
        'CompGB
        '
        Me.CompGB.Controls.Add(Me.CompSPCmb)
        Me.CompGB.Controls.Add(Me.Label9)
        Me.CompGB.Controls.Add(Me.CompPlnCmb)
        Me.CompGB.Controls.Add(Me.Label8)
        Me.CompGB.Controls.Add(Me.CompCB)
        Me.CompGB.Location = New System.Drawing.Point(532, 5)
        Me.CompGB.Name = "CompGB"
        Me.CompGB.Size = New System.Drawing.Size(256, 88)
        Me.CompGB.TabIndex = 2
        Me.CompGB.TabStop = False
        '
        'CompSPCmb
        '
        Me.CompSPCmb.FormattingEnabled = True
        Me.CompSPCmb.Location = New System.Drawing.Point(117, 52)
        Me.CompSPCmb.Name = "CompSPCmb"
        Me.CompSPCmb.Size = New System.Drawing.Size(133, 20)
        Me.CompSPCmb.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(115, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "座標種別"
        '
        'CompPlnCmb
        '
        Me.CompPlnCmb.FormattingEnabled = True
        Me.CompPlnCmb.Items.AddRange(New Object() {"両面", "表面", "裏面"})
        Me.CompPlnCmb.Location = New System.Drawing.Point(12, 52)
        Me.CompPlnCmb.Name = "CompPlnCmb"
        Me.CompPlnCmb.Size = New System.Drawing.Size(99, 20)
        Me.CompPlnCmb.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "出力面"
        '
        'CompCB
        '
        Me.CompCB.AutoSize = True
        Me.CompCB.Location = New System.Drawing.Point(12, 15)
        Me.CompCB.Name = "CompCB"
        Me.CompCB.Size = New System.Drawing.Size(100, 16)
        Me.CompCB.TabIndex = 29
        Me.CompCB.Text = "部品データ出力"
        Me.CompCB.UseVisualStyleBackColor = True
        '
        'LayerGB
        '
        Me.LayerGB.Controls.Add(Me.Label29)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_5)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_4)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_3)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_2)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_1)
        Me.LayerGB.Controls.Add(Me.Layer_PJ_0)
        Me.LayerGB.Controls.Add(Me.Layer_No_5)
        Me.LayerGB.Controls.Add(Me.Layer_No_4)
        Me.LayerGB.Controls.Add(Me.Layer_No_3)
        Me.LayerGB.Controls.Add(Me.Layer_No_2)
        Me.LayerGB.Controls.Add(Me.Layer_No_1)
        Me.LayerGB.Controls.Add(Me.Label21)
        Me.LayerGB.Controls.Add(Me.Layer_No_0)
        Me.LayerGB.Controls.Add(Me.LayerAttr_5)
        Me.LayerGB.Controls.Add(Me.LayerAttr_4)
        Me.LayerGB.Controls.Add(Me.LayerAttr_3)
        Me.LayerGB.Controls.Add(Me.LayerAttr_2)
        Me.LayerGB.Controls.Add(Me.LayerAttr_1)
        Me.LayerGB.Controls.Add(Me.LayerAttr_0)
        Me.LayerGB.Controls.Add(Me.Layer_Name_5)
        Me.LayerGB.Controls.Add(Me.Layer_Name_4)
        Me.LayerGB.Controls.Add(Me.Layer_Name_3)
        Me.LayerGB.Controls.Add(Me.Layer_Name_2)
        Me.LayerGB.Controls.Add(Me.Layer_Name_1)
        Me.LayerGB.Controls.Add(Me.Layer_Name_0)
        Me.LayerGB.Controls.Add(Me.DelBtn)
        Me.LayerGB.Controls.Add(Me.UpdBtn)
        Me.LayerGB.Controls.Add(Me.AddBtn)
        Me.LayerGB.Controls.Add(Me.LayerVS)
        Me.LayerGB.Controls.Add(Me.LayerCcb_5)
        Me.LayerGB.Controls.Add(Me.LayerCcb_4)
        Me.LayerGB.Controls.Add(Me.LayerCcb_3)
        Me.LayerGB.Controls.Add(Me.LayerCcb_2)
        Me.LayerGB.Controls.Add(Me.LayerCcb_1)
        Me.LayerGB.Controls.Add(Me.LayerCcb_0)
        Me.LayerGB.Controls.Add(Me.Label12)
        Me.LayerGB.Controls.Add(Me.Label11)
        Me.LayerGB.Controls.Add(Me.Label10)
        Me.LayerGB.Controls.Add(Me.LayerCB)
        Me.LayerGB.Location = New System.Drawing.Point(12, 199)
        Me.LayerGB.Name = "LayerGB"
        Me.LayerGB.Size = New System.Drawing.Size(547, 197)
        Me.LayerGB.TabIndex = 3
        Me.LayerGB.TabStop = False
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(430, 34)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 29)
        Me.Label29.TabIndex = 107
        Me.Label29.Text = "ポジ/ネガ"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Layer_PJ_5
        '
        Me.Layer_PJ_5.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_5.Location = New System.Drawing.Point(432, 163)
        Me.Layer_PJ_5.Name = "Layer_PJ_5"
        Me.Layer_PJ_5.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_5.TabIndex = 106
        Me.Layer_PJ_5.Tag = "5"
        Me.Layer_PJ_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_PJ_4
        '
        Me.Layer_PJ_4.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_4.Location = New System.Drawing.Point(432, 143)
        Me.Layer_PJ_4.Name = "Layer_PJ_4"
        Me.Layer_PJ_4.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_4.TabIndex = 105
        Me.Layer_PJ_4.Tag = "4"
        Me.Layer_PJ_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_PJ_3
        '
        Me.Layer_PJ_3.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_3.Location = New System.Drawing.Point(432, 123)
        Me.Layer_PJ_3.Name = "Layer_PJ_3"
        Me.Layer_PJ_3.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_3.TabIndex = 104
        Me.Layer_PJ_3.Tag = "3"
        Me.Layer_PJ_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_PJ_2
        '
        Me.Layer_PJ_2.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_2.Location = New System.Drawing.Point(432, 103)
        Me.Layer_PJ_2.Name = "Layer_PJ_2"
        Me.Layer_PJ_2.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_2.TabIndex = 103
        Me.Layer_PJ_2.Tag = "2"
        Me.Layer_PJ_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_PJ_1
        '
        Me.Layer_PJ_1.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_1.Location = New System.Drawing.Point(432, 83)
        Me.Layer_PJ_1.Name = "Layer_PJ_1"
        Me.Layer_PJ_1.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_1.TabIndex = 102
        Me.Layer_PJ_1.Tag = "1"
        Me.Layer_PJ_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_PJ_0
        '
        Me.Layer_PJ_0.BackColor = System.Drawing.Color.White
        Me.Layer_PJ_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_PJ_0.Location = New System.Drawing.Point(432, 63)
        Me.Layer_PJ_0.Name = "Layer_PJ_0"
        Me.Layer_PJ_0.Size = New System.Drawing.Size(36, 19)
        Me.Layer_PJ_0.TabIndex = 101
        Me.Layer_PJ_0.Tag = "0"
        Me.Layer_PJ_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Layer_No_5
        '
        Me.Layer_No_5.BackColor = System.Drawing.Color.White
        Me.Layer_No_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_5.Location = New System.Drawing.Point(341, 163)
        Me.Layer_No_5.Name = "Layer_No_5"
        Me.Layer_No_5.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_5.TabIndex = 100
        Me.Layer_No_5.Tag = "5"
        Me.Layer_No_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_No_4
        '
        Me.Layer_No_4.BackColor = System.Drawing.Color.White
        Me.Layer_No_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_4.Location = New System.Drawing.Point(341, 143)
        Me.Layer_No_4.Name = "Layer_No_4"
        Me.Layer_No_4.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_4.TabIndex = 99
        Me.Layer_No_4.Tag = "4"
        Me.Layer_No_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_No_3
        '
        Me.Layer_No_3.BackColor = System.Drawing.Color.White
        Me.Layer_No_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_3.Location = New System.Drawing.Point(341, 123)
        Me.Layer_No_3.Name = "Layer_No_3"
        Me.Layer_No_3.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_3.TabIndex = 98
        Me.Layer_No_3.Tag = "3"
        Me.Layer_No_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_No_2
        '
        Me.Layer_No_2.BackColor = System.Drawing.Color.White
        Me.Layer_No_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_2.Location = New System.Drawing.Point(341, 103)
        Me.Layer_No_2.Name = "Layer_No_2"
        Me.Layer_No_2.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_2.TabIndex = 97
        Me.Layer_No_2.Tag = "2"
        Me.Layer_No_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_No_1
        '
        Me.Layer_No_1.BackColor = System.Drawing.Color.White
        Me.Layer_No_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_1.Location = New System.Drawing.Point(341, 83)
        Me.Layer_No_1.Name = "Layer_No_1"
        Me.Layer_No_1.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_1.TabIndex = 96
        Me.Layer_No_1.Tag = "1"
        Me.Layer_No_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(344, 46)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 17)
        Me.Label21.TabIndex = 95
        Me.Label21.Text = "層番号"
        '
        'Layer_No_0
        '
        Me.Layer_No_0.BackColor = System.Drawing.Color.White
        Me.Layer_No_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_No_0.Location = New System.Drawing.Point(341, 63)
        Me.Layer_No_0.Name = "Layer_No_0"
        Me.Layer_No_0.Size = New System.Drawing.Size(89, 19)
        Me.Layer_No_0.TabIndex = 94
        Me.Layer_No_0.Tag = "0"
        Me.Layer_No_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayerAttr_5
        '
        Me.LayerAttr_5.BackColor = System.Drawing.Color.White
        Me.LayerAttr_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_5.Location = New System.Drawing.Point(218, 163)
        Me.LayerAttr_5.Name = "LayerAttr_5"
        Me.LayerAttr_5.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_5.TabIndex = 93
        Me.LayerAttr_5.Tag = "5"
        Me.LayerAttr_5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LayerAttr_4
        '
        Me.LayerAttr_4.BackColor = System.Drawing.Color.White
        Me.LayerAttr_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_4.Location = New System.Drawing.Point(218, 143)
        Me.LayerAttr_4.Name = "LayerAttr_4"
        Me.LayerAttr_4.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_4.TabIndex = 92
        Me.LayerAttr_4.Tag = "4"
        Me.LayerAttr_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayerAttr_3
        '
        Me.LayerAttr_3.BackColor = System.Drawing.Color.White
        Me.LayerAttr_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_3.Location = New System.Drawing.Point(218, 123)
        Me.LayerAttr_3.Name = "LayerAttr_3"
        Me.LayerAttr_3.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_3.TabIndex = 91
        Me.LayerAttr_3.Tag = "3"
        Me.LayerAttr_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayerAttr_2
        '
        Me.LayerAttr_2.BackColor = System.Drawing.Color.White
        Me.LayerAttr_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_2.Location = New System.Drawing.Point(218, 103)
        Me.LayerAttr_2.Name = "LayerAttr_2"
        Me.LayerAttr_2.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_2.TabIndex = 90
        Me.LayerAttr_2.Tag = "2"
        Me.LayerAttr_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayerAttr_1
        '
        Me.LayerAttr_1.BackColor = System.Drawing.Color.White
        Me.LayerAttr_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_1.Location = New System.Drawing.Point(218, 83)
        Me.LayerAttr_1.Name = "LayerAttr_1"
        Me.LayerAttr_1.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_1.TabIndex = 89
        Me.LayerAttr_1.Tag = "1"
        Me.LayerAttr_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayerAttr_0
        '
        Me.LayerAttr_0.BackColor = System.Drawing.Color.White
        Me.LayerAttr_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayerAttr_0.Location = New System.Drawing.Point(218, 63)
        Me.LayerAttr_0.Name = "LayerAttr_0"
        Me.LayerAttr_0.Size = New System.Drawing.Size(121, 19)
        Me.LayerAttr_0.TabIndex = 88
        Me.LayerAttr_0.Tag = "0"
        Me.LayerAttr_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_5
        '
        Me.Layer_Name_5.BackColor = System.Drawing.Color.White
        Me.Layer_Name_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_5.Location = New System.Drawing.Point(48, 163)
        Me.Layer_Name_5.Name = "Layer_Name_5"
        Me.Layer_Name_5.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_5.TabIndex = 87
        Me.Layer_Name_5.Tag = "5"
        Me.Layer_Name_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_4
        '
        Me.Layer_Name_4.BackColor = System.Drawing.Color.White
        Me.Layer_Name_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_4.Location = New System.Drawing.Point(48, 143)
        Me.Layer_Name_4.Name = "Layer_Name_4"
        Me.Layer_Name_4.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_4.TabIndex = 86
        Me.Layer_Name_4.Tag = "4"
        Me.Layer_Name_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_3
        '
        Me.Layer_Name_3.BackColor = System.Drawing.Color.White
        Me.Layer_Name_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_3.Location = New System.Drawing.Point(48, 123)
        Me.Layer_Name_3.Name = "Layer_Name_3"
        Me.Layer_Name_3.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_3.TabIndex = 85
        Me.Layer_Name_3.Tag = "3"
        Me.Layer_Name_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_2
        '
        Me.Layer_Name_2.BackColor = System.Drawing.Color.White
        Me.Layer_Name_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_2.Location = New System.Drawing.Point(48, 103)
        Me.Layer_Name_2.Name = "Layer_Name_2"
        Me.Layer_Name_2.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_2.TabIndex = 84
        Me.Layer_Name_2.Tag = "2"
        Me.Layer_Name_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_1
        '
        Me.Layer_Name_1.BackColor = System.Drawing.Color.White
        Me.Layer_Name_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_1.Location = New System.Drawing.Point(48, 83)
        Me.Layer_Name_1.Name = "Layer_Name_1"
        Me.Layer_Name_1.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_1.TabIndex = 83
        Me.Layer_Name_1.Tag = "1"
        Me.Layer_Name_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Layer_Name_0
        '
        Me.Layer_Name_0.BackColor = System.Drawing.Color.White
        Me.Layer_Name_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Layer_Name_0.Location = New System.Drawing.Point(48, 63)
        Me.Layer_Name_0.Name = "Layer_Name_0"
        Me.Layer_Name_0.Size = New System.Drawing.Size(168, 19)
        Me.Layer_Name_0.TabIndex = 82
        Me.Layer_Name_0.Tag = "0"
        Me.Layer_Name_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DelBtn
        '
        Me.DelBtn.Location = New System.Drawing.Point(491, 123)
        Me.DelBtn.Name = "DelBtn"
        Me.DelBtn.Size = New System.Drawing.Size(48, 23)
        Me.DelBtn.TabIndex = 81
        Me.DelBtn.Text = "削除"
        Me.DelBtn.UseVisualStyleBackColor = True
        '
        'UpdBtn
        '
        Me.UpdBtn.Location = New System.Drawing.Point(491, 93)
        Me.UpdBtn.Name = "UpdBtn"
        Me.UpdBtn.Size = New System.Drawing.Size(48, 23)
        Me.UpdBtn.TabIndex = 80
        Me.UpdBtn.Text = "更新"
        Me.UpdBtn.UseVisualStyleBackColor = True
        '
        'AddBtn
        '
        Me.AddBtn.Location = New System.Drawing.Point(491, 63)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(48, 23)
        Me.AddBtn.TabIndex = 79
        Me.AddBtn.Text = "追加"
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'LayerVS
        '
        Me.LayerVS.LargeChange = 1
        Me.LayerVS.Location = New System.Drawing.Point(471, 61)
        Me.LayerVS.Name = "LayerVS"
        Me.LayerVS.Size = New System.Drawing.Size(17, 121)
        Me.LayerVS.TabIndex = 66
        '
        'LayerCcb_5
        '
        Me.LayerCcb_5.AutoSize = True
        Me.LayerCcb_5.Location = New System.Drawing.Point(26, 166)
        Me.LayerCcb_5.Name = "LayerCcb_5"
        Me.LayerCcb_5.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_5.TabIndex = 61
        Me.LayerCcb_5.Tag = "5"
        Me.LayerCcb_5.UseVisualStyleBackColor = True
        '
        'LayerCcb_4
        '
        Me.LayerCcb_4.AutoSize = True
        Me.LayerCcb_4.Location = New System.Drawing.Point(26, 146)
        Me.LayerCcb_4.Name = "LayerCcb_4"
        Me.LayerCcb_4.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_4.TabIndex = 56
        Me.LayerCcb_4.Tag = "4"
        Me.LayerCcb_4.UseVisualStyleBackColor = True
        '
        'LayerCcb_3
        '
        Me.LayerCcb_3.AutoSize = True
        Me.LayerCcb_3.Location = New System.Drawing.Point(26, 126)
        Me.LayerCcb_3.Name = "LayerCcb_3"
        Me.LayerCcb_3.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_3.TabIndex = 51
        Me.LayerCcb_3.Tag = "3"
        Me.LayerCcb_3.UseVisualStyleBackColor = True
        '
        'LayerCcb_2
        '
        Me.LayerCcb_2.AutoSize = True
        Me.LayerCcb_2.Location = New System.Drawing.Point(26, 106)
        Me.LayerCcb_2.Name = "LayerCcb_2"
        Me.LayerCcb_2.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_2.TabIndex = 46
        Me.LayerCcb_2.Tag = "2"
        Me.LayerCcb_2.UseVisualStyleBackColor = True
        '
        'LayerCcb_1
        '
        Me.LayerCcb_1.AutoSize = True
        Me.LayerCcb_1.Location = New System.Drawing.Point(26, 86)
        Me.LayerCcb_1.Name = "LayerCcb_1"
        Me.LayerCcb_1.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_1.TabIndex = 41
        Me.LayerCcb_1.Tag = "1"
        Me.LayerCcb_1.UseVisualStyleBackColor = True
        '
        'LayerCcb_0
        '
        Me.LayerCcb_0.AutoSize = True
        Me.LayerCcb_0.Location = New System.Drawing.Point(26, 66)
        Me.LayerCcb_0.Name = "LayerCcb_0"
        Me.LayerCcb_0.Size = New System.Drawing.Size(15, 14)
        Me.LayerCcb_0.TabIndex = 36
        Me.LayerCcb_0.Tag = "0"
        Me.LayerCcb_0.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(221, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 12)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Layer属性"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(50, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 12)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Layer名"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "出力"
        '
        'LayerCB
        '
        Me.LayerCB.AutoSize = True
        Me.LayerCB.Location = New System.Drawing.Point(10, 18)
        Me.LayerCB.Name = "LayerCB"
        Me.LayerCB.Size = New System.Drawing.Size(104, 16)
        Me.LayerCB.TabIndex = 30
        Me.LayerCB.Text = "Layerデータ出力"
        Me.LayerCB.UseVisualStyleBackColor = True
        '
        'LayerSetGB
        '
        Me.LayerSetGB.Controls.Add(Me.RTSE)
        Me.LayerSetGB.Controls.Add(Me.RTLbl)
        Me.LayerSetGB.Controls.Add(Me.SouName_3)
        Me.LayerSetGB.Controls.Add(Me.SouName_2)
        Me.LayerSetGB.Controls.Add(Me.SouName_1)
        Me.LayerSetGB.Controls.Add(Me.SouName_0)
        Me.LayerSetGB.Controls.Add(Me.LayerCancel)
        Me.LayerSetGB.Controls.Add(Me.LayerOK)
        Me.LayerSetGB.Controls.Add(Me.DelSouBtn)
        Me.LayerSetGB.Controls.Add(Me.AddSouBtn)
        Me.LayerSetGB.Controls.Add(Me.SouNameCmb)
        Me.LayerSetGB.Controls.Add(Me.SouVS)
        Me.LayerSetGB.Controls.Add(Me.Label22)
        Me.LayerSetGB.Controls.Add(Me.PNCmb)
        Me.LayerSetGB.Controls.Add(Me.Label20)
        Me.LayerSetGB.Controls.Add(Me.LayerAttrCmb)
        Me.LayerSetGB.Controls.Add(Me.Label19)
        Me.LayerSetGB.Controls.Add(Me.LayerName)
        Me.LayerSetGB.Controls.Add(Me.Label18)
        Me.LayerSetGB.Location = New System.Drawing.Point(21, 402)
        Me.LayerSetGB.Name = "LayerSetGB"
        Me.LayerSetGB.Size = New System.Drawing.Size(370, 195)
        Me.LayerSetGB.TabIndex = 10
        Me.LayerSetGB.TabStop = False
        Me.LayerSetGB.Text = "Layer設定"
        Me.LayerSetGB.Visible = False
        '
        'RTSE
        '
        Me.RTSE.Location = New System.Drawing.Point(66, 162)
        Me.RTSE.Name = "RTSE"
        Me.RTSE.Size = New System.Drawing.Size(70, 19)
        Me.RTSE.TabIndex = 67
        Me.RTSE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RTLbl
        '
        Me.RTLbl.AutoSize = True
        Me.RTLbl.Location = New System.Drawing.Point(19, 169)
        Me.RTLbl.Name = "RTLbl"
        Me.RTLbl.Size = New System.Drawing.Size(41, 12)
        Me.RTLbl.TabIndex = 66
        Me.RTLbl.Text = "層範囲"
        '
        'SouName_3
        '
        Me.SouName_3.BackColor = System.Drawing.Color.White
        Me.SouName_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_3.Location = New System.Drawing.Point(66, 136)
        Me.SouName_3.Name = "SouName_3"
        Me.SouName_3.Size = New System.Drawing.Size(203, 20)
        Me.SouName_3.TabIndex = 65
        Me.SouName_3.Tag = "3"
        '
        'SouName_2
        '
        Me.SouName_2.BackColor = System.Drawing.Color.White
        Me.SouName_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_2.Location = New System.Drawing.Point(66, 116)
        Me.SouName_2.Name = "SouName_2"
        Me.SouName_2.Size = New System.Drawing.Size(203, 20)
        Me.SouName_2.TabIndex = 64
        Me.SouName_2.Tag = "2"
        '
        'SouName_1
        '
        Me.SouName_1.BackColor = System.Drawing.Color.White
        Me.SouName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_1.Location = New System.Drawing.Point(66, 93)
        Me.SouName_1.Name = "SouName_1"
        Me.SouName_1.Size = New System.Drawing.Size(203, 20)
        Me.SouName_1.TabIndex = 63
        Me.SouName_1.Tag = "1"
        '
        'SouName_0
        '
        Me.SouName_0.BackColor = System.Drawing.Color.White
        Me.SouName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SouName_0.Location = New System.Drawing.Point(66, 73)
        Me.SouName_0.Name = "SouName_0"
        Me.SouName_0.Size = New System.Drawing.Size(203, 20)
        Me.SouName_0.TabIndex = 62
        Me.SouName_0.Tag = "0"
        '
        'LayerCancel
        '
        Me.LayerCancel.Location = New System.Drawing.Point(308, 18)
        Me.LayerCancel.Name = "LayerCancel"
        Me.LayerCancel.Size = New System.Drawing.Size(51, 23)
        Me.LayerCancel.TabIndex = 57
        Me.LayerCancel.Text = "取消"
        Me.LayerCancel.UseVisualStyleBackColor = True
        '
        'LayerOK
        '
        Me.LayerOK.Location = New System.Drawing.Point(255, 18)
        Me.LayerOK.Name = "LayerOK"
        Me.LayerOK.Size = New System.Drawing.Size(48, 23)
        Me.LayerOK.TabIndex = 56
        Me.LayerOK.Text = "設定"
        Me.LayerOK.UseVisualStyleBackColor = True
        '
        'DelSouBtn
        '
        Me.DelSouBtn.Location = New System.Drawing.Point(294, 113)
        Me.DelSouBtn.Name = "DelSouBtn"
        Me.DelSouBtn.Size = New System.Drawing.Size(49, 23)
        Me.DelSouBtn.TabIndex = 55
        Me.DelSouBtn.Text = "削除"
        Me.DelSouBtn.UseVisualStyleBackColor = True
        '
        'AddSouBtn
        '
        Me.AddSouBtn.Location = New System.Drawing.Point(294, 84)
        Me.AddSouBtn.Name = "AddSouBtn"
        Me.AddSouBtn.Size = New System.Drawing.Size(49, 23)
        Me.AddSouBtn.TabIndex = 54
        Me.AddSouBtn.Text = "追加"
        Me.AddSouBtn.UseVisualStyleBackColor = True
        '
        'SouNameCmb
        '
        Me.SouNameCmb.FormattingEnabled = True
        Me.SouNameCmb.Location = New System.Drawing.Point(142, 162)
        Me.SouNameCmb.Name = "SouNameCmb"
        Me.SouNameCmb.Size = New System.Drawing.Size(203, 20)
        Me.SouNameCmb.TabIndex = 53
        Me.SouNameCmb.Visible = False
        '
        'SouVS
        '
        Me.SouVS.LargeChange = 1
        Me.SouVS.Location = New System.Drawing.Point(272, 83)
        Me.SouVS.Name = "SouVS"
        Me.SouVS.Size = New System.Drawing.Size(19, 83)
        Me.SouVS.TabIndex = 43
        Me.SouVS.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(19, 81)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 12)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "層名称"
        '
        'PNCmb
        '
        Me.PNCmb.FormattingEnabled = True
        Me.PNCmb.Location = New System.Drawing.Point(308, 52)
        Me.PNCmb.Name = "PNCmb"
        Me.PNCmb.Size = New System.Drawing.Size(51, 20)
        Me.PNCmb.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(246, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 12)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "ポジ／ネガ"
        '
        'LayerAttrCmb
        '
        Me.LayerAttrCmb.FormattingEnabled = True
        Me.LayerAttrCmb.Items.AddRange(New Object() {"SIGNAL", "POWER_GROUND", "SOLDER_MASK", "SOLDER_PASTE", "SILK_SCREEN", "DOCUMENT"})
        Me.LayerAttrCmb.Location = New System.Drawing.Point(66, 46)
        Me.LayerAttrCmb.Name = "LayerAttrCmb"
        Me.LayerAttrCmb.Size = New System.Drawing.Size(121, 20)
        Me.LayerAttrCmb.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 12)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Layer属性"
        '
        'LayerName
        '
        Me.LayerName.Location = New System.Drawing.Point(66, 21)
        Me.LayerName.Name = "LayerName"
        Me.LayerName.Size = New System.Drawing.Size(183, 19)
        Me.LayerName.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(15, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Layer名"
        '
        'DrillGB
        '
        Me.DrillGB.Controls.Add(Me.Through_5)
        Me.DrillGB.Controls.Add(Me.Through_4)
        Me.DrillGB.Controls.Add(Me.Through_3)
        Me.DrillGB.Controls.Add(Me.Through_2)
        Me.DrillGB.Controls.Add(Me.Through_1)
        Me.DrillGB.Controls.Add(Me.Through_0)
        Me.DrillGB.Controls.Add(Me.DLayerVS)
        Me.DrillGB.Controls.Add(Me.DLayerName_5)
        Me.DrillGB.Controls.Add(Me.DLayerCb_5)
        Me.DrillGB.Controls.Add(Me.DLayerName_4)
        Me.DrillGB.Controls.Add(Me.DLayerCb_4)
        Me.DrillGB.Controls.Add(Me.DLayerName_3)
        Me.DrillGB.Controls.Add(Me.DLayerCb_3)
        Me.DrillGB.Controls.Add(Me.DLayerName_2)
        Me.DrillGB.Controls.Add(Me.DLayerCb_2)
        Me.DrillGB.Controls.Add(Me.DLayerName_1)
        Me.DrillGB.Controls.Add(Me.DLayerCb_1)
        Me.DrillGB.Controls.Add(Me.DLayerName_0)
        Me.DrillGB.Controls.Add(Me.DLayerCb_0)
        Me.DrillGB.Controls.Add(Me.Label15)
        Me.DrillGB.Controls.Add(Me.Label14)
        Me.DrillGB.Controls.Add(Me.Label13)
        Me.DrillGB.Controls.Add(Me.DrillCB)
        Me.DrillGB.Location = New System.Drawing.Point(565, 199)
        Me.DrillGB.Name = "DrillGB"
        Me.DrillGB.Size = New System.Drawing.Size(339, 197)
        Me.DrillGB.TabIndex = 4
        Me.DrillGB.TabStop = False
        '
        'Through_5
        '
        Me.Through_5.BackColor = System.Drawing.Color.White
        Me.Through_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_5.Location = New System.Drawing.Point(258, 157)
        Me.Through_5.Name = "Through_5"
        Me.Through_5.Size = New System.Drawing.Size(56, 19)
        Me.Through_5.TabIndex = 96
        Me.Through_5.Tag = "5"
        Me.Through_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Through_4
        '
        Me.Through_4.BackColor = System.Drawing.Color.White
        Me.Through_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_4.Location = New System.Drawing.Point(258, 138)
        Me.Through_4.Name = "Through_4"
        Me.Through_4.Size = New System.Drawing.Size(56, 19)
        Me.Through_4.TabIndex = 95
        Me.Through_4.Tag = "4"
        Me.Through_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Through_3
        '
        Me.Through_3.BackColor = System.Drawing.Color.White
        Me.Through_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_3.Location = New System.Drawing.Point(258, 118)
        Me.Through_3.Name = "Through_3"
        Me.Through_3.Size = New System.Drawing.Size(56, 19)
        Me.Through_3.TabIndex = 94
        Me.Through_3.Tag = "3"
        Me.Through_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Through_2
        '
        Me.Through_2.BackColor = System.Drawing.Color.White
        Me.Through_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_2.Location = New System.Drawing.Point(258, 98)
        Me.Through_2.Name = "Through_2"
        Me.Through_2.Size = New System.Drawing.Size(56, 19)
        Me.Through_2.TabIndex = 93
        Me.Through_2.Tag = "2"
        Me.Through_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Through_1
        '
        Me.Through_1.BackColor = System.Drawing.Color.White
        Me.Through_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_1.Location = New System.Drawing.Point(258, 78)
        Me.Through_1.Name = "Through_1"
        Me.Through_1.Size = New System.Drawing.Size(56, 19)
        Me.Through_1.TabIndex = 92
        Me.Through_1.Tag = "1"
        Me.Through_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Through_0
        '
        Me.Through_0.BackColor = System.Drawing.Color.White
        Me.Through_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Through_0.Location = New System.Drawing.Point(258, 58)
        Me.Through_0.Name = "Through_0"
        Me.Through_0.Size = New System.Drawing.Size(56, 19)
        Me.Through_0.TabIndex = 91
        Me.Through_0.Tag = "0"
        Me.Through_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DLayerVS
        '
        Me.DLayerVS.LargeChange = 1
        Me.DLayerVS.Location = New System.Drawing.Point(317, 58)
        Me.DLayerVS.Name = "DLayerVS"
        Me.DLayerVS.Size = New System.Drawing.Size(17, 119)
        Me.DLayerVS.TabIndex = 90
        '
        'DLayerName_5
        '
        Me.DLayerName_5.Location = New System.Drawing.Point(48, 158)
        Me.DLayerName_5.Name = "DLayerName_5"
        Me.DLayerName_5.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_5.TabIndex = 88
        Me.DLayerName_5.Tag = "5"
        '
        'DLayerCb_5
        '
        Me.DLayerCb_5.AutoSize = True
        Me.DLayerCb_5.Location = New System.Drawing.Point(26, 162)
        Me.DLayerCb_5.Name = "DLayerCb_5"
        Me.DLayerCb_5.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_5.TabIndex = 87
        Me.DLayerCb_5.Tag = "5"
        Me.DLayerCb_5.UseVisualStyleBackColor = True
        '
        'DLayerName_4
        '
        Me.DLayerName_4.Location = New System.Drawing.Point(48, 138)
        Me.DLayerName_4.Name = "DLayerName_4"
        Me.DLayerName_4.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_4.TabIndex = 85
        Me.DLayerName_4.Tag = "4"
        '
        'DLayerCb_4
        '
        Me.DLayerCb_4.AutoSize = True
        Me.DLayerCb_4.Location = New System.Drawing.Point(27, 142)
        Me.DLayerCb_4.Name = "DLayerCb_4"
        Me.DLayerCb_4.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_4.TabIndex = 84
        Me.DLayerCb_4.Tag = "4"
        Me.DLayerCb_4.UseVisualStyleBackColor = True
        '
        'DLayerName_3
        '
        Me.DLayerName_3.Location = New System.Drawing.Point(48, 118)
        Me.DLayerName_3.Name = "DLayerName_3"
        Me.DLayerName_3.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_3.TabIndex = 82
        Me.DLayerName_3.Tag = "3"
        '
        'DLayerCb_3
        '
        Me.DLayerCb_3.AutoSize = True
        Me.DLayerCb_3.Location = New System.Drawing.Point(27, 122)
        Me.DLayerCb_3.Name = "DLayerCb_3"
        Me.DLayerCb_3.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_3.TabIndex = 81
        Me.DLayerCb_3.Tag = "3"
        Me.DLayerCb_3.UseVisualStyleBackColor = True
        '
        'DLayerName_2
        '
        Me.DLayerName_2.Location = New System.Drawing.Point(48, 98)
        Me.DLayerName_2.Name = "DLayerName_2"
        Me.DLayerName_2.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_2.TabIndex = 79
        Me.DLayerName_2.Tag = "2"
        '
        'DLayerCb_2
        '
        Me.DLayerCb_2.AutoSize = True
        Me.DLayerCb_2.Location = New System.Drawing.Point(27, 102)
        Me.DLayerCb_2.Name = "DLayerCb_2"
        Me.DLayerCb_2.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_2.TabIndex = 78
        Me.DLayerCb_2.Tag = "2"
        Me.DLayerCb_2.UseVisualStyleBackColor = True
        '
        'DLayerName_1
        '
        Me.DLayerName_1.Location = New System.Drawing.Point(48, 78)
        Me.DLayerName_1.Name = "DLayerName_1"
        Me.DLayerName_1.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_1.TabIndex = 76
        Me.DLayerName_1.Tag = "1"
        '
        'DLayerCb_1
        '
        Me.DLayerCb_1.AutoSize = True
        Me.DLayerCb_1.Location = New System.Drawing.Point(27, 82)
        Me.DLayerCb_1.Name = "DLayerCb_1"
        Me.DLayerCb_1.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_1.TabIndex = 75
        Me.DLayerCb_1.Tag = "1"
        Me.DLayerCb_1.UseVisualStyleBackColor = True
        '
        'DLayerName_0
        '
        Me.DLayerName_0.Location = New System.Drawing.Point(48, 58)
        Me.DLayerName_0.Name = "DLayerName_0"
        Me.DLayerName_0.Size = New System.Drawing.Size(210, 19)
        Me.DLayerName_0.TabIndex = 73
        Me.DLayerName_0.Tag = "0"
        '
        'DLayerCb_0
        '
        Me.DLayerCb_0.AutoSize = True
        Me.DLayerCb_0.Location = New System.Drawing.Point(27, 62)
        Me.DLayerCb_0.Name = "DLayerCb_0"
        Me.DLayerCb_0.Size = New System.Drawing.Size(15, 14)
        Me.DLayerCb_0.TabIndex = 72
        Me.DLayerCb_0.Tag = "0"
        Me.DLayerCb_0.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(261, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 71
        Me.Label15.Text = "貫通範囲"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(56, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 12)
        Me.Label14.TabIndex = 70
        Me.Label14.Text = "Layer名"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "出力"
        '
        'DrillCB
        '
        Me.DrillCB.AutoSize = True
        Me.DrillCB.Location = New System.Drawing.Point(8, 18)
        Me.DrillCB.Name = "DrillCB"
        Me.DrillCB.Size = New System.Drawing.Size(102, 16)
        Me.DrillCB.TabIndex = 31
        Me.DrillCB.Text = "ドリルデータ出力"
        Me.DrillCB.UseVisualStyleBackColor = True
        '
        'RoutGB
        '
        Me.RoutGB.Controls.Add(Me.Label16)
        Me.RoutGB.Controls.Add(Me.RoutLayer)
        Me.RoutGB.Controls.Add(Me.Label17)
        Me.RoutGB.Controls.Add(Me.RoutCmb)
        Me.RoutGB.Controls.Add(Me.RoutCB)
        Me.RoutGB.Location = New System.Drawing.Point(401, 402)
        Me.RoutGB.Name = "RoutGB"
        Me.RoutGB.Size = New System.Drawing.Size(298, 94)
        Me.RoutGB.TabIndex = 5
        Me.RoutGB.TabStop = False
        Me.RoutGB.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(24, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 12)
        Me.Label16.TabIndex = 90
        Me.Label16.Text = "出力層"
        '
        'RoutLayer
        '
        Me.RoutLayer.Location = New System.Drawing.Point(71, 64)
        Me.RoutLayer.Name = "RoutLayer"
        Me.RoutLayer.Size = New System.Drawing.Size(210, 19)
        Me.RoutLayer.TabIndex = 89
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 67)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 12)
        Me.Label17.TabIndex = 71
        Me.Label17.Text = "Layer名"
        '
        'RoutCmb
        '
        Me.RoutCmb.FormattingEnabled = True
        Me.RoutCmb.Location = New System.Drawing.Point(71, 34)
        Me.RoutCmb.Name = "RoutCmb"
        Me.RoutCmb.Size = New System.Drawing.Size(171, 20)
        Me.RoutCmb.TabIndex = 33
        '
        'RoutCB
        '
        Me.RoutCB.AutoSize = True
        Me.RoutCB.Location = New System.Drawing.Point(8, 18)
        Me.RoutCB.Name = "RoutCB"
        Me.RoutCB.Size = New System.Drawing.Size(114, 16)
        Me.RoutCB.TabIndex = 32
        Me.RoutCB.Text = "ルーターデータ出力"
        Me.RoutCB.UseVisualStyleBackColor = True
        '
        'ExecBtn
        '
        Me.ExecBtn.Location = New System.Drawing.Point(15, 6)
        Me.ExecBtn.Name = "ExecBtn"
        Me.ExecBtn.Size = New System.Drawing.Size(93, 23)
        Me.ExecBtn.TabIndex = 6
        Me.ExecBtn.Text = "実　行"
        Me.ExecBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(15, 36)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(93, 23)
        Me.CancelBtn.TabIndex = 7
        Me.CancelBtn.Text = "閉じる"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'ParaGetBtn
        '
        Me.ParaGetBtn.Location = New System.Drawing.Point(15, 77)
        Me.ParaGetBtn.Name = "ParaGetBtn"
        Me.ParaGetBtn.Size = New System.Drawing.Size(93, 23)
        Me.ParaGetBtn.TabIndex = 8
        Me.ParaGetBtn.Text = "パラメータ読込"
        Me.ParaGetBtn.UseVisualStyleBackColor = True
        '
        'ParaPutBtn
        '
        Me.ParaPutBtn.Location = New System.Drawing.Point(15, 107)
        Me.ParaPutBtn.Name = "ParaPutBtn"
        Me.ParaPutBtn.Size = New System.Drawing.Size(93, 23)
        Me.ParaPutBtn.TabIndex = 9
        Me.ParaPutBtn.Text = "パラメータ保存"
        Me.ParaPutBtn.UseVisualStyleBackColor = True
        '
        'NetGB
        '
        Me.NetGB.Controls.Add(Me.NetCB)
        Me.NetGB.Location = New System.Drawing.Point(532, 96)
        Me.NetGB.Name = "NetGB"
        Me.NetGB.Size = New System.Drawing.Size(256, 43)
        Me.NetGB.TabIndex = 10
        Me.NetGB.TabStop = False
        '
        'NetCB
        '
        Me.NetCB.AutoSize = True
        Me.NetCB.Location = New System.Drawing.Point(6, 18)
        Me.NetCB.Name = "NetCB"
        Me.NetCB.Size = New System.Drawing.Size(101, 16)
        Me.NetCB.TabIndex = 33
        Me.NetCB.Text = "ネットデータ出力"
        Me.NetCB.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'ParaInitBtn
        '
        Me.ParaInitBtn.Location = New System.Drawing.Point(15, 136)
        Me.ParaInitBtn.Name = "ParaInitBtn"
        Me.ParaInitBtn.Size = New System.Drawing.Size(93, 23)
        Me.ParaInitBtn.TabIndex = 11
        Me.ParaInitBtn.Text = "パラメータ初期化"
        Me.ParaInitBtn.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ExecBtn)
        Me.Panel1.Controls.Add(Me.ParaInitBtn)
        Me.Panel1.Controls.Add(Me.CancelBtn)
        Me.Panel1.Controls.Add(Me.ParaGetBtn)
        Me.Panel1.Controls.Add(Me.ParaPutBtn)
        Me.Panel1.Location = New System.Drawing.Point(795, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(109, 164)
        Me.Panel1.TabIndex = 12
        '
        'ProgressPnl
        '
        Me.ProgressPnl.Controls.Add(Me.Label23)
        Me.ProgressPnl.Controls.Add(Me.Progress)
        Me.ProgressPnl.Location = New System.Drawing.Point(401, 512)
        Me.ProgressPnl.Name = "ProgressPnl"
        Me.ProgressPnl.Size = New System.Drawing.Size(776, 72)
        Me.ProgressPnl.TabIndex = 13
        Me.ProgressPnl.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(302, 13)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(155, 12)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "ODB++データ出力処理中！"
        '
        'Progress
        '
        Me.Progress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Progress.Location = New System.Drawing.Point(10, 37)
        Me.Progress.Maximum = 10000
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(754, 23)
        Me.Progress.TabIndex = 0
        '
        'ODBOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 675)
        Me.Controls.Add(Me.ProgressPnl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.NetGB)
        Me.Controls.Add(Me.RoutGB)
        Me.Controls.Add(Me.LayerSetGB)
        Me.Controls.Add(Me.DrillGB)
        Me.Controls.Add(Me.LayerGB)
        Me.Controls.Add(Me.CompGB)
        Me.Controls.Add(Me.GeneralPanel)
        Me.Name = "ODBOut"
        Me.Text = "ODB++出力"
        Me.GeneralPanel.ResumeLayout(False)
        Me.GeneralPanel.PerformLayout()
        Me.CompGB.ResumeLayout(False)
        Me.CompGB.PerformLayout()
        Me.LayerGB.ResumeLayout(False)
        Me.LayerGB.PerformLayout()
        Me.LayerSetGB.ResumeLayout(False)
        Me.LayerSetGB.PerformLayout()
        Me.DrillGB.ResumeLayout(False)
        Me.DrillGB.PerformLayout()
        Me.RoutGB.ResumeLayout(False)
        Me.RoutGB.PerformLayout()
        Me.NetGB.ResumeLayout(False)
        Me.NetGB.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ProgressPnl.ResumeLayout(False)
        Me.ProgressPnl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
