<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MSGBX
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _CMD_0 As System.Windows.Forms.Button
    Public WithEvents _CMD_1 As System.Windows.Forms.Button
    Public WithEvents _CMD_2 As System.Windows.Forms.Button
    Public WithEvents IM64 As System.Windows.Forms.PictureBox
    Public WithEvents IM48 As System.Windows.Forms.PictureBox
    Public WithEvents IM32 As System.Windows.Forms.PictureBox
    Public WithEvents IM16 As System.Windows.Forms.PictureBox
    Public WithEvents IMG As System.Windows.Forms.PictureBox
    Public WithEvents MG As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MSGBX))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1.ShowAlways = True
        Me._CMD_0 = New System.Windows.Forms.Button
        Me._CMD_1 = New System.Windows.Forms.Button
        Me._CMD_2 = New System.Windows.Forms.Button
        Me.IM64 = New System.Windows.Forms.PictureBox
        Me.IM48 = New System.Windows.Forms.PictureBox
        Me.IM32 = New System.Windows.Forms.PictureBox
        Me.IM16 = New System.Windows.Forms.PictureBox
        Me.IMG = New System.Windows.Forms.PictureBox
        Me.MG = New System.Windows.Forms.Label
        CType(Me.IM64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IM48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IM32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IM16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_CMD_0
        '
        Me._CMD_0.Location = New System.Drawing.Point(40, 80)
        Me._CMD_0.Name = "_CMD_0"
        Me._CMD_0.Size = New System.Drawing.Size(89, 27)
        Me._CMD_0.TabIndex = 1
        '
        '_CMD_1
        '
        Me._CMD_1.Location = New System.Drawing.Point(136, 80)
        Me._CMD_1.Name = "_CMD_1"
        Me._CMD_1.Size = New System.Drawing.Size(89, 27)
        Me._CMD_1.TabIndex = 2
        '
        '_CMD_2
        '
        Me._CMD_2.Location = New System.Drawing.Point(232, 80)
        Me._CMD_2.Name = "_CMD_2"
        Me._CMD_2.Size = New System.Drawing.Size(89, 27)
        Me._CMD_2.TabIndex = 3
        '
        'IM64
        '
        Me.IM64.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.IM64.Image = CType(resources.GetObject("IM64.Image"), System.Drawing.Image)
        Me.IM64.Location = New System.Drawing.Point(248, 144)
        Me.IM64.Name = "IM64"
        Me.IM64.Size = New System.Drawing.Size(32, 32)
        Me.IM64.TabIndex = 4
        Me.IM64.TabStop = False
        Me.IM64.Visible = False
        '
        'IM48
        '
        Me.IM48.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.IM48.Image = CType(resources.GetObject("IM48.Image"), System.Drawing.Image)
        Me.IM48.Location = New System.Drawing.Point(168, 144)
        Me.IM48.Name = "IM48"
        Me.IM48.Size = New System.Drawing.Size(32, 32)
        Me.IM48.TabIndex = 5
        Me.IM48.TabStop = False
        Me.IM48.Visible = False
        '
        'IM32
        '
        Me.IM32.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.IM32.Image = CType(resources.GetObject("IM32.Image"), System.Drawing.Image)
        Me.IM32.Location = New System.Drawing.Point(88, 144)
        Me.IM32.Name = "IM32"
        Me.IM32.Size = New System.Drawing.Size(32, 32)
        Me.IM32.TabIndex = 6
        Me.IM32.TabStop = False
        Me.IM32.Visible = False
        '
        'IM16
        '
        Me.IM16.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.IM16.Image = CType(resources.GetObject("IM16.Image"), System.Drawing.Image)
        Me.IM16.Location = New System.Drawing.Point(16, 144)
        Me.IM16.Name = "IM16"
        Me.IM16.Size = New System.Drawing.Size(32, 32)
        Me.IM16.TabIndex = 7
        Me.IM16.TabStop = False
        Me.IM16.Visible = False
        '
        'IMG
        '
        Me.IMG.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.IMG.Location = New System.Drawing.Point(8, 8)
        Me.IMG.Name = "IMG"
        Me.IMG.Size = New System.Drawing.Size(32, 32)
        Me.IMG.TabIndex = 8
        Me.IMG.TabStop = False
        '
        'MG
        '
        Me.MG.AutoSize = True
        Me.MG.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MG.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.MG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MG.Location = New System.Drawing.Point(48, 8)
        Me.MG.Name = "MG"
        Me.MG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MG.Size = New System.Drawing.Size(38, 12)
        Me.MG.TabIndex = 0
        Me.MG.Text = "Label1"
        '
        'MSGBX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(373, 201)
        Me.ControlBox = False
        Me.Controls.Add(Me._CMD_0)
        Me.Controls.Add(Me._CMD_1)
        Me.Controls.Add(Me._CMD_2)
        Me.Controls.Add(Me.IM64)
        Me.Controls.Add(Me.IM48)
        Me.Controls.Add(Me.IM32)
        Me.Controls.Add(Me.IM16)
        Me.Controls.Add(Me.IMG)
        Me.Controls.Add(Me.MG)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(308, 343)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MSGBX"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.IM64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IM48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IM32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IM16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
