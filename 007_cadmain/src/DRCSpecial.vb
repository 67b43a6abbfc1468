' Builds and drives a table of special design-rule checks. The constructor copies each rule's
' ListData settings and DRC3 values into CheckList, Colum builds the header row, and Status builds
' one UserControl row per rule. Each row has a number, a check column with a help button, Min and
' Max text boxes, and one error-layer label and one result label per sub-line. Event handlers
' write edits straight back into the shared DRC3 array and call Update, except while IsInitialize
' is set during Status. Rows find their rule index from the number column's text or from a hidden
' label in the help button. The single error list box and help box are shared by all rows and
' tracked through OpenList, OpenUC and OpenHelp.
Option Explicit On

Imports System.Windows.Forms
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports Common
Imports Common.CommonModule
Imports Common.StringUtility

Public Class DRCSpecial
    Inherits DRCList
    'Special Rule List 
    Private IsInitialize As Boolean     'コントロール初期化中であれば真
    ''' <summary>
    ''' Starts at 1, and the constructor adds each rule's line count; rules with 1, 3 and 1 lines
    ''' give 6, which CCount reports.
    ''' </summary>
    Private LineCount As Integer = 1     '表の行数
    ''' <summary>
    ''' The bound reads Count while the field is initialised, which runs ListDataInit if needed, so
    ''' the array has spno+1 entries, indexed 0 to Count like the constructor loop.
    ''' </summary>
    Private CheckList(Count) As dr3       'チェックリスト作成
    Private GBHelp As New Help              'ヘルプ作成
    ''' <summary>
    ''' Starts as a detached Panel rather than Nothing, so the first Help click also runs the close
    ''' branch on this panel and hides av(0).
    ''' </summary>
    Private OpenHelp As New Panel           'ヘルプの開いている場所の記憶
    ''' <summary>
    ''' Index into GBHelp.av, read from the hidden label inside the clicked help button.
    ''' </summary>
    Private OpenHelpNo As Integer           'ヘルプ番号
    Private _OpenList As Label
    Private _OpenUC As UserControl
    'どのResultが開かれているか判定
    Private Property OpenList() As Label
        Get
            Return _OpenList
        End Get
        Set(ByVal value As Label)
            ' Setting the label also gives it focus, so every handler that assigns OpenList,
            ' including hover and leave, moves keyboard focus to that label.
            _OpenList = value
            _OpenList.Focus()
        End Set
    End Property
    'どの行が開かれているか判定
    Private Property OpenUC() As UserControl
        Get
            Return _OpenUC
        End Get
        Set(ByVal value As UserControl)
            _OpenUC = value
        End Set
    End Property
    ''' <summary>
    ''' Per-rule copy: No is 1-based, count is how many stacked sub-lines the rule's row has, and
    ''' MinEnabled/MaxEnabled are passed to the Min and Max text boxes.
    ''' </summary>
    Structure dr3
        Dim No As Integer
        Dim count As Integer
        Dim Name As String
        Dim MaxEnabled As Boolean
        Dim MinEnabled As Boolean
        Dim drc3 As Common.DRCPARA3
    End Structure
    Sub New()
        MyBase.New()
        GBHelp.Visible = False
        ListDataInit()
        For i As Integer = 0 To Count
            CheckList(i).No = i + 1
            CheckList(i).count = ListData.LCount(i)
            CheckList(i).Name = ListData.spnm(i)
            CheckList(i).MaxEnabled = ListData.Max(i)
            CheckList(i).MinEnabled = ListData.Min(i)
            LineCount += ListData.LCount(i)
            ' Initialize runs before flg, exe, ErrLay and value are taken from the DRC3 entry with
            ' the same index.
            CheckList(i).drc3.Initialize()
            CheckList(i).drc3.flg = DRC3(i).flg
            CheckList(i).drc3.exe = DRC3(i).exe
            CheckList(i).drc3.ErrLay = DRC3(i).ErrLay
            CheckList(i).drc3.value = DRC3(i).value
        Next
    End Sub
    'Ruleコントロールの作成
    Overloads Overrides Function Colum() As UserControl
        ' Each call replaces ListData with a new one bound to _Base before the header controls are
        ' created.
        ListData = New ListData(_Base)
        Dim c(5) As Control
        Dim cl As New ControlList
        c(0) = cl.ColumNo()
        c(1) = cl.ColumCheck()
        c(2) = cl.ColumMin()
        c(3) = cl.ColumMax()
        c(4) = cl.ColumErrorLay()
        c(5) = cl.ColumResult()
        Dim UC As New UserControl
        With UC.Controls
            .Add(c(0))
            .Item(0).Left = 0
            .Item(0).Top = 0
            ' Each header is placed at the right edge of the previous one, and the row width ends
            ' at the last header's right edge.
            For i As Integer = 1 To c.Length - 1
                .Add(c(i))
                .Item(i).Left = .Item(i - 1).Left + .Item(i - 1).Width
                .Item(i).Top = 0
            Next
            UC.Width = .Item(c.Length - 1).Left + .Item(c.Length - 1).Width
            UC.Height = .Item(0).Height
        End With
        Return UC
    End Function
    'Ruleコントロールの値を入れる
    Overloads Overrides Function Status(ByVal count As Integer, ByVal Type As Integer) As UserControl
        Dim bg As Boolean = True
        IsInitialize = True             '初期化フラグを立てる
        ' Refreshes the copy from DRC3 so a rebuilt row shows the latest stored flags, layers and
        ' values.
        CheckList(count - 1).drc3.flg = DRC3(count - 1).flg
        CheckList(count - 1).drc3.exe = DRC3(count - 1).exe
        CheckList(count - 1).drc3.ErrLay = DRC3(count - 1).ErrLay
        CheckList(count - 1).drc3.value = DRC3(count - 1).value
        Dim c() As Control
        Dim cl As New ControlList
        Dim n As Integer = CheckList(count - 1).count
        ' Array layout: 0 number, 1 check, 2 Min, 3 Max, then n error-layer labels, then n result
        ' labels; for n=3 that is indexes 0 to 9.
        ReDim c(5 + (n - 1) * 2)
        c(0) = cl.DataNo(CheckList(count - 1).No, CheckList(count - 1).count)
        c(1) = cl.DataCheck(CheckList(count - 1).Name, CheckList(count - 1).drc3.flg, CheckList(count - 1).count)
        c(2) = cl.DataMin(GDS(CheckList(count - 1).drc3.value(0)), CheckList(count - 1).MinEnabled, CheckList(count - 1).count)
        c(3) = cl.DataMax(GDS(CheckList(count - 1).drc3.value(1)), CheckList(count - 1).MaxEnabled, CheckList(count - 1).count)
        Dim tx As String = ""
        ' A one-line rule reads ErrLay(0), while a multi-line rule reads ErrLay(1) to ErrLay(n),
        ' which matches the cn/n index the click handlers compute.
        If n = 1 Then
            ' A zero layer is shown as resource text 4981 instead of the number.
            If CheckList(count - 1).drc3.ErrLay(0) = 0 Then
                tx = ResourcesGetString(4981)
            Else
                tx = CheckList(count - 1).drc3.ErrLay(0).ToString
            End If
            c(4) = cl.DataErrorLayer(tx, CheckList(count - 1).count)
            c(5) = cl.DataResult(ResourcesGetString(4974), CheckList(count - 1).count)
        Else
            For i As Integer = 1 To n
                If CheckList(count - 1).drc3.ErrLay(i) = 0 Then
                    tx = ResourcesGetString(4981)
                Else
                    tx = CheckList(count - 1).drc3.ErrLay(i).ToString
                End If
                c(4 + i - 1) = cl.DataErrorLayer(tx, 1)
                c(4 + n + i - 1) = cl.DataResult(ResourcesGetString(4974), 1)
            Next
        End If
        Dim UC As New UserControl

        With UC.Controls

            Dim Acolum As Integer = 0
            ' Both the number and check columns get the 1-based row number; the handlers subtract
            ' 1 from column 0's text to index DRC3.
            c(Acolum).Text = CType(count, String)
            .Add(c(Acolum))
            .Item(Acolum).Left = 0
            .Item(Acolum).Top = 0

            Acolum += 1
            Dim Dcolum As Integer = Acolum
            c(Acolum).Text = count.ToString

            .Add(c(Acolum))
            .Item(Acolum).Left = .Item(Acolum - 1).Right
            .Item(Acolum).Top = 0

            'Helpのボタンを取得してからHelpのイベントを付ける
            With .Item(Acolum).Controls
                ' The help button is appended last to the check column, so handlers reach it as
                ' Controls(Count - 1).
                .Add(cl.DataButton)
                .Item(.Count - 1).Left = CType(.Item(0).Parent.Width - 20, Integer)
                ' Places the button 20 px in from the column's right edge and about half the
                ' column's bottom coordinate down.
                .Item(.Count - 1).Top = CType(.Item(0).Parent.Bottom / 2 - 6 - 1, Integer)
                CType(.Item(.Count - 1), Panel).Controls.Add(New Label)
                ' The hidden label holds the 0-based rule index; Help, ChkExeChange and the result
                ' and error handlers read it back.
                CType(.Item(.Count - 1), Panel).Controls(0).Text = (count - 1).ToString
                CType(.Item(.Count - 1), Panel).Controls(0).Visible = False
                AddHandler CType(.Item(.Count - 1), Panel).Click, AddressOf Help
            End With

            Acolum += 1
            Dim Bcolum As Integer = Acolum
            .Add(c(Acolum))
            .Item(Acolum).Left = .Item(Acolum - 1).Right
            .Item(Acolum).Top = 0

            Acolum += 1
            Dim ccolum As Integer = Acolum
            .Add(c(Acolum))
            .Item(Acolum).Left = .Item(Acolum - 1).Right
            .Item(Acolum).Top = 0

            Acolum += 1
            Dim Ecolum As Integer = Acolum
            .Add(c(Acolum))
            .Item(Acolum).Left = .Item(Acolum - 1).Right
            .Item(Acolum).Top = 0

            ' Extra error labels share the first one's left edge (the Max column's right) and
            ' stack downward, each below the one before.
            For i As Integer = 1 To n - 1
                .Add(c(Acolum + i))
                .Item(Acolum + i).Left = .Item(Acolum - 1).Right
                .Item(Acolum + i).Top = .Item(Acolum + i - 1).Bottom
            Next
            ' Moves to the first result label, which follows the last error label; its left is
            ' that label's right edge, so all result labels line up in one column.
            Acolum = Acolum + n
            .Add(c(Acolum))
            .Item(Acolum).Left = .Item(Acolum - 1).Right
            .Item(Acolum).Top = 0
            ' Every result label is also kept in the inherited _Result collection.
            _Result.Add(.Item(Acolum))
            For i As Integer = 1 To n - 1
                .Add(c(Acolum + i))
                .Item(Acolum + i).Left = .Item(Acolum - 1).Right
                .Item(Acolum + i).Top = .Item(Acolum + i - 1).Bottom
                _Result.Add(.Item(Acolum + i))
            Next

            ' The width comes from the last result label, and the height from the number column
            ' only.
            UC.Width = .Item(c.Length - 1).Left + .Item(c.Length - 1).Width
            UC.Height = .Item(0).Height

            'イベント貼付
            'Exe
            Dim FestExp As Boolean = False
            ' Scanning backwards puts the last CheckBox in the check column into _Execute; every
            ' other one gets the double toggle below.
            For i As Integer = .Item(Dcolum).Controls.Count - 1 To 0 Step -1
                If TypeOf .Item(Dcolum).Controls(i) Is CheckBox Then
                    AddHandler CType(.Item(Dcolum).Controls(i), CheckBox).CheckedChanged, AddressOf ChkExeChange
                    If Not FestExp Then
                        _Execute.Add(.Item(Dcolum).Controls(i))
                        FestExp = True
                    Else
                        With CType(.Item(Dcolum).Controls(i), CheckBox)
                            ' Two Xor True assignments leave Checked unchanged but raise
                            ' CheckedChanged twice, so ChkExeChange writes each box's state into
                            ' DRC3 flg while IsInitialize blocks Update.
                            .Checked = .Checked Xor bg
                            .Checked = .Checked Xor bg
                        End With
                    End If
                End If
            Next
            ' Controls(0) of the Min and Max columns is the TextBox that TxtMinChange and
            ' TxtMaxChange cast their sender to.
            AddHandler .Item(Bcolum).Controls(0).TextChanged, AddressOf TxtMinChange       'Min
            AddHandler .Item(ccolum).Controls(0).TextChanged, AddressOf TxtMaxChange       'Max
            AddHandler .Item(Ecolum).Click, AddressOf LblErrorClick                        'Error
            AddHandler .Item(Ecolum + n).Click, AddressOf LblResultClick                   'Result
            AddHandler .Item(Ecolum + n).MouseHover, AddressOf LblResultHover              'Result
            AddHandler .Item(Ecolum + n).MouseLeave, AddressOf LblResultLeave              'Result
            For i As Integer = 1 To n - 1
                AddHandler .Item(Ecolum + i).Click, AddressOf LblErrorClick                'Error
                AddHandler .Item(Ecolum + n + i).Click, AddressOf LblResultClick           'Result
                AddHandler .Item(Ecolum + n + i).MouseHover, AddressOf LblResultHover      'Result
                AddHandler .Item(Ecolum + n + i).MouseLeave, AddressOf LblResultLeave      'Result
            Next

        End With
        ' The row is named with its 1-based number.
        UC.Name = CType(count, String)
        IsInitialize = False
        Return UC
    End Function
    '**********************************************************
    'Result
    'Wファイルに情報を送る
    '**********************************************************
    Private Sub LblResultClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenList = sender
        OpenUC = CType(OpenList.Parent, UserControl)
        ' The number column's text is the 1-based row, so for row 4, un=3.
        Dim un As Integer = CType(OpenUC.Controls(0).Text - 1, Integer)
        Dim cn As Integer = 0
        With OpenUC.Controls(1)
            If CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                cn = 0
            Else
                'Result欄を表示する欄を変数に代入
                cn = CType(OpenList.Top / OpenList.Height + 1, Integer)
            End If
        End With
        'Resultが実行されているなら実行した位置へジャンプ
        If DRC3(un).exe(0, cn) > 0 Then
            ' Only an entry whose exe(0, cn) is positive is passed to formDRC.RErrList, together
            ' with its rule, sub-line and error layer.
            formDRC.RErrList(3, un, cn, DRC3(un).ErrLay(cn), DRC3(un).exe(0, cn))
        End If
    End Sub
    '**********************************************************
    '結果が実行されていたら黄色
    '**********************************************************
    Private Sub LblResultHover(ByVal sender As Object, ByVal e As EventArgs)
        ' Hover highlighting only runs while formDRC is in the Normal window state.
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = sender
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim un As Integer = CType(OpenUC.Controls(0).Text - 1, Integer)
        Dim cn As Integer = 0
        'Result欄を表示する欄を変数に代入
        With OpenUC.Controls(1)
            If CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                cn = 0
            Else
                cn = CType(OpenList.Top / OpenList.Height + 1, Integer)
            End If
        End With
        If DRC3(un).exe(0, cn) > 0 Then
            ' Yellow marks a result that has an executed entry; LblResultLeave turns the same
            ' condition back to white.
            OpenList.BackColor = Color.Yellow
        End If
    End Sub
    '**********************************************************
    '結果が実行されていたら白
    '**********************************************************
    Private Sub LblResultLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = sender
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim un As Integer = CType(OpenUC.Controls(0).Text - 1, Integer)
        Dim cn As Integer = 0
        'Result欄を表示する欄を変数に代入
        With OpenUC.Controls(1)
            If CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                cn = 0
            Else
                cn = CType(OpenList.Top / OpenList.Height + 1, Integer)
            End If
        End With
        If DRC3(un).exe(0, cn) > 0 Then
            OpenList.BackColor = Color.White
        End If
    End Sub
    '**********************************************************
    Overloads Overrides ReadOnly Property Count() As Integer
        Get
            ' Creates ListData on first use, because the CheckList field initializer reads Count
            ' before the constructor body runs.
            If ListData Is Nothing Then ListDataInit()
            Return ListData.spno
        End Get
    End Property
    '表の行数の計算
    Overloads Overrides Function CCount() As Integer
        ' Returns the total built up in the constructor, not a recount.
        Return LineCount
    End Function
    '**********************************************************
    'ヘルプへのリンク
    '**********************************************************
    Private Sub Help(ByVal sender As Object, ByVal e As EventArgs)
        'ヘルプを表示する
        If Not OpenHelp Is Nothing And Not OpenHelp Is sender Then
            ' Closes a help page opened from another row's button before toggling the clicked one.
            OpenHelp.BorderStyle = BorderStyle.FixedSingle
            OpenHelp = Nothing
            GBHelp.Visible = False
            GBHelp.av(OpenHelpNo).Visible = False
        End If
        ' The border style is the open/closed state: FixedSingle means closed, and Fixed3D means
        ' open and shown as pressed.
        If CType(sender, Panel).BorderStyle = BorderStyle.FixedSingle Then
            CType(_Base, TabPage).Controls.Add(GBHelp)
            CType(sender, Panel).BorderStyle = BorderStyle.Fixed3D
            ' Reads the 0-based rule index from the button's hidden label to pick the help page.
            OpenHelpNo = CType(CType(sender, Panel).Controls(0).Text, Integer)
            OpenHelp = sender
            GBHelp.Top = 18
            ' Places the help box 5 px to the left of the button, with its right edge just before
            ' the button.
            GBHelp.Left = CType(sender, Panel).Left - GBHelp.Width - 5
            GBHelp.Visible = True
            GBHelp.av(OpenHelpNo).Visible = True
        Else
            CType(sender, Panel).BorderStyle = BorderStyle.FixedSingle
            OpenHelp = Nothing
            GBHelp.Visible = False
            GBHelp.av(OpenHelpNo).Visible = False
        End If
        GBHelp.BringToFront()
    End Sub

    '**********************************************************
    'Error List Box出力
    '**********************************************************
    Private Sub LblErrorClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenList = sender
        ListData.ListErr.Visible = True
        ' The error list is shared by all rows, so its size and position are reset on every click.
        ListData.ListErr.Size = New Size(169, 90)
        ' Adds the label's, its row's and the row container's offsets so the list opens just below
        ' the clicked label.
        ListData.ListErr.Top = CType(sender, Label).Parent.Top + CType(sender, Label).Top + CType(sender, Label).Size.Height + CType(sender, Label).Parent.Parent.Top
        ' Aligns the list's right edge with the label's right edge; with label X=300, width 60 and
        ' list width 169, Left is 191.
        ListData.ListErr.Left = CType(sender, Label).Location.X - (ListData.ListErr.Width - CType(sender, Label).Width)
        CType(_Base, TabPage).Controls.Add(ListData.ListErr)
        Dim s As String

        OpenUC = CType(CType(sender, Label).Parent, UserControl)   '押されている場所の情報取得
        ' ACT_SOU_NAME is read 1-based, while list items are 0-based; the entry whose ':'-split
        ' part equals the label text is preselected.
        For i As Integer = 0 To DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX - 1
            ListData.ListErr.SetSelected(i, False)
            s = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NAME(i + 1)
            s = StringUtility.SplitGet(s, ":")
            With OpenUC.Controls(0)
                If s = OpenList.Text Then
                    ListData.ListErr.SetSelected(i, True)
                End If
            End With
        Next
        ListData.ListErr.BringToFront()
        ListData.ListErr.Focus()
        ' Removing before adding keeps exactly one subscription of each handler, although every
        ' click on any row reaches this code.
        RemoveHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListErr.Click, AddressOf LstErrClick
        AddHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListErr.Click, AddressOf LstErrClick
    End Sub
    '**********************************************************
    '   リストボックスが選ばれたときの処理
    '**********************************************************
    Private Sub LstErrClick(ByVal sender As Object, ByVal e As EventArgs)
        ' With nothing selected, the label shows resource text 4981, which Status also uses for
        ' layer 0.
        If CType(sender, ListBox).SelectedIndex = -1 Then
            OpenList.Text = ResourcesGetString(4981)
        Else
            Dim n As Integer = 0
            For i As Integer = 0 To DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX - 1
                If DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NAME(i + 1) = CType(sender, ListBox).SelectedItem.ToString Then
                    Dim s As String
                    s = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NAME(i + 1)
                    s = StringUtility.SplitGet(s, ":")
                    With OpenUC.Controls(1)
                        If CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                            n = 0
                        Else
                            ' Same sub-line rule as the result labels: Top/Height+1 for multi-line
                            ' rules, 0 for one-line rules.
                            n = CType(OpenList.Top / OpenList.Height, Integer) + 1
                        End If
                        ' The ':'-split part of the matching name is stored as a Short in the
                        ' rule's ErrLay slot, and the label is then redrawn from that stored
                        ' value.
                        DRC3(CInt(.Controls(.Controls.Count - 1).Controls(0).Text)).ErrLay(n) = CType(s, Short)
                    End With
                End If
            Next
            With OpenUC.Controls(1)
                OpenList.Text = DRC3(CInt(.Controls(.Controls.Count - 1).Controls(0).Text)).ErrLay(n).ToString
            End With
        End If
        OpenList.Focus()
        If Not IsInitialize Then
            ' Update is skipped while Status is still wiring the row.
            Update()
        End If
    End Sub

    '**********************************************************
    'Exe
    '　実行したときの設定
    '**********************************************************
    Private Sub ChkExeChange(ByVal sender As Object, ByVal e As EventArgs)
        ' The CheckBox sits inside the check column, which sits inside the row, so the grandparent
        ' is the row.
        OpenUC = CType(CType(sender, CheckBox).Parent.Parent, UserControl)
        With OpenUC
            Dim cn As Integer
            Dim ctr As Control.ControlCollection = CType(sender, CheckBox).Parent.Controls
            ' The flag slot is chosen by the box's caption: resource 6399 is slot 1, 3745 is slot
            ' 2, 3468 is slot 3, and any other caption is slot 0.
            If CType(sender, CheckBox).Text = ResourcesGetString(6399) Then
                cn = 1
            ElseIf CType(sender, CheckBox).Text = ResourcesGetString(3745) Then
                cn = 2
            ElseIf CType(sender, CheckBox).Text = ResourcesGetString(3468) Then
                cn = 3
            Else
                cn = 0
            End If
            ' The last control beside the CheckBox is the help button, and its hidden label gives
            ' the 0-based DRC3 index.
            Dim No As Integer = ctr(ctr.Count - 1).Controls(0).Text
            If CType(sender, CheckBox).Checked Then
                DRC3(No).flg(cn) = 1
            Else
                DRC3(No).flg(cn) = 0
            End If
        End With
        If Not IsInitialize Then
            Update()
        End If
    End Sub
    '**********************************************************
    'Min
    '　数値チェック
    '**********************************************************
    Private Sub TxtMinChange(ByVal sender As Object, ByVal e As EventArgs)
        ' The TextBox sits in a Panel whose parent is the row, whose column 0 holds the 1-based
        ' row number.
        OpenUC = CType(CType(CType(sender, TextBox).Parent, Panel).Parent, UserControl)
        If CType(sender, TextBox).Text = "" Then
            ' Writing "0.000" raises TextChanged again, so a nested call stores 0.000 before this
            ' call continues.
            CType(sender, TextBox).Text = "0.000"
        End If
        Try
            ' The text is converted on assignment; if conversion throws, the Catch puts the last
            ' stored value back into the box.
            DRC3(CType(OpenUC.Controls(0).Text, Integer) - 1).value(0) = CType(sender, TextBox).Text
        Catch ex As Exception
            CType(sender, TextBox).Text = DRC3(CType(OpenUC.Controls(0).Text, Integer) - 1).value(0).ToString
        End Try
        If Not IsInitialize Then
            Update()
        End If
    End Sub
    '**********************************************************
    'Max
    '　数値チェック
    '**********************************************************
    Private Sub TxtMaxChange(ByVal sender As Object, ByVal e As EventArgs)
        OpenUC = CType(CType(CType(sender, TextBox).Parent, Panel).Parent, UserControl)
        If CType(sender, TextBox).Text = "" Then
            CType(sender, TextBox).Text = "0.000"
        End If
        Try
            ' Same as Min, but writes value(1), the value shown in the Max column.
            DRC3(CType(OpenUC.Controls(0).Text, Integer) - 1).value(1) = CType(sender, TextBox).Text
        Catch ex As Exception
            CType(sender, TextBox).Text = DRC3(CType(OpenUC.Controls(0).Text, Integer) - 1).value(1).ToString
        End Try
        If Not IsInitialize Then
            Update()
        End If
    End Sub
    '**********************************************************
    '   リストボックスのフォーカスが外れた時の処理
    '**********************************************************
    Private Sub VisibleChange(ByVal sender As Object, ByVal e As EventArgs)
        ' Hides the shared error list as soon as it loses focus, whether or not an item was
        ' chosen.
        CType(sender, ListBox).Visible = False
    End Sub
End Class
