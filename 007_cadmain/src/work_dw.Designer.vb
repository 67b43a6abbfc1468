Imports NativeCADCODES.NativeCppClass
Imports NativeLibraries.NativeUTIL
Imports DataSetLibrary
Imports System.Drawing.Drawing2D
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage.MiracleConfig.Section
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.Package
Imports NativeCppClass.CppUtil
Imports DataSetLibrary.FilePackage.EngineModule.SortModule
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class work_dw
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        MdiParent = MIRACLE_1
        MIRACLE_1.Show()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdPS As System.Windows.Forms.Button
	Public WithEvents SSCBtm As System.Windows.Forms.Button
	Public WithEvents _SCRL_3 As System.Windows.Forms.Button
	Public WithEvents _SCRL_2 As System.Windows.Forms.Button
	Public WithEvents _SCRL_1 As System.Windows.Forms.Button
	Public WithEvents _SCRL_0 As System.Windows.Forms.Button
	Public WithEvents imgIco As System.Windows.Forms.PictureBox
	Public WithEvents _shpDHnd_1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents _shpDHnd_0 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents _shpHnd_0 As Microsoft.VisualBasic.PowerPacks.OvalShape
	Public WithEvents _shpHnd_1 As Microsoft.VisualBasic.PowerPacks.OvalShape
	Public WithEvents _shpHnd_2 As Microsoft.VisualBasic.PowerPacks.OvalShape
	Public WithEvents _shpHnd_3 As Microsoft.VisualBasic.PowerPacks.OvalShape
	Public WithEvents _ICO_0 As System.Windows.Forms.PictureBox
	Public WithEvents lb As System.Windows.Forms.Label
	Public WithEvents lb1 As System.Windows.Forms.Label
	Public WithEvents X_J As Microsoft.VisualBasic.PowerPacks.LineShape
	Public WithEvents Y_J As Microsoft.VisualBasic.PowerPacks.LineShape
	Public WithEvents P1 As System.Windows.Forms.PictureBox
    Public WithEvents shpDHnd As Common.RectangleShapeArray
    Public WithEvents shpEQU As Common.RectangleShapeArray
    Public WithEvents shpHnd As Common.OvalShapeArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'オブジェクトの修正に Windows フォーム デザイナを使用して下さい。
    'コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(work_dw))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.hako = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._shpHnd_0 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._shpDHnd_1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._shpDHnd_0 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me._shpHnd_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._shpHnd_3 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me._shpHnd_2 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.X_J = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Y_J = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.cmdPS = New System.Windows.Forms.Button
        Me.SSCBtm = New System.Windows.Forms.Button
        Me._SCRL_3 = New System.Windows.Forms.Button
        Me._SCRL_2 = New System.Windows.Forms.Button
        Me._SCRL_1 = New System.Windows.Forms.Button
        Me._SCRL_0 = New System.Windows.Forms.Button
        Me.P1 = New System.Windows.Forms.PictureBox
        Me.lb2 = New System.Windows.Forms.Label
        Me.KOKO = New System.Windows.Forms.PictureBox
        Me.imgIco = New System.Windows.Forms.PictureBox
        Me._ICO_0 = New System.Windows.Forms.PictureBox
        Me.lb = New System.Windows.Forms.Label
        Me.lb1 = New System.Windows.Forms.Label
        Me.shpDHnd = New Common.RectangleShapeArray(Me.components)
        Me.shpEQU = New Common.RectangleShapeArray(Me.components)
        Me.shpHnd = New Common.OvalShapeArray(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.P1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P1.SuspendLayout()
        CType(Me.KOKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgIco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ICO_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpDHnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpEQU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpHnd, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.hako, Me._shpHnd_0, Me._shpDHnd_1, Me._shpDHnd_0, Me._shpHnd_1, Me._shpHnd_3, Me._shpHnd_2, Me.X_J, Me.Y_J})
        Me.ShapeContainer1.Size = New System.Drawing.Size(659, 458)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'hako
        '
        Me.hako.BackColor = System.Drawing.Color.White
        Me.hako.BorderColor = System.Drawing.Color.White
        Me.hako.Enabled = False
        Me.hako.FillColor = System.Drawing.Color.Transparent
        Me.hako.FillGradientColor = System.Drawing.Color.Transparent
        Me.hako.Location = New System.Drawing.Point(71, 203)
        Me.hako.Name = "hako"
        Me.hako.Size = New System.Drawing.Size(47, 31)
        Me.hako.Visible = False
        '
        '_shpHnd_0
        '
        Me._shpHnd_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._shpHnd_0.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpHnd_0.BorderColor = System.Drawing.Color.White
        Me._shpHnd_0.FillColor = System.Drawing.Color.Black
        Me.shpHnd.SetIndex(Me._shpHnd_0, CType(0, Short))
        Me._shpHnd_0.Location = New System.Drawing.Point(480, 256)
        Me._shpHnd_0.Name = "_shpHnd_0"
        Me._shpHnd_0.Size = New System.Drawing.Size(9, 9)
        Me._shpHnd_0.Visible = False
        '
        '_shpDHnd_1
        '
        Me._shpDHnd_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._shpDHnd_1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpDHnd_1.BorderColor = System.Drawing.Color.White
        Me._shpDHnd_1.FillColor = System.Drawing.Color.Black
        Me.shpDHnd.SetIndex(Me._shpDHnd_1, CType(1, Short))
        Me._shpDHnd_1.Location = New System.Drawing.Point(416, 296)
        Me._shpDHnd_1.Name = "_shpDHnd_1"
        Me._shpDHnd_1.Size = New System.Drawing.Size(9, 9)
        Me._shpDHnd_1.Visible = False
        '
        '_shpDHnd_0
        '
        Me._shpDHnd_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._shpDHnd_0.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpDHnd_0.BorderColor = System.Drawing.Color.White
        Me._shpDHnd_0.FillColor = System.Drawing.Color.Black
        Me.shpDHnd.SetIndex(Me._shpDHnd_0, CType(0, Short))
        Me._shpDHnd_0.Location = New System.Drawing.Point(360, 296)
        Me._shpDHnd_0.Name = "_shpDHnd_0"
        Me._shpDHnd_0.Size = New System.Drawing.Size(9, 9)
        Me._shpDHnd_0.Visible = False
        '
        '_shpHnd_1
        '
        Me._shpHnd_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._shpHnd_1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpHnd_1.BorderColor = System.Drawing.Color.White
        Me._shpHnd_1.FillColor = System.Drawing.Color.Black
        Me.shpHnd.SetIndex(Me._shpHnd_1, CType(1, Short))
        Me._shpHnd_1.Location = New System.Drawing.Point(376, 232)
        Me._shpHnd_1.Name = "_shpHnd_1"
        Me._shpHnd_1.Size = New System.Drawing.Size(9, 9)
        Me._shpHnd_1.Visible = False
        '
        '_shpHnd_3
        '
        Me._shpHnd_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._shpHnd_3.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpHnd_3.BorderColor = System.Drawing.Color.White
        Me._shpHnd_3.FillColor = System.Drawing.Color.Black
        Me.shpHnd.SetIndex(Me._shpHnd_3, CType(3, Short))
        Me._shpHnd_3.Location = New System.Drawing.Point(336, 192)
        Me._shpHnd_3.Name = "_shpHnd_3"
        Me._shpHnd_3.Size = New System.Drawing.Size(9, 9)
        Me._shpHnd_3.Visible = False
        '
        '_shpHnd_2
        '
        Me._shpHnd_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._shpHnd_2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me._shpHnd_2.BorderColor = System.Drawing.Color.White
        Me._shpHnd_2.FillColor = System.Drawing.Color.Black
        Me.shpHnd.SetIndex(Me._shpHnd_2, CType(2, Short))
        Me._shpHnd_2.Location = New System.Drawing.Point(296, 232)
        Me._shpHnd_2.Name = "_shpHnd_2"
        Me._shpHnd_2.Size = New System.Drawing.Size(9, 9)
        Me._shpHnd_2.Visible = False
        '
        'X_J
        '
        Me.X_J.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.X_J.Name = "X_J"
        Me.X_J.Visible = False
        Me.X_J.X1 = 256
        Me.X_J.X2 = 256
        Me.X_J.Y1 = 0
        Me.X_J.Y2 = 360
        '
        'Y_J
        '
        Me.Y_J.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Y_J.Name = "Y_J"
        Me.Y_J.Visible = False
        Me.Y_J.X1 = 0
        Me.Y_J.X2 = 504
        Me.Y_J.Y1 = 176
        Me.Y_J.Y2 = 176
        '
        'cmdPS
        '
        Me.cmdPS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPS.Location = New System.Drawing.Point(136, 202)
        Me.cmdPS.Name = "cmdPS"
        Me.cmdPS.Size = New System.Drawing.Size(113, 23)
        Me.cmdPS.TabIndex = 8
        Me.cmdPS.UseVisualStyleBackColor = False
        Me.cmdPS.Visible = False
        '
        'SSCBtm
        '
        Me.SSCBtm.BackColor = System.Drawing.SystemColors.Control
        Me.SSCBtm.ForeColor = System.Drawing.Color.Black
        Me.SSCBtm.Location = New System.Drawing.Point(424, 12)
        Me.SSCBtm.Name = "SSCBtm"
        Me.SSCBtm.Size = New System.Drawing.Size(98, 23)
        Me.SSCBtm.TabIndex = 7
        Me.SSCBtm.UseVisualStyleBackColor = False
        '
        '_SCRL_3
        '
        Me._SCRL_3.BackColor = System.Drawing.SystemColors.Control
        Me._SCRL_3.ForeColor = System.Drawing.Color.Red
        Me._SCRL_3.Location = New System.Drawing.Point(154, 270)
        Me._SCRL_3.Name = "_SCRL_3"
        Me._SCRL_3.Size = New System.Drawing.Size(40, 20)
        Me._SCRL_3.TabIndex = 6
        Me._SCRL_3.UseVisualStyleBackColor = False
        '
        '_SCRL_2
        '
        Me._SCRL_2.BackColor = System.Drawing.SystemColors.Control
        Me._SCRL_2.ForeColor = System.Drawing.Color.Red
        Me._SCRL_2.Location = New System.Drawing.Point(154, 341)
        Me._SCRL_2.Name = "_SCRL_2"
        Me._SCRL_2.Size = New System.Drawing.Size(40, 20)
        Me._SCRL_2.TabIndex = 5
        Me._SCRL_2.UseVisualStyleBackColor = False
        '
        '_SCRL_1
        '
        Me._SCRL_1.BackColor = System.Drawing.SystemColors.Control
        Me._SCRL_1.ForeColor = System.Drawing.Color.Red
        Me._SCRL_1.Location = New System.Drawing.Point(191, 296)
        Me._SCRL_1.Name = "_SCRL_1"
        Me._SCRL_1.Size = New System.Drawing.Size(20, 40)
        Me._SCRL_1.TabIndex = 4
        Me._SCRL_1.UseVisualStyleBackColor = False
        '
        '_SCRL_0
        '
        Me._SCRL_0.BackColor = System.Drawing.SystemColors.Control
        Me._SCRL_0.ForeColor = System.Drawing.Color.Red
        Me._SCRL_0.Location = New System.Drawing.Point(128, 296)
        Me._SCRL_0.Name = "_SCRL_0"
        Me._SCRL_0.Size = New System.Drawing.Size(20, 40)
        Me._SCRL_0.TabIndex = 3
        Me._SCRL_0.UseVisualStyleBackColor = False
        '
        'P1
        '
        Me.P1.BackColor = System.Drawing.Color.Transparent
        Me.P1.BackgroundImage = CType(resources.GetObject("P1.BackgroundImage"), System.Drawing.Image)
        Me.P1.Controls.Add(Me.SSCBtm)
        Me.P1.Controls.Add(Me.cmdPS)
        Me.P1.Controls.Add(Me._SCRL_3)
        Me.P1.Controls.Add(Me._SCRL_2)
        Me.P1.Controls.Add(Me._SCRL_1)
        Me.P1.Controls.Add(Me._SCRL_0)
        Me.P1.Controls.Add(Me.lb2)
        Me.P1.Controls.Add(Me.KOKO)
        Me.P1.Controls.Add(Me.imgIco)
        Me.P1.Controls.Add(Me._ICO_0)
        Me.P1.Controls.Add(Me.lb)
        Me.P1.Controls.Add(Me.lb1)
        Me.P1.Controls.Add(Me.ShapeContainer1)
        Me.P1.Cursor = System.Windows.Forms.Cursors.Default
        Me.P1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P1.ForeColor = System.Drawing.Color.White
        Me.P1.Location = New System.Drawing.Point(0, 0)
        Me.P1.Name = "P1"
        Me.P1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.P1.Size = New System.Drawing.Size(659, 458)
        Me.P1.TabIndex = 0
        Me.P1.TabStop = False
        '
        'lb2
        '
        Me.lb2.AutoSize = True
        Me.lb2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lb2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb2.Location = New System.Drawing.Point(3, 240)
        Me.lb2.Name = "lb2"
        Me.lb2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb2.Size = New System.Drawing.Size(40, 14)
        Me.lb2.TabIndex = 5
        Me.lb2.Text = "Label1"
        Me.lb2.Visible = False
        '
        'KOKO
        '
        Me.KOKO.BackColor = System.Drawing.Color.Transparent
        Me.KOKO.Cursor = System.Windows.Forms.Cursors.Default
        Me.KOKO.Image = CType(resources.GetObject("KOKO.Image"), System.Drawing.Image)
        Me.KOKO.Location = New System.Drawing.Point(334, 90)
        Me.KOKO.Name = "KOKO"
        Me.KOKO.Size = New System.Drawing.Size(32, 32)
        Me.KOKO.TabIndex = 3
        Me.KOKO.TabStop = False
        Me.KOKO.Visible = False
        '
        'imgIco
        '
        Me.imgIco.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgIco.Image = CType(resources.GetObject("imgIco.Image"), System.Drawing.Image)
        Me.imgIco.Location = New System.Drawing.Point(416, 80)
        Me.imgIco.Name = "imgIco"
        Me.imgIco.Size = New System.Drawing.Size(32, 32)
        Me.imgIco.TabIndex = 0
        Me.imgIco.TabStop = False
        Me.imgIco.Visible = False
        '
        '_ICO_0
        '
        Me._ICO_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ICO_0.Image = CType(resources.GetObject("_ICO_0.Image"), System.Drawing.Image)
        Me._ICO_0.Location = New System.Drawing.Point(296, 112)
        Me._ICO_0.Name = "_ICO_0"
        Me._ICO_0.Size = New System.Drawing.Size(32, 32)
        Me._ICO_0.TabIndex = 1
        Me._ICO_0.TabStop = False
        Me._ICO_0.Visible = False
        '
        'lb
        '
        Me.lb.AutoSize = True
        Me.lb.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb.Location = New System.Drawing.Point(0, 0)
        Me.lb.Name = "lb"
        Me.lb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb.Size = New System.Drawing.Size(40, 14)
        Me.lb.TabIndex = 2
        Me.lb.Text = "Label1"
        Me.lb.Visible = False
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lb1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb1.Location = New System.Drawing.Point(300, 0)
        Me.lb1.Name = "lb1"
        Me.lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb1.Size = New System.Drawing.Size(40, 14)
        Me.lb1.TabIndex = 1
        Me.lb1.Text = "Label1"
        Me.lb1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ScrollDown")
        Me.ImageList1.Images.SetKeyName(1, "ScrollLeft")
        Me.ImageList1.Images.SetKeyName(2, "ScrollRight")
        Me.ImageList1.Images.SetKeyName(3, "ScrollUp")
        '
        'work_dw
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(659, 458)
        Me.ControlBox = False
        Me.Controls.Add(Me.P1)
        Me.ForeColor = System.Drawing.Color.Cyan
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(120, 239)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "work_dw"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        CType(Me.P1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        CType(Me.KOKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgIco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ICO_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpDHnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpEQU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpHnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents KOKO As System.Windows.Forms.PictureBox
    Public WithEvents hako As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents lb2 As System.Windows.Forms.Label
#End Region
End Class
