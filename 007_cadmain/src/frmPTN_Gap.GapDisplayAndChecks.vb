' Manages the gap-setting form's area, gap-set and layer selectors, and copies gap values between
' the on-screen boxes and the shared tgap table. Gap slots form a 6×6 grid numbered s*6+t. Basic
' gaps use entry 0 of each slot and are edited symmetrically through txtGap. Dense (strip) gaps
' use entries 1–10 with a DCD code each, and dcd entry 0 holds how many are in use. The selection
' handlers update nara, ngap, curlay or toplay and then redraw through DispAra, DispLay, DispGap
' or DispGapL, choosing by gapid. SetGap and SetGapL write edits back, SettxtGapInf/SettxtGapInfL
' decide which slots are editable, and the Check*Gap functions test whether a row, column or slot
' list carries identical dense gaps.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common.StringUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Friend Class frmPTN_Gap
    Inherits System.Windows.Forms.Form

    Private Sub updACno_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updACno.SelectedItemChanged
        ' Changes are ignored while the form is initialising or when nothing is selected.
        If IsInitializing Or updACno.SelectedIndex = -1 Then Exit Sub
        ' nara -1 means no area is current, so there is no area to attach the gap set to.
        If nara = -1 Then Exit Sub
        tara(nara).CL = CShort(Val(updACno.SelectedItem))
        ' The up-down list is in reverse order: with 5 items, SelectedIndex 0 gives ngap 4.
        ngap = CShort(updACno.Items.Count - 1 - updACno.SelectedIndex)
        updCno.SelectedIndex = updACno.SelectedIndex
        ' gapid zero redraws all 36 basic-gap slots; otherwise the dense-gap rows are redrawn.
        If gapid = 0 Then
            DispGap(-1)
        Else
            DispGapL()
        End If
    End Sub

    Private Sub updAno_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updAno.SelectedItemChanged
        If IsInitializing Or updAno.SelectedIndex = -1 Then Exit Sub
        ' Uses the same reversed mapping as the gap-set list to turn the selection into an area
        ' index.
        nara = CShort(updAno.Items.Count - 1 - updAno.SelectedIndex)
        DispAra(nara)
    End Sub

    Private Sub updCno_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updCno.SelectedItemChanged
        If IsInitializing Or updCno.SelectedIndex = -1 Then Exit Sub
        ' Unlike updACno, this only changes which gap set is shown and leaves the area's CL alone.
        ngap = CShort(updCno.Items.Count - 1 - updCno.SelectedIndex)
        If gapid = 0 Then
            DispGap(-1)
        Else
            DispGapL()
        End If
    End Sub

    Private Sub ViaCntTxt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ViaCntTxt.Enter
        ' The current text is kept so that Leave can restore it when the new input is rejected.
        sv_txt = ViaCntTxt.Text
        AutoUp = 1 'Viaの自動発生を取消し
    End Sub

    Private Sub ViaCntTxt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ViaCntTxt.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim ret As Short = 0
        ' MOJI_CHECK reports a negative ret for a key it rejects, and Handled=True then discards
        ' that key.
        MOJI_CHECK(KeyAscii, ret)
        If ret < 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ViaCntTxt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ViaCntTxt.Leave
        ' Empty text or a value above 999 reverts to the saved text; anything else becomes the via
        ' limit.
        If Trim(ViaCntTxt.Text) = "" OrElse Val(ViaCntTxt.Text) > 999 Then
            ViaCntTxt.Text = sv_txt
        Else
            AutoPara.ViaLimit = CShort(Val(ViaCntTxt.Text))
            AutoUp = 1
        End If
    End Sub

    Private Sub ViaGrdCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ViaGrdCmb.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        ' Stores the item data of the selected entry, not its list position.
        AutoPara.VGrid = VB6.GetItemData(ViaGrdCmb, ViaGrdCmb.SelectedIndex)
        AutoUp = 1 'Viaの自動発生を取消し
    End Sub

    Private Sub VLayCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VLayCmb.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        AutoPara.RootVLay(0) = VB6.GetItemData(VLayCmb, VLayCmb.SelectedIndex)
        AutoUp = 1 'Viaの自動発生を取消し
    End Sub

    Private Sub vscPLay_Change(ByVal newScrollValue As Integer)
        ' The scroll position becomes the first layer shown in the eight layer panels.
        toplay = CShort(newScrollValue)
        DispLay()
    End Sub

    Private Sub vscPLay_Scroll_Renamed(ByVal newScrollValue As Integer)
        toplay = CShort(newScrollValue)
        DispLay()
    End Sub

    '
    '帯状ギャップの表示・非表示を行う
    Private Sub DispGapID()
        ' gapid False shows the basic-gap panel; otherwise the DCD panel is shown and moved onto
        ' the same spot.
        If gapid = False Then
            cmdGap.Text = Common.UpgradeUtility.ResourcesGetString(4628)
            fraGap.Visible = True
            fraDCD.Visible = False
        Else
            cmdGap.Text = Common.UpgradeUtility.ResourcesGetString(5382)
            fraGap.Visible = False
            fraDCD.Visible = True
            fraDCD.Top = fraGap.Top
            fraDCD.Left = fraGap.Left
        End If
    End Sub


    '
    'ギャップ表示（最密集ギャップ）
    '
    Private Sub DispGapL()
        ' tmp and dcd collect one row of 11 entries for each layer of each enabled slot being
        ' compared.
        Dim tmp(2303, 10) As Single
        Dim wgap(10) As Single
        Dim dcd(2303, 10) As Short
        Dim tdcd(10) As Short
        Dim dp(35) As Boolean
        Dim cnt, i, j As Short
        Dim a_s1, a_s2 As Short
        Dim a_t1, a_t2 As Short
        Dim s, sno As Short
        Dim t, tno As Short
        Dim lno As Short
        '
        sno = CShort(cmbSGapIDL.SelectedIndex - 1)
        tno = CShort(cmbTGapIDL.SelectedIndex - 1)
        If sno = -1 Then
            a_s1 = 0 : a_s2 = 5
        Else
            a_s1 = sno : a_s2 = sno
        End If
        If tno = -1 Then
            a_t1 = 0 : a_t2 = 5
        Else
            a_t1 = tno : a_t2 = tno
        End If
        '
        cnt = 0
        ' dp marks the slots enabled for the current layer, mirrored so both (s,t) and (t,s)
        ' count.
        SettxtGapInfL(curlay, dp)
        For s = a_s1 To a_s2
            For t = a_t1 To a_t2
                j = s * 6 + t
                If dp(j) = False Then GoTo NextDeck
                ' curlay 0 means all layers, giving one row per layer 0..PNo-2; otherwise only
                ' layer curlay-1 is read, e.g. curlay 3 reads layer index 2.
                If curlay = 0 Then
                    'Pﾃｰﾌﾞﾙ数分獲得する
                    For i = 0 To PL_TBL(0).PNo - 2
                        For lno = 0 To 10
                            tmp(cnt, lno) = tgap(ngap).gap(i, j, lno)
                            dcd(cnt, lno) = tgap(ngap).dcd(i, j, lno)
                        Next lno
                        cnt = cnt + 1
                    Next i
                Else
                    For lno = 0 To 10
                        tmp(cnt, lno) = tgap(ngap).gap(curlay - 1, j, lno)
                        dcd(cnt, lno) = tgap(ngap).dcd(curlay - 1, j, lno)
                    Next lno
                    cnt = cnt + 1
                End If
NextDeck:
            Next t
        Next s
        '同じかチェック
        For i = 0 To 10
            wgap(i) = tmp(0, i)
            tdcd(i) = dcd(0, i)
        Next
        ' If any row's base gap differs, wgap(0) becomes 0 and the base box is left blank.
        For i = 1 To cnt - 1
            If tmp(i, 0) <> wgap(0) Then wgap(0) = 0 : Exit For
        Next i
        ' Dense entries are shown only if every row has the same count and identical entries
        ' 1..count. The inner loop reuses s, so s<=tdcd(0) afterwards means a mismatch was found.
        For i = 1 To cnt - 1
            If dcd(i, 0) <> tdcd(0) Then Exit For
            For s = 1 To tdcd(0)
                If tmp(i, s) <> wgap(s) Or dcd(i, s) <> tdcd(s) Then Exit For
            Next s
            If s <= tdcd(0) Then Exit For
        Next i
        ' i below cnt means the comparison stopped early, so the count is zeroed and every row
        ' shows empty.
        If i < cnt Then tdcd(0) = 0
        ' A wildcard selection that matched fewer than two rows also shows nothing.
        If cnt < 2 And (sno = -1 Or tno = -1) Then tdcd(0) = 0
        ' init stays True while the boxes are filled from code.
        init = True
        If wgap(0) = 0 Then
            txtGapL(0).Text = ""
        Else
            txtGapL(0).Text = CStr(wgap(0))
        End If
        ' Three rows are visible, and row i shows entry i+VSGap.Value; with VSGap.Value 2, row 1
        ' shows entry 3.
        For i = 1 To 3
            If i <= tdcd(0) Then
                If wgap(i + VSGap.Value) = 0 Then
                    txtGapL(i).Text = ""
                Else
                    txtGapL(i).Text = CStr(wgap(i + VSGap.Value))
                End If
                If i > 0 Then
                    cmbDCD(i).SelectedIndex = GetDcdID(tdcd(i + VSGap.Value))
                End If
            Else
                txtGapL(i).Text = ""
                cmbDCD(i).SelectedIndex = -1
            End If
        Next i
        init = False
    End Sub


    '
    '帯状ギャップセット
    Private Sub SetGapL()
        Dim wgap(10) As Single
        Dim tdcd(10) As Short
        Dim dp(35) As Boolean
        Dim i, j As Short
        Dim lv As List(Of Integer)
        Dim valid As Boolean
        Dim rg As List(Of Single)
        Dim a_s1, a_s2 As Short
        Dim a_t1, a_t2 As Short
        Dim s, sno As Short
        Dim t, tno As Short
        Dim lno, sot, dataGapLayer As Short
        '
        sno = CShort(cmbSGapIDL.SelectedIndex - 1)
        tno = CShort(cmbTGapIDL.SelectedIndex - 1)
        If sno = -1 Then
            a_s1 = 0 : a_s2 = 5
        Else
            a_s1 = sno : a_s2 = sno
        End If
        If tno = -1 Then
            a_t1 = 0 : a_t2 = 5
        Else
            a_t1 = tno : a_t2 = tno
        End If
        '
        sot = 0
        wgap(0) = Val(txtGapL(0).Text)
        SettxtGapInfL(curlay, dp)
        'データ取得
        dataGapLayer = IIf(curlay = 0, 0, curlay - 1)
        ' Only the first slot of the range is read. Its entries are edited and then copied to
        ' every enabled slot in the range; sno -1 with tno 2 starts from slot 2.
        sot = CShort(a_s1 * 6 + a_t1)
        ' Overwrites the wgap(0) just read from the box with the slot's stored base gap.
        For lno = 0 To 10
            wgap(lno) = tgap(ngap).gap(dataGapLayer, sot, lno)
            tdcd(lno) = tgap(ngap).dcd(dataGapLayer, sot, lno)
        Next lno
        ' The visible rows overwrite entries lno+VSGap.Value. An empty gap falls back to entry 0,
        ' and a row with no DCD selected clears its entry.
        For lno = 1 To 3
            If cmbDCD(lno).SelectedIndex >= 0 Then
                wgap(lno + VSGap.Value) = Val(txtGapL(lno).Text)
                If wgap(lno + VSGap.Value) = 0 Then wgap(lno + VSGap.Value) = wgap(0)
                tdcd(lno + VSGap.Value) = DC_TBL(dctb(cmbDCD(lno).SelectedIndex)).CD
            Else
                wgap(lno + VSGap.Value) = 0
                tdcd(lno + VSGap.Value) = 0
            End If
        Next lno
        valid = True
        'リストコピー rg:有効な値 lv:DCD番号


        rg = New List(Of Single)
        lv = New List(Of Integer)
        ' Nonzero entries are packed to the front in order. If the edited entry survives,
        ' EditIndex becomes the number of kept entries before it (entries 2 and 5 nonzero with
        ' EditIndex 5 gives 1), and valid False blocks the later clamp.
        For lno = 1 To 10
            If wgap(lno) <> 0 Then
                If lno = EditIndex Then EditIndex = rg.Count : valid = False
                rg.Add(wgap(lno))
                lv.Add(tdcd(lno))
            End If
        Next lno
        For lno = 1 To 10
            If lno <= rg.Count Then
                wgap(lno) = rg(lno - 1)
                tdcd(lno) = lv(lno - 1)
            Else
                wgap(lno) = 0
                tdcd(lno) = 0
            End If
        Next lno
        ' The highest nonzero index becomes the count in tdcd(0). An EditIndex that was not
        ' remapped and lies beyond it is clamped, e.g. entries 1–3 with EditIndex 6 gives 3.
        For lno = 10 To 0 Step -1
            If wgap(lno) <> 0 Then
                If valid = True And lno < EditIndex Then EditIndex = lno
                tdcd(0) = lno
                Exit For
            End If
        Next lno
        ' Writes to every enabled slot in range. Gap entry 0 is skipped so base gaps are
        ' untouched, but dcd entry 0 (the count) is written.
        For s = a_s1 To a_s2
            For t = a_t1 To a_t2
                sot = s * 6 + t
                If dp(sot) = False Then GoTo NextDeck
                If curlay = 0 Then
                    'すべてのGap.Pnoが対象
                    For i = 0 To PL_TBL(0).PNo - 2
                        For lno = 0 To 10
                            If lno > 0 Then tgap(ngap).gap(i, sot, lno) = wgap(lno)
                            tgap(ngap).dcd(i, sot, lno) = tdcd(lno)
                        Next lno
                    Next i
                Else
                    For lno = 0 To 10
                        If lno > 0 Then tgap(ngap).gap(curlay - 1, sot, lno) = wgap(lno)
                        tgap(ngap).dcd(curlay - 1, sot, lno) = tdcd(lno)
                    Next lno
                End If
NextDeck:
            Next t
        Next s
    End Sub
    '
    '基本ギャップの表示を行う
    '
    Private Sub DispGap(ByRef id As Short)
        Dim wgap(35) As Single
        Dim b_s1, b_s2 As Short
        Dim lno As Short
        Dim b_no As Short
        Dim i As Short
        '
        If id = -1 Then
            b_s1 = 0 : b_s2 = 35
        Else
            b_s1 = id : b_s2 = id
        End If
        '
        If curlay = 0 Then
            '全レイヤーが選択された場合
            For b_no = b_s1 To b_s2
                wgap(b_no) = tgap(ngap).gap(0, b_no, 0)
                For i = 1 To PL_TBL(0).PNo - 2
                    If wgap(b_no) <> tgap(ngap).gap(i, b_no, 0) Then
                        wgap(b_no) = 0
                        Exit For
                    End If
                Next i
            Next b_no
        Else
            '各レイヤーが選択された場合
            For b_no = b_s1 To b_s2
                wgap(b_no) = tgap(ngap).gap(curlay - 1, b_no, 0)
            Next b_no
        End If
        ' Each box is cleared first and filled only when it is enabled and its value is nonzero.
        For b_no = b_s1 To b_s2
            txtGap(b_no).Text = ""
            If txtGap(b_no).Enabled = True And wgap(b_no) <> 0 Then
                txtGap(b_no).Text = CStr(wgap(b_no))
            End If
        Next b_no
    End Sub

    '
    '基本ギャップのセット
    '
    Private Sub SetGap(ByRef id As Short)
        Dim def As Single
        Dim s, t, s_no, t_no, b_s1, b_s2 As Short
        Dim i, j As Short
        Dim sw, st As Short
        '
        If id = -1 Then
            b_s1 = 0 : b_s2 = 35
        Else
            b_s1 = id : b_s2 = id
        End If
        '
        If curlay = 0 Then
            For s_no = b_s1 To b_s2
                If txtGap(s_no).Enabled = True Then
                    ' Val of empty text is 0, so a cleared box stores a zero gap.
                    def = CSng(Val(txtGap(s_no).Text))
                    ' The slot is split into s and t, and the mirror slot t*6+s is written too so
                    ' the grid stays symmetric. Slot 8 (s=1, t=2) also sets slot 13; diagonal
                    ' slots have no mirror.
                    s = CShort(Int(s_no / 6))
                    t = CShort(s_no Mod 6)
                    If s = t Then 'ADD 02/05/23
                        t_no = -1
                    Else
                        t_no = CShort(t * 6 + s)
                    End If
                    '全レイヤーに適用する
                    For i = 0 To PL_TBL(0).PNo - 2
                        tgap(ngap).gap(i, s_no, 0) = def
                        If t_no <> -1 Then tgap(ngap).gap(i, t_no, 0) = def
                    Next i
                End If
            Next s_no
        Else
            '各レイヤーのギャップに適用する
            For s_no = b_s1 To b_s2
                If txtGap(s_no).Enabled = True Then
                    def = CSng(Val(txtGap(s_no).Text))
                    s = CShort(Int(s_no / 6)) '07/08/06
                    t = CShort(s_no Mod 6)
                    If s = t Then
                        t_no = -1
                    Else
                        t_no = CShort(t * 6 + s) '07/08/06
                    End If
                    ' Applies the value only to layer curlay-1.
                    tgap(ngap).gap(curlay - 1, s_no, 0) = def
                    If t_no <> -1 Then tgap(ngap).gap(curlay - 1, t_no, 0) = def
                End If
            Next s_no
        End If
    End Sub

    '
    '基本ギャップテキストボックスのチェック処理
    '
    Private Sub SettxtGap()
        Dim fg(35) As Boolean
        Dim b_no As Short
        '
        SettxtGapInf(curlay, fg)
        ' Enabled flags come from SettxtGapInf, and disabled boxes are greyed.
        For b_no = 0 To 35
            txtGap(b_no).Enabled = fg(b_no)
            If fg(b_no) = False Then
                txtGap(b_no).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
            Else
                txtGap(b_no).BackColor = System.Drawing.SystemColors.Window
            End If
        Next b_no
    End Sub

    '
    '基本ギャップテキストボックスの有効性チェック
    '最密集ギャップ用
    Private Sub SettxtGapInf(ByRef PNo As Short, ByRef fg() As Boolean)
        Dim s, t As Short
        Dim b_no As Short
        '
        For s = 0 To 5
            'ﾃｲか(s,t)
            For t = 0 To s - 1
                b_no = CShort(s * 6 + t)
                fg(b_no) = False
            Next t
            For t = s To 5
                b_no = CShort(s * 6 + t)
                ' And binds tighter than Or. A slot is disabled when s is 1–4 and t is 5, or when
                ' CheckID rejects it; s=2,t=5 is disabled, while s=0,t=5 depends on CheckID.
                If s <> 0 And s <> 5 And t = 5 Or CheckID(PNo, s, t) = False Then
                    fg(b_no) = False
                Else
                    fg(b_no) = True
                End If
            Next t
        Next s
    End Sub

    '
    '最密集ギャップテキストボックスの有効性チェック
    '最密集ギャップ用

    Private Sub SettxtGapInfL(ByRef PNo As Short, ByRef fg() As Boolean)
        Dim s, t, i As Short
        '
        SettxtGapInf(PNo, fg)
        ' Each enabled upper slot (i,s) also enables its lower twin (s,i), so slot 9 (1,3) enables
        ' slot 19 (3,1).
        For s = 0 To 5
            'ﾃｲか(s,t)
            For i = 0 To s - 1
                If fg(i * 6 + s) = True Then
                    fg(s * 6 + i) = True
                End If
            Next i
        Next s
    End Sub

    '
    'ギャップ名を取得する処理
    '
    Private Function GetGapName(ByRef id As Short) As String
        Dim s_t(1) As Short
        '
        s_t(0) = CShort(Int(id / 6))
        s_t(1) = CShort(id Mod 6)
        GetGapName = GetGapNameOne(s_t(0)) & " - " & GetGapNameOne(s_t(1))
    End Function

    Public Function GetGapNameOne(ByRef id As Short) As String
        Dim stmp As String = ""
        ' Ids outside 0–5 return an empty string.
        Select Case id
            Case 0
                stmp = Common.UpgradeUtility.ResourcesGetString(7194)
            Case 1
                stmp = Common.UpgradeUtility.ResourcesGetString(7195)
            Case 2
                stmp = Common.UpgradeUtility.ResourcesGetString(7196)
            Case 3
                stmp = Common.UpgradeUtility.ResourcesGetString(7197)
            Case 4
                stmp = Common.UpgradeUtility.ResourcesGetString(7198)
            Case 5
                stmp = Common.UpgradeUtility.ResourcesGetString(7199)
        End Select
        Return stmp
    End Function

    Private Function GetGapNoOne(ByRef s As String) As Short
        Dim i As Short
        '
        For i = 0 To 5
            If Trim(s) = Trim(GetGapNameOne(i)) Then
                GetGapNoOne = i
                Exit Function
            End If
        Next i
        GetGapNoOne = -1
    End Function

    Private Function GetDcdID(ByRef cd As Short) As Short
        Dim ov As Short
        Dim i As Short
        '
        GetDcdID = -1
        ov = GetDcdTbID(cd)
        If ov = 0 Then Exit Function 'ADD 7/5 '(0)が帯状ギャップを示すため
        ' Searches dctb from position 1, so combo item 0 is never returned; -1 if the table row is
        ' not listed.
        For i = 1 To cmbDCD(1).Items.Count - 1
            If dctb(i) = ov Then
                GetDcdID = i
                Exit For
            End If
        Next i
    End Function

    Private Function GetDcdTbID(ByRef cd As Short) As Short
        Dim i As Short
        '
        GetDcdTbID = 0
        ' DC_TBL(0).cd holds the number of entries; 0 is returned when no row has the code.
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).cd = cd Then
                GetDcdTbID = i
                Exit For
            End If
        Next i
    End Function

    '
    '座標等の表示処理
    '
    Private Sub DispAra(ByRef id As Short)
        Dim i, j As Short
        'ADD START 2002/6/12
        inh = True
        'ADD END 2002/6/12
        If id = -1 Then
            'プロパティを初期化
            For i = 0 To 3
                txtArea(i).Text = ""
            Next i
            cmbPno.SelectedIndex = -1
            cmbAngle.SelectedIndex = -1
            cmbWidth.SelectedIndex = -1
            cmbVia.SelectedIndex = -1
            For i = 0 To 3
                txtArea(i).Enabled = False
            Next i
            cmbPno.Enabled = False
            updACno.Enabled = False
            cmbAngle.Enabled = False
            cmbWidth.Enabled = False
            cmbVia.Enabled = False
            cmdADel.Enabled = False
            cmdAIni.Enabled = False
            chkValid.Enabled = False
        Else
            'プロパティの表示
            updAno.Enabled = True
            For i = 0 To 3
                txtArea(i).Enabled = True
            Next i
            cmbPno.Enabled = True
            updACno.Enabled = True
            cmbAngle.Enabled = True
            cmbWidth.Enabled = True
            cmbVia.Enabled = True
            cmdADel.Enabled = True
            cmdAIni.Enabled = True
            chkValid.Enabled = True
            ' Coordinates are shown relative to the TF_IX(0) origin (KGX, KGY) and formatted by
            ' GDS.
            txtArea(0).Text = GDS(tara(id).pt(0).X - TF_IX(0).KGX)
            txtArea(1).Text = GDS(tara(id).pt(0).Y - TF_IX(0).KGY)
            txtArea(2).Text = GDS(tara(id).pt(1).X - TF_IX(0).KGX)
            txtArea(3).Text = GDS(tara(id).pt(1).Y - TF_IX(0).KGY)
            ' The angle is matched numerically against the combo items; if none matches, the
            ' selection is cleared and the raw angle is typed in.
            For i = 0 To cmbAngle.Items.Count - 1
                If Val(VB6.GetItemString(cmbAngle, i)) = tara(id).Ang Then Exit For
            Next i
            If i >= cmbAngle.Items.Count Then
                cmbAngle.SelectedIndex = -1
                cmbAngle.Text = Str(tara(id).Ang)
            Else
                cmbAngle.SelectedIndex = i
            End If
            cmbPno.SelectedIndex = tara(id).PNo
            ' Looks for the gap set whose NO equals the area's CL; if none exists, a message is
            ' shown, CL is reset to 0 and index 0 is used.
            For i = 0 To notgap - 1
                If tgap(i).NO = tara(id).CL Then Exit For
            Next i
            If i >= notgap Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(7193) & CStr(tara(id).CL) & Common.UpgradeUtility.ResourcesGetString(7401), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(7170))
                i = 0                           '07/10/17 コメント:No78 ギャップが無い場合は0を設定
                tara(id).CL = 0                 '07/10/17 コメント:No78
            End If
            ngap = i
            ' Finds the up-down entry whose value equals the gap-set index, and both up-downs move
            ' to it.
            For j = 0 To updACno.Items.Count - 1
                If i = updACno.Items.Item(j) Then
                    i = CShort(j)
                    Exit For
                End If
            Next j
            updACno.SelectedIndex = i
            updCno.SelectedIndex = i
            If gapid = 0 Then
                DispGap(-1)
            Else
                DispGapL()
            End If
            ' WD_TBL(0,0).DCD holds the count. The table is 1-based and the combo 0-based, hence
            ' i-1.
            For i = 1 To WD_TBL(0, 0).DCD
                If WD_TBL(0, i).DCD = tara(id).wdt Then Exit For
            Next i
            cmbWidth.SelectedIndex = i - 1
            ' The via combo position equals the st_tbl row index.
            For i = 0 To nST_TBL - 1
                If st_tbl(i).SCD = tara(id).via Then Exit For
            Next i
            cmbVia.SelectedIndex = i
            chkValid.CheckState = tara(id).fg
        End If
        inh = False 'ADD 2002/6/12
    End Sub


    ' Function  :  入力禁止表示
    '
    ' Parameter :  F   ：Short型  入力禁止表示フラグ
    '               0 ：ブロックと接触する部分（入力禁止部分）
    '               1 ：ブロックとの入力禁止部分
    '
    ' Returns   :  なし
    '

    Public Sub DispSqr(ByRef F As Short)
        ' Nothing is drawn while dArDRC is 0.
        If dArDRC = 0 Then Exit Sub
        ' F is a bit mask: 1 draws filled regions, 2 unfilled ones, and 3 draws both.
        If F And 1 Then
            DispDRCSqr(tara, notara, False)  '辺や中に作る領域は領域内部を塗りつぶす
        End If
        If F And 2 Then
            DispDRCSqr(tara, notara, True)   'ブロックとの関係の除外領域は領域内部を塗りつぶさない
        End If
    End Sub


    Private Sub DispLay()
        Dim i, j, id As Short

        ' Shows layers toplay..toplay+7, highlighting the current layer with a flat style.
        For i = toplay To toplay + 7
            id = LayerToIndex(i)
            pnlPLay(id).Text = "Ｐ " & i.ToString
            If i = curlay Then
                pnlPLay(id).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                pnlPLay(id).FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Else
                pnlPLay(id).BackColor = System.Drawing.SystemColors.Control
                pnlPLay(id).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            End If
        Next i
    End Sub

    Private Function IndexToLayer(ByRef id As Short) As Short
        ' Inverse of LayerToIndex: panel 0 is layer 0, and panel n is layer n+toplay-1.
        If id = 0 Then
            IndexToLayer = 0
        Else
            IndexToLayer = CShort(id + toplay - 1)
        End If
    End Function

    Private Function LayerToIndex(ByRef ly As Short) As Short
        ' Layer 0 maps to panel 0, otherwise ly-toplay+1; with toplay 3, layer 3 is panel 1.
        If ly = 0 Then
            LayerToIndex = 0
        Else
            LayerToIndex = CShort(ly - toplay + 1)
        End If
    End Function


    '
    'テキストの選択処理
    Private Sub SelValue(ByRef [obj] As System.Windows.Forms.TextBox)
        Dim SP As Short
        '
        With obj
            ' The selection length comes from the trimmed text, and text that is only whitespace
            ' is cleared.
            SP = CShort(Len(Trim(.Text)))
            If SP = 0 Then
                .Text = ""
            Else
                .SelectionStart = 0
                .SelectionLength = SP
            End If
        End With
    End Sub
    'テキスト値のチェック
    Private Function ChkValue(ByRef [obj] As System.Windows.Forms.TextBox) As Boolean
        ' Only a positive numeric value passes; non-numeric text gives Val 0 and fails.
        If Val(obj.Text) <= 0 Then
            ChkValue = False
        Else
            ChkValue = True
        End If
    End Function

    'Pテーブルにギャップ領域が存在するかチェック
    Private Function CheckID(ByRef PNo As Short, ByRef s As Short, ByRef t As Short) As Boolean
        '
        CheckID = True
        ' PNo 0 (all layers) and P_ZOK 1 accept every pair.
        If PNo = 0 Then Exit Function
        Select Case PL_TBL(PNo).P_ZOK
            Case 1
                Exit Function
            Case 2
                'G1.M1～MGn
                If (s <> 1 And t <> 1) And (s <> 5 And t <> 5) Then Exit Function

            Case 3
                'Gn
                If s <> 1 And t <> 1 Then Exit Function

        End Select
        '
        CheckID = False
    End Function

    Public Function GetDcdFmt(ByRef cd As Short) As Object
        ' Finds the table row for the code and formats both together.
        GetDcdFmt = DcdFmt(GetDcdTbID(cd), cd)
    End Function
    Private Function DcdFmt(ByRef id As Short, ByRef cd As Short) As String
        Dim s As String
        Dim RX, RY As Double
        Dim typ As Short

        ' Codes below 10000 are prefixed with "D"; larger codes have no prefix.
        If cd < 10000 Then s = "D" & CStr(cd) Else s = ""

        ' Without a table row, only the prefix is returned.
        If id = 0 Then
            s = s
        Else
            typ = DC_TBL(id).typ
            ' The low four bits of typ pick the format: 0 and 8 show one size, 15 takes its sizes
            ' from COM_GETCASIZE using R(0) as an integer, and the rest show two sizes.
            typ = CShort(typ Mod 16)
            If typ <> 15 Then
                s = s & "(" & GDS(DC_TBL(id).R(0))
                If typ <> 0 And typ <> 8 Then
                    s = s & "x" & GDS(DC_TBL(id).R(1))
                End If
            Else
                '被測時の角タイプのゲート長記入 2015/02/17
                COM_GETCASIZE(CInt(DC_TBL(id).R(0)), RX, RY)
                s = s & "(" & GDS(RX) & "x" & GDS(RY)
            End If
            s = s & ")"
        End If
        Return s
    End Function

    '--------------------
    '最密集ギャップチェック
    '引数：層のP番号
    '--------------------
    Public Function CheckTGap(ByVal PNo As Short, ByRef sid As Short, ByRef og(,) As Single, ByRef od(,) As Short) As Short
        Dim s1, s2 As Short
        Dim tt, tb, tr, tl, tc As Short
        Dim i, j As Short
        Dim glay As Short
        Dim dp(35) As Boolean
        '
        CheckTGap = -1
        SettxtGapInfL(PNo, dp)
        '対象面を求める
        s1 = CShort(sid * 6)
        ' The first slot in the row with a nonzero count becomes the reference; if there is none,
        ' -1 is returned.
        For i = 0 To 5
            tt = CShort(s1 + i)
            If od(tt, 0) > 0 Then Exit For
        Next i
        If i = 6 Then Exit Function
        '比較対象のグランド面が属するギャップが同じ値かﾁｪｯｸ
        tl = 0
        ' Every enabled slot in the row must match all 11 og and od entries of the reference,
        ' which need not be enabled itself.
        For i = 0 To 5
            tc = CShort(s1 + i)
            If dp(tc) = True Then
                For j = 0 To 10
                    If og(tt, j) <> og(tc, j) Or od(tt, j) <> od(tc, j) Then Exit Function
                Next j
                tl = CShort(tl + 1)
            End If
        Next i
        ' At least two enabled matching slots are needed for the reference slot to be returned.
        If tl >= 2 Then CheckTGap = tt
    End Function

    Public Function CheckSGap(ByVal PNo As Short, ByRef tid As Short, ByRef og(,) As Single, ByRef od(,) As Short) As Short
        Dim t1, t2 As Short
        Dim tt, tb, tr, tl, tc As Short
        Dim i, j As Short
        Dim glay As Short
        Dim dp(35) As Boolean
        '
        CheckSGap = -1
        SettxtGapInfL(PNo, dp)
        '全層ｸﾞﾗﾝﾄﾞ面でも同じギャップなら選択するように決定
        For i = 0 To 5
            t1 = CShort(i * 6 + tid)
            If od(t1, 0) > 0 Then Exit For  'DCD=0でみるか  07/01/15
        Next i
        If i = 6 Then Exit Function
        '比較対象のグランド面が属するギャップが同じ値かﾁｪｯｸ
        tl = 0
        For i = 0 To 5
            t2 = CShort(i * 6 + tid)
            If dp(t2) Then
                For j = 0 To 10
                    If og(t1, j) <> og(t2, j) Or od(t1, j) <> od(t2, j) Then Exit Function
                Next j
                tl = CShort(tl + 1)
            End If
        Next i
        ' As in CheckTGap, two or more enabled matching slots are required.
        If tl >= 2 Then CheckSGap = t1
    End Function

    Public Function CheckGap(ByRef ridt() As Short, ByRef og(,) As Single, ByRef od(,) As Short) As Short
        Dim ct As Short
        Dim i, j As Short
        '
        CheckGap = -1
        ' ridt holds six slot ids; any -1 gives -1, and all six must match the first slot in every
        ' og and od entry.
        ct = ridt(0)
        If ct = -1 Then Exit Function
        For i = 0 To 5
            If ridt(i) = -1 Then Exit Function
            For j = 0 To 10
                If og(ct, j) <> og(ridt(i), j) Or od(ct, j) <> od(ridt(i), j) Then Exit Function
            Next j
        Next i
        CheckGap = ct
    End Function
End Class
