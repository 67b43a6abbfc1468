<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImagePanel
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImagePanel))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(15)
        Me.Label1.Size = New System.Drawing.Size(200, 100)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ダブルクリックで文字を入力。文字入力のツールボタンをクリックし、文字入力を解除して移動、サイズ変更。"
        'ImageList1
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "LB1.bmp")
        Me.ImageList1.Images.SetKeyName(1, "LB2.bmp")
        Me.ImageList1.Images.SetKeyName(2, "LB3.bmp")
        Me.ImageList1.Images.SetKeyName(3, "LB4.bmp")
        Me.ImageList1.Images.SetKeyName(4, "LB5.bmp")
        Me.ImageList1.Images.SetKeyName(5, "LB6.bmp")
        Me.ImageList1.Images.SetKeyName(6, "LB7.bmp")
        Me.ImageList1.Images.SetKeyName(7, "LB8.bmp")
        Me.ImageList1.Images.SetKeyName(8, "LB9.bmp")
        Me.ImageList1.Images.SetKeyName(9, "LB10.bmp")
        Me.ImageList1.Images.SetKeyName(10, "LB11.bmp")
        Me.ImageList1.Images.SetKeyName(11, "LB12.bmp")
        Me.ImageList1.Images.SetKeyName(12, "LB13.bmp")
        Me.ImageList1.Images.SetKeyName(13, "LB14.bmp")
        Me.ImageList1.Images.SetKeyName(14, "LB15.bmp")
        Me.ImageList1.Images.SetKeyName(15, "LB16.bmp")
        Me.ImageList1.Images.SetKeyName(16, "LB17.bmp")
        Me.ImageList1.Images.SetKeyName(17, "Lb18.bmp")
        Me.ImageList1.Images.SetKeyName(18, "Lb19.bmp")
        Me.ImageList1.Images.SetKeyName(19, "Lb20.bmp")
        Me.ImageList1.Images.SetKeyName(20, "LB21.bmp")
        Me.ImageList1.Images.SetKeyName(21, "Lb22.bmp")
        Me.ImageList1.Images.SetKeyName(22, "Lb23.bmp")
        Me.ImageList1.Images.SetKeyName(23, "Lb24.bmp")
        Me.ImageList1.Images.SetKeyName(24, "Lb25.bmp")
        Me.ImageList1.Images.SetKeyName(25, "LB26.bmp")
        'ImagePanel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "ImagePanel"
        Me.Size = New System.Drawing.Size(200, 100)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
