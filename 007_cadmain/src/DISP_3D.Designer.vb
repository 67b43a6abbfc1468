<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DISP_3D
#Region "Windows フォーム デザイナで生成されたコード "

#Disable Warning BC42105
#Disable Warning BC42107
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
#Enable Warning BC42105
#Enable Warning BC42107

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents CMD_END As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '変更には Windows フォーム デザイナを使用してください。
    Public WithEvents _HH_1 As Label
    Public WithEvents _HH_0 As Label
    Public WithEvents _HH_2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents _H_SW_0 As Label
    Public WithEvents _H_SW_1 As Label
    Public WithEvents PIC As System.Windows.Forms.Panel
    Public WithEvents HH As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DISP_3D))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PIC = New System.Windows.Forms.Panel()
        Me.CMD_END = New System.Windows.Forms.Button()
        Me._HH_1 = New System.Windows.Forms.Label()
        Me._HH_0 = New System.Windows.Forms.Label()
        Me._HH_2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._H_SW_0 = New System.Windows.Forms.Label()
        Me._H_SW_1 = New System.Windows.Forms.Label()
        Me.WEB = New System.Windows.Forms.WebBrowser()
        Me.HH = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.H_SW = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.PIC.SuspendLayout()
        CType(Me.HH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'PIC
        '
        Me.PIC.BackColor = System.Drawing.SystemColors.Control
        Me.PIC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PIC.Controls.Add(Me.CMD_END)
        Me.PIC.Controls.Add(Me._HH_1)
        Me.PIC.Controls.Add(Me._HH_0)
        Me.PIC.Controls.Add(Me._HH_2)
        Me.PIC.Controls.Add(Me.Label1)
        Me.PIC.Controls.Add(Me._H_SW_0)
        Me.PIC.Controls.Add(Me._H_SW_1)
        Me.PIC.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PIC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PIC.Location = New System.Drawing.Point(0, 346)
        Me.PIC.Name = "PIC"
        Me.PIC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PIC.Size = New System.Drawing.Size(341, 27)
        Me.PIC.TabIndex = 1
        Me.PIC.TabStop = True
        '
        'CMD_END
        '
        Me.CMD_END.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_END.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_END.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_END.Location = New System.Drawing.Point(289, 1)
        Me.CMD_END.Name = "CMD_END"
        Me.CMD_END.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_END.Size = New System.Drawing.Size(45, 23)
        Me.CMD_END.TabIndex = 2
        Me.CMD_END.Text = "閉じる"
        Me.CMD_END.UseVisualStyleBackColor = False
        '
        '_HH_1
        '
        Me._HH_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._HH_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._HH_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._HH_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HH.SetIndex(Me._HH_1, CType(1, Short))
        Me._HH_1.Location = New System.Drawing.Point(247, 4)
        Me._HH_1.Name = "_HH_1"
        Me._HH_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HH_1.Size = New System.Drawing.Size(17, 17)
        Me._HH_1.TabIndex = 8
        Me._HH_1.Text = "中"
        Me._HH_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._HH_1.Visible = False
        '
        '_HH_0
        '
        Me._HH_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._HH_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._HH_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._HH_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HH.SetIndex(Me._HH_0, CType(0, Short))
        Me._HH_0.Location = New System.Drawing.Point(264, 4)
        Me._HH_0.Name = "_HH_0"
        Me._HH_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HH_0.Size = New System.Drawing.Size(17, 17)
        Me._HH_0.TabIndex = 7
        Me._HH_0.Text = "小"
        Me._HH_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._HH_0.Visible = False
        '
        '_HH_2
        '
        Me._HH_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._HH_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._HH_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._HH_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HH.SetIndex(Me._HH_2, CType(2, Short))
        Me._HH_2.Location = New System.Drawing.Point(230, 4)
        Me._HH_2.Name = "_HH_2"
        Me._HH_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._HH_2.Size = New System.Drawing.Size(17, 17)
        Me._HH_2.TabIndex = 6
        Me._HH_2.Text = "大"
        Me._HH_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._HH_2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(166, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "表示範囲 ： "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_H_SW_0
        '
        Me._H_SW_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._H_SW_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._H_SW_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._H_SW_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_SW.SetIndex(Me._H_SW_0, CType(0, Short))
        Me._H_SW_0.Location = New System.Drawing.Point(85, 4)
        Me._H_SW_0.Name = "_H_SW_0"
        Me._H_SW_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._H_SW_0.Size = New System.Drawing.Size(77, 17)
        Me._H_SW_0.TabIndex = 4
        Me._H_SW_0.Text = "クリック表示"
        Me._H_SW_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_H_SW_1
        '
        Me._H_SW_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._H_SW_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._H_SW_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._H_SW_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_SW.SetIndex(Me._H_SW_1, CType(1, Short))
        Me._H_SW_1.Location = New System.Drawing.Point(4, 4)
        Me._H_SW_1.Name = "_H_SW_1"
        Me._H_SW_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._H_SW_1.Size = New System.Drawing.Size(77, 17)
        Me._H_SW_1.TabIndex = 3
        Me._H_SW_1.Text = "連続表示"
        Me._H_SW_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WEB
        '
        Me.WEB.AllowWebBrowserDrop = False
        Me.WEB.CausesValidation = False
        Me.WEB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WEB.IsWebBrowserContextMenuEnabled = False
        Me.WEB.Location = New System.Drawing.Point(0, 0)
        Me.WEB.Name = "WEB"
        Me.WEB.ScrollBarsEnabled = False
        Me.WEB.Size = New System.Drawing.Size(341, 346)
        Me.WEB.TabIndex = 0
        Me.WEB.WebBrowserShortcutsEnabled = False
        '
        'DISP_3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(341, 373)
        Me.Controls.Add(Me.WEB)
        Me.Controls.Add(Me.PIC)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(422, 1690)
        Me.MinimizeBox = False
        Me.Name = "DISP_3D"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "3次元表示"
        Me.PIC.ResumeLayout(False)
        CType(Me.HH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents WEB As System.Windows.Forms.WebBrowser
    Public WithEvents H_SW As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region
End Class
