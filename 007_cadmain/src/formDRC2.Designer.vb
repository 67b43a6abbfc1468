Partial Class formDRC2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckGroup_5 = New System.Windows.Forms.CheckBox
        Me.CheckGroup_4 = New System.Windows.Forms.CheckBox
        Me.CheckGroup_3 = New System.Windows.Forms.CheckBox
        Me.CheckGroup_2 = New System.Windows.Forms.CheckBox
        Me.CheckGroup_1 = New System.Windows.Forms.CheckBox
        Me.CheckGroup_0 = New System.Windows.Forms.CheckBox
        Me.Pnl_CheckList = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdResult = New System.Windows.Forms.Button
        Me.chk_svia = New System.Windows.Forms.CheckBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Report = New System.Windows.Forms.Button
        Me.cmdPut = New System.Windows.Forms.Button
        Me.cmdGet = New System.Windows.Forms.Button
        Me.cmdExec = New System.Windows.Forms.Button
        Me.fraCommand2 = New System.Windows.Forms.Panel
        Me.lbl_total = New System.Windows.Forms.Label
        Me.lbl_item = New System.Windows.Forms.Label
        Me._lblPrompt_0 = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.btnAllUnCheck = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.btnAllCheck = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.pgs_total = New System.Windows.Forms.ProgressBar
        Me.pgs_item = New System.Windows.Forms.ProgressBar
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.Pnl_ErrList = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ListRErr = New System.Windows.Forms.ListBox
        Me.OpenHelp = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.fraCommand2.SuspendLayout()
        Me.Pnl_ErrList.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckGroup_5)
        Me.Panel1.Controls.Add(Me.CheckGroup_4)
        Me.Panel1.Controls.Add(Me.CheckGroup_3)
        Me.Panel1.Controls.Add(Me.CheckGroup_2)
        Me.Panel1.Controls.Add(Me.CheckGroup_1)
        Me.Panel1.Controls.Add(Me.CheckGroup_0)
        Me.Panel1.Location = New System.Drawing.Point(5, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(124, 359)
        Me.Panel1.TabIndex = 0
        '
        'CheckGroup_5
        '
        Me.CheckGroup_5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_5.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_5.Location = New System.Drawing.Point(3, 132)
        Me.CheckGroup_5.Name = "CheckGroup_5"
        Me.CheckGroup_5.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_5.TabIndex = 5
        Me.CheckGroup_5.Text = "ホール"
        Me.CheckGroup_5.UseVisualStyleBackColor = True
        '
        'CheckGroup_4
        '
        Me.CheckGroup_4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_4.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_4.Location = New System.Drawing.Point(3, 108)
        Me.CheckGroup_4.Name = "CheckGroup_4"
        Me.CheckGroup_4.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_4.TabIndex = 4
        Me.CheckGroup_4.Text = "シルク"
        Me.CheckGroup_4.UseVisualStyleBackColor = True
        '
        'CheckGroup_3
        '
        Me.CheckGroup_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_3.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_3.Location = New System.Drawing.Point(3, 83)
        Me.CheckGroup_3.Name = "CheckGroup_3"
        Me.CheckGroup_3.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_3.TabIndex = 3
        Me.CheckGroup_3.Text = "パターン"
        Me.CheckGroup_3.UseVisualStyleBackColor = True
        '
        'CheckGroup_2
        '
        Me.CheckGroup_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_2.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_2.Location = New System.Drawing.Point(3, 58)
        Me.CheckGroup_2.Name = "CheckGroup_2"
        Me.CheckGroup_2.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_2.TabIndex = 2
        Me.CheckGroup_2.Text = "部品"
        Me.CheckGroup_2.UseVisualStyleBackColor = True
        '
        'CheckGroup_1
        '
        Me.CheckGroup_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_1.Location = New System.Drawing.Point(3, 33)
        Me.CheckGroup_1.Name = "CheckGroup_1"
        Me.CheckGroup_1.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_1.TabIndex = 1
        Me.CheckGroup_1.Text = "穴"
        Me.CheckGroup_1.UseVisualStyleBackColor = True
        '
        'CheckGroup_0
        '
        Me.CheckGroup_0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGroup_0.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckGroup_0.Location = New System.Drawing.Point(3, 3)
        Me.CheckGroup_0.Name = "CheckGroup_0"
        Me.CheckGroup_0.Size = New System.Drawing.Size(118, 24)
        Me.CheckGroup_0.TabIndex = 0
        Me.CheckGroup_0.Text = "全て"
        Me.CheckGroup_0.UseVisualStyleBackColor = True
        '
        'Pnl_CheckList
        '
        Me.Pnl_CheckList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pnl_CheckList.AutoScroll = True
        Me.Pnl_CheckList.BackColor = System.Drawing.SystemColors.Control
        Me.Pnl_CheckList.Location = New System.Drawing.Point(132, 12)
        Me.Pnl_CheckList.Name = "Pnl_CheckList"
        Me.Pnl_CheckList.Size = New System.Drawing.Size(773, 603)
        Me.Pnl_CheckList.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.cmdResult)
        Me.Panel3.Controls.Add(Me.chk_svia)
        Me.Panel3.Controls.Add(Me.cmdClose)
        Me.Panel3.Controls.Add(Me.Button5)
        Me.Panel3.Controls.Add(Me.Report)
        Me.Panel3.Controls.Add(Me.cmdPut)
        Me.Panel3.Controls.Add(Me.cmdGet)
        Me.Panel3.Controls.Add(Me.cmdExec)
        Me.Panel3.Location = New System.Drawing.Point(910, 621)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(246, 93)
        Me.Panel3.TabIndex = 2
        '
        'cmdResult
        '
        Me.cmdResult.Location = New System.Drawing.Point(3, 61)
        Me.cmdResult.Name = "cmdResult"
        Me.cmdResult.Size = New System.Drawing.Size(75, 25)
        Me.cmdResult.TabIndex = 42
        Me.cmdResult.Text = "前回の結果"
        Me.cmdResult.Visible = False
        '
        'chk_svia
        '
        Me.chk_svia.AutoSize = True
        Me.chk_svia.Location = New System.Drawing.Point(84, 61)
        Me.chk_svia.Name = "chk_svia"
        Me.chk_svia.Size = New System.Drawing.Size(97, 16)
        Me.chk_svia.TabIndex = 41
        Me.chk_svia.Text = "スタックビア除外"
        Me.chk_svia.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(165, 32)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(3, 32)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Report
        '
        Me.Report.Location = New System.Drawing.Point(165, 3)
        Me.Report.Name = "Button4"
        Me.Report.Size = New System.Drawing.Size(75, 23)
        Me.Report.TabIndex = 3
        Me.Report.Text = "レポート"
        Me.Report.UseVisualStyleBackColor = True
        '
        'cmdPut
        '
        Me.cmdPut.Location = New System.Drawing.Point(84, 3)
        Me.cmdPut.Name = "cmdPut"
        Me.cmdPut.Size = New System.Drawing.Size(75, 23)
        Me.cmdPut.TabIndex = 2
        Me.cmdPut.Text = "保存"
        Me.cmdPut.UseVisualStyleBackColor = True
        '
        'cmdGet
        '
        Me.cmdGet.Location = New System.Drawing.Point(3, 3)
        Me.cmdGet.Name = "cmdGet"
        Me.cmdGet.Size = New System.Drawing.Size(75, 23)
        Me.cmdGet.TabIndex = 1
        Me.cmdGet.Text = "読込"
        Me.cmdGet.UseVisualStyleBackColor = True
        '
        'cmdExec
        '
        Me.cmdExec.Location = New System.Drawing.Point(84, 32)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(75, 23)
        Me.cmdExec.TabIndex = 0
        Me.cmdExec.Text = "実行"
        Me.cmdExec.UseVisualStyleBackColor = True
        '
        'fraCommand2
        '
        Me.fraCommand2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraCommand2.Controls.Add(Me.lbl_total)
        Me.fraCommand2.Controls.Add(Me.lbl_item)
        Me.fraCommand2.Controls.Add(Me._lblPrompt_0)
        Me.fraCommand2.Controls.Add(Me.cmdSave)
        Me.fraCommand2.Controls.Add(Me.cmdDown)
        Me.fraCommand2.Controls.Add(Me.cmdUp)
        Me.fraCommand2.Controls.Add(Me.btnAllUnCheck)
        Me.fraCommand2.Controls.Add(Me.cmdDel)
        Me.fraCommand2.Controls.Add(Me.btnAllCheck)
        Me.fraCommand2.Controls.Add(Me.cmdAdd)
        Me.fraCommand2.Controls.Add(Me.pgs_total)
        Me.fraCommand2.Controls.Add(Me.pgs_item)
        Me.fraCommand2.Location = New System.Drawing.Point(15, 621)
        Me.fraCommand2.Name = "fraCommand2"
        Me.fraCommand2.Size = New System.Drawing.Size(809, 102)
        Me.fraCommand2.TabIndex = 4
        '
        'lbl_total
        '
        Me.lbl_total.Location = New System.Drawing.Point(661, 68)
        Me.lbl_total.Name = "lbl_total"
        Me.lbl_total.Size = New System.Drawing.Size(107, 24)
        Me.lbl_total.TabIndex = 113
        Me.lbl_total.Text = "100%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(1/1)"
        Me.lbl_total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_item
        '
        Me.lbl_item.Location = New System.Drawing.Point(664, 38)
        Me.lbl_item.Name = "lbl_item"
        Me.lbl_item.Size = New System.Drawing.Size(104, 24)
        Me.lbl_item.TabIndex = 112
        Me.lbl_item.Text = "100%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(1/1)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lbl_item.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblPrompt_0
        '
        Me._lblPrompt_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrompt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrompt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrompt_0.Location = New System.Drawing.Point(345, 13)
        Me._lblPrompt_0.Name = "_lblPrompt_0"
        Me._lblPrompt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrompt_0.Size = New System.Drawing.Size(377, 17)
        Me._lblPrompt_0.TabIndex = 111
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Location = New System.Drawing.Point(163, 7)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(57, 25)
        Me.cmdSave.TabIndex = 110
        Me.cmdSave.Text = "設定ＯＫ"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdDown.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Location = New System.Drawing.Point(131, 7)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(25, 25)
        Me.cmdDown.TabIndex = 109
        Me.cmdDown.UseVisualStyleBackColor = False
        Me.cmdDown.Visible = False
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdUp.Location = New System.Drawing.Point(99, 7)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(25, 25)
        Me.cmdUp.TabIndex = 108
        Me.cmdUp.UseVisualStyleBackColor = False
        Me.cmdUp.Visible = False
        '
        'btnAllUnCheck
        '
        Me.btnAllUnCheck.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAllUnCheck.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAllUnCheck.Location = New System.Drawing.Point(285, 7)
        Me.btnAllUnCheck.Name = "btnAllUnCheck"
        Me.btnAllUnCheck.Size = New System.Drawing.Size(55, 25)
        Me.btnAllUnCheck.TabIndex = 107
        Me.btnAllUnCheck.Text = "全OFF"
        Me.btnAllUnCheck.UseVisualStyleBackColor = False
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Location = New System.Drawing.Point(51, 7)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(41, 25)
        Me.cmdDel.TabIndex = 106
        Me.cmdDel.Text = "削除"
        Me.cmdDel.UseVisualStyleBackColor = False
        Me.cmdDel.Visible = False
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAllCheck.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAllCheck.Location = New System.Drawing.Point(226, 7)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(53, 25)
        Me.btnAllCheck.TabIndex = 104
        Me.btnAllCheck.Text = "全ON"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Location = New System.Drawing.Point(3, 7)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(41, 25)
        Me.cmdAdd.TabIndex = 105
        Me.cmdAdd.Text = "追加"
        Me.cmdAdd.UseVisualStyleBackColor = False
        Me.cmdAdd.Visible = False
        '
        'pgs_total
        '
        Me.pgs_total.Location = New System.Drawing.Point(3, 68)
        Me.pgs_total.Name = "pgs_total"
        Me.pgs_total.Size = New System.Drawing.Size(655, 24)
        Me.pgs_total.TabIndex = 103
        '
        'pgs_item
        '
        Me.pgs_item.Location = New System.Drawing.Point(3, 38)
        Me.pgs_item.Name = "pgs_item"
        Me.pgs_item.Size = New System.Drawing.Size(655, 24)
        Me.pgs_item.TabIndex = 102
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(910, 280)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(246, 335)
        Me.TextBox1.TabIndex = 5
        '
        'bgWorker
        '
        Me.bgWorker.WorkerSupportsCancellation = True
        '
        'Pnl_ErrList
        '
        Me.Pnl_ErrList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_ErrList.Controls.Add(Me.lblTitle)
        Me.Pnl_ErrList.Controls.Add(Me.ListRErr)
        Me.Pnl_ErrList.Location = New System.Drawing.Point(910, 280)
        Me.Pnl_ErrList.Name = "Pnl_ErrList"
        Me.Pnl_ErrList.Size = New System.Drawing.Size(245, 335)
        Me.Pnl_ErrList.TabIndex = 6
        Me.Pnl_ErrList.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(3, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(38, 12)
        Me.lblTitle.TabIndex = 98
        Me.lblTitle.Text = "Label1"
        '
        'ListRErr
        '
        Me.ListRErr.FormattingEnabled = True
        Me.ListRErr.ItemHeight = 12
        Me.ListRErr.Location = New System.Drawing.Point(3, 32)
        Me.ListRErr.Name = "ListRErr"
        Me.ListRErr.Size = New System.Drawing.Size(236, 292)
        Me.ListRErr.TabIndex = 97
        '
        'OpenHelp
        '
        Me.OpenHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OpenHelp.AutoScroll = True
        Me.OpenHelp.BackColor = System.Drawing.SystemColors.Control
        Me.OpenHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OpenHelp.Location = New System.Drawing.Point(910, 12)
        Me.OpenHelp.Name = "OpenHelp"
        Me.OpenHelp.Size = New System.Drawing.Size(246, 262)
        Me.OpenHelp.TabIndex = 7
        '
        'formDRC2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1164, 724)
        Me.Controls.Add(Me.OpenHelp)
        Me.Controls.Add(Me.Pnl_ErrList)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.fraCommand2)
        Me.Controls.Add(Me.Pnl_CheckList)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "formDRC2"
        Me.Text = "formDRC2"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.fraCommand2.ResumeLayout(False)
        Me.Pnl_ErrList.ResumeLayout(False)
        Me.Pnl_ErrList.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Pnl_CheckList As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CheckGroup_3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGroup_2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGroup_1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGroup_0 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Report As System.Windows.Forms.Button
    Friend WithEvents cmdPut As System.Windows.Forms.Button
    Friend WithEvents cmdGet As System.Windows.Forms.Button
    Friend WithEvents cmdExec As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
