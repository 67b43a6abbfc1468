<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mount_In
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.F1 = New System.Windows.Forms.GroupBox
        Me._SSCommand1_1 = New System.Windows.Forms.Button
        Me._SSCommand1_0 = New System.Windows.Forms.Button
        Me._SSCommand1_3 = New System.Windows.Forms.Button
        Me._SSCommand1_2 = New System.Windows.Forms.Button
        Me.Lb1 = New System.Windows.Forms.Label
        Me.F2 = New System.Windows.Forms.GroupBox
        Me.PartCheck1 = New System.Windows.Forms.CheckBox
        Me.F12 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.OFF_Y = New System.Windows.Forms.TextBox
        Me.OFF_X = New System.Windows.Forms.TextBox
        Me.F9 = New System.Windows.Forms.GroupBox
        Me._Opt5_1 = New System.Windows.Forms.RadioButton
        Me._Opt5_0 = New System.Windows.Forms.RadioButton
        Me._Lbname_5 = New System.Windows.Forms.Label
        Me.F8 = New System.Windows.Forms.GroupBox
        Me.Txt3 = New System.Windows.Forms.TextBox
        Me._Cmd2_1 = New System.Windows.Forms.Button
        Me._Cmd2_0 = New System.Windows.Forms.Button
        Me.F6 = New System.Windows.Forms.GroupBox
        Me.Txt1 = New System.Windows.Forms.TextBox
        Me.F3 = New System.Windows.Forms.GroupBox
        Me._Opt2_1 = New System.Windows.Forms.RadioButton
        Me._Opt2_0 = New System.Windows.Forms.RadioButton
        Me.Txt2 = New System.Windows.Forms.TextBox
        Me.LbHRecode = New System.Windows.Forms.Label
        Me._Lbnum_4 = New System.Windows.Forms.Label
        Me._Lbnum_3 = New System.Windows.Forms.Label
        Me._Lbname_4 = New System.Windows.Forms.Label
        Me._Lbnum_2 = New System.Windows.Forms.Label
        Me._Lbname_3 = New System.Windows.Forms.Label
        Me._Lbnum_1 = New System.Windows.Forms.Label
        Me._Lbname_2 = New System.Windows.Forms.Label
        Me._Lbnum_0 = New System.Windows.Forms.Label
        Me._Lbname_1 = New System.Windows.Forms.Label
        Me._Lbname_0 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._Lbnum_5 = New System.Windows.Forms.Label
        Me.F4 = New System.Windows.Forms.GroupBox
        Me._Opt1_1 = New System.Windows.Forms.RadioButton
        Me._Opt1_0 = New System.Windows.Forms.RadioButton
        Me.F7 = New System.Windows.Forms.GroupBox
        Me._Opt4_1 = New System.Windows.Forms.RadioButton
        Me._Opt4_0 = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.F0 = New System.Windows.Forms.GroupBox
        Me.Opt0_1 = New System.Windows.Forms.RadioButton
        Me.Opt0_0 = New System.Windows.Forms.RadioButton
        Me.F1.SuspendLayout()
        Me.F2.SuspendLayout()
        Me.F12.SuspendLayout()
        Me.F9.SuspendLayout()
        Me.F8.SuspendLayout()
        Me.F6.SuspendLayout()
        Me.F3.SuspendLayout()
        Me.F4.SuspendLayout()
        Me.F7.SuspendLayout()
        Me.F0.SuspendLayout()
        Me.SuspendLayout()
        '
        'F1
        '
        Me.F1.Controls.Add(Me._SSCommand1_1)
        Me.F1.Controls.Add(Me._SSCommand1_0)
        Me.F1.Controls.Add(Me._SSCommand1_3)
        Me.F1.Controls.Add(Me._SSCommand1_2)
        Me.F1.Controls.Add(Me.Lb1)
        Me.F1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F1.Location = New System.Drawing.Point(0, 79)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(596, 169)
        Me.F1.TabIndex = 0
        Me.F1.TabStop = False
        Me.F1.Text = "入力マウンター ファイル名"
        '
        '_SSCommand1_1
        '
        Me._SSCommand1_1.Location = New System.Drawing.Point(483, 131)
        Me._SSCommand1_1.Name = "_SSCommand1_1"
        Me._SSCommand1_1.Size = New System.Drawing.Size(71, 29)
        Me._SSCommand1_1.TabIndex = 2
        Me._SSCommand1_1.Text = "終　了"
        Me._SSCommand1_1.UseVisualStyleBackColor = True
        '
        '_SSCommand1_0
        '
        Me._SSCommand1_0.Location = New System.Drawing.Point(328, 131)
        Me._SSCommand1_0.Name = "_SSCommand1_0"
        Me._SSCommand1_0.Size = New System.Drawing.Size(71, 29)
        Me._SSCommand1_0.TabIndex = 2
        Me._SSCommand1_0.Text = "実 行"
        Me._SSCommand1_0.UseVisualStyleBackColor = True
        '
        '_SSCommand1_3
        '
        Me._SSCommand1_3.Location = New System.Drawing.Point(7, 76)
        Me._SSCommand1_3.Name = "_SSCommand1_3"
        Me._SSCommand1_3.Size = New System.Drawing.Size(109, 29)
        Me._SSCommand1_3.TabIndex = 2
        Me._SSCommand1_3.Text = "ファイル表示"
        Me._SSCommand1_3.UseVisualStyleBackColor = True
        '
        '_SSCommand1_2
        '
        Me._SSCommand1_2.Location = New System.Drawing.Point(6, 41)
        Me._SSCommand1_2.Name = "_SSCommand1_2"
        Me._SSCommand1_2.Size = New System.Drawing.Size(109, 29)
        Me._SSCommand1_2.TabIndex = 1
        Me._SSCommand1_2.Text = "ファイル指定"
        Me._SSCommand1_2.UseVisualStyleBackColor = True
        '
        'Lb1
        '
        Me.Lb1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lb1.Location = New System.Drawing.Point(6, 15)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(493, 21)
        Me.Lb1.TabIndex = 0
        Me.Lb1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F2
        '
        Me.F2.Controls.Add(Me.PartCheck1)
        Me.F2.Controls.Add(Me.F12)
        Me.F2.Controls.Add(Me.F9)
        Me.F2.Controls.Add(Me._Lbname_5)
        Me.F2.Controls.Add(Me.F8)
        Me.F2.Controls.Add(Me._Cmd2_1)
        Me.F2.Controls.Add(Me._Cmd2_0)
        Me.F2.Controls.Add(Me.F6)
        Me.F2.Controls.Add(Me.F3)
        Me.F2.Controls.Add(Me.Txt2)
        Me.F2.Controls.Add(Me.LbHRecode)
        Me.F2.Controls.Add(Me._Lbnum_4)
        Me.F2.Controls.Add(Me._Lbnum_3)
        Me.F2.Controls.Add(Me._Lbname_4)
        Me.F2.Controls.Add(Me._Lbnum_2)
        Me.F2.Controls.Add(Me._Lbname_3)
        Me.F2.Controls.Add(Me._Lbnum_1)
        Me.F2.Controls.Add(Me._Lbname_2)
        Me.F2.Controls.Add(Me._Lbnum_0)
        Me.F2.Controls.Add(Me._Lbname_1)
        Me.F2.Controls.Add(Me._Lbname_0)
        Me.F2.Controls.Add(Me.Label3)
        Me.F2.Controls.Add(Me.Label2)
        Me.F2.Controls.Add(Me.Label1)
        Me.F2.Controls.Add(Me._Lbnum_5)
        Me.F2.Location = New System.Drawing.Point(0, 254)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(596, 246)
        Me.F2.TabIndex = 1
        Me.F2.TabStop = False
        '
        'PartCheck1
        '
        Me.PartCheck1.Checked = True
        Me.PartCheck1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PartCheck1.Location = New System.Drawing.Point(19, 207)
        Me.PartCheck1.Name = "PartCheck1"
        Me.PartCheck1.Size = New System.Drawing.Size(217, 23)
        Me.PartCheck1.TabIndex = 9
        Me.PartCheck1.Text = "過去の部品情報を参照する"
        Me.PartCheck1.UseVisualStyleBackColor = True
        '
        'F12
        '
        Me.F12.Controls.Add(Me.Label5)
        Me.F12.Controls.Add(Me.Label4)
        Me.F12.Controls.Add(Me.OFF_Y)
        Me.F12.Controls.Add(Me.OFF_X)
        Me.F12.Location = New System.Drawing.Point(499, 134)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(91, 62)
        Me.F12.TabIndex = 8
        Me.F12.TabStop = False
        Me.F12.Text = "オフセット"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Y"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "X"
        '
        'OFF_Y
        '
        Me.OFF_Y.Location = New System.Drawing.Point(19, 38)
        Me.OFF_Y.Name = "OFF_Y"
        Me.OFF_Y.Size = New System.Drawing.Size(64, 19)
        Me.OFF_Y.TabIndex = 1
        '
        'OFF_X
        '
        Me.OFF_X.Location = New System.Drawing.Point(19, 14)
        Me.OFF_X.Name = "OFF_X"
        Me.OFF_X.Size = New System.Drawing.Size(64, 19)
        Me.OFF_X.TabIndex = 0
        '
        'F9
        '
        Me.F9.Controls.Add(Me._Opt5_1)
        Me.F9.Controls.Add(Me._Opt5_0)
        Me.F9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F9.Location = New System.Drawing.Point(119, 134)
        Me.F9.Name = "F9"
        Me.F9.Size = New System.Drawing.Size(141, 63)
        Me.F9.TabIndex = 7
        Me.F9.TabStop = False
        Me.F9.Text = "配置面指定無しの場合"
        '
        '_Opt5_1
        '
        Me._Opt5_1.AutoSize = True
        Me._Opt5_1.Location = New System.Drawing.Point(6, 38)
        Me._Opt5_1.Name = "_Opt5_1"
        Me._Opt5_1.Size = New System.Drawing.Size(95, 16)
        Me._Opt5_1.TabIndex = 1
        Me._Opt5_1.Text = "B面配置にする"
        Me._Opt5_1.UseVisualStyleBackColor = True
        '
        '_Opt5_0
        '
        Me._Opt5_0.AutoSize = True
        Me._Opt5_0.Checked = True
        Me._Opt5_0.Location = New System.Drawing.Point(6, 18)
        Me._Opt5_0.Name = "_Opt5_0"
        Me._Opt5_0.Size = New System.Drawing.Size(95, 16)
        Me._Opt5_0.TabIndex = 0
        Me._Opt5_0.TabStop = True
        Me._Opt5_0.Text = "A面配置にする"
        Me._Opt5_0.UseVisualStyleBackColor = True
        '
        '_Lbname_5
        '
        Me._Lbname_5.BackColor = System.Drawing.Color.Lime
        Me._Lbname_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_5.Location = New System.Drawing.Point(414, 78)
        Me._Lbname_5.Name = "_Lbname_5"
        Me._Lbname_5.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_5.TabIndex = 6
        Me._Lbname_5.Text = "SMD"
        Me._Lbname_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'F8
        '
        Me.F8.Controls.Add(Me.Txt3)
        Me.F8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F8.Location = New System.Drawing.Point(379, 134)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(116, 63)
        Me.F8.TabIndex = 4
        Me.F8.TabStop = False
        Me.F8.Text = "SMD部品識別記号"
        '
        'Txt3
        '
        Me.Txt3.Location = New System.Drawing.Point(21, 23)
        Me.Txt3.Name = "Txt3"
        Me.Txt3.Size = New System.Drawing.Size(52, 19)
        Me.Txt3.TabIndex = 0
        Me.Txt3.Text = "SMD"
        Me.Txt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Cmd2_1
        '
        Me._Cmd2_1.Location = New System.Drawing.Point(500, 204)
        Me._Cmd2_1.Name = "_Cmd2_1"
        Me._Cmd2_1.Size = New System.Drawing.Size(83, 27)
        Me._Cmd2_1.TabIndex = 3
        Me._Cmd2_1.Text = "キャンセル"
        Me._Cmd2_1.UseVisualStyleBackColor = True
        '
        '_Cmd2_0
        '
        Me._Cmd2_0.Location = New System.Drawing.Point(408, 204)
        Me._Cmd2_0.Name = "_Cmd2_0"
        Me._Cmd2_0.Size = New System.Drawing.Size(67, 27)
        Me._Cmd2_0.TabIndex = 3
        Me._Cmd2_0.Text = "実行"
        Me._Cmd2_0.UseVisualStyleBackColor = True
        '
        'F6
        '
        Me.F6.Controls.Add(Me.Txt1)
        Me.F6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F6.Location = New System.Drawing.Point(266, 134)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(107, 63)
        Me.F6.TabIndex = 2
        Me.F6.TabStop = False
        Me.F6.Text = "B面配置記号"
        '
        'Txt1
        '
        Me.Txt1.Location = New System.Drawing.Point(6, 23)
        Me.Txt1.Name = "Txt1"
        Me.Txt1.Size = New System.Drawing.Size(92, 19)
        Me.Txt1.TabIndex = 1
        Me.Txt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'F3
        '
        Me.F3.Controls.Add(Me._Opt2_1)
        Me.F3.Controls.Add(Me._Opt2_0)
        Me.F3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3.Location = New System.Drawing.Point(6, 134)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(107, 63)
        Me.F3.TabIndex = 2
        Me.F3.TabStop = False
        Me.F3.Text = "ヘッダーレコード"
        '
        '_Opt2_1
        '
        Me._Opt2_1.Location = New System.Drawing.Point(6, 37)
        Me._Opt2_1.Name = "_Opt2_1"
        Me._Opt2_1.Size = New System.Drawing.Size(73, 17)
        Me._Opt2_1.TabIndex = 0
        Me._Opt2_1.Text = "読まない"
        Me._Opt2_1.UseVisualStyleBackColor = True
        '
        '_Opt2_0
        '
        Me._Opt2_0.Checked = True
        Me._Opt2_0.Location = New System.Drawing.Point(6, 17)
        Me._Opt2_0.Name = "_Opt2_0"
        Me._Opt2_0.Size = New System.Drawing.Size(53, 17)
        Me._Opt2_0.TabIndex = 0
        Me._Opt2_0.TabStop = True
        Me._Opt2_0.Text = "読む"
        Me._Opt2_0.UseVisualStyleBackColor = True
        '
        'Txt2
        '
        Me.Txt2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt2.Location = New System.Drawing.Point(25, 78)
        Me.Txt2.Name = "Txt2"
        Me.Txt2.Size = New System.Drawing.Size(57, 23)
        Me.Txt2.TabIndex = 1
        Me.Txt2.Visible = False
        '
        'LbHRecode
        '
        Me.LbHRecode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbHRecode.Location = New System.Drawing.Point(109, 15)
        Me.LbHRecode.Name = "LbHRecode"
        Me.LbHRecode.Size = New System.Drawing.Size(474, 21)
        Me.LbHRecode.TabIndex = 0
        Me.LbHRecode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Lbnum_4
        '
        Me._Lbnum_4.BackColor = System.Drawing.Color.White
        Me._Lbnum_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_4.Location = New System.Drawing.Point(350, 54)
        Me._Lbnum_4.Name = "_Lbnum_4"
        Me._Lbnum_4.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_4.TabIndex = 0
        Me._Lbnum_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_4, "処理する項目番号を指定します")
        '
        '_Lbnum_3
        '
        Me._Lbnum_3.BackColor = System.Drawing.Color.White
        Me._Lbnum_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_3.Location = New System.Drawing.Point(288, 54)
        Me._Lbnum_3.Name = "_Lbnum_3"
        Me._Lbnum_3.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_3.TabIndex = 0
        Me._Lbnum_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_3, "処理する項目番号を指定します")
        '
        '_Lbname_4
        '
        Me._Lbname_4.BackColor = System.Drawing.Color.Lime
        Me._Lbname_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_4.Location = New System.Drawing.Point(350, 78)
        Me._Lbname_4.Name = "_Lbname_4"
        Me._Lbname_4.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_4.TabIndex = 0
        Me._Lbname_4.Text = "配置面"
        Me._Lbname_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lbnum_2
        '
        Me._Lbnum_2.BackColor = System.Drawing.Color.White
        Me._Lbnum_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_2.Location = New System.Drawing.Point(226, 54)
        Me._Lbnum_2.Name = "_Lbnum_2"
        Me._Lbnum_2.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_2.TabIndex = 0
        Me._Lbnum_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_2, "処理する項目番号を指定します")
        '
        '_Lbname_3
        '
        Me._Lbname_3.BackColor = System.Drawing.Color.Lime
        Me._Lbname_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_3.Location = New System.Drawing.Point(288, 78)
        Me._Lbname_3.Name = "_Lbname_3"
        Me._Lbname_3.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_3.TabIndex = 0
        Me._Lbname_3.Text = "角 度"
        Me._Lbname_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lbnum_1
        '
        Me._Lbnum_1.BackColor = System.Drawing.Color.White
        Me._Lbnum_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_1.Location = New System.Drawing.Point(164, 54)
        Me._Lbnum_1.Name = "_Lbnum_1"
        Me._Lbnum_1.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_1.TabIndex = 0
        Me._Lbnum_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_1, "処理する項目番号を指定します")
        '
        '_Lbname_2
        '
        Me._Lbname_2.BackColor = System.Drawing.Color.Lime
        Me._Lbname_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_2.Location = New System.Drawing.Point(226, 78)
        Me._Lbname_2.Name = "_Lbname_2"
        Me._Lbname_2.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_2.TabIndex = 0
        Me._Lbname_2.Text = "座 標"
        Me._Lbname_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lbnum_0
        '
        Me._Lbnum_0.BackColor = System.Drawing.Color.White
        Me._Lbnum_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_0.Location = New System.Drawing.Point(102, 54)
        Me._Lbnum_0.Name = "_Lbnum_0"
        Me._Lbnum_0.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_0.TabIndex = 0
        Me._Lbnum_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_0, "処理する項目番号を指定します")
        '
        '_Lbname_1
        '
        Me._Lbname_1.BackColor = System.Drawing.Color.Lime
        Me._Lbname_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_1.Location = New System.Drawing.Point(164, 78)
        Me._Lbname_1.Name = "_Lbname_1"
        Me._Lbname_1.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_1.TabIndex = 0
        Me._Lbname_1.Text = "参照名"
        Me._Lbname_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lbname_0
        '
        Me._Lbname_0.BackColor = System.Drawing.Color.Lime
        Me._Lbname_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbname_0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbname_0.Location = New System.Drawing.Point(102, 78)
        Me._Lbname_0.Name = "_Lbname_0"
        Me._Lbname_0.Size = New System.Drawing.Size(61, 21)
        Me._Lbname_0.TabIndex = 0
        Me._Lbname_0.Text = "部品名"
        Me._Lbname_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(100, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "項目番号に０番を指定するとその項目は処理されません"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "項目番号 "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ヘッダーレコード："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Lbnum_5
        '
        Me._Lbnum_5.BackColor = System.Drawing.Color.White
        Me._Lbnum_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Lbnum_5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Lbnum_5.Location = New System.Drawing.Point(414, 55)
        Me._Lbnum_5.Name = "_Lbnum_5"
        Me._Lbnum_5.Size = New System.Drawing.Size(61, 21)
        Me._Lbnum_5.TabIndex = 5
        Me._Lbnum_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me._Lbnum_5, "処理する項目番号を指定します")
        '
        'F4
        '
        Me.F4.Controls.Add(Me._Opt1_1)
        Me.F4.Controls.Add(Me._Opt1_0)
        Me.F4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F4.Location = New System.Drawing.Point(506, 79)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(90, 73)
        Me.F4.TabIndex = 2
        Me.F4.TabStop = False
        Me.F4.Text = "部品配置"
        '
        '_Opt1_1
        '
        Me._Opt1_1.Checked = True
        Me._Opt1_1.Location = New System.Drawing.Point(6, 41)
        Me._Opt1_1.Name = "_Opt1_1"
        Me._Opt1_1.Size = New System.Drawing.Size(51, 17)
        Me._Opt1_1.TabIndex = 0
        Me._Opt1_1.TabStop = True
        Me._Opt1_1.Text = "追 加"
        Me._Opt1_1.UseVisualStyleBackColor = True
        '
        '_Opt1_0
        '
        Me._Opt1_0.Location = New System.Drawing.Point(6, 18)
        Me._Opt1_0.Name = "_Opt1_0"
        Me._Opt1_0.Size = New System.Drawing.Size(67, 17)
        Me._Opt1_0.TabIndex = 0
        Me._Opt1_0.Text = "置き換え"
        Me._Opt1_0.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Controls.Add(Me._Opt4_1)
        Me.F7.Controls.Add(Me._Opt4_0)
        Me.F7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F7.Location = New System.Drawing.Point(180, 12)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(222, 35)
        Me.F7.TabIndex = 2
        Me.F7.TabStop = False
        Me.F7.Text = "区切り記号"
        '
        '_Opt4_1
        '
        Me._Opt4_1.Location = New System.Drawing.Point(102, 12)
        Me._Opt4_1.Name = "_Opt4_1"
        Me._Opt4_1.Size = New System.Drawing.Size(103, 17)
        Me._Opt4_1.TabIndex = 0
        Me._Opt4_1.Text = "スペース区切り"
        Me._Opt4_1.UseVisualStyleBackColor = True
        '
        '_Opt4_0
        '
        Me._Opt4_0.Checked = True
        Me._Opt4_0.Location = New System.Drawing.Point(6, 12)
        Me._Opt4_0.Name = "_Opt4_0"
        Me._Opt4_0.Size = New System.Drawing.Size(95, 17)
        Me._Opt4_0.TabIndex = 0
        Me._Opt4_0.TabStop = True
        Me._Opt4_0.Text = "カンマ区切り"
        Me._Opt4_0.UseVisualStyleBackColor = True
        '
        'F0
        '
        Me.F0.Controls.Add(Me.Opt0_1)
        Me.F0.Controls.Add(Me.Opt0_0)
        Me.F0.Controls.Add(Me.F7)
        Me.F0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F0.Location = New System.Drawing.Point(0, 0)
        Me.F0.Name = "F0"
        Me.F0.Size = New System.Drawing.Size(596, 73)
        Me.F0.TabIndex = 3
        Me.F0.TabStop = False
        Me.F0.Text = "データフォーマット"
        '
        'Opt0_1
        '
        Me.Opt0_1.AutoSize = True
        Me.Opt0_1.Location = New System.Drawing.Point(13, 45)
        Me.Opt0_1.Name = "Opt0_1"
        Me.Opt0_1.Size = New System.Drawing.Size(145, 16)
        Me.Opt0_1.TabIndex = 1
        Me.Opt0_1.TabStop = True
        Me.Opt0_1.Text = "メンター部品表 (COMPS)"
        Me.Opt0_1.UseVisualStyleBackColor = True
        '
        'Opt0_0
        '
        Me.Opt0_0.AutoSize = True
        Me.Opt0_0.Checked = True
        Me.Opt0_0.Location = New System.Drawing.Point(14, 21)
        Me.Opt0_0.Name = "Opt0_0"
        Me.Opt0_0.Size = New System.Drawing.Size(70, 16)
        Me.Opt0_0.TabIndex = 0
        Me.Opt0_0.TabStop = True
        Me.Opt0_0.Text = "CSV形式"
        Me.Opt0_0.UseVisualStyleBackColor = True
        '
        'Mount_In
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 503)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F0)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F1)
        Me.Name = "Mount_In"
        Me.ShowIcon = False
        Me.Text = "Mount_In"
        Me.F1.ResumeLayout(False)
        Me.F2.ResumeLayout(False)
        Me.F2.PerformLayout()
        Me.F12.ResumeLayout(False)
        Me.F12.PerformLayout()
        Me.F9.ResumeLayout(False)
        Me.F9.PerformLayout()
        Me.F8.ResumeLayout(False)
        Me.F8.PerformLayout()
        Me.F6.ResumeLayout(False)
        Me.F6.PerformLayout()
        Me.F3.ResumeLayout(False)
        Me.F4.ResumeLayout(False)
        Me.F7.ResumeLayout(False)
        Me.F0.ResumeLayout(False)
        Me.F0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents F1 As System.Windows.Forms.GroupBox
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents _SSCommand1_2 As System.Windows.Forms.Button
    Friend WithEvents _SSCommand1_1 As System.Windows.Forms.Button
    Friend WithEvents _SSCommand1_0 As System.Windows.Forms.Button
    Friend WithEvents _SSCommand1_3 As System.Windows.Forms.Button
    Friend WithEvents F2 As System.Windows.Forms.GroupBox
    Friend WithEvents _Cmd2_1 As System.Windows.Forms.Button
    Friend WithEvents _Cmd2_0 As System.Windows.Forms.Button
    Friend WithEvents F4 As System.Windows.Forms.GroupBox
    Friend WithEvents F7 As System.Windows.Forms.GroupBox
    Friend WithEvents F6 As System.Windows.Forms.GroupBox
    Friend WithEvents F3 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt2 As System.Windows.Forms.TextBox
    Friend WithEvents LbHRecode As System.Windows.Forms.Label
    Friend WithEvents _Lbname_4 As System.Windows.Forms.Label
    Friend WithEvents _Lbname_3 As System.Windows.Forms.Label
    Friend WithEvents _Lbname_2 As System.Windows.Forms.Label
    Friend WithEvents _Lbname_1 As System.Windows.Forms.Label
    Friend WithEvents _Lbname_0 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _Opt1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt4_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Txt1 As System.Windows.Forms.TextBox
    Friend WithEvents _Opt2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt2_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _Lbnum_4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _Lbnum_3 As System.Windows.Forms.Label
    Friend WithEvents _Lbnum_2 As System.Windows.Forms.Label
    Friend WithEvents _Lbnum_1 As System.Windows.Forms.Label
    Friend WithEvents _Lbnum_0 As System.Windows.Forms.Label
    Friend WithEvents F0 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt0_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt0_0 As System.Windows.Forms.RadioButton
    Friend WithEvents F8 As System.Windows.Forms.GroupBox
    Friend WithEvents Txt3 As System.Windows.Forms.TextBox
    Friend WithEvents _Lbname_5 As System.Windows.Forms.Label
    Friend WithEvents _Lbnum_5 As System.Windows.Forms.Label
    Friend WithEvents F9 As System.Windows.Forms.GroupBox
    Friend WithEvents _Opt5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt5_0 As System.Windows.Forms.RadioButton
    Friend WithEvents F12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OFF_Y As System.Windows.Forms.TextBox
    Friend WithEvents OFF_X As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PartCheck1 As System.Windows.Forms.CheckBox
End Class
