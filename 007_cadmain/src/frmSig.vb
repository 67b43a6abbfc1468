' Lets the user pick a signal net from a list and makes it the displayed net. On load, the form
' fetches the signal names from CppNetExtSig and fills lvwSig. Typing in txtSig narrows the list
' to names starting with the typed prefix. Enter, Space or a click then passes the chosen name, or
' a pattern containing *, ! or %, to ProcNet. ProcNet writes NET_SIG, NET_SIG2, NET_SIG_C and
' NET_DSP and redraws through DispNet, SetNetDisp and work_dw. After each pick, Timer2 collapses
' the list and shrinks the form back to the button row.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary.FilePackage
Imports Common.NET_DSP_DEFINE_MODULE

Friend Class frmSig
    Inherits System.Windows.Forms.Form
    '********************************************************************************
    'NAME : 信号ネット表示
    '********************************************************************************

    Private Signal() As SigNam ' ネット配列構造宣言
    ''' <summary>
    ''' Signal holds the names returned by CppNetExtSig, and cSignal is their count; SigDataSet
    ''' lists only indexes 0 to cSignal-1.
    ''' </summary>
    Private cSignal As Integer '信号数
    '
    Private Sigpa() As SigPair ' ピン対応
    ''' <summary>
    ''' Sigpa and cSigpa are filled by the same CppNetExtSig call and resized to cSigpa.
    ''' </summary>
    Private cSigpa As Integer 'PIN対応数

    ''' <summary>
    ''' 0 until txtSig is first entered; after that VHgt holds the designed list height.
    ''' </summary>
    Private VFlg As Short 'LIST表示フラグ
    ''' <summary>
    ''' Upper limit for the list height that SetSigHeight computes.
    ''' </summary>
    Private VHgt As Short 'LIST表示Height

    ''' <summary>
    ''' Text of txtSig after the last KeyUp, kept so that a shorter new text can be detected.
    ''' </summary>
    Private Sigtxt As String

    ''' <summary>
    ''' Rebuilds the full list from Signal, undoing the narrowing done by ProcKey, and selects the
    ''' first row so CheckSelItem has a starting point.
    ''' </summary>
    Private Sub SigDataSet()

        Dim I As Integer
        'LIST 初期化
        lvwSig.Items.Clear()

        'LISTにデータセット
        For I = 0 To cSignal - 1
            lvwSig.Items.Add(Signal(I).SIG, "S" & I)
        Next

        ' With no signals there is no row 0 to select.
        If lvwSig.Items.Count > 0 Then
            lvwSig.Items(0).EnsureVisible()
            lvwSig.Items(0).Selected = True
        End If

    End Sub

    Private Sub cmdClose_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

	''' <summary>
	''' Clears the accumulated net list and the current net name, sets NET_DSP to 0, then calls
	''' DispNet(1), SetNetDisp and a picture refresh.
	''' </summary>
	Private Sub cmdErase_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdErase.Click
        'ネット消去時はNETﾊﾟﾀｰﾝ単独消去 2001/08/07_S
        NET_SIG_C = 0
        ReDimNetSig2(0, False)
        '2001/08/07_E
        NET_DSP = 0
        Call DispNet(1)
        crats = 0

        ' 3/20 NET_SIG Delete
        NET_SIG = ""
        ' Viewer 7/11
        Call SetNetDisp()
        work_dw.RefreshPicture(vbFalse, True)

    End Sub


    ''' <summary>
    ''' Key modifiers are KeyData shifted down 16 bits, so Shift=1, Ctrl=2 and Alt=4. Keys are
    ''' passed to the shared key_in_proc unless the text box is active, because txtSig handles its
    ''' own keys.
    ''' </summary>
    Private Sub frmSig_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim ob As System.Windows.Forms.Control
        ob = Compatibility.VB6.GetActiveControl
        If ob Is Nothing Then
        ElseIf ob.Name = txtSig.Name Then
            Exit Sub
        End If
        Call key_in_proc(KeyCode, Shift)
    End Sub


    ''' <summary>
    ''' Escape hides the drop-down list, restores the full list, shrinks the form and moves focus to
    ''' Close; zeroing KeyAscii marks the key handled.
    ''' </summary>
    Private Sub frmSig_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            lvwSig.Visible = False
            lvwSig.Height = 0
            Call SetHeight()
            Call SigDataSet()
            cmdClose.Focus()

            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Load order matters: the form is sized and placed, the signal arrays are filled, and only
    ''' then is the list populated.
    ''' </summary>
    Private Sub frmSig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call frmSig_InitString()
        Call SetCharset(Me)

        ' Viewer 7/11   (Me.Height - Me.ClientRectangle.Height) : 画面の高さ
        '               (Me.Width - Me.ClientRectangle.Width)    : 画面の幅
        ' フォーム幅　取得、設定
        Me.Width = (Me.Width - Me.ClientRectangle.Width) + txtSig.Left + txtSig.Width + txtSig.Left
        ' The width gives equal margins around txtSig. The height ends 8 units below the Close
        ' button, so the list starts outside the visible area.
        Me.Height = (Me.Height - Me.ClientRectangle.Height) + cmdClose.Top + cmdClose.Height + 8
        ' The form's right edge is aligned with MIRACLE_1's right edge and their tops match.
        Me.Left = ((MIRACLE_1.Left + MIRACLE_1.Width) - Me.Width)
        Me.Top = MIRACLE_1.Top

        VFlg = 0
        Sigtxt = ""


        '信号データセットセット
        ReDim Signal(NETS(0).X)
        ' Both arrays are first sized from NETS(0).X, which CppNetExtSig is given room to fill.
        Call ReDim_UTILITY.DoReDim(Sigpa, NETS(0).X, False)

        ' Save Memory VB NETS(0).X C NETS(0).X - 1
        cSignal = DataSetLibrary.DataSet.Instance().CppFacade.CppNetExtSig(Signal, NETZ, Sigpa, cSigpa)
        ' ReDim Preserve to cSignal keeps cSignal+1 slots; only 0 to cSignal-1 are listed.
        ReDim Preserve Signal(cSignal)


        Call ReDim_UTILITY.DoReDim(True, Sigpa, cSigpa)

        Call SigDataSet()

        '信号ネット
        If NET_SIG = "" Then
            NET_SIG_C = 0
            ReDimNetSig2(0, False)
            NET_SIG2(0) = ""
        End If

    End Sub
    ''' <summary>
    ''' Resets NET_SBTN and refreshes the net display state when the form closes.
    ''' </summary>
    Private Sub frmSig_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        NET_SBTN = 0

        ' Viewer 7/11
        Call SetNetDisp()
    End Sub
    ''' <summary>
    ''' Handles real clicks, where the sender is the ListView itself and FocusedItem gives the row.
    ''' It also handles calls from txtSig_KeyPress, which pass the ListViewItem directly; late
    ''' binding (Option Strict Off) lets both work.
    ''' </summary>
    Private Sub lvwSig_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwSig.Click

        If TypeOf eventSender Is System.Windows.Forms.ListViewItem Then
            txtSig.Text = eventSender.Text
        Else
            txtSig.Text = eventSender.FocusedItem.Text
        End If
        Call ProcNet()
        ' Starts the one-shot timer that collapses the list after a net is chosen.
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Disables itself first so the collapse runs only once per pick.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        lvwSig.Visible = False
        lvwSig.Height = 0
        Call SetHeight()
        Call SigDataSet()
        cmdClose.Focus()
    End Sub
    ''' <summary>
    ''' On focus, the list is opened under the text box and the row whose text starts with the
    ''' current entry is highlighted.
    ''' </summary>
    Private Sub txtSig_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSig.Enter
        Dim LW As System.Windows.Forms.ListViewItem

        '初回のみ一覧数と高さを取る
        If VFlg = 0 Then
            VHgt = lvwSig.Height
            VFlg = 1
        End If

        'LIST座標セット
        lvwSig.Left = txtSig.Left
        lvwSig.Top = txtSig.Top + txtSig.Height

        Call SetSigHeight()
        Call SetHeight()

        lvwSig.Visible = True

        txtSig.SelectionStart = 0
        txtSig.SelectionLength = Len(txtSig.Text)

        Dim TmpTxt As String
        TmpTxt = Trim(txtSig.Text)

        'LIST がない場合処理を抜ける
        If lvwSig.Items.Count < 1 Then Exit Sub
        LW = lvwSig.FindItemWithText(TmpTxt, False, 0, True)

        If Not (LW Is Nothing) Then
            LW.Selected = True
            LW.EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move the list selection one row; they do nothing at either end or when no row is
    ''' selected.
    ''' </summary>
    Private Sub txtSig_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSig.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim I As Integer

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Down
                I = CheckSelItem()
                If I = -1 Or I = lvwSig.Items.Count - 1 Then Exit Sub
                lvwSig.Items(I + 1).Selected = True
                lvwSig.Items(I + 1).EnsureVisible()
            Case System.Windows.Forms.Keys.Up
                I = CheckSelItem()
                If I = -1 Or I = 0 Then Exit Sub
                lvwSig.Items(I - 1).Selected = True
                lvwSig.Items(I - 1).EnsureVisible()
        End Select
    End Sub
    ''' <summary>
    ''' Enter (13) or Space (32) confirms. A pattern goes straight to ProcNet; otherwise the
    ''' selected row is confirmed as if it were clicked.
    ''' </summary>
    Private Sub txtSig_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSig.KeyPress
        Dim I As Integer
        Dim LW As System.Windows.Forms.ListViewItem

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If (KeyAscii = 13) OrElse (KeyAscii = 32) Then
            If CheckWildCard(txtSig.Text) Then
                Call ProcNet()
                Timer2.Enabled = True
            Else
                I = CheckSelItem()
                ' With no row selected the key is not consumed, so a Space still reaches the text
                ' box.
                If I = -1 Then GoTo KeyPress_Exit

                If lvwSig.Items.Count < 1 Then Exit Sub

                LW = lvwSig.Items.Item(I)

                Dim SD As New System.EventArgs
                Call lvwSig_ItemClick(LW, SD)
            End If

            KeyAscii = 0
        End If

KeyPress_Exit:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Narrowing runs after each edit, but arrow keys are skipped so list navigation does not
    ''' refilter.
    ''' </summary>
    Private Sub txtSig_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSig.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            '方向キー(←↑→↓)が押された場合はイベントを終了する
            Case System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Down
                Exit Sub
        End Select

        '文字数が減った場合、一旦リストをリフレッシュする
        If Len(txtSig.Text) < Len(Sigtxt) Then Call SigDataSet()

        ' Lets the text box settle its contents before ProcKey reads them.
        System.Windows.Forms.Application.DoEvents()

        Call ProcKey()
        Sigtxt = txtSig.Text
    End Sub

    '*************************************************************
    '   　サブルーチン名：　フォームの高さを設定する
    '   機能：  LISTまたはコマンドの高い位置でフォーム・サイズを設定する
    '*************************************************************
    '--------------------------------------------------------------------------------
    '   機能：  ListBoxのTop + Height, コマンド・ボタンのTop + Heightのどちらかの
    '           大きい方でフォームのHeightを設定する。
    ' Viewer 7/11
    Private Sub SetHeight()
        ' The form height becomes the window frame height plus the lower of the two bottoms (list
        ' or Close button) plus 8. A hidden list of height 0 therefore leaves only the button row.
        Dim Hgt1, Hgt2, Hgt As Short

        Hgt1 = lvwSig.Top + lvwSig.Height
        Hgt2 = cmdClose.Top + cmdClose.Height
        If Hgt1 < Hgt2 Then
            Hgt = Hgt2
        Else
            Hgt = Hgt1
        End If
        ' Viewer 7/11
        Me.Height = (Me.Height - Me.ClientRectangle.Height) + Hgt + 8
    End Sub

    '--------------------------------------------------------------------------------
    '   機能：  LISTの件数からHeigt設定
    '--------------------------------------------------------------------------------
    Private Sub SetSigHeight()
        ' The list gets at least 3 rows of 200 units each, capped at VHgt. For example, 2 items
        ' give 600; 10 items give 2000, limited to VHgt.
        Dim Rec1, Rec2, Rec As Integer   '一覧データの件数と高さ

        Rec1 = lvwSig.Items.Count
        If Rec1 < 3 Then Rec1 = 3
        Rec2 = Rec1 * 200
        If Rec2 < VHgt Then
            lvwSig.Height = Rec2
        Else
            lvwSig.Height = VHgt
        End If
    End Sub


    '*************************************************************
    '   　ファンクション名：　リストボックスの選択状況のチェック
    '       戻り値：    番号 ... Integer
    '           機能：  リストボックスの位置を抽出する
    '*************************************************************
    Private Function CheckSelItem() As Integer
        ' Returns the index of the first selected row, or -1 when the list is empty or nothing is
        ' selected.
        Dim I As Integer
        '  チェック（’LIST表示されている場合、’選択されているItemを選択する）
        If lvwSig.Items.Count < 1 Then Return -1

        For I = 0 To lvwSig.Items.Count - 1
            If lvwSig.Items.Item(I).Selected Then
                CheckSelItem = I
                Exit Function
            End If
        Next
        CheckSelItem = -1
    End Function

    '*************************************************************
    '   　サブルーチン名：　キー入力時の編集の処理
    '   機能：  キー入力時の文字列編集をする
    '*************************************************************
    Private Sub ProcKey()
        ' Narrows lvwSig to rows whose text starts with the entry. If nothing matches, the last
        ' typed character is removed. If one row remains, it is applied at once. Patterns are left
        ' alone.
        Dim I, J As Short

        Dim LW As System.Windows.Forms.ListViewItem
        Dim LV As New System.Windows.Forms.ListView ' ListView Class

        Dim TmpTxt As String
        Dim cList As Short
        TmpTxt = Trim(txtSig.Text)

        If CheckWildCard(TmpTxt) Then
            Exit Sub
        End If

        'LIST がない場合処理を抜ける
        If lvwSig.Items.Count < 1 Then Exit Sub
        ' Prefix search from row 0, over item text only.
        LW = lvwSig.FindItemWithText(TmpTxt, False, 0, True)


        ' When no row matches, the text is cut by one character. The next KeyUp sees the shorter
        ' text and rebuilds the list from it.
        If (LW Is Nothing) Then
            '１件も一致しない場合、１文字削って再検索
            If Len(TmpTxt) > 0 Then txtSig.Text = VB.Left(TmpTxt, Len(TmpTxt) - 1)
            txtSig.SelectionStart = Len(txtSig.Text)
            Exit Sub
        Else
            '一致するデータがある場合

            cList = LW.Index - 1

            '検索文字列よりも前のLIST項目全てを一度待避
            With LV
                ' Removes every row above the first match, keeping copies in LV. With A1, B1, B2,
                ' C1 in ascending order and entry "B", the first match is B1, so A1 is removed.
                For J = 0 To cList
                    .Items.Add(lvwSig.Items.Item(0).Text, lvwSig.Items.Item(0).ImageIndex)
                    lvwSig.Items.RemoveAt(0)
                Next
                'LIST INVERT 'LIST 昇順、降順入れ換え
                If lvwSig.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                    ' Reversing the order puts the last matching row first for the second search.
                    ' The list now reads C1, B2, B1, and "B" matches B2 at index 1.
                    lvwSig.Sorting = System.Windows.Forms.SortOrder.Descending
                Else
                    lvwSig.Sorting = System.Windows.Forms.SortOrder.Ascending
                End If


                LW = lvwSig.FindItemWithText(TmpTxt, False, 0, True)
                '前のLIST項目を元に戻す
                If (LW Is Nothing) Then
                    '検索後にリストが無ければ、一度退避した項目すべてにTextをセットする
                    For J = 0 To cList
                        lvwSig.Items.Add(LV.Items.Item(J).Text, lvwSig.Items.Item(J).ImageIndex)
                    Next
                    '１文字削って再検索
                    If Len(TmpTxt) > 0 Then txtSig.Text = VB.Left(TmpTxt, Len(TmpTxt) - 1)
                    txtSig.SelectionStart = Len(txtSig.Text)
                Else
                    '検索対象のListの直前までをListから削除
                    cList = LW.Index - 1
                    ' Removes the rows before that match, here C1; after the order is flipped
                    ' back, B1 and B2 remain.
                    For J = 0 To cList
                        lvwSig.Items.RemoveAt(0)
                    Next
                End If

                'LIST INVERT 'LIST パターンリストの昇順、降順入れ換え
                If lvwSig.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                    lvwSig.Sorting = System.Windows.Forms.SortOrder.Descending
                Else
                    lvwSig.Sorting = System.Windows.Forms.SortOrder.Ascending
                End If
            End With

            'LISTにデータなしの場合は処理抜ける
            If (LW Is Nothing) Then
                Exit Sub
            End If

            'なるべく検索データを画面の１行目に持ってくる

            lvwSig.EnsureVisible(lvwSig.Items.Count - 1)

            ' A single remaining match is applied directly, as if it had been confirmed.
            If lvwSig.Items.Count = 1 Then
                ''事前処理
                Dim SD As New System.EventArgs
                txtSig.Text = LW.Text
                Call ProcNet()
                Timer2.Enabled = True

            Else
                '３）該当ItemのIndexをListの最後にする
                '   選択されているItemを選択する
                lvwSig.Items(lvwSig.Items.Count - 1).Selected = True
                '一覧ListのHeightを設定
                Call SetSigHeight()
                '実行ボタンの有無で変わるフォームのHeightを設定
                Call SetHeight()
            End If
        End If
    End Sub

    '*************************************************************
    '   　ファンクション名：　ワイルドカードの有無を調べる
    '   機能：  ワイルドカードの有無を調べる
    '*************************************************************
    Private Function CheckWildCard(ByRef s As String) As Boolean
        Dim S2 As String ' Copy of sig String
        ' Init
        CheckWildCard = True
        S2 = s
        ' need "*", "!" or "%"
        If InStr(1, S2, "*") <= 0 Then
            If InStr(1, S2, "!") <= 0 Then
                If InStr(1, S2, "%") <= 0 Then
                    CheckWildCard = False
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Makes the text box entry the current net and adds it to NET_SIG2. Unless NET_DSP is already
    ''' 3, the list is reset first, so consecutive picks accumulate only while NET_DSP stays 3.
    ''' </summary>
    Private Sub ProcNet()
        Dim I As Integer
        Call DispNet(1)
        crats = 0
        If NET_DSP <> 3 Then
            NET_SIG_C = 0
            ReDimNetSig2(0, False)
            NET_SIG2(0) = ""
        End If
        NET_SIG = txtSig.Text
        '同じネット名が含まれているかチェック
        For I = 0 To NET_SIG_C - 1
            If (NET_SIG2(I) = NET_SIG) Then Exit For
        Next

        '新ネット名設定
        If I >= NET_SIG_C Then
            ReDimNetSig2(I, True)
            NET_SIG2(I) = NET_SIG
            NET_SIG_C = I + 1
        End If

        ' DispNet(1) is called before NET_DSP is set to 3 and DispNet(0) is called.
        If NET_DSP > 0 Then Call DispNet(1)
        NET_DSP = 3
        Call DispNet(0)

        ' Viewer 7/11
        Call SetNetDisp()
        work_dw.RefreshPicture(vbFalse, True)
    End Sub
    ''' <summary>
    ''' On Error Resume Next makes a failed resource lookup leave that control's existing caption
    ''' and still sets the others.
    ''' </summary>
    Private Sub frmSig_InitString()
        On Error Resume Next
        Me.Text = UpgradeUtility.ResourcesGetString(3084)
        cmdClose.Text = UpgradeUtility.ResourcesGetString(6511)
        cmdErase.Text = UpgradeUtility.ResourcesGetString(5761)
        Label1.Text = UpgradeUtility.ResourcesGetString(3153)
    End Sub

End Class
