Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPalette
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームが Dispose されるのをクリーンアップするために Dispose をオーバーライドします。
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
	Public cdlColorColor As System.Windows.Forms.ColorDialog
	Public WithEvents cw As System.Windows.Forms.Label
	Public WithEvents _c_0 As System.Windows.Forms.Label
	Public WithEvents c As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPalette))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ToolTip1.ShowAlways = True
		Me.cdlColorColor = New System.Windows.Forms.ColorDialog
		Me.cw = New System.Windows.Forms.Label
		Me._c_0 = New System.Windows.Forms.Label
		Me.c = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.c, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Text = "カラーパレット"
        Me.ClientSize = New System.Drawing.Size(144, 76)
        Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmPalette"
		Me.cw.BackColor = System.Drawing.Color.Transparent
		Me.cw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cw.Size = New System.Drawing.Size(20, 20)
        Me.cw.Location = New System.Drawing.Point(24, 24)
		Me.cw.TabIndex = 1
		Me.cw.Visible = False
		Me.cw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cw.Enabled = True
		Me.cw.Cursor = System.Windows.Forms.Cursors.Default
		Me.cw.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cw.UseMnemonic = True
		Me.cw.AutoSize = False
		Me.cw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cw.Name = "cw"
		Me._c_0.BackColor = System.Drawing.Color.Red
        Me._c_0.Size = New System.Drawing.Size(16, 16)
        Me._c_0.Location = New System.Drawing.Point(4, 4)
		Me._c_0.TabIndex = 0
		Me._c_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._c_0.Enabled = True
		Me._c_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._c_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_0.UseMnemonic = True
		Me._c_0.Visible = True
		Me._c_0.AutoSize = False
		Me._c_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._c_0.Name = "_c_0"
		Me.Controls.Add(cw)
		Me.Controls.Add(_c_0)
		Me.c.SetIndex(_c_0, CType(0, Short))
		CType(Me.c, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
