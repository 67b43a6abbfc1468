<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Page
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Me.CMD_0 = New System.Windows.Forms.Button()
        Me.CMD_1 = New System.Windows.Forms.Button()
        Me.CMD_2 = New System.Windows.Forms.Button()
        Me.CMD_3 = New System.Windows.Forms.Button()
        Me.CMD_4 = New System.Windows.Forms.Button()
        Me.CMD_5 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._PP_0 = New System.Windows.Forms.PictureBox()
        Me._PP_1 = New System.Windows.Forms.PictureBox()
        Me._PP_2 = New System.Windows.Forms.PictureBox()
        Me._PP_3 = New System.Windows.Forms.PictureBox()
        Me._PP_4 = New System.Windows.Forms.PictureBox()
        Me._PP_5 = New System.Windows.Forms.PictureBox()
        Me._PP_6 = New System.Windows.Forms.PictureBox()
        Me._PP_7 = New System.Windows.Forms.PictureBox()
        Me.MK = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.MK2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me._PP_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._PP_7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMD_0
        '
        Me.CMD_0.Location = New System.Drawing.Point(48, 80)
        Me.CMD_0.Name = "CMD_0"
        Me.CMD_0.Size = New System.Drawing.Size(93, 27)
        Me.CMD_0.TabIndex = 5
        Me.CMD_0.Text = "ぺえじさくじょ"
        Me.CMD_0.UseVisualStyleBackColor = True
        '
        'CMD_1
        '
        Me.CMD_1.Location = New System.Drawing.Point(144, 80)
        Me.CMD_1.Name = "CMD_1"
        Me.CMD_1.Size = New System.Drawing.Size(93, 27)
        Me.CMD_1.TabIndex = 5
        Me.CMD_1.Text = "さくじょとりけし"
        Me.CMD_1.UseVisualStyleBackColor = True
        '
        'CMD_2
        '
        Me.CMD_2.Location = New System.Drawing.Point(240, 80)
        Me.CMD_2.Name = "CMD_2"
        Me.CMD_2.Size = New System.Drawing.Size(93, 27)
        Me.CMD_2.TabIndex = 5
        Me.CMD_2.Text = "ぺえじこうかん"
        Me.CMD_2.UseVisualStyleBackColor = True
        '
        'CMD_3
        '
        Me.CMD_3.Location = New System.Drawing.Point(336, 80)
        Me.CMD_3.Name = "CMD_3"
        Me.CMD_3.Size = New System.Drawing.Size(93, 27)
        Me.CMD_3.TabIndex = 5
        Me.CMD_3.Text = "ぺえじせんたく"
        Me.CMD_3.UseVisualStyleBackColor = True
        '
        'CMD_4
        '
        Me.CMD_4.Location = New System.Drawing.Point(452, 80)
        Me.CMD_4.Name = "CMD_4"
        Me.CMD_4.Size = New System.Drawing.Size(93, 27)
        Me.CMD_4.TabIndex = 5
        Me.CMD_4.Text = "きゃんせる"
        Me.CMD_4.UseVisualStyleBackColor = True
        '
        'CMD_5
        '
        Me.CMD_5.Location = New System.Drawing.Point(547, 80)
        Me.CMD_5.Name = "CMD_5"
        Me.CMD_5.Size = New System.Drawing.Size(93, 27)
        Me.CMD_5.TabIndex = 5
        Me.CMD_5.Text = "とじる"
        Me.CMD_5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(83, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(163, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(243, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(323, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(403, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(483, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(563, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 12)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_PP_0
        '
        Me._PP_0.Location = New System.Drawing.Point(3, 20)
        Me._PP_0.Name = "_PP_0"
        Me._PP_0.Size = New System.Drawing.Size(77, 53)
        Me._PP_0.TabIndex = 7
        Me._PP_0.TabStop = False
        '
        '_PP_1
        '
        Me._PP_1.Location = New System.Drawing.Point(83, 20)
        Me._PP_1.Name = "_PP_1"
        Me._PP_1.Size = New System.Drawing.Size(77, 53)
        Me._PP_1.TabIndex = 7
        Me._PP_1.TabStop = False
        '
        '_PP_2
        '
        Me._PP_2.Location = New System.Drawing.Point(163, 20)
        Me._PP_2.Name = "_PP_2"
        Me._PP_2.Size = New System.Drawing.Size(77, 53)
        Me._PP_2.TabIndex = 7
        Me._PP_2.TabStop = False
        '
        '_PP_3
        '
        Me._PP_3.Location = New System.Drawing.Point(243, 20)
        Me._PP_3.Name = "_PP_3"
        Me._PP_3.Size = New System.Drawing.Size(77, 53)
        Me._PP_3.TabIndex = 7
        Me._PP_3.TabStop = False
        '
        '_PP_4
        '
        Me._PP_4.Location = New System.Drawing.Point(323, 20)
        Me._PP_4.Name = "_PP_4"
        Me._PP_4.Size = New System.Drawing.Size(77, 53)
        Me._PP_4.TabIndex = 7
        Me._PP_4.TabStop = False
        '
        '_PP_5
        '
        Me._PP_5.Location = New System.Drawing.Point(403, 20)
        Me._PP_5.Name = "_PP_5"
        Me._PP_5.Size = New System.Drawing.Size(77, 53)
        Me._PP_5.TabIndex = 7
        Me._PP_5.TabStop = False
        '
        '_PP_6
        '
        Me._PP_6.Location = New System.Drawing.Point(483, 20)
        Me._PP_6.Name = "_PP_6"
        Me._PP_6.Size = New System.Drawing.Size(77, 53)
        Me._PP_6.TabIndex = 7
        Me._PP_6.TabStop = False
        '
        '_PP_7
        '
        Me._PP_7.Location = New System.Drawing.Point(563, 20)
        Me._PP_7.Name = "_PP_7"
        Me._PP_7.Size = New System.Drawing.Size(77, 53)
        Me._PP_7.TabIndex = 7
        Me._PP_7.TabStop = False
        '
        'MK
        '
        Me.MK.BackColor = System.Drawing.SystemColors.Window
        Me.MK.BorderColor = System.Drawing.Color.Red
        Me.MK.BorderWidth = 2
        Me.MK.FillColor = System.Drawing.Color.White
        Me.MK.Location = New System.Drawing.Point(3, 79)
        Me.MK.Name = "MK"
        Me.MK.Size = New System.Drawing.Size(25, 25)
        Me.MK.Visible = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.MK2, Me.MK})
        Me.ShapeContainer1.Size = New System.Drawing.Size(642, 110)
        Me.ShapeContainer1.TabIndex = 8
        Me.ShapeContainer1.TabStop = False
        '
        'MK2
        '
        Me.MK2.BackColor = System.Drawing.SystemColors.Window
        Me.MK2.BorderColor = System.Drawing.Color.Blue
        Me.MK2.BorderWidth = 2
        Me.MK2.FillColor = System.Drawing.Color.White
        Me.MK2.Location = New System.Drawing.Point(17, 79)
        Me.MK2.Name = "MK2"
        Me.MK2.Size = New System.Drawing.Size(25, 25)
        Me.MK2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 150
        '
        'Timer2
        '
        Me.Timer2.Interval = 200
        '
        'Page
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 110)
        Me.Controls.Add(Me._PP_7)
        Me.Controls.Add(Me._PP_6)
        Me.Controls.Add(Me._PP_5)
        Me.Controls.Add(Me._PP_4)
        Me.Controls.Add(Me._PP_3)
        Me.Controls.Add(Me._PP_2)
        Me.Controls.Add(Me._PP_1)
        Me.Controls.Add(Me._PP_0)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CMD_5)
        Me.Controls.Add(Me.CMD_4)
        Me.Controls.Add(Me.CMD_3)
        Me.Controls.Add(Me.CMD_2)
        Me.Controls.Add(Me.CMD_1)
        Me.Controls.Add(Me.CMD_0)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "Page"
        Me.ShowIcon = False
        Me.Text = "Page"
        CType(Me._PP_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._PP_7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CMD_0 As System.Windows.Forms.Button
    Friend WithEvents CMD_1 As System.Windows.Forms.Button
    Friend WithEvents CMD_2 As System.Windows.Forms.Button
    Friend WithEvents CMD_3 As System.Windows.Forms.Button
    Friend WithEvents CMD_4 As System.Windows.Forms.Button
    Friend WithEvents CMD_5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents _PP_0 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_1 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_2 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_3 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_4 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_5 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_6 As System.Windows.Forms.PictureBox
    Friend WithEvents _PP_7 As System.Windows.Forms.PictureBox
    Public WithEvents MK As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents MK2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
End Class
