<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawingStyle
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me._opt_CCW = New System.Windows.Forms.RadioButton
        Me._opt_CW = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me._cmb_hole_disp = New System.Windows.Forms.ComboBox
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.updHT = New System.Windows.Forms.DomainUpDown
        Me._optSelCol_2 = New System.Windows.Forms.RadioButton
        Me._optSelCol_1 = New System.Windows.Forms.RadioButton
        Me._optSelCol_0 = New System.Windows.Forms.RadioButton
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me._cmb_line_disp = New System.Windows.Forms.ComboBox
        Me._cmb_blink_interval = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me._cmb_land_disp = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me._chk_cortana = New System.Windows.Forms.CheckBox
        Me._chk_dspmin = New System.Windows.Forms.CheckBox
        Me._chk_scrl = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me._cmb_draw_mode = New System.Windows.Forms.ComboBox
        Me._chk_suction = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me._txt_sys_in_2 = New cad_main有償版.NumericTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me._txt_sys_in_5 = New cad_main有償版.NumericTextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me._txt_sys_in_3 = New cad_main有償版.NumericTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me._chk_grid_draw = New System.Windows.Forms.CheckBox
        Me.lblGridSel = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me._opt_GridSel_0 = New System.Windows.Forms.RadioButton
        Me._opt_GridSel_1 = New System.Windows.Forms.RadioButton
        Me._chk_sys_in2 = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 268)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(529, 144)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "図形"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me._cmb_hole_disp, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Frame1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label19, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me._cmb_line_disp, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me._cmb_blink_interval, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label18, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me._cmb_land_disp, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label17, 0, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(523, 126)
        Me.TableLayoutPanel2.TabIndex = 68
        '
        'Panel2
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Controls.Add(Me._opt_CCW)
        Me.Panel2.Controls.Add(Me._opt_CW)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(253, 103)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(267, 20)
        Me.Panel2.TabIndex = 69
        Me.Panel2.Visible = False
        '
        '_opt_CCW
        '
        Me._opt_CCW.Checked = True
        Me._opt_CCW.Location = New System.Drawing.Point(3, 3)
        Me._opt_CCW.Name = "_opt_CCW"
        Me._opt_CCW.Size = New System.Drawing.Size(106, 16)
        Me._opt_CCW.TabIndex = 19
        Me._opt_CCW.TabStop = True
        Me._opt_CCW.Text = "反時計周り"
        Me._opt_CCW.UseVisualStyleBackColor = True
        '
        '_opt_CW
        '
        Me._opt_CW.AutoSize = True
        Me._opt_CW.Location = New System.Drawing.Point(115, 3)
        Me._opt_CW.Name = "_opt_CW"
        Me._opt_CW.Size = New System.Drawing.Size(67, 16)
        Me._opt_CW.TabIndex = 20
        Me._opt_CW.Text = "時計回り"
        Me._opt_CW.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 26)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "部品の回転方向"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(244, 25)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "図形選択色設定"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_hole_disp
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me._cmb_hole_disp, 3)
        Me._cmb_hole_disp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_hole_disp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_hole_disp.FormattingEnabled = True
        Me._cmb_hole_disp.Location = New System.Drawing.Point(253, 78)
        Me._cmb_hole_disp.Name = "_cmb_hole_disp"
        Me._cmb_hole_disp.Size = New System.Drawing.Size(267, 20)
        Me._cmb_hole_disp.TabIndex = 67
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel2.SetColumnSpan(Me.Frame1, 3)
        Me.Frame1.Controls.Add(Me.updHT)
        Me.Frame1.Controls.Add(Me._optSelCol_2)
        Me.Frame1.Controls.Add(Me._optSelCol_1)
        Me.Frame1.Controls.Add(Me._optSelCol_0)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(252, 3)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(215, 19)
        Me.Frame1.TabIndex = 57
        '
        'updHT
        '
        Me.updHT.Items.Add("90%")
        Me.updHT.Items.Add("80%")
        Me.updHT.Items.Add("70%")
        Me.updHT.Items.Add("60%")
        Me.updHT.Items.Add("50%")
        Me.updHT.Items.Add("40%")
        Me.updHT.Items.Add("30%")
        Me.updHT.Items.Add("20%")
        Me.updHT.Items.Add("10%")
        Me.updHT.Location = New System.Drawing.Point(106, 3)
        Me.updHT.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.updHT.Name = "updHT"
        Me.updHT.ReadOnly = True
        Me.updHT.Size = New System.Drawing.Size(41, 19)
        Me.updHT.TabIndex = 62
        '
        '_optSelCol_2
        '
        Me._optSelCol_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSelCol_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelCol_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelCol_2.Location = New System.Drawing.Point(156, 3)
        Me._optSelCol_2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._optSelCol_2.Name = "_optSelCol_2"
        Me._optSelCol_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelCol_2.Size = New System.Drawing.Size(49, 17)
        Me._optSelCol_2.TabIndex = 59
        Me._optSelCol_2.TabStop = True
        Me._optSelCol_2.Text = "補色"
        Me._optSelCol_2.UseVisualStyleBackColor = False
        '
        '_optSelCol_1
        '
        Me._optSelCol_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSelCol_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelCol_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelCol_1.Location = New System.Drawing.Point(37, 2)
        Me._optSelCol_1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._optSelCol_1.Name = "_optSelCol_1"
        Me._optSelCol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelCol_1.Size = New System.Drawing.Size(77, 19)
        Me._optSelCol_1.TabIndex = 58
        Me._optSelCol_1.TabStop = True
        Me._optSelCol_1.Text = "図形色の"
        Me._optSelCol_1.UseVisualStyleBackColor = False
        '
        '_optSelCol_0
        '
        Me._optSelCol_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSelCol_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelCol_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelCol_0.Location = New System.Drawing.Point(2, 3)
        Me._optSelCol_0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._optSelCol_0.Name = "_optSelCol_0"
        Me._optSelCol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelCol_0.Size = New System.Drawing.Size(31, 17)
        Me._optSelCol_0.TabIndex = 57
        Me._optSelCol_0.TabStop = True
        Me._optSelCol_0.Text = "白"
        Me._optSelCol_0.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Location = New System.Drawing.Point(3, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(244, 25)
        Me.Label19.TabIndex = 66
        Me.Label19.Text = "ホール表示"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(3, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(244, 25)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "層ブリンク間隔"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_line_disp
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me._cmb_line_disp, 3)
        Me._cmb_line_disp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_line_disp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_line_disp.FormattingEnabled = True
        Me._cmb_line_disp.Location = New System.Drawing.Point(253, 78)
        Me._cmb_line_disp.Name = "_cmb_line_disp"
        Me._cmb_line_disp.Size = New System.Drawing.Size(267, 20)
        Me._cmb_line_disp.TabIndex = 65
        '
        '_cmb_blink_interval
        '
        Me._cmb_blink_interval.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_blink_interval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_blink_interval.FormattingEnabled = True
        Me._cmb_blink_interval.Location = New System.Drawing.Point(253, 28)
        Me._cmb_blink_interval.Name = "_cmb_blink_interval"
        Me._cmb_blink_interval.Size = New System.Drawing.Size(74, 20)
        Me._cmb_blink_interval.TabIndex = 61
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Location = New System.Drawing.Point(3, 75)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(244, 1)
        Me.Label18.TabIndex = 64
        Me.Label18.Text = "ライン表示"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(333, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 25)
        Me.Label15.TabIndex = 60
        Me.Label15.Text = "秒"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_land_disp
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me._cmb_land_disp, 3)
        Me._cmb_land_disp.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_land_disp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_land_disp.FormattingEnabled = True
        Me._cmb_land_disp.Location = New System.Drawing.Point(253, 53)
        Me._cmb_land_disp.Name = "_cmb_land_disp"
        Me._cmb_land_disp.Size = New System.Drawing.Size(267, 20)
        Me._cmb_land_disp.TabIndex = 63
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(3, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(244, 25)
        Me.Label17.TabIndex = 62
        Me.Label17.Text = "ランド表示"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(529, 259)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "描画"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_cortana, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_dspmin, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_scrl, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._cmb_draw_mode, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_suction, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_sys_in_2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_sys_in_5, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_sys_in_3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_grid_draw, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblGridSel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_sys_in2, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(523, 241)
        Me.TableLayoutPanel1.TabIndex = 18
        '
        '_chk_cortana
        '
        Me._chk_cortana.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_cortana.Location = New System.Drawing.Point(3, 222)
        Me._chk_cortana.Name = "_chk_cortana"
        Me._chk_cortana.Size = New System.Drawing.Size(244, 16)
        Me._chk_cortana.TabIndex = 25
        Me._chk_cortana.Text = "3D表示にVRML Viewerを使用する"
        Me._chk_cortana.UseVisualStyleBackColor = True
        Me._chk_cortana.Visible = False
        '
        '_chk_dspmin
        '
        Me._chk_dspmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_dspmin.Location = New System.Drawing.Point(3, 200)
        Me._chk_dspmin.Name = "_chk_dspmin"
        Me._chk_dspmin.Size = New System.Drawing.Size(244, 16)
        Me._chk_dspmin.TabIndex = 24
        Me._chk_dspmin.Text = "画面拡大時に表示窓を表示する"
        Me._chk_dspmin.UseVisualStyleBackColor = True
        '
        '_chk_scrl
        '
        Me._chk_scrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_scrl.Location = New System.Drawing.Point(3, 178)
        Me._chk_scrl.Name = "_chk_scrl"
        Me._chk_scrl.Size = New System.Drawing.Size(244, 16)
        Me._chk_scrl.TabIndex = 22
        Me._chk_scrl.Text = "画面スクロールボタンを表示する"
        Me._chk_scrl.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(244, 25)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "輪郭データ・ハッチング間隔"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_draw_mode
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me._cmb_draw_mode, 3)
        Me._cmb_draw_mode.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_draw_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_draw_mode.FormattingEnabled = True
        Me._cmb_draw_mode.Location = New System.Drawing.Point(253, 153)
        Me._cmb_draw_mode.Name = "_cmb_draw_mode"
        Me._cmb_draw_mode.Size = New System.Drawing.Size(267, 20)
        Me._cmb_draw_mode.TabIndex = 13
        '
        '_chk_suction
        '
        Me._chk_suction.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_suction.Location = New System.Drawing.Point(3, 128)
        Me._chk_suction.Name = "_chk_suction"
        Me._chk_suction.Size = New System.Drawing.Size(244, 19)
        Me._chk_suction.TabIndex = 17
        Me._chk_suction.Text = "吸収点のマーク表示"
        Me._chk_suction.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(3, 150)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(244, 25)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "描画モード"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_2
        '
        Me._txt_sys_in_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_sys_in_2.Location = New System.Drawing.Point(253, 3)
        Me._txt_sys_in_2.Name = "_txt_sys_in_2"
        Me._txt_sys_in_2.Size = New System.Drawing.Size(55, 19)
        Me._txt_sys_in_2.TabIndex = 8
        Me._txt_sys_in_2.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(328, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 25)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "ドット"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(328, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 25)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "ドット"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_5
        '
        Me._txt_sys_in_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_sys_in_5.Location = New System.Drawing.Point(253, 103)
        Me._txt_sys_in_5.Name = "_txt_sys_in_5"
        Me._txt_sys_in_5.Size = New System.Drawing.Size(55, 19)
        Me._txt_sys_in_5.TabIndex = 14
        Me._txt_sys_in_5.Text = "0"
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Location = New System.Drawing.Point(3, 100)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(244, 25)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "吸収モード吸込み範囲"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(3, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(244, 25)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "グリッド表示する最小間隔"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_3
        '
        Me._txt_sys_in_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_sys_in_3.Location = New System.Drawing.Point(253, 28)
        Me._txt_sys_in_3.Name = "_txt_sys_in_3"
        Me._txt_sys_in_3.Size = New System.Drawing.Size(55, 19)
        Me._txt_sys_in_3.TabIndex = 8
        Me._txt_sys_in_3.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(328, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 25)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "ドット"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_chk_grid_draw
        '
        Me._chk_grid_draw.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_grid_draw.Location = New System.Drawing.Point(3, 78)
        Me._chk_grid_draw.Name = "_chk_grid_draw"
        Me._chk_grid_draw.Size = New System.Drawing.Size(244, 19)
        Me._chk_grid_draw.TabIndex = 11
        Me._chk_grid_draw.Text = "グリッド切り替え時グリッド表示連動"
        Me._chk_grid_draw.UseVisualStyleBackColor = True
        '
        'lblGridSel
        '
        Me.lblGridSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGridSel.Location = New System.Drawing.Point(3, 50)
        Me.lblGridSel.Name = "lblGridSel"
        Me.lblGridSel.Size = New System.Drawing.Size(244, 25)
        Me.lblGridSel.TabIndex = 18
        Me.lblGridSel.Text = "グリッド選択スタイル"
        Me.lblGridSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Controls.Add(Me._opt_GridSel_0)
        Me.Panel1.Controls.Add(Me._opt_GridSel_1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(253, 53)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(267, 19)
        Me.Panel1.TabIndex = 21
        '
        '_opt_GridSel_0
        '
        Me._opt_GridSel_0.AutoSize = True
        Me._opt_GridSel_0.Checked = True
        Me._opt_GridSel_0.Location = New System.Drawing.Point(5, 3)
        Me._opt_GridSel_0.Name = "_opt_GridSel_0"
        Me._opt_GridSel_0.Size = New System.Drawing.Size(74, 16)
        Me._opt_GridSel_0.TabIndex = 19
        Me._opt_GridSel_0.TabStop = True
        Me._opt_GridSel_0.Text = "ボタン形式"
        Me._opt_GridSel_0.UseVisualStyleBackColor = True
        '
        '_opt_GridSel_1
        '
        Me._opt_GridSel_1.AutoSize = True
        Me._opt_GridSel_1.Location = New System.Drawing.Point(85, 3)
        Me._opt_GridSel_1.Name = "_opt_GridSel_1"
        Me._opt_GridSel_1.Size = New System.Drawing.Size(71, 16)
        Me._opt_GridSel_1.TabIndex = 20
        Me._opt_GridSel_1.Text = "リスト形式"
        Me._opt_GridSel_1.UseVisualStyleBackColor = True
        '
        '_chk_sys_in2
        '
        Me._chk_sys_in2.AutoSize = True
        Me._chk_sys_in2.Location = New System.Drawing.Point(383, 3)
        Me._chk_sys_in2.Name = "_chk_sys_in2"
        Me._chk_sys_in2.Size = New System.Drawing.Size(106, 16)
        Me._chk_sys_in2.TabIndex = 23
        Me._chk_sys_in2.Text = "輪郭の点線表示"
        Me._chk_sys_in2.UseVisualStyleBackColor = True
        '
        'DrawingStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "DrawingStyle"
        Me.Size = New System.Drawing.Size(538, 432)
        Me.GroupBox5.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmb_hole_disp As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents _cmb_line_disp As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents _cmb_land_disp As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents _cmb_blink_interval As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents updHT As System.Windows.Forms.DomainUpDown
    Public WithEvents _optSelCol_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optSelCol_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSelCol_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents _chk_suction As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents _txt_sys_in_5 As cad_main有償版.NumericTextBox
    Friend WithEvents _cmb_draw_mode As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents _chk_grid_draw As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents _txt_sys_in_3 As cad_main有償版.NumericTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents _txt_sys_in_2 As cad_main有償版.NumericTextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblGridSel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents _opt_GridSel_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _opt_GridSel_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _chk_scrl As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_sys_in2 As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_dspmin As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _chk_cortana As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents _opt_CCW As System.Windows.Forms.RadioButton
    Friend WithEvents _opt_CW As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
