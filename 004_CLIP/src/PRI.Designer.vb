<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PRI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GB1 = New System.Windows.Forms.GroupBox
        Me._OUT_0 = New System.Windows.Forms.RadioButton
        Me._OUT_1 = New System.Windows.Forms.RadioButton
        Me.GB2 = New System.Windows.Forms.GroupBox
        Me._PG_1 = New System.Windows.Forms.RadioButton
        Me._PG_0 = New System.Windows.Forms.RadioButton
        Me._CMD_0 = New System.Windows.Forms.Button
        Me._CMD_1 = New System.Windows.Forms.Button
        Me._CMD_2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.RITU = New System.Windows.Forms.ComboBox
        Me.GB1.SuspendLayout()
        Me.GB2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me._OUT_0)
        Me.GB1.Controls.Add(Me._OUT_1)
        Me.GB1.Location = New System.Drawing.Point(12, 12)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(110, 79)
        Me.GB1.TabIndex = 0
        Me.GB1.TabStop = False
        Me.GB1.Text = "GroupBox1"
        '
        '_OUT_0
        '
        Me._OUT_0.AutoEllipsis = True
        Me._OUT_0.Checked = True
        Me._OUT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OUT_0.ForeColor = System.Drawing.Color.Red
        Me._OUT_0.Location = New System.Drawing.Point(6, 18)
        Me._OUT_0.Name = "_OUT_0"
        Me._OUT_0.Size = New System.Drawing.Size(76, 30)
        Me._OUT_0.TabIndex = 0
        Me._OUT_0.TabStop = True
        Me._OUT_0.Text = "RadioButton1"
        Me._OUT_0.UseVisualStyleBackColor = True
        '
        '_OUT_1
        '
        Me._OUT_1.AutoSize = True
        Me._OUT_1.Location = New System.Drawing.Point(6, 49)
        Me._OUT_1.Name = "_OUT_1"
        Me._OUT_1.Size = New System.Drawing.Size(92, 16)
        Me._OUT_1.TabIndex = 1
        Me._OUT_1.TabStop = True
        Me._OUT_1.Text = "RadioButton2"
        Me._OUT_1.UseVisualStyleBackColor = True
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me._PG_1)
        Me.GB2.Controls.Add(Me._PG_0)
        Me.GB2.Location = New System.Drawing.Point(128, 12)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(117, 79)
        Me.GB2.TabIndex = 1
        Me.GB2.TabStop = False
        Me.GB2.Text = "GroupBox2"
        '
        '_PG_1
        '
        Me._PG_1.AutoSize = True
        Me._PG_1.Location = New System.Drawing.Point(7, 49)
        Me._PG_1.Name = "_PG_1"
        Me._PG_1.Size = New System.Drawing.Size(92, 16)
        Me._PG_1.TabIndex = 1
        Me._PG_1.TabStop = True
        Me._PG_1.Text = "RadioButton4"
        Me._PG_1.UseVisualStyleBackColor = True
        '
        '_PG_0
        '
        Me._PG_0.AutoSize = True
        Me._PG_0.Checked = True
        Me._PG_0.ForeColor = System.Drawing.Color.Red
        Me._PG_0.Location = New System.Drawing.Point(7, 25)
        Me._PG_0.Name = "_PG_0"
        Me._PG_0.Size = New System.Drawing.Size(92, 16)
        Me._PG_0.TabIndex = 0
        Me._PG_0.TabStop = True
        Me._PG_0.Text = "RadioButton3"
        Me._PG_0.UseVisualStyleBackColor = True
        '
        '_CMD_0
        '
        Me._CMD_0.ForeColor = System.Drawing.Color.Blue
        Me._CMD_0.Location = New System.Drawing.Point(12, 97)
        Me._CMD_0.Name = "_CMD_0"
        Me._CMD_0.Size = New System.Drawing.Size(75, 32)
        Me._CMD_0.TabIndex = 2
        Me._CMD_0.Text = "Button1"
        Me._CMD_0.UseVisualStyleBackColor = True
        '
        '_CMD_1
        '
        Me._CMD_1.ForeColor = System.Drawing.Color.Red
        Me._CMD_1.Location = New System.Drawing.Point(167, 97)
        Me._CMD_1.Name = "_CMD_1"
        Me._CMD_1.Size = New System.Drawing.Size(78, 32)
        Me._CMD_1.TabIndex = 3
        Me._CMD_1.Text = "Button2"
        Me._CMD_1.UseVisualStyleBackColor = True
        '
        '_CMD_2
        '
        Me._CMD_2.ForeColor = System.Drawing.Color.Blue
        Me._CMD_2.Location = New System.Drawing.Point(253, 97)
        Me._CMD_2.Name = "_CMD_2"
        Me._CMD_2.Size = New System.Drawing.Size(75, 32)
        Me._CMD_2.TabIndex = 4
        Me._CMD_2.Text = "Button3"
        Me._CMD_2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(251, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Label1"
        '
        'RITU
        '
        Me.RITU.FormattingEnabled = True
        Me.RITU.Location = New System.Drawing.Point(253, 57)
        Me.RITU.Name = "RITU"
        Me.RITU.Size = New System.Drawing.Size(75, 20)
        Me.RITU.TabIndex = 6
        '
        'PRI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 135)
        Me.Controls.Add(Me.RITU)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me._CMD_2)
        Me.Controls.Add(Me._CMD_1)
        Me.Controls.Add(Me._CMD_0)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GB1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PRI"
        Me.Text = "イメージ印刷"
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents _OUT_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OUT_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents _PG_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _PG_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _CMD_0 As System.Windows.Forms.Button
    Friend WithEvents _CMD_1 As System.Windows.Forms.Button
    Friend WithEvents _CMD_2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RITU As System.Windows.Forms.ComboBox
End Class
