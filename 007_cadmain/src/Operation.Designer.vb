<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Operation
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
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me._chk_zoom_center = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me._track_zoom_wheel = New System.Windows.Forms.TrackBar()
        Me.Label21 = New System.Windows.Forms.Label()
        Me._cmb_grip_button = New System.Windows.Forms.ComboBox()
        Me.GroupBox12.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me._track_zoom_wheel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(529, 111)
        Me.GroupBox12.TabIndex = 4
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "マウス"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._track_zoom_wheel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._cmb_grip_button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._chk_zoom_center, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(523, 93)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        '_chk_zoom_center
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me._chk_zoom_center, 2)
        Me._chk_zoom_center.Location = New System.Drawing.Point(3, 28)
        Me._chk_zoom_center.Name = "_chk_zoom_center"
        Me._chk_zoom_center.Size = New System.Drawing.Size(250, 17)
        Me._chk_zoom_center.TabIndex = 12
        Me._chk_zoom_center.Text = "拡大縮小を画面中心を対象とする"
        Me._chk_zoom_center.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(194, 25)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "グリップスクロールボタン"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_track_zoom_wheel
        '
        Me._track_zoom_wheel.AutoSize = False
        Me._track_zoom_wheel.Location = New System.Drawing.Point(203, 53)
        Me._track_zoom_wheel.Maximum = 200
        Me._track_zoom_wheel.Minimum = 101
        Me._track_zoom_wheel.Name = "_track_zoom_wheel"
        Me._track_zoom_wheel.Size = New System.Drawing.Size(249, 28)
        Me._track_zoom_wheel.TabIndex = 13
        Me._track_zoom_wheel.Value = 101
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Location = New System.Drawing.Point(3, 50)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(194, 43)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "拡大率"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_cmb_grip_button
        '
        Me._cmb_grip_button.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_grip_button.FormattingEnabled = True
        Me._cmb_grip_button.Location = New System.Drawing.Point(203, 3)
        Me._cmb_grip_button.Name = "_cmb_grip_button"
        Me._cmb_grip_button.Size = New System.Drawing.Size(248, 20)
        Me._cmb_grip_button.TabIndex = 11
        '
        'Operation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox12)
        Me.Name = "Operation"
        Me.Size = New System.Drawing.Size(537, 122)
        Me.GroupBox12.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me._track_zoom_wheel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents _track_zoom_wheel As System.Windows.Forms.TrackBar
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents _cmb_grip_button As System.Windows.Forms.ComboBox
    Friend WithEvents _chk_zoom_center As System.Windows.Forms.CheckBox

End Class
