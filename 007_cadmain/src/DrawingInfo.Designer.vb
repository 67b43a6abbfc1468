<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawingInfo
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
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me._chk_pin_vg = New System.Windows.Forms.CheckBox()
        Me._track_pin_size = New System.Windows.Forms.TrackBar()
        Me.Label26 = New System.Windows.Forms.Label()
        Me._chk_pin_nc = New System.Windows.Forms.CheckBox()
        Me._chk_pin_swap = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me._chk_coc_front = New System.Windows.Forms.CheckBox()
        Me._track_coc_size = New System.Windows.Forms.TrackBar()
        Me.Label24 = New System.Windows.Forms.Label()
        Me._chk_coc_back = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me._chk_pin_name = New System.Windows.Forms.CheckBox()
        Me._track_pin_name = New System.Windows.Forms.TrackBar()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me._chk_ref_front = New System.Windows.Forms.CheckBox()
        Me._track_ref_size = New System.Windows.Forms.TrackBar()
        Me.Label23 = New System.Windows.Forms.Label()
        Me._chk_ref_back = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._cmb_ref_offset = New System.Windows.Forms.ComboBox()
        Me._txt_ref_offset = New cad_main有償版.NumericTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox10.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me._track_pin_size, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me._track_coc_size, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me._track_pin_name, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me._track_ref_size, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 360)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(529, 135)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "端子マーク表示"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 235.0!))
        Me.TableLayoutPanel4.Controls.Add(Me._chk_pin_vg, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me._track_pin_size, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label26, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me._chk_pin_nc, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me._chk_pin_swap, 0, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 4
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(523, 117)
        Me.TableLayoutPanel4.TabIndex = 3
        '
        '_chk_pin_vg
        '
        Me._chk_pin_vg.AutoSize = True
        Me._chk_pin_vg.Location = New System.Drawing.Point(3, 3)
        Me._chk_pin_vg.Name = "_chk_pin_vg"
        Me._chk_pin_vg.Size = New System.Drawing.Size(64, 16)
        Me._chk_pin_vg.TabIndex = 0
        Me._chk_pin_vg.Text = "VG表示"
        Me._chk_pin_vg.UseVisualStyleBackColor = True
        '
        '_track_pin_size
        '
        Me._track_pin_size.AutoSize = False
        Me._track_pin_size.LargeChange = 1
        Me._track_pin_size.Location = New System.Drawing.Point(133, 78)
        Me._track_pin_size.Name = "_track_pin_size"
        Me._track_pin_size.Size = New System.Drawing.Size(144, 28)
        Me._track_pin_size.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(3, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(124, 42)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "<表示サイズ>"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_chk_pin_nc
        '
        Me._chk_pin_nc.AutoSize = True
        Me._chk_pin_nc.Location = New System.Drawing.Point(3, 28)
        Me._chk_pin_nc.Name = "_chk_pin_nc"
        Me._chk_pin_nc.Size = New System.Drawing.Size(64, 16)
        Me._chk_pin_nc.TabIndex = 0
        Me._chk_pin_nc.Text = "NC表示"
        Me._chk_pin_nc.UseVisualStyleBackColor = True
        '
        '_chk_pin_swap
        '
        Me._chk_pin_swap.AutoSize = True
        Me._chk_pin_swap.Location = New System.Drawing.Point(3, 53)
        Me._chk_pin_swap.Name = "_chk_pin_swap"
        Me._chk_pin_swap.Size = New System.Drawing.Size(124, 16)
        Me._chk_pin_swap.TabIndex = 0
        Me._chk_pin_swap.Text = "ピンスワップ禁止表示"
        Me._chk_pin_swap.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 247)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(529, 107)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "COC表示"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 235.0!))
        Me.TableLayoutPanel3.Controls.Add(Me._chk_coc_front, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me._track_coc_size, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label24, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me._chk_coc_back, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(523, 89)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        '_chk_coc_front
        '
        Me._chk_coc_front.AutoSize = True
        Me._chk_coc_front.Location = New System.Drawing.Point(3, 3)
        Me._chk_coc_front.Name = "_chk_coc_front"
        Me._chk_coc_front.Size = New System.Drawing.Size(84, 16)
        Me._chk_coc_front.TabIndex = 0
        Me._chk_coc_front.Text = "部品面表示"
        Me._chk_coc_front.UseVisualStyleBackColor = True
        '
        '_track_coc_size
        '
        Me._track_coc_size.AutoSize = False
        Me._track_coc_size.LargeChange = 1
        Me._track_coc_size.Location = New System.Drawing.Point(121, 53)
        Me._track_coc_size.Name = "_track_coc_size"
        Me._track_coc_size.Size = New System.Drawing.Size(144, 28)
        Me._track_coc_size.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label24.Location = New System.Drawing.Point(3, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 39)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "<表示サイズ>"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_chk_coc_back
        '
        Me._chk_coc_back.AutoSize = True
        Me._chk_coc_back.Location = New System.Drawing.Point(3, 28)
        Me._chk_coc_back.Name = "_chk_coc_back"
        Me._chk_coc_back.Size = New System.Drawing.Size(84, 16)
        Me._chk_coc_back.TabIndex = 0
        Me._chk_coc_back.Text = "半田面表示"
        Me._chk_coc_back.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 155)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(529, 86)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "端子名称表示"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 235.0!))
        Me.TableLayoutPanel2.Controls.Add(Me._chk_pin_name, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me._track_pin_name, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label25, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(523, 68)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        '_chk_pin_name
        '
        Me._chk_pin_name.AutoSize = True
        Me._chk_pin_name.Location = New System.Drawing.Point(3, 3)
        Me._chk_pin_name.Name = "_chk_pin_name"
        Me._chk_pin_name.Size = New System.Drawing.Size(48, 16)
        Me._chk_pin_name.TabIndex = 0
        Me._chk_pin_name.Text = "表示"
        Me._chk_pin_name.UseVisualStyleBackColor = True
        '
        '_track_pin_name
        '
        Me._track_pin_name.AutoSize = False
        Me._track_pin_name.LargeChange = 1
        Me._track_pin_name.Location = New System.Drawing.Point(121, 28)
        Me._track_pin_name.Name = "_track_pin_name"
        Me._track_pin_name.Size = New System.Drawing.Size(144, 28)
        Me._track_pin_name.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Location = New System.Drawing.Point(3, 25)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(112, 43)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "<表示サイズ>"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(529, 149)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "参照名表示"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 218.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel1.Controls.Add(Me._chk_ref_front, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._track_ref_size, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_ref_back, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._cmb_ref_offset, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._txt_ref_offset, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 3, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(523, 131)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        '_chk_ref_front
        '
        Me._chk_ref_front.AutoSize = True
        Me._chk_ref_front.Location = New System.Drawing.Point(3, 3)
        Me._chk_ref_front.Name = "_chk_ref_front"
        Me._chk_ref_front.Size = New System.Drawing.Size(84, 16)
        Me._chk_ref_front.TabIndex = 0
        Me._chk_ref_front.Text = "部品面表示"
        Me._chk_ref_front.UseVisualStyleBackColor = True
        '
        '_track_ref_size
        '
        Me._track_ref_size.AutoSize = False
        Me.TableLayoutPanel1.SetColumnSpan(Me._track_ref_size, 2)
        Me._track_ref_size.LargeChange = 1
        Me._track_ref_size.Location = New System.Drawing.Point(121, 53)
        Me._track_ref_size.Name = "_track_ref_size"
        Me._track_ref_size.Size = New System.Drawing.Size(144, 28)
        Me._track_ref_size.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Location = New System.Drawing.Point(3, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(112, 50)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "<表示サイズ>"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_chk_ref_back
        '
        Me._chk_ref_back.AutoSize = True
        Me._chk_ref_back.Location = New System.Drawing.Point(3, 28)
        Me._chk_ref_back.Name = "_chk_ref_back"
        Me._chk_ref_back.Size = New System.Drawing.Size(84, 16)
        Me._chk_ref_back.TabIndex = 0
        Me._chk_ref_back.Text = "半田面表示"
        Me._chk_ref_back.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 31)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "オフセット"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_ref_offset
        '
        Me._cmb_ref_offset.Dock = System.Windows.Forms.DockStyle.Fill
        Me._cmb_ref_offset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_ref_offset.FormattingEnabled = True
        Me._cmb_ref_offset.Location = New System.Drawing.Point(121, 103)
        Me._cmb_ref_offset.Name = "_cmb_ref_offset"
        Me._cmb_ref_offset.Size = New System.Drawing.Size(212, 20)
        Me._cmb_ref_offset.TabIndex = 4
        '
        '_txt_ref_offset
        '
        Me._txt_ref_offset.Dock = System.Windows.Forms.DockStyle.Fill
        Me._txt_ref_offset.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txt_ref_offset.Location = New System.Drawing.Point(339, 103)
        Me._txt_ref_offset.Name = "_txt_ref_offset"
        Me._txt_ref_offset.Size = New System.Drawing.Size(79, 19)
        Me._txt_ref_offset.TabIndex = 5
        Me._txt_ref_offset.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(424, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 31)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "mm"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DrawingInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox7)
        Me.Name = "DrawingInfo"
        Me.Size = New System.Drawing.Size(541, 506)
        Me.GroupBox10.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me._track_pin_size, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me._track_coc_size, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me._track_pin_name, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me._track_ref_size, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents _track_pin_size As System.Windows.Forms.TrackBar
    Friend WithEvents _chk_pin_swap As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_pin_nc As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_pin_vg As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents _track_coc_size As System.Windows.Forms.TrackBar
    Friend WithEvents _chk_coc_back As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_coc_front As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _chk_pin_name As System.Windows.Forms.CheckBox
    Friend WithEvents _track_pin_name As System.Windows.Forms.TrackBar
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _chk_ref_front As System.Windows.Forms.CheckBox
    Friend WithEvents _track_ref_size As System.Windows.Forms.TrackBar
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents _chk_ref_back As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _cmb_ref_offset As System.Windows.Forms.ComboBox
    Friend WithEvents _txt_ref_offset As NumericTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
