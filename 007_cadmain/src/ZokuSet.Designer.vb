<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZokuSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Cmd1 As System.Windows.Forms.Button
    Public WithEvents Zok_Lay As System.Windows.Forms.ListBox
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZokuSet))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cmd1 = New System.Windows.Forms.Button
        Me.Zok_Lay = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'Cmd1
        '
        Me.Cmd1.Location = New System.Drawing.Point(24, 493)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(125, 32)
        Me.Cmd1.TabIndex = 1
        '
        'Zok_Lay
        '
        Me.Zok_Lay.BackColor = System.Drawing.SystemColors.Window
        Me.Zok_Lay.Cursor = System.Windows.Forms.Cursors.Default
        Me.Zok_Lay.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Zok_Lay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Zok_Lay.Location = New System.Drawing.Point(2, 2)
        Me.Zok_Lay.Name = "Zok_Lay"
        Me.Zok_Lay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Zok_Lay.Size = New System.Drawing.Size(172, 485)
        Me.Zok_Lay.TabIndex = 0
        '
        'ZokuSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(176, 530)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cmd1)
        Me.Controls.Add(Me.Zok_Lay)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(572, 130)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZokuSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "層名称変更"
        Me.ResumeLayout(False)

    End Sub
End Class
