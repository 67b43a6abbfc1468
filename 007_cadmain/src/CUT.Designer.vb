<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CUT
#Region "Windows フォーム デザイナで必要です。"
    Inherits Common.HasPanelGraphics
    
    'フォームは、コンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer 'Windows フォーム デザイナで必要です。
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _VS_2 As System.Windows.Forms.VScrollBar
    Public WithEvents _VS_1 As System.Windows.Forms.VScrollBar
    Public WithEvents _HS_2 As System.Windows.Forms.HScrollBar
    Public WithEvents _HS_1 As System.Windows.Forms.HScrollBar
    Public WithEvents _IM_2 As System.Windows.Forms.PictureBox
    Public WithEvents _BASE_2 As System.Windows.Forms.Panel
    Public WithEvents _IM_1 As System.Windows.Forms.PictureBox
    Public WithEvents _BASE_1 As System.Windows.Forms.Panel
    Public WithEvents _VS_0 As System.Windows.Forms.VScrollBar
    Public WithEvents _HS_0 As System.Windows.Forms.HScrollBar
    Public WithEvents _IM_0 As System.Windows.Forms.PictureBox
    Public WithEvents _BASE_0 As System.Windows.Forms.Panel
    Public WithEvents SARA As System.Windows.Forms.PictureBox
    Public WithEvents CMD_DEL As System.Windows.Forms.Button
    Public WithEvents V1 As System.Windows.Forms.VScrollBar
    Public WithEvents CMD_CANN As System.Windows.Forms.Button
    Public WithEvents REDNO As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents RWAKU As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents _COMN_2 As System.Windows.Forms.Label
    Public WithEvents _COMN_1 As System.Windows.Forms.Label
    Public WithEvents _COMN_0 As System.Windows.Forms.Label
    Public WithEvents BASE As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Public WithEvents COMN As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents HS As Microsoft.VisualBasic.Compatibility.VB6.HScrollBarArray
    Public WithEvents IM As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents VS As Microsoft.VisualBasic.Compatibility.VB6.VScrollBarArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.RWAKU = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._VS_2 = New System.Windows.Forms.VScrollBar
        Me._VS_1 = New System.Windows.Forms.VScrollBar
        Me._HS_2 = New System.Windows.Forms.HScrollBar
        Me._HS_1 = New System.Windows.Forms.HScrollBar
        Me._BASE_2 = New System.Windows.Forms.Panel
        Me._IM_2 = New System.Windows.Forms.PictureBox
        Me._BASE_1 = New System.Windows.Forms.Panel
        Me._IM_1 = New System.Windows.Forms.PictureBox
        Me._VS_0 = New System.Windows.Forms.VScrollBar
        Me._HS_0 = New System.Windows.Forms.HScrollBar
        Me._BASE_0 = New System.Windows.Forms.Panel
        Me._IM_0 = New System.Windows.Forms.PictureBox
        Me.SARA = New System.Windows.Forms.PictureBox
        Me.CMD_DEL = New System.Windows.Forms.Button
        Me.V1 = New System.Windows.Forms.VScrollBar
        Me.CMD_CANN = New System.Windows.Forms.Button
        Me.REDNO = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._COMN_2 = New System.Windows.Forms.Label
        Me._COMN_1 = New System.Windows.Forms.Label
        Me._COMN_0 = New System.Windows.Forms.Label
        Me.BASE = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
        Me.COMN = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.HS = New Microsoft.VisualBasic.Compatibility.VB6.HScrollBarArray(Me.components)
        Me.IM = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.VS = New Microsoft.VisualBasic.Compatibility.VB6.VScrollBarArray(Me.components)
        Me._BASE_2.SuspendLayout()
        CType(Me._IM_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._BASE_1.SuspendLayout()
        CType(Me._IM_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._BASE_0.SuspendLayout()
        CType(Me._IM_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SARA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BASE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.COMN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RWAKU})
        Me.ShapeContainer1.Size = New System.Drawing.Size(195, 459)
        Me.ShapeContainer1.TabIndex = 21
        Me.ShapeContainer1.TabStop = False
        '
        'RWAKU
        '
        Me.RWAKU.BackColor = System.Drawing.SystemColors.Window
        Me.RWAKU.BorderColor = System.Drawing.Color.Red
        Me.RWAKU.BorderWidth = 2
        Me.RWAKU.FillColor = System.Drawing.Color.Black
        Me.RWAKU.Location = New System.Drawing.Point(16, 440)
        Me.RWAKU.Name = "RWAKU"
        Me.RWAKU.Size = New System.Drawing.Size(17, 17)
        Me.RWAKU.Visible = False
        '
        '_VS_2
        '
        Me._VS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS.SetIndex(Me._VS_2, CType(2, Short))
        Me._VS_2.LargeChange = 1
        Me._VS_2.Location = New System.Drawing.Point(167, 288)
        Me._VS_2.Maximum = 32767
        Me._VS_2.Name = "_VS_2"
        Me._VS_2.Size = New System.Drawing.Size(10, 105)
        Me._VS_2.TabIndex = 18
        Me._VS_2.Visible = False
        '
        '_VS_1
        '
        Me._VS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS.SetIndex(Me._VS_1, CType(1, Short))
        Me._VS_1.LargeChange = 1
        Me._VS_1.Location = New System.Drawing.Point(167, 152)
        Me._VS_1.Maximum = 32767
        Me._VS_1.Name = "_VS_1"
        Me._VS_1.Size = New System.Drawing.Size(10, 105)
        Me._VS_1.TabIndex = 17
        Me._VS_1.Visible = False
        '
        '_HS_2
        '
        Me._HS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.HS.SetIndex(Me._HS_2, CType(2, Short))
        Me._HS_2.LargeChange = 1
        Me._HS_2.Location = New System.Drawing.Point(0, 399)
        Me._HS_2.Maximum = 32767
        Me._HS_2.Name = "_HS_2"
        Me._HS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HS_2.Size = New System.Drawing.Size(161, 9)
        Me._HS_2.TabIndex = 16
        Me._HS_2.Visible = False
        '
        '_HS_1
        '
        Me._HS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HS.SetIndex(Me._HS_1, CType(1, Short))
        Me._HS_1.LargeChange = 1
        Me._HS_1.Location = New System.Drawing.Point(0, 263)
        Me._HS_1.Maximum = 32767
        Me._HS_1.Name = "_HS_1"
        Me._HS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HS_1.Size = New System.Drawing.Size(161, 9)
        Me._HS_1.TabIndex = 15
        Me._HS_1.Visible = False
        '
        '_BASE_2
        '
        Me._BASE_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._BASE_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._BASE_2.Controls.Add(Me._IM_2)
        Me._BASE_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._BASE_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BASE.SetIndex(Me._BASE_2, CType(2, Short))
        Me._BASE_2.Location = New System.Drawing.Point(4, 288)
        Me._BASE_2.Name = "_BASE_2"
        Me._BASE_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BASE_2.Size = New System.Drawing.Size(160, 109)
        Me._BASE_2.TabIndex = 13
        Me._BASE_2.TabStop = True
        '
        '_IM_2
        '
        Me._IM_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._IM_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._IM_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IM.SetIndex(Me._IM_2, CType(2, Short))
        Me._IM_2.Location = New System.Drawing.Point(32, 32)
        Me._IM_2.Name = "_IM_2"
        Me._IM_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._IM_2.Size = New System.Drawing.Size(65, 49)
        Me._IM_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._IM_2.TabIndex = 14
        Me._IM_2.TabStop = False
        Me._IM_2.Visible = False
        '
        '_BASE_1
        '
        Me._BASE_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._BASE_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._BASE_1.Controls.Add(Me._IM_1)
        Me._BASE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._BASE_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BASE.SetIndex(Me._BASE_1, CType(1, Short))
        Me._BASE_1.Location = New System.Drawing.Point(4, 152)
        Me._BASE_1.Name = "_BASE_1"
        Me._BASE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BASE_1.Size = New System.Drawing.Size(160, 109)
        Me._BASE_1.TabIndex = 11
        Me._BASE_1.TabStop = True
        '
        '_IM_1
        '
        Me._IM_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._IM_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._IM_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IM.SetIndex(Me._IM_1, CType(1, Short))
        Me._IM_1.Location = New System.Drawing.Point(32, 40)
        Me._IM_1.Name = "_IM_1"
        Me._IM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._IM_1.Size = New System.Drawing.Size(65, 49)
        Me._IM_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._IM_1.TabIndex = 12
        Me._IM_1.TabStop = False
        Me._IM_1.Visible = False
        '
        '_VS_0
        '
        Me._VS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.VS.SetIndex(Me._VS_0, CType(0, Short))
        Me._VS_0.LargeChange = 1
        Me._VS_0.Location = New System.Drawing.Point(167, 16)
        Me._VS_0.Maximum = 32767
        Me._VS_0.Name = "_VS_0"
        Me._VS_0.Size = New System.Drawing.Size(10, 105)
        Me._VS_0.TabIndex = 10
        Me._VS_0.Visible = False
        '
        '_HS_0
        '
        Me._HS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.HS.SetIndex(Me._HS_0, CType(0, Short))
        Me._HS_0.LargeChange = 1
        Me._HS_0.Location = New System.Drawing.Point(0, 127)
        Me._HS_0.Maximum = 32767
        Me._HS_0.Name = "_HS_0"
        Me._HS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HS_0.Size = New System.Drawing.Size(161, 9)
        Me._HS_0.TabIndex = 9
        Me._HS_0.Visible = False
        '
        '_BASE_0
        '
        Me._BASE_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._BASE_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._BASE_0.Controls.Add(Me._IM_0)
        Me._BASE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._BASE_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BASE.SetIndex(Me._BASE_0, CType(0, Short))
        Me._BASE_0.Location = New System.Drawing.Point(4, 16)
        Me._BASE_0.Name = "_BASE_0"
        Me._BASE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BASE_0.Size = New System.Drawing.Size(160, 109)
        Me._BASE_0.TabIndex = 7
        Me._BASE_0.TabStop = True
        '
        '_IM_0
        '
        Me._IM_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._IM_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._IM_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IM.SetIndex(Me._IM_0, CType(0, Short))
        Me._IM_0.Location = New System.Drawing.Point(32, 32)
        Me._IM_0.Name = "_IM_0"
        Me._IM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._IM_0.Size = New System.Drawing.Size(65, 49)
        Me._IM_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._IM_0.TabIndex = 8
        Me._IM_0.TabStop = False
        Me._IM_0.Visible = False
        '
        'SARA
        '
        Me.SARA.BackColor = System.Drawing.SystemColors.Window
        Me.SARA.Cursor = System.Windows.Forms.Cursors.Default
        Me.SARA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SARA.Location = New System.Drawing.Point(152, 264)
        Me.SARA.Name = "SARA"
        Me.SARA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SARA.Size = New System.Drawing.Size(33, 33)
        Me.SARA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SARA.TabIndex = 6
        Me.SARA.TabStop = False
        Me.SARA.Visible = False
        '
        'CMD_DEL
        '
        Me.CMD_DEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_DEL.Location = New System.Drawing.Point(8, 432)
        Me.CMD_DEL.Name = "CMD_DEL"
        Me.CMD_DEL.Size = New System.Drawing.Size(73, 25)
        Me.CMD_DEL.TabIndex = 5
        Me.CMD_DEL.Text = "削 除"
        '
        'V1
        '
        Me.V1.Cursor = System.Windows.Forms.Cursors.Default
        Me.V1.LargeChange = 1
        Me.V1.Location = New System.Drawing.Point(179, 16)
        Me.V1.Maximum = 32767
        Me.V1.Name = "V1"
        Me.V1.Size = New System.Drawing.Size(17, 388)
        Me.V1.TabIndex = 0
        Me.V1.Visible = False
        '
        'CMD_CANN
        '
        Me.CMD_CANN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_CANN.Location = New System.Drawing.Point(89, 432)
        Me.CMD_CANN.Name = "CMD_CANN"
        Me.CMD_CANN.Size = New System.Drawing.Size(75, 25)
        Me.CMD_CANN.TabIndex = 4
        Me.CMD_CANN.Text = "閉じる"
        '
        'REDNO
        '
        Me.REDNO.BackColor = System.Drawing.Color.White
        Me.REDNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.REDNO.Cursor = System.Windows.Forms.Cursors.Default
        Me.REDNO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.REDNO.Location = New System.Drawing.Point(99, 412)
        Me.REDNO.Name = "REDNO"
        Me.REDNO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.REDNO.Size = New System.Drawing.Size(65, 17)
        Me.REDNO.TabIndex = 20
        Me.REDNO.Text = "-"
        Me.REDNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(8, 412)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(89, 17)
        Me._Label1_0.TabIndex = 19
        Me._Label1_0.Text = "選択カットＮｏ"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_COMN_2
        '
        Me._COMN_2.AutoSize = True
        Me._COMN_2.BackColor = System.Drawing.Color.White
        Me._COMN_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._COMN_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._COMN_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COMN.SetIndex(Me._COMN_2, CType(2, Short))
        Me._COMN_2.Location = New System.Drawing.Point(0, 271)
        Me._COMN_2.Name = "_COMN_2"
        Me._COMN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._COMN_2.Size = New System.Drawing.Size(40, 14)
        Me._COMN_2.TabIndex = 3
        Me._COMN_2.Text = "Label1"
        Me._COMN_2.Visible = False
        '
        '_COMN_1
        '
        Me._COMN_1.AutoSize = True
        Me._COMN_1.BackColor = System.Drawing.Color.White
        Me._COMN_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._COMN_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._COMN_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COMN.SetIndex(Me._COMN_1, CType(1, Short))
        Me._COMN_1.Location = New System.Drawing.Point(0, 135)
        Me._COMN_1.Name = "_COMN_1"
        Me._COMN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._COMN_1.Size = New System.Drawing.Size(40, 14)
        Me._COMN_1.TabIndex = 2
        Me._COMN_1.Text = "Label1"
        Me._COMN_1.Visible = False
        '
        '_COMN_0
        '
        Me._COMN_0.AutoSize = True
        Me._COMN_0.BackColor = System.Drawing.Color.White
        Me._COMN_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._COMN_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._COMN_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COMN.SetIndex(Me._COMN_0, CType(0, Short))
        Me._COMN_0.Location = New System.Drawing.Point(0, -1)
        Me._COMN_0.Name = "_COMN_0"
        Me._COMN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._COMN_0.Size = New System.Drawing.Size(40, 14)
        Me._COMN_0.TabIndex = 1
        Me._COMN_0.Text = "Label1"
        Me._COMN_0.Visible = False
        '
        'CUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(195, 459)
        Me.Controls.Add(Me._VS_2)
        Me.Controls.Add(Me._VS_1)
        Me.Controls.Add(Me._HS_2)
        Me.Controls.Add(Me._HS_1)
        Me.Controls.Add(Me._BASE_2)
        Me.Controls.Add(Me._BASE_1)
        Me.Controls.Add(Me._VS_0)
        Me.Controls.Add(Me._HS_0)
        Me.Controls.Add(Me._BASE_0)
        Me.Controls.Add(Me.SARA)
        Me.Controls.Add(Me.CMD_DEL)
        Me.Controls.Add(Me.V1)
        Me.Controls.Add(Me.CMD_CANN)
        Me.Controls.Add(Me.REDNO)
        Me.Controls.Add(Me._Label1_0)
        Me.Controls.Add(Me._COMN_2)
        Me.Controls.Add(Me._COMN_1)
        Me.Controls.Add(Me._COMN_0)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(753, 158)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CUT"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "カット・ビュアー"
        Me._BASE_2.ResumeLayout(False)
        Me._BASE_2.PerformLayout()
        CType(Me._IM_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me._BASE_1.ResumeLayout(False)
        Me._BASE_1.PerformLayout()
        CType(Me._IM_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._BASE_0.ResumeLayout(False)
        Me._BASE_0.PerformLayout()
        CType(Me._IM_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SARA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BASE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.COMN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
