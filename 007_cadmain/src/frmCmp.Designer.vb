<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmp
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
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSel = New System.Windows.Forms.Panel
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdExe = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.selPcb = New System.Windows.Forms.RadioButton
        Me.selGbr = New System.Windows.Forms.RadioButton
        Me.pnlExe = New System.Windows.Forms.Panel
        Me.chkBlink = New System.Windows.Forms.CheckBox
        Me.selOrd = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.selCmpY = New System.Windows.Forms.RadioButton
        Me.selCmpB = New System.Windows.Forms.RadioButton
        Me.cmdClose = New System.Windows.Forms.Button
        Me.pnlAso = New System.Windows.Forms.Panel
        Me.lstGbr2 = New System.Windows.Forms.ListBox
        Me.lstGbr1 = New System.Windows.Forms.ListBox
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblPath2 = New System.Windows.Forms.Label
        Me.lblPath1 = New System.Windows.Forms.Label
        Me.cmdCan = New System.Windows.Forms.Button
        Me.cmdSet = New System.Windows.Forms.Button
        Me.pnlSel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlExe.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlAso.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSel
        '
        Me.pnlSel.Controls.Add(Me.cmdEnd)
        Me.pnlSel.Controls.Add(Me.cmdExe)
        Me.pnlSel.Controls.Add(Me.GroupBox2)
        Me.pnlSel.Location = New System.Drawing.Point(0, 203)
        Me.pnlSel.Name = "pnlSel"
        Me.pnlSel.Size = New System.Drawing.Size(336, 124)
        Me.pnlSel.TabIndex = 7
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(158, 58)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(75, 23)
        Me.cmdEnd.TabIndex = 9
        Me.cmdEnd.Text = "閉じる"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdExe
        '
        Me.cmdExe.Location = New System.Drawing.Point(49, 58)
        Me.cmdExe.Name = "cmdExe"
        Me.cmdExe.Size = New System.Drawing.Size(75, 23)
        Me.cmdExe.TabIndex = 8
        Me.cmdExe.Text = "実行"
        Me.cmdExe.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.selPcb)
        Me.GroupBox2.Controls.Add(Me.selGbr)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 49)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "照合するデータの選択"
        '
        'selPcb
        '
        Me.selPcb.AutoSize = True
        Me.selPcb.Location = New System.Drawing.Point(169, 22)
        Me.selPcb.Name = "selPcb"
        Me.selPcb.Size = New System.Drawing.Size(75, 16)
        Me.selPcb.TabIndex = 1
        Me.selPcb.Text = "基板データ"
        Me.selPcb.UseVisualStyleBackColor = True
        '
        'selGbr
        '
        Me.selGbr.AutoSize = True
        Me.selGbr.Checked = True
        Me.selGbr.Location = New System.Drawing.Point(37, 22)
        Me.selGbr.Name = "selGbr"
        Me.selGbr.Size = New System.Drawing.Size(91, 16)
        Me.selGbr.TabIndex = 0
        Me.selGbr.TabStop = True
        Me.selGbr.Text = "ガーバーデータ"
        Me.selGbr.UseVisualStyleBackColor = True
        '
        'pnlExe
        '
        Me.pnlExe.Controls.Add(Me.chkBlink)
        Me.pnlExe.Controls.Add(Me.selOrd)
        Me.pnlExe.Controls.Add(Me.GroupBox1)
        Me.pnlExe.Controls.Add(Me.cmdClose)
        Me.pnlExe.Location = New System.Drawing.Point(0, 0)
        Me.pnlExe.Name = "pnlExe"
        Me.pnlExe.Size = New System.Drawing.Size(450, 146)
        Me.pnlExe.TabIndex = 8
        '
        'chkBlink
        '
        Me.chkBlink.AutoSize = True
        Me.chkBlink.Location = New System.Drawing.Point(333, 18)
        Me.chkBlink.Name = "chkBlink"
        Me.chkBlink.Size = New System.Drawing.Size(72, 16)
        Me.chkBlink.TabIndex = 7
        Me.chkBlink.Text = "点滅表示"
        Me.chkBlink.UseVisualStyleBackColor = True
        '
        'selOrd
        '
        Me.selOrd.AutoSize = True
        Me.selOrd.Location = New System.Drawing.Point(333, 59)
        Me.selOrd.Name = "selOrd"
        Me.selOrd.Size = New System.Drawing.Size(71, 16)
        Me.selOrd.TabIndex = 6
        Me.selOrd.Text = "通常表示"
        Me.selOrd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.selCmpY)
        Me.GroupBox1.Controls.Add(Me.selCmpB)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(327, 52)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'selCmpY
        '
        Me.selCmpY.AutoSize = True
        Me.selCmpY.Checked = True
        Me.selCmpY.Location = New System.Drawing.Point(174, 18)
        Me.selCmpY.Name = "selCmpY"
        Me.selCmpY.Size = New System.Drawing.Size(91, 16)
        Me.selCmpY.TabIndex = 3
        Me.selCmpY.TabStop = True
        Me.selCmpY.Text = "照合表示(黄)"
        Me.selCmpY.UseVisualStyleBackColor = True
        '
        'selCmpB
        '
        Me.selCmpB.AutoSize = True
        Me.selCmpB.Location = New System.Drawing.Point(16, 18)
        Me.selCmpB.Name = "selCmpB"
        Me.selCmpB.Size = New System.Drawing.Size(91, 16)
        Me.selCmpB.TabIndex = 1
        Me.selCmpB.Text = "照合表示(黒)"
        Me.selCmpB.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(168, 59)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'pnlAso
        '
        Me.pnlAso.Controls.Add(Me.lstGbr2)
        Me.pnlAso.Controls.Add(Me.lstGbr1)
        Me.pnlAso.Controls.Add(Me.lblMsg)
        Me.pnlAso.Controls.Add(Me.lblPath2)
        Me.pnlAso.Controls.Add(Me.lblPath1)
        Me.pnlAso.Controls.Add(Me.cmdCan)
        Me.pnlAso.Controls.Add(Me.cmdSet)
        Me.pnlAso.Location = New System.Drawing.Point(354, 152)
        Me.pnlAso.Name = "pnlAso"
        Me.pnlAso.Size = New System.Drawing.Size(618, 550)
        Me.pnlAso.TabIndex = 11
        '
        'lstGbr2
        '
        Me.lstGbr2.FormattingEnabled = True
        Me.lstGbr2.ItemHeight = 12
        Me.lstGbr2.Location = New System.Drawing.Point(300, 32)
        Me.lstGbr2.Name = "lstGbr2"
        Me.lstGbr2.Size = New System.Drawing.Size(300, 388)
        Me.lstGbr2.TabIndex = 18
        '
        'lstGbr1
        '
        Me.lstGbr1.FormattingEnabled = True
        Me.lstGbr1.ItemHeight = 12
        Me.lstGbr1.Location = New System.Drawing.Point(0, 32)
        Me.lstGbr1.Name = "lstGbr1"
        Me.lstGbr1.Size = New System.Drawing.Size(300, 388)
        Me.lstGbr1.TabIndex = 17
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Location = New System.Drawing.Point(19, 441)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(38, 12)
        Me.lblMsg.TabIndex = 16
        Me.lblMsg.Text = "Label1"
        '
        'lblPath2
        '
        Me.lblPath2.AutoSize = True
        Me.lblPath2.Location = New System.Drawing.Point(300, 10)
        Me.lblPath2.Name = "lblPath2"
        Me.lblPath2.Size = New System.Drawing.Size(21, 12)
        Me.lblPath2.TabIndex = 15
        Me.lblPath2.Text = "C:\"
        '
        'lblPath1
        '
        Me.lblPath1.AutoSize = True
        Me.lblPath1.Location = New System.Drawing.Point(0, 10)
        Me.lblPath1.Name = "lblPath1"
        Me.lblPath1.Size = New System.Drawing.Size(268, 12)
        Me.lblPath1.TabIndex = 14
        Me.lblPath1.Text = "C:\ABCDEFGHIJKLMNOPQRSTUVWXYZABCDEFG"
        '
        'cmdCan
        '
        Me.cmdCan.Location = New System.Drawing.Point(129, 486)
        Me.cmdCan.Name = "cmdCan"
        Me.cmdCan.Size = New System.Drawing.Size(75, 23)
        Me.cmdCan.TabIndex = 13
        Me.cmdCan.Text = "閉じる"
        Me.cmdCan.UseVisualStyleBackColor = True
        '
        'cmdSet
        '
        Me.cmdSet.Location = New System.Drawing.Point(30, 486)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(75, 23)
        Me.cmdSet.TabIndex = 12
        Me.cmdSet.Text = "実行"
        Me.cmdSet.UseVisualStyleBackColor = True
        '
        'frmCmp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 714)
        Me.Controls.Add(Me.pnlAso)
        Me.Controls.Add(Me.pnlExe)
        Me.Controls.Add(Me.pnlSel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmp"
        Me.Text = "基板データ照合"
        Me.pnlSel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlExe.ResumeLayout(False)
        Me.pnlExe.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlAso.ResumeLayout(False)
        Me.pnlAso.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlSel As System.Windows.Forms.Panel
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdExe As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents selPcb As System.Windows.Forms.RadioButton
    Friend WithEvents selGbr As System.Windows.Forms.RadioButton
    Friend WithEvents pnlExe As System.Windows.Forms.Panel
    Friend WithEvents chkBlink As System.Windows.Forms.CheckBox
    Friend WithEvents selOrd As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents selCmpY As System.Windows.Forms.RadioButton
    Friend WithEvents selCmpB As System.Windows.Forms.RadioButton
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents pnlAso As System.Windows.Forms.Panel
    Friend WithEvents cmdCan As System.Windows.Forms.Button
    Friend WithEvents cmdSet As System.Windows.Forms.Button
    Friend WithEvents lblPath2 As System.Windows.Forms.Label
    Friend WithEvents lblPath1 As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lstGbr2 As System.Windows.Forms.ListBox
    Friend WithEvents lstGbr1 As System.Windows.Forms.ListBox
End Class
