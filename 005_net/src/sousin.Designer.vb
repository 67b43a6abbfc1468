<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sousin
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Cmd3 As System.Windows.Forms.Button
    Public WithEvents Cmd2 As System.Windows.Forms.Button
    Public WithEvents Cmd1 As System.Windows.Forms.Button
    Public WithEvents Cmd8 As System.Windows.Forms.Button
    Public WithEvents L11 As System.Windows.Forms.Label
    Public WithEvents L12 As System.Windows.Forms.Label
    Public WithEvents L10 As System.Windows.Forms.Label
    Public WithEvents L7 As System.Windows.Forms.Label
    Public WithEvents L9 As System.Windows.Forms.Label
    Public WithEvents L6 As System.Windows.Forms.Label
    Public WithEvents L8 As System.Windows.Forms.Label
    Public WithEvents L5 As System.Windows.Forms.Label
    Public WithEvents L14 As System.Windows.Forms.Label
    Public WithEvents L13 As System.Windows.Forms.Label
    Public WithEvents F3D3 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd13_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd13_1 As System.Windows.Forms.Button
    Public WithEvents _Cmd9_0 As System.Windows.Forms.Button
    Public WithEvents Opt2 As System.Windows.Forms.RadioButton
    Public WithEvents Opt1 As System.Windows.Forms.RadioButton
    Public WithEvents _Cmd9_1 As System.Windows.Forms.Button
    Public WithEvents F3D4 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd4_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd4_1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents L2 As System.Windows.Forms.Label
    Public WithEvents L1 As System.Windows.Forms.Label
    Public WithEvents F3D1 As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.F3D3 = New System.Windows.Forms.GroupBox()
        Me.Cmd3 = New System.Windows.Forms.Button()
        Me.Cmd2 = New System.Windows.Forms.Button()
        Me.Cmd1 = New System.Windows.Forms.Button()
        Me.Cmd8 = New System.Windows.Forms.Button()
        Me.L11 = New System.Windows.Forms.Label()
        Me.L12 = New System.Windows.Forms.Label()
        Me.L10 = New System.Windows.Forms.Label()
        Me.L7 = New System.Windows.Forms.Label()
        Me.L9 = New System.Windows.Forms.Label()
        Me.L6 = New System.Windows.Forms.Label()
        Me.L8 = New System.Windows.Forms.Label()
        Me.L5 = New System.Windows.Forms.Label()
        Me.L14 = New System.Windows.Forms.Label()
        Me.L13 = New System.Windows.Forms.Label()
        Me._Cmd13_0 = New System.Windows.Forms.Button()
        Me._Cmd13_1 = New System.Windows.Forms.Button()
        Me.F3D4 = New System.Windows.Forms.GroupBox()
        Me._Cmd9_0 = New System.Windows.Forms.Button()
        Me.Opt2 = New System.Windows.Forms.RadioButton()
        Me.Opt1 = New System.Windows.Forms.RadioButton()
        Me._Cmd9_1 = New System.Windows.Forms.Button()
        Me.F3D1 = New System.Windows.Forms.GroupBox()
        Me.SIGCheck1 = New System.Windows.Forms.CheckBox()
        Me._Cmd4_0 = New System.Windows.Forms.Button()
        Me._Cmd4_1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.L2 = New System.Windows.Forms.Label()
        Me.L1 = New System.Windows.Forms.Label()
        Me.F3D2 = New System.Windows.Forms.GroupBox()
        Me.Opt3_0 = New System.Windows.Forms.RadioButton()
        Me.Opt3_1 = New System.Windows.Forms.RadioButton()
        Me.F3D3.SuspendLayout()
        Me.F3D4.SuspendLayout()
        Me.F3D1.SuspendLayout()
        Me.F3D2.SuspendLayout()
        Me.SuspendLayout()
        '
        'F3D3
        '
        Me.F3D3.BackColor = System.Drawing.SystemColors.Control
        Me.F3D3.Controls.Add(Me.Cmd3)
        Me.F3D3.Controls.Add(Me.Cmd2)
        Me.F3D3.Controls.Add(Me.Cmd1)
        Me.F3D3.Controls.Add(Me.Cmd8)
        Me.F3D3.Controls.Add(Me.L11)
        Me.F3D3.Controls.Add(Me.L12)
        Me.F3D3.Controls.Add(Me.L10)
        Me.F3D3.Controls.Add(Me.L7)
        Me.F3D3.Controls.Add(Me.L9)
        Me.F3D3.Controls.Add(Me.L6)
        Me.F3D3.Controls.Add(Me.L8)
        Me.F3D3.Controls.Add(Me.L5)
        Me.F3D3.Controls.Add(Me.L14)
        Me.F3D3.Controls.Add(Me.L13)
        Me.F3D3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D3.Location = New System.Drawing.Point(60, 11)
        Me.F3D3.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D3.Name = "F3D3"
        Me.F3D3.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D3.Size = New System.Drawing.Size(660, 209)
        Me.F3D3.TabIndex = 7
        Me.F3D3.TabStop = False
        Me.F3D3.Text = "実行結果"
        Me.F3D3.Visible = False
        '
        'Cmd3
        '
        Me.Cmd3.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd3.Location = New System.Drawing.Point(310, 151)
        Me.Cmd3.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd3.Name = "Cmd3"
        Me.Cmd3.Size = New System.Drawing.Size(258, 46)
        Me.Cmd3.TabIndex = 31
        Me.Cmd3.Text = "接続情報データへ出力"
        Me.Cmd3.UseVisualStyleBackColor = False
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd2.Location = New System.Drawing.Point(193, 151)
        Me.Cmd2.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(113, 47)
        Me.Cmd2.TabIndex = 30
        Me.Cmd2.Text = "変換表"
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        'Cmd1
        '
        Me.Cmd1.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd1.Location = New System.Drawing.Point(8, 151)
        Me.Cmd1.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(181, 47)
        Me.Cmd1.TabIndex = 29
        Me.Cmd1.Text = "エラ－表示・印刷"
        Me.Cmd1.UseVisualStyleBackColor = False
        '
        'Cmd8
        '
        Me.Cmd8.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd8.ForeColor = System.Drawing.Color.Red
        Me.Cmd8.Location = New System.Drawing.Point(572, 151)
        Me.Cmd8.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmd8.Name = "Cmd8"
        Me.Cmd8.Size = New System.Drawing.Size(65, 47)
        Me.Cmd8.TabIndex = 19
        Me.Cmd8.Text = "終 了"
        Me.Cmd8.UseVisualStyleBackColor = False
        '
        'L11
        '
        Me.L11.BackColor = System.Drawing.SystemColors.Control
        Me.L11.Cursor = System.Windows.Forms.Cursors.Default
        Me.L11.ForeColor = System.Drawing.Color.Red
        Me.L11.Location = New System.Drawing.Point(122, 127)
        Me.L11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L11.Name = "L11"
        Me.L11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L11.Size = New System.Drawing.Size(57, 22)
        Me.L11.TabIndex = 17
        Me.L11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L12
        '
        Me.L12.BackColor = System.Drawing.SystemColors.Control
        Me.L12.Cursor = System.Windows.Forms.Cursors.Default
        Me.L12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L12.Location = New System.Drawing.Point(15, 127)
        Me.L12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L12.Name = "L12"
        Me.L12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L12.Size = New System.Drawing.Size(237, 18)
        Me.L12.TabIndex = 16
        Me.L12.Text = "エラー："
        '
        'L10
        '
        Me.L10.BackColor = System.Drawing.SystemColors.Control
        Me.L10.Cursor = System.Windows.Forms.Cursors.Default
        Me.L10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L10.Location = New System.Drawing.Point(125, 101)
        Me.L10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L10.Name = "L10"
        Me.L10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L10.Size = New System.Drawing.Size(54, 22)
        Me.L10.TabIndex = 15
        Me.L10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L7
        '
        Me.L7.BackColor = System.Drawing.SystemColors.Control
        Me.L7.Cursor = System.Windows.Forms.Cursors.Default
        Me.L7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L7.Location = New System.Drawing.Point(15, 105)
        Me.L7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L7.Name = "L7"
        Me.L7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L7.Size = New System.Drawing.Size(254, 18)
        Me.L7.TabIndex = 14
        Me.L7.Text = "グランド："
        '
        'L9
        '
        Me.L9.BackColor = System.Drawing.SystemColors.Control
        Me.L9.Cursor = System.Windows.Forms.Cursors.Default
        Me.L9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L9.Location = New System.Drawing.Point(125, 75)
        Me.L9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L9.Name = "L9"
        Me.L9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L9.Size = New System.Drawing.Size(57, 20)
        Me.L9.TabIndex = 13
        Me.L9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L6
        '
        Me.L6.BackColor = System.Drawing.SystemColors.Control
        Me.L6.Cursor = System.Windows.Forms.Cursors.Default
        Me.L6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L6.Location = New System.Drawing.Point(15, 80)
        Me.L6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L6.Name = "L6"
        Me.L6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L6.Size = New System.Drawing.Size(254, 21)
        Me.L6.TabIndex = 12
        Me.L6.Text = "電 源："
        '
        'L8
        '
        Me.L8.BackColor = System.Drawing.SystemColors.Control
        Me.L8.Cursor = System.Windows.Forms.Cursors.Default
        Me.L8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L8.Location = New System.Drawing.Point(125, 53)
        Me.L8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L8.Name = "L8"
        Me.L8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L8.Size = New System.Drawing.Size(54, 16)
        Me.L8.TabIndex = 11
        Me.L8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L5
        '
        Me.L5.BackColor = System.Drawing.SystemColors.Control
        Me.L5.Cursor = System.Windows.Forms.Cursors.Default
        Me.L5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L5.Location = New System.Drawing.Point(15, 52)
        Me.L5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L5.Name = "L5"
        Me.L5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L5.Size = New System.Drawing.Size(223, 23)
        Me.L5.TabIndex = 10
        Me.L5.Text = "一般信号："
        '
        'L14
        '
        Me.L14.BackColor = System.Drawing.SystemColors.Control
        Me.L14.Cursor = System.Windows.Forms.Cursors.Default
        Me.L14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L14.Location = New System.Drawing.Point(125, 21)
        Me.L14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L14.Name = "L14"
        Me.L14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L14.Size = New System.Drawing.Size(54, 22)
        Me.L14.TabIndex = 9
        Me.L14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L13
        '
        Me.L13.BackColor = System.Drawing.SystemColors.Control
        Me.L13.Cursor = System.Windows.Forms.Cursors.Default
        Me.L13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L13.Location = New System.Drawing.Point(15, 24)
        Me.L13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L13.Name = "L13"
        Me.L13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L13.Size = New System.Drawing.Size(180, 19)
        Me.L13.TabIndex = 8
        Me.L13.Text = "データ件数："
        '
        '_Cmd13_0
        '
        Me._Cmd13_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd13_0.Location = New System.Drawing.Point(49, 113)
        Me._Cmd13_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd13_0.Name = "_Cmd13_0"
        Me._Cmd13_0.Size = New System.Drawing.Size(75, 28)
        Me._Cmd13_0.TabIndex = 23
        Me._Cmd13_0.Text = "実 行"
        Me._Cmd13_0.UseVisualStyleBackColor = False
        '
        '_Cmd13_1
        '
        Me._Cmd13_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd13_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd13_1.Location = New System.Drawing.Point(166, 113)
        Me._Cmd13_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd13_1.Name = "_Cmd13_1"
        Me._Cmd13_1.Size = New System.Drawing.Size(98, 28)
        Me._Cmd13_1.TabIndex = 24
        Me._Cmd13_1.Text = "キャンセル"
        Me._Cmd13_1.UseVisualStyleBackColor = False
        '
        'F3D4
        '
        Me.F3D4.BackColor = System.Drawing.SystemColors.Control
        Me.F3D4.Controls.Add(Me._Cmd9_0)
        Me.F3D4.Controls.Add(Me.Opt2)
        Me.F3D4.Controls.Add(Me.Opt1)
        Me.F3D4.Controls.Add(Me._Cmd9_1)
        Me.F3D4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D4.Location = New System.Drawing.Point(387, 268)
        Me.F3D4.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D4.Name = "F3D4"
        Me.F3D4.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D4.Size = New System.Drawing.Size(757, 208)
        Me.F3D4.TabIndex = 4
        Me.F3D4.TabStop = False
        Me.F3D4.Text = "中間ファイル指定"
        Me.F3D4.Visible = False
        '
        '_Cmd9_0
        '
        Me._Cmd9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd9_0.Location = New System.Drawing.Point(276, 166)
        Me._Cmd9_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd9_0.Name = "_Cmd9_0"
        Me._Cmd9_0.Size = New System.Drawing.Size(63, 29)
        Me._Cmd9_0.TabIndex = 25
        Me._Cmd9_0.Text = "設  定"
        Me._Cmd9_0.UseVisualStyleBackColor = False
        '
        'Opt2
        '
        Me.Opt2.BackColor = System.Drawing.SystemColors.Control
        Me.Opt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt2.Location = New System.Drawing.Point(7, 102)
        Me.Opt2.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt2.Name = "Opt2"
        Me.Opt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt2.Size = New System.Drawing.Size(738, 48)
        Me.Opt2.TabIndex = 6
        Me.Opt2.TabStop = True
        Me.Opt2.Text = "別ファイル名"
        Me.Opt2.UseVisualStyleBackColor = False
        '
        'Opt1
        '
        Me.Opt1.BackColor = System.Drawing.SystemColors.Control
        Me.Opt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt1.Location = New System.Drawing.Point(7, 39)
        Me.Opt1.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt1.Name = "Opt1"
        Me.Opt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt1.Size = New System.Drawing.Size(738, 36)
        Me.Opt1.TabIndex = 5
        Me.Opt1.TabStop = True
        Me.Opt1.UseVisualStyleBackColor = False
        '
        '_Cmd9_1
        '
        Me._Cmd9_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd9_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd9_1.Location = New System.Drawing.Point(498, 166)
        Me._Cmd9_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd9_1.Name = "_Cmd9_1"
        Me._Cmd9_1.Size = New System.Drawing.Size(95, 29)
        Me._Cmd9_1.TabIndex = 26
        Me._Cmd9_1.Text = "キャンセル"
        Me._Cmd9_1.UseVisualStyleBackColor = False
        '
        'F3D1
        '
        Me.F3D1.BackColor = System.Drawing.SystemColors.Control
        Me.F3D1.Controls.Add(Me.SIGCheck1)
        Me.F3D1.Controls.Add(Me._Cmd4_0)
        Me.F3D1.Controls.Add(Me._Cmd4_1)
        Me.F3D1.Controls.Add(Me.Label1)
        Me.F3D1.Controls.Add(Me.Label2)
        Me.F3D1.Controls.Add(Me.L2)
        Me.F3D1.Controls.Add(Me.L1)
        Me.F3D1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F3D1.Location = New System.Drawing.Point(25, 359)
        Me.F3D1.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D1.Name = "F3D1"
        Me.F3D1.Padding = New System.Windows.Forms.Padding(0)
        Me.F3D1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F3D1.Size = New System.Drawing.Size(757, 208)
        Me.F3D1.TabIndex = 0
        Me.F3D1.TabStop = False
        Me.F3D1.Visible = False
        '
        'SIGCheck1
        '
        Me.SIGCheck1.Location = New System.Drawing.Point(23, 175)
        Me.SIGCheck1.Margin = New System.Windows.Forms.Padding(2)
        Me.SIGCheck1.Name = "SIGCheck1"
        Me.SIGCheck1.Size = New System.Drawing.Size(245, 19)
        Me.SIGCheck1.TabIndex = 33
        Me.SIGCheck1.Text = "信号名重複チェック"
        Me.SIGCheck1.UseVisualStyleBackColor = True
        '
        '_Cmd4_0
        '
        Me._Cmd4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd4_0.Location = New System.Drawing.Point(295, 167)
        Me._Cmd4_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd4_0.Name = "_Cmd4_0"
        Me._Cmd4_0.Size = New System.Drawing.Size(78, 33)
        Me._Cmd4_0.TabIndex = 27
        Me._Cmd4_0.Text = "実  行"
        Me._Cmd4_0.UseVisualStyleBackColor = False
        '
        '_Cmd4_1
        '
        Me._Cmd4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Cmd4_1.ForeColor = System.Drawing.Color.Red
        Me._Cmd4_1.Location = New System.Drawing.Point(466, 167)
        Me._Cmd4_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Cmd4_1.Name = "_Cmd4_1"
        Me._Cmd4_1.Size = New System.Drawing.Size(89, 32)
        Me._Cmd4_1.TabIndex = 28
        Me._Cmd4_1.Text = "キャンセル"
        Me._Cmd4_1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 103)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(744, 35)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(11, 138)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(731, 27)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Label2"
        '
        'L2
        '
        Me.L2.BackColor = System.Drawing.SystemColors.Control
        Me.L2.Cursor = System.Windows.Forms.Cursors.Default
        Me.L2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.Location = New System.Drawing.Point(11, 53)
        Me.L2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L2.Name = "L2"
        Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L2.Size = New System.Drawing.Size(731, 47)
        Me.L2.TabIndex = 2
        Me.L2.Text = "出力ファイル名"
        '
        'L1
        '
        Me.L1.BackColor = System.Drawing.SystemColors.Control
        Me.L1.Cursor = System.Windows.Forms.Cursors.Default
        Me.L1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.Location = New System.Drawing.Point(11, 15)
        Me.L1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L1.Name = "L1"
        Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L1.Size = New System.Drawing.Size(746, 38)
        Me.L1.TabIndex = 1
        Me.L1.Text = "入力ファイル名"
        '
        'F3D2
        '
        Me.F3D2.Controls.Add(Me._Cmd13_1)
        Me.F3D2.Controls.Add(Me._Cmd13_0)
        Me.F3D2.Controls.Add(Me.Opt3_0)
        Me.F3D2.Controls.Add(Me.Opt3_1)
        Me.F3D2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.F3D2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.F3D2.Location = New System.Drawing.Point(443, 227)
        Me.F3D2.Margin = New System.Windows.Forms.Padding(2)
        Me.F3D2.Name = "F3D2"
        Me.F3D2.Padding = New System.Windows.Forms.Padding(2)
        Me.F3D2.Size = New System.Drawing.Size(277, 156)
        Me.F3D2.TabIndex = 24
        Me.F3D2.TabStop = False
        Me.F3D2.Text = "接続情報データへ出力"
        Me.F3D2.Visible = False
        '
        'Opt3_0
        '
        Me.Opt3_0.Location = New System.Drawing.Point(49, 35)
        Me.Opt3_0.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt3_0.Name = "Opt3_0"
        Me.Opt3_0.Size = New System.Drawing.Size(224, 20)
        Me.Opt3_0.TabIndex = 23
        Me.Opt3_0.TabStop = True
        Me.Opt3_0.Text = "追加出力"
        Me.Opt3_0.UseVisualStyleBackColor = True
        '
        'Opt3_1
        '
        Me.Opt3_1.Checked = True
        Me.Opt3_1.Location = New System.Drawing.Point(49, 65)
        Me.Opt3_1.Margin = New System.Windows.Forms.Padding(2)
        Me.Opt3_1.Name = "Opt3_1"
        Me.Opt3_1.Size = New System.Drawing.Size(224, 20)
        Me.Opt3_1.TabIndex = 24
        Me.Opt3_1.TabStop = True
        Me.Opt3_1.Text = "置替え"
        Me.Opt3_1.UseVisualStyleBackColor = True
        '
        'sousin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(779, 433)
        Me.ControlBox = False
        Me.Controls.Add(Me.F3D2)
        Me.Controls.Add(Me.F3D3)
        Me.Controls.Add(Me.F3D4)
        Me.Controls.Add(Me.F3D1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(20, 72)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sousin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "送信ファイル作成"
        Me.F3D3.ResumeLayout(False)
        Me.F3D4.ResumeLayout(False)
        Me.F3D1.ResumeLayout(False)
        Me.F3D2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents F3D2 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt3_0 As System.Windows.Forms.RadioButton
    Friend WithEvents SIGCheck1 As System.Windows.Forms.CheckBox
End Class
