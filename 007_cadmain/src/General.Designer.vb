<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class General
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me._chk_OpenAsist = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me._btn_part_path = New System.Windows.Forms.Button
        Me._txt_part_path = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me._opt_PTNSel_0 = New System.Windows.Forms.RadioButton
        Me._opt_PTNSel_1 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me._chk_network = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me._txt_sys_in_6 = New cad_main有償版.NumericTextBox
        Me._txt_sys_in_0 = New System.Windows.Forms.TextBox
        Me._chk_splash = New System.Windows.Forms.CheckBox
        Me._chk_re_select = New System.Windows.Forms.CheckBox
        Me._chk_custom_sort = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me._txt_sys_in_7 = New System.Windows.Forms.TextBox
        Me._btn_bfile_path = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me._txt_sys_in_4 = New cad_main有償版.NumericTextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label8 = New System.Windows.Forms.Label
        Me._cmb_hpg = New System.Windows.Forms.ComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me._txt_backup_path = New System.Windows.Forms.TextBox
        Me._btn_backup_path = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(529, 267)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "全般"
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 4
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 243.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.Controls.Add(Me._chk_OpenAsist, 0, 9)
        Me.TableLayoutPanel.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel.Controls.Add(Me._btn_part_path, 3, 7)
        Me.TableLayoutPanel.Controls.Add(Me._txt_part_path, 1, 7)
        Me.TableLayoutPanel.Controls.Add(Me.Panel1, 1, 8)
        Me.TableLayoutPanel.Controls.Add(Me.Label3, 0, 7)
        Me.TableLayoutPanel.Controls.Add(Me._chk_network, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Label5, 2, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me._txt_sys_in_6, 1, 6)
        Me.TableLayoutPanel.Controls.Add(Me._txt_sys_in_0, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me._chk_splash, 0, 3)
        Me.TableLayoutPanel.Controls.Add(Me._chk_re_select, 0, 5)
        Me.TableLayoutPanel.Controls.Add(Me._chk_custom_sort, 0, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Label4, 0, 6)
        Me.TableLayoutPanel.Controls.Add(Me._txt_sys_in_7, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me._btn_bfile_path, 3, 1)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 10
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(523, 249)
        Me.TableLayoutPanel.TabIndex = 1
        '
        '_chk_OpenAsist
        '
        Me._chk_OpenAsist.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_OpenAsist.Location = New System.Drawing.Point(3, 228)
        Me._chk_OpenAsist.Name = "_chk_OpenAsist"
        Me._chk_OpenAsist.Size = New System.Drawing.Size(194, 18)
        Me._chk_OpenAsist.TabIndex = 23
        Me._chk_OpenAsist.Text = "設計開始時にアシストツールを開く"
        Me._chk_OpenAsist.UseVisualStyleBackColor = True
        Me._chk_OpenAsist.Visible = False
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(3, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(194, 25)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "結線入力時の操作方法"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_btn_part_path
        '
        Me._btn_part_path.Dock = System.Windows.Forms.DockStyle.Fill
        Me._btn_part_path.Location = New System.Drawing.Point(496, 178)
        Me._btn_part_path.Name = "_btn_part_path"
        Me._btn_part_path.Size = New System.Drawing.Size(24, 19)
        Me._btn_part_path.TabIndex = 11
        Me._btn_part_path.Text = "..."
        Me._btn_part_path.UseVisualStyleBackColor = True
        '
        '_txt_part_path
        '
        Me.TableLayoutPanel.SetColumnSpan(Me._txt_part_path, 2)
        Me._txt_part_path.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_part_path.Location = New System.Drawing.Point(203, 178)
        Me._txt_part_path.Name = "_txt_part_path"
        Me._txt_part_path.Size = New System.Drawing.Size(287, 19)
        Me._txt_part_path.TabIndex = 10
        '
        'Panel1
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me._opt_PTNSel_0)
        Me.Panel1.Controls.Add(Me._opt_PTNSel_1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(203, 203)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(287, 19)
        Me.Panel1.TabIndex = 22
        '
        '_opt_PTNSel_0
        '
        Me._opt_PTNSel_0.Checked = True
        Me._opt_PTNSel_0.Location = New System.Drawing.Point(3, 3)
        Me._opt_PTNSel_0.Name = "_opt_PTNSel_0"
        Me._opt_PTNSel_0.Size = New System.Drawing.Size(106, 16)
        Me._opt_PTNSel_0.TabIndex = 19
        Me._opt_PTNSel_0.TabStop = True
        Me._opt_PTNSel_0.Text = "2ボタン結線入力"
        Me._opt_PTNSel_0.UseVisualStyleBackColor = True
        '
        '_opt_PTNSel_1
        '
        Me._opt_PTNSel_1.AutoSize = True
        Me._opt_PTNSel_1.Location = New System.Drawing.Point(115, 3)
        Me._opt_PTNSel_1.Name = "_opt_PTNSel_1"
        Me._opt_PTNSel_1.Size = New System.Drawing.Size(104, 16)
        Me._opt_PTNSel_1.TabIndex = 20
        Me._opt_PTNSel_1.Text = "1ボタン結線入力"
        Me._opt_PTNSel_1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 25)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "部品の管理フォルダ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_chk_network
        '
        Me._chk_network.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_network.Location = New System.Drawing.Point(3, 53)
        Me._chk_network.Name = "_chk_network"
        Me._chk_network.Size = New System.Drawing.Size(194, 19)
        Me._chk_network.TabIndex = 8
        Me._chk_network.Text = "ネットワーク上の基板を開く"
        Me._chk_network.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(253, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(237, 25)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "秒"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "所有者（企業名等を15文字以内）"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "基板の保存先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_6
        '
        Me._txt_sys_in_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_sys_in_6.Location = New System.Drawing.Point(203, 153)
        Me._txt_sys_in_6.Name = "_txt_sys_in_6"
        Me._txt_sys_in_6.Size = New System.Drawing.Size(44, 19)
        Me._txt_sys_in_6.TabIndex = 1
        '
        '_txt_sys_in_0
        '
        Me.TableLayoutPanel.SetColumnSpan(Me._txt_sys_in_0, 2)
        Me._txt_sys_in_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_sys_in_0.Location = New System.Drawing.Point(203, 3)
        Me._txt_sys_in_0.Name = "_txt_sys_in_0"
        Me._txt_sys_in_0.Size = New System.Drawing.Size(287, 19)
        Me._txt_sys_in_0.TabIndex = 1
        '
        '_chk_splash
        '
        Me._chk_splash.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_splash.Location = New System.Drawing.Point(3, 78)
        Me._chk_splash.Name = "_chk_splash"
        Me._chk_splash.Size = New System.Drawing.Size(194, 19)
        Me._chk_splash.TabIndex = 5
        Me._chk_splash.Text = "設計者名入力画面表示"
        Me._chk_splash.UseVisualStyleBackColor = True
        '
        '_chk_re_select
        '
        Me._chk_re_select.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_re_select.Location = New System.Drawing.Point(3, 128)
        Me._chk_re_select.Name = "_chk_re_select"
        Me._chk_re_select.Size = New System.Drawing.Size(194, 19)
        Me._chk_re_select.TabIndex = 5
        Me._chk_re_select.Text = "編集処理後に""選択""メニューを開く"
        Me._chk_re_select.UseVisualStyleBackColor = True
        '
        '_chk_custom_sort
        '
        Me._chk_custom_sort.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chk_custom_sort.Location = New System.Drawing.Point(3, 103)
        Me._chk_custom_sort.Name = "_chk_custom_sort"
        Me._chk_custom_sort.Size = New System.Drawing.Size(194, 19)
        Me._chk_custom_sort.TabIndex = 5
        Me._chk_custom_sort.Text = "カスタム層表示を並べ変える"
        Me._chk_custom_sort.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 25)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "タイムアウト時間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_7
        '
        Me.TableLayoutPanel.SetColumnSpan(Me._txt_sys_in_7, 2)
        Me._txt_sys_in_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_sys_in_7.Location = New System.Drawing.Point(203, 28)
        Me._txt_sys_in_7.Name = "_txt_sys_in_7"
        Me._txt_sys_in_7.Size = New System.Drawing.Size(287, 19)
        Me._txt_sys_in_7.TabIndex = 6
        '
        '_btn_bfile_path
        '
        Me._btn_bfile_path.Dock = System.Windows.Forms.DockStyle.Fill
        Me._btn_bfile_path.Location = New System.Drawing.Point(496, 28)
        Me._btn_bfile_path.Name = "_btn_bfile_path"
        Me._btn_bfile_path.Size = New System.Drawing.Size(24, 19)
        Me._btn_bfile_path.TabIndex = 7
        Me._btn_bfile_path.Text = "..."
        Me._btn_bfile_path.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 285)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(529, 68)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "自動バックアップ"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 243.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Controls.Add(Me._btn_backup_path, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_backup_path, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_sys_in_4, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(523, 50)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(253, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(237, 25)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(194, 25)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "バックアップ間隔"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_txt_sys_in_4
        '
        Me._txt_sys_in_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_sys_in_4.Location = New System.Drawing.Point(203, 3)
        Me._txt_sys_in_4.Name = "_txt_sys_in_4"
        Me._txt_sys_in_4.Size = New System.Drawing.Size(44, 19)
        Me._txt_sys_in_4.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 359)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(529, 44)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "基板見積もり"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me._cmb_hpg, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(523, 26)
        Me.TableLayoutPanel2.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(194, 26)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "基板見積先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_hpg
        '
        Me._cmb_hpg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_hpg.FormattingEnabled = True
        Me._cmb_hpg.Location = New System.Drawing.Point(203, 3)
        Me._cmb_hpg.Name = "_cmb_hpg"
        Me._cmb_hpg.Size = New System.Drawing.Size(248, 20)
        Me._cmb_hpg.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(3, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(194, 25)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "2次バックアップ先"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Visible = False
        '
        '_txt_backup_path
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me._txt_backup_path, 2)
        Me._txt_backup_path.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_backup_path.Location = New System.Drawing.Point(203, 28)
        Me._txt_backup_path.Name = "_txt_backup_path"
        Me._txt_backup_path.Size = New System.Drawing.Size(287, 19)
        Me._txt_backup_path.TabIndex = 12
        Me._txt_backup_path.Visible = False
        '
        '_btn_backup_path
        '
        Me._btn_backup_path.Dock = System.Windows.Forms.DockStyle.Fill
        Me._btn_backup_path.Location = New System.Drawing.Point(496, 28)
        Me._btn_backup_path.Name = "_btn_backup_path"
        Me._btn_backup_path.Size = New System.Drawing.Size(24, 19)
        Me._btn_backup_path.TabIndex = 13
        Me._btn_backup_path.Text = "..."
        Me._btn_backup_path.UseVisualStyleBackColor = True
        Me._btn_backup_path.Visible = False
        '
        'General
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "General"
        Me.Size = New System.Drawing.Size(552, 430)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents _chk_network As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents _chk_re_select As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_custom_sort As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_splash As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _txt_sys_in_6 As cad_main有償版.NumericTextBox
    Friend WithEvents _txt_sys_in_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents _txt_sys_in_4 As cad_main有償版.NumericTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmb_hpg As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _btn_bfile_path As System.Windows.Forms.Button
    Friend WithEvents _txt_sys_in_7 As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _btn_part_path As System.Windows.Forms.Button
    Friend WithEvents _txt_part_path As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents _opt_PTNSel_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _opt_PTNSel_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _chk_OpenAsist As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _txt_backup_path As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents _btn_backup_path As System.Windows.Forms.Button

End Class
