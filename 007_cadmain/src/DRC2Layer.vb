' Builds and edits the rows of a two-layer check-parameter table held in the shared array
' FILE_LYOUT.DRC2. Colum builds the header strip, and Status builds one row per array entry,
' creating a default entry first when Type is 1. Clicking a row label opens one of the shared
' ListData pop-up lists under it. The matching list handler then writes the choice back to the
' array entry. Each handler finds that entry from the row's first control text minus one. OpenList
' and OpenUC carry the clicked label and its row from the label handler to the list handler, so a
' label click must come first, and every edit ends with Update to mark the data changed.
Imports System.Threading
Imports Common
Imports Common.StringUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule

Public Class DRC2Layer
    Inherits DRCList
    ''' <summary>
    ''' Label most recently clicked; the setter also gives it focus, so assigning it in a handler
    ''' moves focus to that label.
    ''' </summary>
    Private _OpenList As Control
    Private Property OpenList() As Control
        Get
            Return _OpenList
        End Get
        Set(ByVal Value As Control)
            _OpenList = Value
            _OpenList.Focus()
        End Set
    End Property
    ''' <summary>
    ''' Row UserControl owning the label or text box being edited; list handlers read its
    ''' Controls(0).Text to find the array entry.
    ''' </summary>
    Private _OpenUC As UserControl
    Private Property OpenUC() As UserControl
        Get
            Return _OpenUC
        End Get
        Set(ByVal Value As UserControl)
            _OpenUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Recreates ListData from _Base, then places each header control to the right of the previous
    ''' one, so the strip width is the right edge of the last header.
    ''' </summary>
    Public Overrides Function Colum() As System.Windows.Forms.UserControl
        ListData = New ListData(_Base)
        With New ControlList
            Dim cont() As Object = {.ColumNo, .ColumExecute, .ColumPly, .ColumName, _
                                  .ColumStack, .ColumLLay, .ColumClr, .ColumErrorLay, .ColumResult}
            Dim uc As New UserControl
            With uc.Controls
                .Add(cont(0))
                .Item(0).Left = 0
                .Item(0).Top = 0
                Dim cnt As Integer
                For cnt = 1 To cont.Length - 1
                    .Add(cont(cnt))
                    .Item(cnt).Left = .Item(cnt - 1).Left + .Item(cnt - 1).Width
                    .Item(cnt).Top = 0
                Next
                uc.Width = .Item(cont.Length - 1).Left + .Item(cont.Length - 1).Width
                uc.Height = .Item(0).Height
            End With
            Return uc
        End With
    End Function
    ''' <summary>
    ''' Builds the row for 1-based entry count; Type 1 first resizes the array so that index count -
    ''' 1 exists and fills it with defaults before the row is displayed.
    ''' </summary>
    Public Overrides Function Status(ByVal count As Integer, ByVal Type As Integer) As UserControl
        With New ControlList
            ' Twelve controls, indices 0 to 11; the layer 2, stack 2 and LLAY 2 controls sit
            ' beneath their layer 1 partners, which is how the click handlers tell the two apart.
            Dim crt(11) As Control
            Dim crtstr As String
            Dim buf As String
            Dim chkbuf As String
            If Type = 1 Then
                ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRC2, count - 1)
                FILE_LYOUT.DRC2(count - 1).Initialize()
                FILE_LYOUT.DRC2(count - 1).flg = 1
                FILE_LYOUT.DRC2(count - 1).ply(0) = 1        'layer 1 default
                FILE_LYOUT.DRC2(count - 1).ply(1) = 1        'layer 2 default
                FILE_LYOUT.DRC2(count - 1).pnm = _
                    ResourcesGetString(2262) & count 'DRCパラメータNo1-?
                FILE_LYOUT.DRC2(count - 1).stk(0) = 5        'dimention default
                FILE_LYOUT.DRC2(count - 1).stk(1) = 5        'dimention default
                For cnt As Integer = 1 To 255
                    FILE_LYOUT.DRC2(count - 1).lly(0, cnt) = 0 'ﾚｲﾔｰ情報 OFF
                    FILE_LYOUT.DRC2(count - 1).lly(1, cnt) = 0 'ﾚｲﾔｰ情報 OFF
                Next
                FILE_LYOUT.DRC2(count - 1).ERR_Renamed = 0 'paralist分
                FILE_LYOUT.DRC2(count - 1).exe(0) = -1     '未実行
                FILE_LYOUT.DRC2(count - 1).exe(1) = -1     '未実行

            End If
            crt(0) = .DataNo(count, 2)      'No
            crt(1) = .DataExecute(CBool(FILE_LYOUT.DRC2(count - 1).flg), 2)  'チェックBox
            ' ply is 1-based, so the default value 1 shows plynm(0), the first layer name.
            crt(2) = .DataPly(ListData.plynm(FILE_LYOUT.DRC2(count - 1).ply(0) - 1))   'Layer1
            crt(3) = .DataPly(ListData.plynm(FILE_LYOUT.DRC2(count - 1).ply(1) - 1))    'Layer2
            crt(4) = .DataName(LeftB(FILE_LYOUT.DRC2(count - 1).pnm, 24), 2)    'タイトル
            crt(5) = .DataStack(ListData.GetStackNm(FILE_LYOUT.DRC2(count - 1).stk(0)))  'Stack1
            crt(6) = .DataStack(ListData.GetStackNm(FILE_LYOUT.DRC2(count - 1).stk(1)))  'Stack2
            crtstr = ""
            chkbuf = ""
            ' Lists every layer number whose flag is 1, using Str, which puts a space before each
            ' number, so layers 3 and 7 show as " 3 7"; with none set, the resource 5106 text is
            ' shown instead.
            For cnt As Integer = 1 To 255
                If FILE_LYOUT.DRC2(count - 1).lly(0, cnt) = 1 Then   'ﾚｲﾔｰ情報 ON
                    crtstr &= Str(cnt)
                End If
                If FILE_LYOUT.DRC2(count - 1).lly(1, cnt) = 1 Then   'ﾚｲﾤｰ情報 ON
                    chkbuf &= Str(cnt)
                End If
            Next
            If crtstr = "" Then
                crtstr = " " & ResourcesGetString(5106)
            End If
            If chkbuf = "" Then
                chkbuf = " " & ResourcesGetString(5106)
            End If
            crt(7) = .DataLLay(crtstr)   'LLAY1
            crt(8) = .DataLLay(chkbuf)   'LLAY2
            crt(9) = .DataClr2(GDS(FILE_LYOUT.DRC2(count - 1).gap))      'GAP
            crtstr = ""
            ' Zero shows the resource 4981 text instead of a number; LstErrClick writes the same
            ' text when nothing is selected.
            If FILE_LYOUT.DRC2(count - 1).ERR_Renamed <> 0 Then 'ERR 不定 
                crtstr = Str(FILE_LYOUT.DRC2(count - 1).ERR_Renamed)  'ERR 不定 
            Else
                crtstr = ResourcesGetString(4981)
            End If
            crt(10) = .DataErrorLayer(crtstr, 2)   'ERROR出力先
            crt(11) = .DataResult("", 2)    'Result
            ' The result slot is picked by ListData.rsltyp(1): -1 is black with resource 4974, 0
            ' is green with resource 6868, and anything else is red showing the absolute value, so
            ' -3 shows " 3" followed by the resource 5985 text.
            Select Case FILE_LYOUT.DRC2(count - 1).exe(ListData.rsltyp(1))
                Case -1
                    crt(11).ForeColor = Color.Black
                    crtstr = ResourcesGetString(4974)
                Case 0
                    crt(11).ForeColor = Color.Green
                    crtstr = ResourcesGetString(6868)
                Case Else
                    crt(11).ForeColor = Color.Red
                    crtstr = Str(Math.Abs(FILE_LYOUT.DRC2(count - 1).exe(ListData.rsltyp(1))))
                    If FILE_LYOUT.DRC2(count - 1).exe(ListData.rsltyp(1)) < 0 Then crtstr = crtstr + ResourcesGetString(5985)
            End Select
            crt(11).Text = crtstr
            Dim uc As New UserControl
            With uc.Controls
                .Add(crt(0))
                .Item(0).Left = 0
                .Item(0).Top = 0
                .Add(crt(1))
                .Item(1).Left = .Item(0).Right
                .Item(1).Top = 0
                .Add(crt(2))
                .Item(2).Left = .Item(1).Right
                .Item(2).Top = 0
                .Add(crt(3))
                ' Items 3, 6 and 8 take their partner's Left and Bottom, giving them a Top greater
                ' than zero; the handlers test Top > 10 to select slot 1.
                .Item(3).Left = .Item(2).Left
                .Item(3).Top = .Item(2).Bottom
                .Add(crt(4))
                .Item(4).Left = .Item(3).Right
                .Item(4).Top = 0
                .Add(crt(5))
                .Item(5).Left = .Item(4).Right
                .Item(5).Top = 0
                .Add(crt(6))
                .Item(6).Left = .Item(5).Left
                .Item(6).Top = .Item(5).Bottom
                .Add(crt(7))
                .Item(7).Left = .Item(6).Right
                .Item(7).Top = 0
                .Add(crt(8))
                .Item(8).Left = .Item(7).Left
                .Item(8).Top = .Item(7).Bottom
                .Add(crt(9))
                .Item(9).Left = .Item(8).Right
                .Item(9).Top = 0
                .Add(crt(10))
                .Item(10).Left = .Item(9).Right
                .Item(10).Top = 0
                .Add(crt(11))
                .Item(11).Left = .Item(10).Right
                .Item(11).Top = 0
                ' Width comes from the last control's right edge; height is the first control's
                ' height, as in Colum.
                uc.Width = .Item(crt.Length - 1).Left + .Item(crt.Length - 1).Width
                uc.Height = .Item(0).Height
                ' The checkbox is collected for GetExecute so callers can reach every row's
                ' execute box.
                _Execute.Add(.Item(1))
                AddHandler .Item(0).Click, AddressOf LblNoClick
                AddHandler DirectCast(.Item(1), CheckBox).CheckedChanged, AddressOf ChkExeChange
                AddHandler .Item(2).Click, AddressOf LblPlyClick
                AddHandler .Item(3).Click, AddressOf LblPlyClick
                ' Items 4 and 9 are containers; the handler goes on their first child text box,
                ' whose parent Panel's parent is the row.
                AddHandler .Item(4).Controls(0).TextChanged, AddressOf TxtNameChange
                AddHandler .Item(5).Click, AddressOf LblStackClick
                AddHandler .Item(6).Click, AddressOf LblStackClick
                AddHandler .Item(7).Click, AddressOf LblLLayClick
                AddHandler .Item(8).Click, AddressOf LblLLayClick
                AddHandler .Item(9).Controls(0).TextChanged, AddressOf TxtClrChange
                AddHandler .Item(10).Click, AddressOf LblErrorClick
                AddHandler .Item(11).Click, AddressOf LblResultClick
                AddHandler .Item(11).MouseHover, AddressOf LblResultHover
                AddHandler .Item(11).MouseLeave, AddressOf LblResultLeave
            End With
            Return uc
        End With
    End Function
    Private Sub LblResultClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        ' Converts the row number text through Double and subtracts one to get the array index.
        Dim par As Integer = CType(OpenUC.Controls(0).Text, Double) - 1
        ' Only a positive exe(0) hands the row's error layer and count to formDRC.RErrList; other
        ' values do nothing on click.
        If FILE_LYOUT.DRC2(par).exe(0) > 0 Then   'ON 実行中 異常
            formDRC.RErrList(2, par, 0, FILE_LYOUT.DRC2(par).ERR_Renamed, FILE_LYOUT.DRC2(par).exe(0))   '異常発生ラインを発光させる
        End If
    End Sub
    Private Sub LblResultHover(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Highlighting only happens while the form is in the Normal window state, and only for
        ' rows whose exe(0) is positive, matching LblResultClick.
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim par As Integer = CType(OpenUC.Controls(0).Text, Double) - 1
        If FILE_LYOUT.DRC2(par).exe(0) > 0 Then   'ON 実行中 異常
            OpenList.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub LblResultLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim par As Integer = CType(OpenUC.Controls(0).Text, Double) - 1
        If FILE_LYOUT.DRC2(par).exe(0) > 0 Then   'ON 実行中 異常
            OpenList.BackColor = Color.White
        End If
    End Sub
    Private Sub LblErrorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ' The list is given a fixed 169 by 90 size and placed just under the label: row top plus
        ' label top and height plus the enclosing panel's top.
        ListData.ListErr.Visible = True
        ListData.ListErr.Size = New Size(169, 90)
        ListData.ListErr.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListErr.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListErr)
        OpenUC = CType(OpenList.Parent, UserControl)
        ' Preselects the entry whose text, split at ":" by SplitGet, equals the stored ERR_Renamed
        ' as text.
        For cnt As Integer = 0 To SOU_NO_MAX - 1
            Dim buf As String
            ListData.ListErr.SetSelected(cnt, False)
            buf = ACT_SOU_NAME(cnt + 1)
            buf = SplitGet(buf, ":") 'ﾚｲﾔｰ名の取得
            If buf = FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).ERR_Renamed.ToString Then
                ListData.ListErr.SetSelected(cnt, True)
            End If
        Next
        ListData.ListErr.BringToFront()
        ListData.ListErr.Focus()
        ' The list is shared by every row and reopened on each click, so handlers are removed
        ' before being added to keep exactly one subscription of each.
        RemoveHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListErr.Click, AddressOf LstErrClick
        AddHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListErr.Click, AddressOf LstErrClick

    End Sub
    Private Sub LstErrClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With no selection, only the label text changes to the resource 4981 text; the stored
        ' value and the changed flag are left as they were.
        If CType(sender, ListBox).SelectedIndex = -1 Then
            OpenList.Text = ResourcesGetString(4981)
            Exit Sub
        End If
        ' Finds the ACT_SOU_NAME entry equal to the selected item and stores its split part as a
        ' Short.
        For cnt As Integer = 0 To 255
            If ACT_SOU_NAME(cnt + 1) = CType(sender, ListBox).SelectedItem.ToString Then
                Dim buf As String
                buf = ACT_SOU_NAME(cnt + 1)
                buf = SplitGet(buf, ":") 'ﾚｲﾔｰ名の取得
                FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).ERR_Renamed = CShort(buf)
            End If
        Next
        OpenList.Text = Str(FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).ERR_Renamed)
        OpenList.Focus()
        Update()
    End Sub
    Private Sub LblPlyClick(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        OpenList = CType(sender, Label)
        ListData.ListPLay.Visible = True
        ' The list height is one label height per item, so every layer name shows without
        ' scrolling.
        ListData.ListPLay.Size = New Size(OpenList.Width, OpenList.Height * ListData.ListPLay.Items.Count)
        ListData.ListPLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListPLay.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListPLay)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim par As Integer
        'ﾚｲﾔｰ1と2の指定
        If OpenList.Top > 10 Then
            par = 1
        Else
            par = 0
        End If
        ' Converts the stored 1-based ply to the 0-based list index.
        ListData.ListPLay.SelectedIndex = FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).ply(par) - 1
        ' The list's Name carries the slot number to LstPlyClick, which parses it back to an
        ' integer.
        ListData.ListPLay.Name = CStr(par)
        ListData.ListPLay.BringToFront()
        ListData.ListPLay.Focus()
        RemoveHandler ListData.ListPLay.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListPLay.Click, AddressOf LstPlyClick
        AddHandler ListData.ListPLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListPLay.Click, AddressOf LstPlyClick

    End Sub
    Private Sub LstPlyClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then Exit Sub '新規追加 empty
        Dim index As Integer = CType(CType(sender, ListBox).Name, Integer)
        ' Stores the list position plus one, keeping ply 1-based as Status expects.
        FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).ply(index) = CByte(CType(sender, ListBox).SelectedIndex + 1)
        OpenList.Text = CType(sender, ListBox).SelectedItem.ToString
        OpenList.Focus()
        Update()

    End Sub
    Private Sub LblStackClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)    'クリックしたコントロール
        ListData.ListStack.Visible = True  'ダメでもやってみるもんだ！
        ' Height is one label height per item, minus one item.
        ListData.ListStack.Size = New Size(OpenList.Size.Width, OpenList.Size.Height * (ListData.ListStack.Items.Count - 1))
        ListData.ListStack.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListStack.Left = OpenList.Location.X
        If OpenList.Top > 10 Then
            ' The slot number is stored in Name for LstStackClick to read back; the comment there
            ' warns against removing it.
            ListData.ListStack.Name = 1 '消さないで!!
        Else
            ListData.ListStack.Name = 0
        End If
        CType(_Base, TabPage).Controls.Add(ListData.ListStack)

        OpenUC = CType(OpenList.Parent, UserControl)   'クリックしたコントロールが置いてあるUserContorl

        ListData.ListStack.BringToFront()  '貼り付けひょーじ
        ListData.ListStack.Focus()         'ｼﾌﾄ（消えるように）
        RemoveHandler ListData.ListStack.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListStack.Click, AddressOf LstStackClick
        AddHandler ListData.ListStack.LostFocus, AddressOf VisibleChange '新規ｲﾍﾞﾝﾄでメニューを消す(ガイド.ドキュメント)
        AddHandler ListData.ListStack.Click, AddressOf LstStackClick

    End Sub
    Private Sub LstStackClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then Exit Sub '新規追加 empty
        Dim index As Integer
        index = CType(CType(sender, ListBox).Name, Integer)       'Stack番号 0,1
        Dim SelVal As Integer = CType(sender, ListBox).SelectedIndex
        ' Maps list position to the stored stack code: position 0 stores 5 (the Status default), 1
        ' stores 1, 2 stores 2, 3 stores 4 and 4 stores 0; Status turns the code back into text
        ' through GetStackNm.
        Dim stclst() As Integer = {5, 1, 2, 4, 0}
        FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).stk(index) = CByte(stclst(SelVal))
        OpenList.Text = CType(sender, ListBox).SelectedItem.ToString
        OpenList.Focus()
        Update()

    End Sub
    Private Sub LblLLayClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListLLay.Visible = True
        ListData.ListLLay.Size = New Size(169, 90)
        ListData.ListLLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListLLay.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListLLay)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim par As Integer
        If OpenList.Top > 10 Then
            par = 1
        Else
            par = 0
        End If
        ' Selects each layer whose flag in the chosen slot is nonzero; the layer number is Val of
        ' the split part of ACT_SOU_NAME.
        For cnt As Integer = 0 To SOU_NO_MAX - 1
            Dim buf As String
            ListData.ListLLay.SetSelected(cnt, False)
            buf = ACT_SOU_NAME(cnt + 1)
            buf = SplitGet(buf, ":") 'ﾚｲﾔｰ名の取得
            If FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).lly(par, CInt(Val(buf))) <> 0 Then
                ListData.ListLLay.SetSelected(cnt, True)
            End If
        Next
        ListData.ListLLay.Name = CStr(par)
        ListData.ListLLay.BringToFront()
        ListData.ListLLay.Focus()
        RemoveHandler ListData.ListLLay.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListLLay.Click, AddressOf LstLLayClick
        AddHandler ListData.ListLLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListLLay.Click, AddressOf LstLLayClick
    End Sub
    Private Sub LstLLayClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cnt As Integer
        Dim index As Integer = CType(CType(sender, ListBox).Name, Integer)       'LLAY-1 0,1
        cnt = 0
        ' First clears the flag of every layer listed in ACT_SOU_NAME for this slot, so deselected
        ' layers end up off.
        For cbf As Integer = 0 To SOU_NO_MAX - 1
            Dim buf As String
            buf = ACT_SOU_NAME(cbf + 1)
            buf = SplitGet(buf, ":") 'ﾚｲﾔｰ名の取得
            FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).lly(index, CInt(Val(buf))) = 0
        Next
        ' Walks list items in order and compares each with SelectedItems(cnt), moving cnt on only
        ' at a match. This works because SelectedItems follow list order. It stops once every
        ' selection is matched, or at once when nothing is selected.
        For itm As Integer = 0 To 255
            If CType(sender, ListBox).SelectedItems.Count = 0 Then Exit For
            Dim buf As String
            buf = ACT_SOU_NAME(itm + 1)
            buf = SplitGet(buf, ":") 'ﾚｲﾔｰ名の取得
            If ListData.ListLLay.Items.Item(itm).ToString = CType(sender, ListBox).SelectedItems(cnt).ToString Then
                FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).lly(index, CInt(Val(buf))) = 1
                Interlocked.Increment(cnt)
                If cnt >= CType(sender, ListBox).SelectedItems.Count Then Exit For
            End If
        Next
        Dim llay As String = ""
        ' Rebuilds the label text in the same format Status uses.
        For cnt = 1 To 255
            If FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).lly(index, cnt) = 1 Then
                llay &= Str(cnt)
            End If
        Next
        If llay = "" Then llay = " " & ResourcesGetString(5106)
        OpenList.Text = llay
        Update()
    End Sub
    Private Sub TxtClrChange(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenUC = CType(DirectCast(sender, TextBox).Parent, Panel).Parent
        Dim td As Single
        ' An empty box stores 0; text that fails to convert restores the stored gap and exits.
        ' That assignment raises TextChanged again, which then stores the same value and calls
        ' Update.
        If CType(sender, TextBox).Text = "" Then '新規追加 empty
            td = 0
        Else
            Try
                td = CType(sender, TextBox).Text
            Catch ex As Exception
                CType(sender, TextBox).Text = FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).gap.ToString
                Exit Sub
            End Try
        End If
        FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).gap = td
        Update()

    End Sub
    Private Sub TxtNameChange(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenUC = CType(DirectCast(sender, TextBox).Parent, Panel).Parent
        ' Stores the full text on every change, although Status shows only LeftB of it to 24.
        FILE_LYOUT.DRC2(CInt(OpenUC.Controls(0).Text) - 1).pnm = CType(sender, TextBox).Text
        Update()
    End Sub
    Private Sub ChkExeChange(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenUC = CType(sender, CheckBox).Parent
        Dim Sel = CInt(CType(CType(sender, CheckBox).Parent, UserControl).Controls(0).Text) - 1
        ' Flips flg with Xor 1 rather than reading Checked, so flg stays right only while it
        ' starts in step with the box, as Status sets it: 1 becomes 0 and 0 becomes 1.
        FILE_LYOUT.DRC2(Sel).flg = FILE_LYOUT.DRC2(Sel).flg Xor 1
        Update()
    End Sub
    Private Sub LblNoClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps at most one row number highlighted in _SelNo. Clicking the highlighted label
        ' clears it, and clicking another label moves the highlight there. formDRC.DispMsg(0, 0)
        ' is called on every path.
        If _SelNo Is Nothing Then
            _SelNo = CType(sender, Label)
            _SelNo.BackColor = Color.Black
            _SelNo.ForeColor = Color.White
        Else
            If _SelNo Is sender Then
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                formDRC.DispMsg(0, 0)
                Exit Sub
            Else
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                _SelNo = CType(sender, Label)
                _SelNo.BackColor = Color.Black
                _SelNo.ForeColor = Color.White
            End If
        End If
        formDRC.DispMsg(0, 0)

    End Sub
    ''' <summary>
    ''' Hides whichever shared pop-up list loses focus.
    ''' </summary>
    Private Sub VisibleChange(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, ListBox).Visible = False
    End Sub
    Public Overloads Overrides ReadOnly Property Count() As Integer
        Get
            ' Returns the upper bound, not the number of entries: three entries give 2, and an
            ' unallocated array gives -1.
            If FILE_LYOUT.DRC2 Is Nothing Then
                Return -1
            Else
                Return FILE_LYOUT.DRC2.Length - 1
            End If
        End Get
    End Property
    Public Overrides Sub RemoveAt(ByVal index As Integer)
        ' Moves every entry after index down by one, then shrinks the upper bound by one, dropping
        ' the duplicated last entry. With four entries and index 1, entries 2 and 3 move to 1 and
        ' 2.
        For cnt As Integer = 0 To FILE_LYOUT.DRC2.Length - 1
            If cnt > index Then
                FILE_LYOUT.DRC2(cnt - 1) = FILE_LYOUT.DRC2(cnt)
            End If
        Next
        ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRC2, FILE_LYOUT.DRC2.Length - 2)
        Update()
    End Sub
    ''' <summary>
    ''' Swaps two entries through a temporary copy so rows can be reordered.
    ''' </summary>
    Public Overrides Sub Changed(ByVal index1 As Integer, ByVal index2 As Integer)
        Dim tmp As DRCPARA2 = FILE_LYOUT.DRC2(index1)
        FILE_LYOUT.DRC2(index1) = FILE_LYOUT.DRC2(index2)
        FILE_LYOUT.DRC2(index2) = tmp
        Update()
    End Sub
End Class
