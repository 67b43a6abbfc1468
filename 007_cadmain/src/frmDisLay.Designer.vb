<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisLay
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'このコールは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームは dispose をオーバーライドしてコンポーネントリストをクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdDel As System.Windows.Forms.Button
	Public WithEvents cmdUp As System.Windows.Forms.Button
	Public WithEvents cmdDown As System.Windows.Forms.Button
	Public WithEvents fraPrm As System.Windows.Forms.GroupBox
	Public WithEvents cmdON As System.Windows.Forms.Button
	Public WithEvents cmdOFF As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _lblPage_1 As System.Windows.Forms.Label
	Public WithEvents _lblPage_2 As System.Windows.Forms.Label
	Public WithEvents _lblPage_3 As System.Windows.Forms.Label
	Public WithEvents fraPage As System.Windows.Forms.Panel
	Public WithEvents fraLay As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdNG As System.Windows.Forms.Button
	Public WithEvents cmdDefault As System.Windows.Forms.Button
	Public WithEvents cmdPut As System.Windows.Forms.Button
	Public WithEvents cmdGet As System.Windows.Forms.Button
	Public WithEvents fraCmd As System.Windows.Forms.GroupBox
	Public WithEvents txtLays As System.Windows.Forms.TextBox
	Public WithEvents txtPnm As System.Windows.Forms.TextBox
	Public WithEvents _lvwPrm_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwPrm As System.Windows.Forms.ListView
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _lblLay_1 As System.Windows.Forms.Label
	Public WithEvents lblPrm As System.Windows.Forms.Label
	Public WithEvents lblLay As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblPage As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisLay))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.fraPrm = New System.Windows.Forms.GroupBox()
		Me.cmdAdd = New System.Windows.Forms.Button()
		Me.cmdDel = New System.Windows.Forms.Button()
		Me.cmdUp = New System.Windows.Forms.Button()
		Me.cmdDown = New System.Windows.Forms.Button()
		Me.fraLay = New System.Windows.Forms.GroupBox()
		Me.cmdON = New System.Windows.Forms.Button()
		Me.cmdOFF = New System.Windows.Forms.Button()
		Me.fraPage = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me._lblPage_1 = New System.Windows.Forms.Label()
		Me._lblPage_2 = New System.Windows.Forms.Label()
		Me._lblPage_3 = New System.Windows.Forms.Label()
		Me.fraCmd = New System.Windows.Forms.GroupBox()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdNG = New System.Windows.Forms.Button()
		Me.cmdDefault = New System.Windows.Forms.Button()
		Me.cmdPut = New System.Windows.Forms.Button()
		Me.cmdGet = New System.Windows.Forms.Button()
		Me.txtLays = New System.Windows.Forms.TextBox()
		Me.txtPnm = New System.Windows.Forms.TextBox()
		Me.lvwPrm = New System.Windows.Forms.ListView()
		Me._lvwPrm_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me._lblLay_1 = New System.Windows.Forms.Label()
		Me.lblPrm = New System.Windows.Forms.Label()
		Me.lblLay = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblPage = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.fraPrm.SuspendLayout()
		Me.fraLay.SuspendLayout()
		Me.fraPage.SuspendLayout()
		Me.fraCmd.SuspendLayout()
		CType(Me.lblLay, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPage, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'fraPrm
		'
		Me.fraPrm.BackColor = System.Drawing.SystemColors.Control
		Me.fraPrm.Controls.Add(Me.cmdAdd)
		Me.fraPrm.Controls.Add(Me.cmdDel)
		Me.fraPrm.Controls.Add(Me.cmdUp)
		Me.fraPrm.Controls.Add(Me.cmdDown)
		Me.fraPrm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPrm.Location = New System.Drawing.Point(192, 152)
		Me.fraPrm.Name = "fraPrm"
		Me.fraPrm.Padding = New System.Windows.Forms.Padding(0)
		Me.fraPrm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPrm.Size = New System.Drawing.Size(121, 33)
		Me.fraPrm.TabIndex = 21
		Me.fraPrm.TabStop = False
		'
		'cmdAdd
		'
		Me.cmdAdd.Location = New System.Drawing.Point(0, 0)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(41, 25)
		Me.cmdAdd.TabIndex = 22
		'
		'cmdDel
		'
		Me.cmdDel.Location = New System.Drawing.Point(40, 0)
		Me.cmdDel.Name = "cmdDel"
		Me.cmdDel.Size = New System.Drawing.Size(41, 25)
		Me.cmdDel.TabIndex = 23
		'
		'cmdUp
		'
		Me.cmdUp.Location = New System.Drawing.Point(88, 0)
		Me.cmdUp.Name = "cmdUp"
		Me.cmdUp.Size = New System.Drawing.Size(17, 25)
		Me.cmdUp.TabIndex = 24
		'
		'cmdDown
		'
		Me.cmdDown.Location = New System.Drawing.Point(104, 0)
		Me.cmdDown.Name = "cmdDown"
		Me.cmdDown.Size = New System.Drawing.Size(17, 25)
		Me.cmdDown.TabIndex = 25
		'
		'fraLay
		'
		Me.fraLay.BackColor = System.Drawing.SystemColors.Control
		Me.fraLay.Controls.Add(Me.cmdON)
		Me.fraLay.Controls.Add(Me.cmdOFF)
		Me.fraLay.Controls.Add(Me.fraPage)
		Me.fraLay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraLay.Location = New System.Drawing.Point(192, 64)
		Me.fraLay.Name = "fraLay"
		Me.fraLay.Padding = New System.Windows.Forms.Padding(0)
		Me.fraLay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraLay.Size = New System.Drawing.Size(121, 81)
		Me.fraLay.TabIndex = 10
		Me.fraLay.TabStop = False
		'
		'cmdON
		'
		Me.cmdON.BackColor = System.Drawing.SystemColors.Control
		Me.cmdON.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdON.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdON.Location = New System.Drawing.Point(8, 48)
		Me.cmdON.Name = "cmdON"
		Me.cmdON.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdON.Size = New System.Drawing.Size(49, 30)
		Me.cmdON.TabIndex = 3
		Me.cmdON.Text = "全ON"
		Me.cmdON.UseVisualStyleBackColor = False
		'
		'cmdOFF
		'
		Me.cmdOFF.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOFF.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOFF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOFF.Location = New System.Drawing.Point(64, 48)
		Me.cmdOFF.Name = "cmdOFF"
		Me.cmdOFF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOFF.Size = New System.Drawing.Size(49, 30)
		Me.cmdOFF.TabIndex = 4
		Me.cmdOFF.Text = "全OFF"
		Me.cmdOFF.UseVisualStyleBackColor = False
		'
		'fraPage
		'
		Me.fraPage.BackColor = System.Drawing.SystemColors.Control
		Me.fraPage.Controls.Add(Me.Label3)
		Me.fraPage.Controls.Add(Me._lblPage_1)
		Me.fraPage.Controls.Add(Me._lblPage_2)
		Me.fraPage.Controls.Add(Me._lblPage_3)
		Me.fraPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraPage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPage.Location = New System.Drawing.Point(8, 16)
		Me.fraPage.Name = "fraPage"
		Me.fraPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPage.Size = New System.Drawing.Size(105, 25)
		Me.fraPage.TabIndex = 11
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 2)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(41, 18)
		Me.Label3.TabIndex = 15
		Me.Label3.Text = "ページ"
		'
		'_lblPage_1
		'
		Me._lblPage_1.BackColor = System.Drawing.Color.White
		Me._lblPage_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblPage_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPage_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPage.SetIndex(Me._lblPage_1, CType(1, Short))
		Me._lblPage_1.Location = New System.Drawing.Point(48, 0)
		Me._lblPage_1.Name = "_lblPage_1"
		Me._lblPage_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPage_1.Size = New System.Drawing.Size(17, 18)
		Me._lblPage_1.TabIndex = 14
		Me._lblPage_1.Text = "1"
		Me._lblPage_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblPage_2
		'
		Me._lblPage_2.BackColor = System.Drawing.Color.White
		Me._lblPage_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblPage_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPage_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPage.SetIndex(Me._lblPage_2, CType(2, Short))
		Me._lblPage_2.Location = New System.Drawing.Point(64, 0)
		Me._lblPage_2.Name = "_lblPage_2"
		Me._lblPage_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPage_2.Size = New System.Drawing.Size(17, 18)
		Me._lblPage_2.TabIndex = 13
		Me._lblPage_2.Text = "2"
		Me._lblPage_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblPage_3
		'
		Me._lblPage_3.BackColor = System.Drawing.Color.White
		Me._lblPage_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblPage_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPage_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPage.SetIndex(Me._lblPage_3, CType(3, Short))
		Me._lblPage_3.Location = New System.Drawing.Point(80, 0)
		Me._lblPage_3.Name = "_lblPage_3"
		Me._lblPage_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPage_3.Size = New System.Drawing.Size(17, 18)
		Me._lblPage_3.TabIndex = 12
		Me._lblPage_3.Text = "3"
		Me._lblPage_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'fraCmd
		'
		Me.fraCmd.BackColor = System.Drawing.SystemColors.Control
		Me.fraCmd.Controls.Add(Me.cmdOK)
		Me.fraCmd.Controls.Add(Me.cmdNG)
		Me.fraCmd.Controls.Add(Me.cmdDefault)
		Me.fraCmd.Controls.Add(Me.cmdPut)
		Me.fraCmd.Controls.Add(Me.cmdGet)
		Me.fraCmd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCmd.Location = New System.Drawing.Point(48, 72)
		Me.fraCmd.Name = "fraCmd"
		Me.fraCmd.Padding = New System.Windows.Forms.Padding(0)
		Me.fraCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCmd.Size = New System.Drawing.Size(121, 129)
		Me.fraCmd.TabIndex = 9
		Me.fraCmd.TabStop = False
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(0, 0)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(121, 25)
		Me.cmdOK.TabIndex = 16
		'
		'cmdNG
		'
		Me.cmdNG.Location = New System.Drawing.Point(0, 32)
		Me.cmdNG.Name = "cmdNG"
		Me.cmdNG.Size = New System.Drawing.Size(121, 25)
		Me.cmdNG.TabIndex = 17
		'
		'cmdDefault
		'
		Me.cmdDefault.Location = New System.Drawing.Point(0, 64)
		Me.cmdDefault.Name = "cmdDefault"
		Me.cmdDefault.Size = New System.Drawing.Size(121, 25)
		Me.cmdDefault.TabIndex = 18
		'
		'cmdPut
		'
		Me.cmdPut.Location = New System.Drawing.Point(0, 96)
		Me.cmdPut.Name = "cmdPut"
		Me.cmdPut.Size = New System.Drawing.Size(57, 25)
		Me.cmdPut.TabIndex = 19
		'
		'cmdGet
		'
		Me.cmdGet.Location = New System.Drawing.Point(64, 96)
		Me.cmdGet.Name = "cmdGet"
		Me.cmdGet.Size = New System.Drawing.Size(57, 25)
		Me.cmdGet.TabIndex = 20
		'
		'txtLays
		'
		Me.txtLays.AcceptsReturn = True
		Me.txtLays.BackColor = System.Drawing.SystemColors.Window
		Me.txtLays.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLays.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLays.Location = New System.Drawing.Point(272, 16)
		Me.txtLays.MaxLength = 0
		Me.txtLays.Name = "txtLays"
		Me.txtLays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLays.Size = New System.Drawing.Size(73, 19)
		Me.txtLays.TabIndex = 2
		Me.txtLays.Text = "1,80"
		'
		'txtPnm
		'
		Me.txtPnm.AcceptsReturn = True
		Me.txtPnm.BackColor = System.Drawing.SystemColors.Window
		Me.txtPnm.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPnm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPnm.ImeMode = System.Windows.Forms.ImeMode.[On]
		Me.txtPnm.Location = New System.Drawing.Point(128, 16)
		Me.txtPnm.MaxLength = 0
		Me.txtPnm.Name = "txtPnm"
		Me.txtPnm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPnm.Size = New System.Drawing.Size(81, 19)
		Me.txtPnm.TabIndex = 1
		Me.txtPnm.Text = "表パターン"
		'
		'lvwPrm
		'
		Me.lvwPrm.BackColor = System.Drawing.SystemColors.Window
		Me.lvwPrm.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvwPrm_ColumnHeader_1})
		Me.lvwPrm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvwPrm.FullRowSelect = True
		Me.lvwPrm.GridLines = True
		Me.lvwPrm.HideSelection = False
		Me.lvwPrm.Location = New System.Drawing.Point(352, 32)
		Me.lvwPrm.Name = "lvwPrm"
		Me.lvwPrm.Size = New System.Drawing.Size(121, 257)
		Me.lvwPrm.TabIndex = 0
		Me.lvwPrm.UseCompatibleStateImageBehavior = False
		Me.lvwPrm.View = System.Windows.Forms.View.Details
		'
		'_lvwPrm_ColumnHeader_1
		'
		Me._lvwPrm_ColumnHeader_1.Text = "パラメータ名称パラメータ"
		Me._lvwPrm_ColumnHeader_1.Width = 177
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(216, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(57, 18)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "表示層"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(105, 18)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "パラメータ名称"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblLay_1
		'
		Me._lblLay_1.BackColor = System.Drawing.Color.White
		Me._lblLay_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._lblLay_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblLay_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLay.SetIndex(Me._lblLay_1, CType(1, Short))
		Me._lblLay_1.Location = New System.Drawing.Point(16, 40)
		Me._lblLay_1.Name = "_lblLay_1"
		Me._lblLay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblLay_1.Size = New System.Drawing.Size(193, 17)
		Me._lblLay_1.TabIndex = 6
		Me._lblLay_1.Text = "999. 共通外層パタン禁止"
		'
		'lblPrm
		'
		Me.lblPrm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lblPrm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblPrm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPrm.Location = New System.Drawing.Point(353, 16)
		Me.lblPrm.Name = "lblPrm"
		Me.lblPrm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrm.Size = New System.Drawing.Size(120, 17)
		Me.lblPrm.TabIndex = 5
		Me.lblPrm.Text = "パラメータ名称"
		Me.lblPrm.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "ArrowDown")
		Me.ImageList1.Images.SetKeyName(1, "ArrowUp")
		'
		'frmDisLay
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(482, 301)
		Me.Controls.Add(Me.fraPrm)
		Me.Controls.Add(Me.fraLay)
		Me.Controls.Add(Me.fraCmd)
		Me.Controls.Add(Me.txtLays)
		Me.Controls.Add(Me.txtPnm)
		Me.Controls.Add(Me.lvwPrm)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me._lblLay_1)
		Me.Controls.Add(Me.lblPrm)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(2, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDisLay"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "表示層群の設定"
		Me.fraPrm.ResumeLayout(False)
		Me.fraLay.ResumeLayout(False)
		Me.fraPage.ResumeLayout(False)
		Me.fraCmd.ResumeLayout(False)
		CType(Me.lblLay, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblPage, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
#End Region
End Class
