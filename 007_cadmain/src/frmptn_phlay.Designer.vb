<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTN_PhLay
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmbLogLay As System.Windows.Forms.ComboBox
    Public WithEvents lblNo As System.Windows.Forms.Label
    Public WithEvents lblTip As System.Windows.Forms.Label
    Public WithEvents shpHole As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents shpLand As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents shpKiban As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents PLayNo As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblColor As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents shpThr As Common.RectangleShapeArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPTN_PhLay))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.shpHole = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.shpLand = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.shpKiban = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.cmbLogLay = New System.Windows.Forms.ComboBox()
        Me.lblNo = New System.Windows.Forms.Label()
        Me.lblTip = New System.Windows.Forms.Label()
        Me.PLayNo = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._PLayNo_0 = New System.Windows.Forms.Label()
        Me.lblColor = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._lblColor_0 = New System.Windows.Forms.Label()
        Me.shpThr = New Common.RectangleShapeArray(Me.components)
        Me._shpThr_0 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me._shpThr_1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me._shpThr_2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.fraHanrei = New System.Windows.Forms.GroupBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.shpClr = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.shpSig = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.cmdOpen = New System.Windows.Forms.Button()
        CType(Me.PLayNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpThr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraHanrei.SuspendLayout()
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
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.shpHole, Me.shpLand, Me.shpKiban})
        Me.ShapeContainer1.Size = New System.Drawing.Size(107, 323)
        Me.ShapeContainer1.TabIndex = 12
        Me.ShapeContainer1.TabStop = False
        '
        'shpHole
        '
        Me.shpHole.BackColor = System.Drawing.SystemColors.Window
        Me.shpHole.BorderColor = System.Drawing.SystemColors.WindowText
        Me.shpHole.FillColor = System.Drawing.Color.Black
        Me.shpHole.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpHole.Location = New System.Drawing.Point(67, 16)
        Me.shpHole.Name = "shpHole"
        Me.shpHole.Size = New System.Drawing.Size(8, 25)
        Me.shpHole.Visible = False
        '
        'shpLand
        '
        Me.shpLand.BackColor = System.Drawing.SystemColors.Window
        Me.shpLand.BorderColor = System.Drawing.SystemColors.WindowText
        Me.shpLand.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.shpLand.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpLand.Location = New System.Drawing.Point(59, 12)
        Me.shpLand.Name = "shpLand"
        Me.shpLand.Size = New System.Drawing.Size(24, 9)
        Me.shpLand.Visible = False
        '
        'shpKiban
        '
        Me.shpKiban.BackColor = System.Drawing.SystemColors.Window
        Me.shpKiban.BorderColor = System.Drawing.Color.Black
        Me.shpKiban.BorderWidth = 2
        Me.shpKiban.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.shpKiban.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpKiban.Location = New System.Drawing.Point(51, 16)
        Me.shpKiban.Name = "shpKiban"
        Me.shpKiban.Size = New System.Drawing.Size(40, 25)
        Me.shpKiban.Visible = False
        '
        'cmbLogLay
        '
        Me.cmbLogLay.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLogLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLogLay.Enabled = False
        Me.cmbLogLay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLogLay.Location = New System.Drawing.Point(8, 256)
        Me.cmbLogLay.Name = "cmbLogLay"
        Me.cmbLogLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLogLay.Size = New System.Drawing.Size(89, 20)
        Me.cmbLogLay.TabIndex = 6
        Me.cmbLogLay.Visible = False
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.Color.Transparent
        Me.lblNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNo.Location = New System.Drawing.Point(40, 240)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNo.Size = New System.Drawing.Size(41, 17)
        Me.lblNo.TabIndex = 11
        Me.lblNo.Text = "<No.>"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo.Visible = False
        '
        'lblTip
        '
        Me.lblTip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTip.Cursor = System.Windows.Forms.Cursors.UpArrow
        Me.lblTip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTip.Location = New System.Drawing.Point(48, 49)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTip.Size = New System.Drawing.Size(33, 17)
        Me.lblTip.TabIndex = 8
        Me.lblTip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTip.Visible = False
        '
        '_PLayNo_0
        '
        Me._PLayNo_0.BackColor = System.Drawing.Color.White
        Me._PLayNo_0.Cursor = System.Windows.Forms.Cursors.UpArrow
        Me._PLayNo_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._PLayNo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PLayNo.SetIndex(Me._PLayNo_0, CType(0, Short))
        Me._PLayNo_0.Location = New System.Drawing.Point(0, 8)
        Me._PLayNo_0.Name = "_PLayNo_0"
        Me._PLayNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._PLayNo_0.Size = New System.Drawing.Size(49, 17)
        Me._PLayNo_0.TabIndex = 16
        Me._PLayNo_0.Text = "1"
        Me._PLayNo_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._PLayNo_0.Visible = False
        '
        '_lblColor_0
        '
        Me._lblColor_0.BackColor = System.Drawing.Color.Black
        Me._lblColor_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblColor_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblColor_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColor.SetIndex(Me._lblColor_0, CType(0, Short))
        Me._lblColor_0.Location = New System.Drawing.Point(95, 9)
        Me._lblColor_0.Name = "_lblColor_0"
        Me._lblColor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblColor_0.Size = New System.Drawing.Size(12, 16)
        Me._lblColor_0.TabIndex = 17
        Me._lblColor_0.Visible = False
        '
        '_shpThr_0
        '
        Me._shpThr_0.BackColor = System.Drawing.SystemColors.Window
        Me._shpThr_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._shpThr_0.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._shpThr_0.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpThr.SetIndex(Me._shpThr_0, CType(0, Short))
        Me._shpThr_0.Location = New System.Drawing.Point(55, 53)
        Me._shpThr_0.Name = "_shpThr_0"
        Me._shpThr_0.Size = New System.Drawing.Size(11, 9)
        '
        '_shpThr_1
        '
        Me._shpThr_1.BackColor = System.Drawing.SystemColors.Window
        Me._shpThr_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._shpThr_1.FillColor = System.Drawing.Color.White
        Me._shpThr_1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpThr.SetIndex(Me._shpThr_1, CType(1, Short))
        Me._shpThr_1.Location = New System.Drawing.Point(66, 53)
        Me._shpThr_1.Name = "_shpThr_1"
        Me._shpThr_1.Size = New System.Drawing.Size(11, 9)
        '
        '_shpThr_2
        '
        Me._shpThr_2.BackColor = System.Drawing.SystemColors.Window
        Me._shpThr_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._shpThr_2.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._shpThr_2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpThr.SetIndex(Me._shpThr_2, CType(2, Short))
        Me._shpThr_2.Location = New System.Drawing.Point(77, 53)
        Me._shpThr_2.Name = "_shpThr_2"
        Me._shpThr_2.Size = New System.Drawing.Size(11, 9)
        '
        'fraHanrei
        '
        Me.fraHanrei.BackColor = System.Drawing.SystemColors.Control
        Me.fraHanrei.Controls.Add(Me.cmdClose)
        Me.fraHanrei.Controls.Add(Me.Label4)
        Me.fraHanrei.Controls.Add(Me.Label3)
        Me.fraHanrei.Controls.Add(Me.Label2)
        Me.fraHanrei.Controls.Add(Me.Label1)
        Me.fraHanrei.Controls.Add(Me.ShapeContainer3)
        Me.fraHanrei.Location = New System.Drawing.Point(4, 72)
        Me.fraHanrei.Name = "fraHanrei"
        Me.fraHanrei.Size = New System.Drawing.Size(101, 117)
        Me.fraHanrei.TabIndex = 13
        Me.fraHanrei.TabStop = False
        Me.fraHanrei.Text = "凡例"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(83, 0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(17, 17)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(60, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(33, 33)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "内層 導通"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(15, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(39, 33)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "内層 クリア"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(60, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 25)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "信号 ランド"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(33, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ビア"
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._shpThr_2, Me._shpThr_1, Me._shpThr_0, Me.shpClr, Me.shpSig, Me.Shape1})
        Me.ShapeContainer3.Size = New System.Drawing.Size(95, 99)
        Me.ShapeContainer3.TabIndex = 0
        Me.ShapeContainer3.TabStop = False
        '
        'shpClr
        '
        Me.shpClr.BackColor = System.Drawing.SystemColors.Window
        Me.shpClr.BorderColor = System.Drawing.SystemColors.WindowText
        Me.shpClr.FillColor = System.Drawing.Color.White
        Me.shpClr.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpClr.Location = New System.Drawing.Point(8, 53)
        Me.shpClr.Name = "shpClr"
        Me.shpClr.Size = New System.Drawing.Size(33, 9)
        '
        'shpSig
        '
        Me.shpSig.BackColor = System.Drawing.SystemColors.Window
        Me.shpSig.BorderColor = System.Drawing.SystemColors.WindowText
        Me.shpSig.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.shpSig.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpSig.Location = New System.Drawing.Point(54, 5)
        Me.shpSig.Name = "shpSig"
        Me.shpSig.Size = New System.Drawing.Size(33, 9)
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.Shape1.Location = New System.Drawing.Point(12, 5)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(25, 25)
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpen.Location = New System.Drawing.Point(4, 216)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(101, 22)
        Me.cmdOpen.TabIndex = 15
        Me.cmdOpen.Text = "凡例を表示"
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'frmPTN_PhLay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(107, 323)
        Me.Controls.Add(Me._lblColor_0)
        Me.Controls.Add(Me._PLayNo_0)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.fraHanrei)
        Me.Controls.Add(Me.cmbLogLay)
        Me.Controls.Add(Me.lblNo)
        Me.Controls.Add(Me.lblTip)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(428, 205)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPTN_PhLay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "断面層"
        CType(Me.PLayNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpThr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraHanrei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraHanrei As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents shpClr As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents shpSig As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _shpThr_2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents _shpThr_1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents _shpThr_0 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Public WithEvents _PLayNo_0 As System.Windows.Forms.Label
    Public WithEvents _lblColor_0 As System.Windows.Forms.Label
#End Region
End Class
