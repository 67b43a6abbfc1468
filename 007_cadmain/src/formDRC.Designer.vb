Imports Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formDRC
    Inherits System.Windows.Forms.Form

    Private Const ErrBuf As Integer = 1000000
    Private inhibit As Boolean
    Private Const errcol As Integer = 255
    Private Const nercol As Integer = 32768
    Private Const nexcol As Integer = 0
    Public GapView As Boolean
    Private frmwidth As Integer
    Private frmheight As Integer
    Private frmlocx As Integer
    Private frmlocy As Integer
    Private frmType As Integer
    Private frmTitle As String
    Private ErrPosList() As Structures_MODULE.XY00
    Private WorKRt As Integer
    Private _id1 As Short
    Private _Clip1 As Integer
    Private _narea1 As Integer
    Private _area1() As VecTbl_MODULE.VecTbl
    Private _nsig1 As Integer
    Private _sig1() As RecTbl
    Private _gap1(,) As Single
    Private _dcd1(,) As Short
    Private _svia1 As Integer
    Private _gap2(,) As Single
    Private _dcd2(,) As Short
    Private Lay3 As Byte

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formDRC))
        Me.cmdReport = New System.Windows.Forms.Button()
        Me.cmdResult = New System.Windows.Forms.Button()
        Me.cmdGet = New System.Windows.Forms.Button()
        Me.cmdPut = New System.Windows.Forms.Button()
        Me.cmdSync = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.fraCommand2 = New System.Windows.Forms.Panel()
        Me.lbl_total = New System.Windows.Forms.Label()
        Me.lbl_item = New System.Windows.Forms.Label()
        Me.pgs_total = New System.Windows.Forms.ProgressBar()
        Me.pgs_item = New System.Windows.Forms.ProgressBar()
        Me._lblPrompt_0 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.btnAllUnCheck = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdErrDel = New System.Windows.Forms.Button()
        Me.chk_svia = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.iltSave = New System.Windows.Forms.ImageList(Me.components)
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdRtn = New System.Windows.Forms.Button()
        Me.ListRErr = New System.Windows.Forms.ListBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.fraCommand2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdReport
        '
        Me.cmdReport.Location = New System.Drawing.Point(0, 220)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.Size = New System.Drawing.Size(97, 25)
        Me.cmdReport.TabIndex = 35
        Me.cmdReport.Text = "レポート"
        '
        'cmdResult
        '
        Me.cmdResult.Location = New System.Drawing.Point(0, 189)
        Me.cmdResult.Name = "cmdResult"
        Me.cmdResult.Size = New System.Drawing.Size(97, 25)
        Me.cmdResult.TabIndex = 36
        Me.cmdResult.Text = "前回の結果"
        '
        'cmdGet
        '
        Me.cmdGet.Location = New System.Drawing.Point(0, 96)
        Me.cmdGet.Name = "cmdGet"
        Me.cmdGet.Size = New System.Drawing.Size(97, 25)
        Me.cmdGet.TabIndex = 37
        Me.cmdGet.Text = "読み込み"
        '
        'cmdPut
        '
        Me.cmdPut.Location = New System.Drawing.Point(0, 127)
        Me.cmdPut.Name = "cmdPut"
        Me.cmdPut.Size = New System.Drawing.Size(97, 25)
        Me.cmdPut.TabIndex = 38
        Me.cmdPut.Text = "保存"
        '
        'cmdSync
        '
        Me.cmdSync.Location = New System.Drawing.Point(0, 158)
        Me.cmdSync.Name = "cmdSync"
        Me.cmdSync.Size = New System.Drawing.Size(97, 25)
        Me.cmdSync.TabIndex = 39
        Me.cmdSync.Text = "ｸﾘｱﾗﾝｽ取込"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Location = New System.Drawing.Point(0, 389)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(97, 25)
        Me.cmdClose.TabIndex = 35
        Me.cmdClose.Text = "閉じる"
        '
        'cmdExec
        '
        Me.cmdExec.ForeColor = System.Drawing.Color.Black
        Me.cmdExec.Location = New System.Drawing.Point(0, 3)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(97, 25)
        Me.cmdExec.TabIndex = 34
        Me.cmdExec.Text = "実  行"
        '
        'fraCommand2
        '
        Me.fraCommand2.Controls.Add(Me.lbl_total)
        Me.fraCommand2.Controls.Add(Me.lbl_item)
        Me.fraCommand2.Controls.Add(Me.pgs_total)
        Me.fraCommand2.Controls.Add(Me.pgs_item)
        Me.fraCommand2.Controls.Add(Me._lblPrompt_0)
        Me.fraCommand2.Controls.Add(Me.cmdSave)
        Me.fraCommand2.Controls.Add(Me.cmdDown)
        Me.fraCommand2.Controls.Add(Me.cmdUp)
        Me.fraCommand2.Controls.Add(Me.btnAllUnCheck)
        Me.fraCommand2.Controls.Add(Me.cmdDel)
        Me.fraCommand2.Controls.Add(Me.btnAllCheck)
        Me.fraCommand2.Controls.Add(Me.cmdAdd)
        Me.fraCommand2.Location = New System.Drawing.Point(3, 312)
        Me.fraCommand2.Name = "fraCommand2"
        Me.fraCommand2.Size = New System.Drawing.Size(771, 106)
        Me.fraCommand2.TabIndex = 92
        '
        'lbl_total
        '
        Me.lbl_total.Location = New System.Drawing.Point(661, 73)
        Me.lbl_total.Name = "lbl_total"
        Me.lbl_total.Size = New System.Drawing.Size(107, 24)
        Me.lbl_total.TabIndex = 104
        Me.lbl_total.Text = "100%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(1/1)"
        Me.lbl_total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_item
        '
        Me.lbl_item.Location = New System.Drawing.Point(664, 43)
        Me.lbl_item.Name = "lbl_item"
        Me.lbl_item.Size = New System.Drawing.Size(104, 24)
        Me.lbl_item.TabIndex = 103
        Me.lbl_item.Text = "100%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(1/1)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lbl_item.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pgs_total
        '
        Me.pgs_total.Location = New System.Drawing.Point(3, 73)
        Me.pgs_total.Name = "pgs_total"
        Me.pgs_total.Size = New System.Drawing.Size(655, 24)
        Me.pgs_total.TabIndex = 102
        '
        'pgs_item
        '
        Me.pgs_item.Location = New System.Drawing.Point(3, 43)
        Me.pgs_item.Name = "pgs_item"
        Me.pgs_item.Size = New System.Drawing.Size(655, 24)
        Me.pgs_item.TabIndex = 101
        '
        '_lblPrompt_0
        '
        Me._lblPrompt_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblPrompt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrompt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrompt_0.Location = New System.Drawing.Point(352, 18)
        Me._lblPrompt_0.Name = "_lblPrompt_0"
        Me._lblPrompt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrompt_0.Size = New System.Drawing.Size(377, 17)
        Me._lblPrompt_0.TabIndex = 100
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Location = New System.Drawing.Point(160, 12)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(57, 25)
        Me.cmdSave.TabIndex = 99
        Me.cmdSave.Text = "設定ＯＫ"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdDown.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Location = New System.Drawing.Point(128, 12)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(25, 25)
        Me.cmdDown.TabIndex = 98
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdUp.Location = New System.Drawing.Point(96, 12)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(25, 25)
        Me.cmdUp.TabIndex = 97
        Me.cmdUp.UseVisualStyleBackColor = False
        '
        'btnAllUnCheck
        '
        Me.btnAllUnCheck.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAllUnCheck.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAllUnCheck.Location = New System.Drawing.Point(282, 12)
        Me.btnAllUnCheck.Name = "btnAllUnCheck"
        Me.btnAllUnCheck.Size = New System.Drawing.Size(55, 25)
        Me.btnAllUnCheck.TabIndex = 96
        Me.btnAllUnCheck.Text = "全OFF"
        Me.btnAllUnCheck.UseVisualStyleBackColor = False
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdDel.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Location = New System.Drawing.Point(48, 12)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(41, 25)
        Me.cmdDel.TabIndex = 96
        Me.cmdDel.Text = "削除"
        Me.cmdDel.UseVisualStyleBackColor = False
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAllCheck.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAllCheck.Location = New System.Drawing.Point(223, 12)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(53, 25)
        Me.btnAllCheck.TabIndex = 95
        Me.btnAllCheck.Text = "全ON"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdAdd.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Location = New System.Drawing.Point(0, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(41, 25)
        Me.cmdAdd.TabIndex = 95
        Me.cmdAdd.Text = "追加"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdErrDel)
        Me.Panel1.Controls.Add(Me.chk_svia)
        Me.Panel1.Controls.Add(Me.cmdReport)
        Me.Panel1.Controls.Add(Me.cmdExec)
        Me.Panel1.Controls.Add(Me.cmdResult)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdSync)
        Me.Panel1.Controls.Add(Me.cmdPut)
        Me.Panel1.Controls.Add(Me.cmdGet)
        Me.Panel1.Location = New System.Drawing.Point(814, 3)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
        Me.Panel1.Size = New System.Drawing.Size(104, 414)
        Me.Panel1.TabIndex = 0
        '
        'cmdErrDel
        '
        Me.cmdErrDel.Location = New System.Drawing.Point(0, 251)
        Me.cmdErrDel.Name = "cmdErrDel"
        Me.cmdErrDel.Size = New System.Drawing.Size(97, 25)
        Me.cmdErrDel.TabIndex = 41
        Me.cmdErrDel.Text = "エラー層削除"
        '
        'chk_svia
        '
        Me.chk_svia.AutoSize = True
        Me.chk_svia.Location = New System.Drawing.Point(3, 34)
        Me.chk_svia.Name = "chk_svia"
        Me.chk_svia.Size = New System.Drawing.Size(97, 16)
        Me.chk_svia.TabIndex = 40
        Me.chk_svia.Text = "スタックビア除外"
        Me.chk_svia.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(805, 303)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 93
        '
        'iltSave
        '
        Me.iltSave.ImageStream = CType(resources.GetObject("iltSave.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iltSave.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.iltSave.Images.SetKeyName(0, "")
        Me.iltSave.Images.SetKeyName(1, "")
        Me.iltSave.Images.SetKeyName(2, "")
        Me.iltSave.Images.SetKeyName(3, "")
        '
        'bgWorker
        '
        Me.bgWorker.WorkerSupportsCancellation = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.fraCommand2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(921, 429)
        Me.TableLayoutPanel1.TabIndex = 94
        '
        'cmdRtn
        '
        Me.cmdRtn.Location = New System.Drawing.Point(817, 303)
        Me.cmdRtn.Name = "cmdRtn"
        Me.cmdRtn.Size = New System.Drawing.Size(53, 27)
        Me.cmdRtn.TabIndex = 95
        Me.cmdRtn.Text = "戻る"
        Me.cmdRtn.UseVisualStyleBackColor = True
        Me.cmdRtn.Visible = False
        '
        'ListRErr
        '
        Me.ListRErr.FormattingEnabled = True
        Me.ListRErr.ItemHeight = 12
        Me.ListRErr.Location = New System.Drawing.Point(817, 336)
        Me.ListRErr.Name = "ListRErr"
        Me.ListRErr.Size = New System.Drawing.Size(35, 28)
        Me.ListRErr.TabIndex = 96
        Me.ListRErr.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(815, 367)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(38, 12)
        Me.lblTitle.TabIndex = 97
        Me.lblTitle.Text = "Label1"
        Me.lblTitle.Visible = False
        '
        'formDRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(921, 429)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.cmdRtn)
        Me.Controls.Add(Me.ListRErr)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "formDRC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.fraCommand2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdReport As System.Windows.Forms.Button
    Public WithEvents cmdResult As System.Windows.Forms.Button
    Public WithEvents cmdGet As System.Windows.Forms.Button
    Public WithEvents cmdPut As System.Windows.Forms.Button
    Public WithEvents cmdSync As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdExec As System.Windows.Forms.Button
    Friend WithEvents fraCommand2 As System.Windows.Forms.Panel
    Public WithEvents _lblPrompt_0 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents btnAllUnCheck As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents btnAllCheck As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents iltSave As System.Windows.Forms.ImageList
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents lbl_item As System.Windows.Forms.Label
    Friend WithEvents pgs_total As System.Windows.Forms.ProgressBar
    Friend WithEvents pgs_item As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_total As System.Windows.Forms.Label
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chk_svia As CheckBox
    Public WithEvents cmdErrDel As Button
    Friend WithEvents cmdRtn As Button
    Friend WithEvents ListRErr As ListBox
    Friend WithEvents lblTitle As Label
End Class
