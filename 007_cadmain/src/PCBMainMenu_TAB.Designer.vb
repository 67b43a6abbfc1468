<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PCBMainMenu_TAB
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"開く", "開く", "保存", "解凍", "入力", "出力", "印刷", "設定"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("保存")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("解凍")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("入力")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("出力")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("印刷")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("設定")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("切替")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("拡大")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("縮小")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("領域拡大")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("再表示")
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("線幅表示切替")
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("全画面表示")
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("裏面視表示")
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("穴径表示")
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("基板レポート")
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("使用部品一覧")
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("層構成")
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Dコード設定")
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("STコード設定")
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("フラッシュからランド生成")
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("DRCチェック")
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"同電位&端子表示", "開く", "保存", "解凍", "入力", "出力", "印刷", "設定"}, -1)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("距離測定")
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("部品番号検索")
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("部品名検索")
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ネットリストによる検索")
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Dコード・穴径検索")
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SimpleTab = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SimpleRibon = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.File = New System.Windows.Forms.TabPage()
        Me.Viwe = New System.Windows.Forms.TabPage()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Report = New System.Windows.Forms.TabPage()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Assistance = New System.Windows.Forms.TabPage()
        Me.ListView4 = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Manual = New System.Windows.Forms.TabPage()
        Me.Check = New System.Windows.Forms.TabPage()
        Me.search = New System.Windows.Forms.TabPage()
        Me.ListView6 = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListView5 = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.File.SuspendLayout()
        Me.Viwe.SuspendLayout()
        Me.Report.SuspendLayout()
        Me.Assistance.SuspendLayout()
        Me.Check.SuspendLayout()
        Me.search.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8})
        Me.ListView2.Location = New System.Drawing.Point(3, 3)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(489, 81)
        Me.ListView2.TabIndex = 174
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'SimpleTab
        '
        Me.SimpleTab.BackColor = System.Drawing.Color.LightGray
        Me.SimpleTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.SimpleTab.Location = New System.Drawing.Point(0, 0)
        Me.SimpleTab.Name = "SimpleTab"
        Me.SimpleTab.Size = New System.Drawing.Size(642, 24)
        Me.SimpleTab.TabIndex = 173
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SimpleRibon)
        Me.Panel1.Controls.Add(Me.SimpleTab)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(642, 100)
        Me.Panel1.TabIndex = 175
        '
        'SimpleRibon
        '
        Me.SimpleRibon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SimpleRibon.Location = New System.Drawing.Point(0, 24)
        Me.SimpleRibon.Name = "SimpleRibon"
        Me.SimpleRibon.Size = New System.Drawing.Size(642, 76)
        Me.SimpleRibon.TabIndex = 174
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.File)
        Me.TabControl1.Controls.Add(Me.Viwe)
        Me.TabControl1.Controls.Add(Me.Check)
        Me.TabControl1.Controls.Add(Me.search)
        Me.TabControl1.Controls.Add(Me.Report)
        Me.TabControl1.Controls.Add(Me.Assistance)
        Me.TabControl1.Controls.Add(Me.Manual)
        Me.TabControl1.Location = New System.Drawing.Point(69, 106)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(558, 124)
        Me.TabControl1.TabIndex = 176
        Me.TabControl1.Visible = False
        '
        'File
        '
        Me.File.Controls.Add(Me.ListView2)
        Me.File.Location = New System.Drawing.Point(4, 22)
        Me.File.Name = "File"
        Me.File.Padding = New System.Windows.Forms.Padding(3)
        Me.File.Size = New System.Drawing.Size(550, 98)
        Me.File.TabIndex = 0
        Me.File.Text = "ファイル"
        Me.File.UseVisualStyleBackColor = True
        '
        'Viwe
        '
        Me.Viwe.Controls.Add(Me.ListView1)
        Me.Viwe.Location = New System.Drawing.Point(4, 22)
        Me.Viwe.Name = "Viwe"
        Me.Viwe.Padding = New System.Windows.Forms.Padding(3)
        Me.Viwe.Size = New System.Drawing.Size(550, 98)
        Me.Viwe.TabIndex = 1
        Me.Viwe.Text = "表示"
        Me.Viwe.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16})
        Me.ListView1.Location = New System.Drawing.Point(3, 6)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(489, 81)
        Me.ListView1.TabIndex = 175
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Report
        '
        Me.Report.Controls.Add(Me.ListView3)
        Me.Report.Location = New System.Drawing.Point(4, 22)
        Me.Report.Name = "Report"
        Me.Report.Size = New System.Drawing.Size(550, 98)
        Me.Report.TabIndex = 2
        Me.Report.Text = "基板情報"
        Me.Report.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.ListView3.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem17, ListViewItem18})
        Me.ListView3.Location = New System.Drawing.Point(31, 9)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(489, 81)
        Me.ListView3.TabIndex = 175
        Me.ListView3.UseCompatibleStateImageBehavior = False
        '
        'Assistance
        '
        Me.Assistance.Controls.Add(Me.ListView4)
        Me.Assistance.Location = New System.Drawing.Point(4, 22)
        Me.Assistance.Name = "Assistance"
        Me.Assistance.Size = New System.Drawing.Size(550, 98)
        Me.Assistance.TabIndex = 3
        Me.Assistance.Text = "補助機能"
        Me.Assistance.UseVisualStyleBackColor = True
        '
        'ListView4
        '
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.ListView4.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22})
        Me.ListView4.Location = New System.Drawing.Point(31, 9)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(489, 81)
        Me.ListView4.TabIndex = 175
        Me.ListView4.UseCompatibleStateImageBehavior = False
        '
        'Manual
        '
        Me.Manual.Location = New System.Drawing.Point(4, 22)
        Me.Manual.Name = "Manual"
        Me.Manual.Size = New System.Drawing.Size(550, 98)
        Me.Manual.TabIndex = 4
        Me.Manual.Text = "マニュアル"
        Me.Manual.UseVisualStyleBackColor = True
        '
        'Check
        '
        Me.Check.Controls.Add(Me.ListView6)
        Me.Check.Location = New System.Drawing.Point(4, 22)
        Me.Check.Name = "Check"
        Me.Check.Size = New System.Drawing.Size(550, 98)
        Me.Check.TabIndex = 5
        Me.Check.Text = "チェック"
        Me.Check.UseVisualStyleBackColor = True
        '
        'search
        '
        Me.search.Controls.Add(Me.ListView5)
        Me.search.Location = New System.Drawing.Point(4, 22)
        Me.search.Name = "search"
        Me.search.Size = New System.Drawing.Size(550, 98)
        Me.search.TabIndex = 6
        Me.search.Text = "検索"
        Me.search.UseVisualStyleBackColor = True
        '
        'ListView6
        '
        Me.ListView6.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6})
        Me.ListView6.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem23, ListViewItem24, ListViewItem25})
        Me.ListView6.Location = New System.Drawing.Point(31, 9)
        Me.ListView6.Name = "ListView6"
        Me.ListView6.Size = New System.Drawing.Size(489, 81)
        Me.ListView6.TabIndex = 176
        Me.ListView6.UseCompatibleStateImageBehavior = False
        '
        'ListView5
        '
        Me.ListView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        Me.ListView5.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem26, ListViewItem27, ListViewItem28, ListViewItem29})
        Me.ListView5.Location = New System.Drawing.Point(31, 9)
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(489, 81)
        Me.ListView5.TabIndex = 176
        Me.ListView5.UseCompatibleStateImageBehavior = False
        '
        'PCBMainMenu_TAB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "PCBMainMenu_TAB"
        Me.Size = New System.Drawing.Size(642, 233)
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.File.ResumeLayout(False)
        Me.Viwe.ResumeLayout(False)
        Me.Report.ResumeLayout(False)
        Me.Assistance.ResumeLayout(False)
        Me.Check.ResumeLayout(False)
        Me.search.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SimpleTab As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SimpleRibon As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents File As System.Windows.Forms.TabPage
    Friend WithEvents Viwe As System.Windows.Forms.TabPage
    Friend WithEvents Report As System.Windows.Forms.TabPage
    Friend WithEvents Assistance As System.Windows.Forms.TabPage
    Friend WithEvents Manual As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Check As System.Windows.Forms.TabPage
    Friend WithEvents search As System.Windows.Forms.TabPage
    Friend WithEvents ListView6 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader

End Class
