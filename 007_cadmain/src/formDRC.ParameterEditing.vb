' Holds the parameter-editing side of the formDRC dialog: it sets captions and tooltips, edits the
' rows of the selected tab's GenericDRCTabpage, validates them and writes them to disk, and shows
' the status prompts. Most handlers act on the page returned by Me.Item(). BDRCType is set from
' the selected tab and chooses which array (DRCP, DRC2 or DRC3) CheckParam checks and which prno
' slot the add and delete buttons update. Both the save button and the closing prompt call
' CheckParam before PutPrmFile, so files are written only after the checks pass. FormClosed then
' releases the three arrays, so any save has to happen before that point.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.FilePackage
Imports System.Windows.Forms
Imports Common

Partial Public Class formDRC
    Inherits System.Windows.Forms.Form

#Region "宣言"

#End Region

#Region "初期処理 フォーム"
    ''' <summary>
    ''' Fills every caption and tooltip from the resource table by numeric ID. cmdResult gets the
    ''' same string for its caption and its tooltip, but the tab-change handler later replaces only
    ''' the caption, choosing it from rsltyp.
    ''' </summary>
    Private Sub frmDRC_InitString()
        Me.Text = UpgradeUtility.ResourcesGetString(2232)
        cmdClose.Text = UpgradeUtility.ResourcesGetString(6511)
        cmdExec.Text = UpgradeUtility.ResourcesGetString(4360)
        cmdAdd.Text = UpgradeUtility.ResourcesGetString(6024)
        cmdReport.Text = UpgradeUtility.ResourcesGetString(2819)
        cmdDel.Text = UpgradeUtility.ResourcesGetString(3677)


        ToolTip1.SetToolTip(cmdUp, UpgradeUtility.ResourcesGetString(2859))
        ToolTip1.SetToolTip(cmdDown, UpgradeUtility.ResourcesGetString(2866))


        cmdSave.Text = UpgradeUtility.ResourcesGetString(5884)

        'Bug #2930
        cmdResult.Text = UpgradeUtility.ResourcesGetString(3730)
        ToolTip1.SetToolTip(cmdResult, UpgradeUtility.ResourcesGetString(3730))


        cmdGet.Text = UpgradeUtility.ResourcesGetString(5918)
        cmdPut.Text = UpgradeUtility.ResourcesGetString(3051)
        cmdSync.Text = UpgradeUtility.ResourcesGetString(6878)

        ToolTip1.SetToolTip(Me.cmdSync, UpgradeUtility.ResourcesGetString(6878))

        btnAllCheck.Text = UpgradeUtility.ResourcesGetString(3341)
        btnAllUnCheck.Text = UpgradeUtility.ResourcesGetString(3340)

        cmdErrDel.Text = UpgradeUtility.ResourcesGetString(9414)
        ToolTip1.SetToolTip(cmdErrDel, UpgradeUtility.ResourcesGetString(9414))

        chk_svia.Text = UpgradeUtility.ResourcesGetString(9415)
        ToolTip1.SetToolTip(chk_svia, UpgradeUtility.ResourcesGetString(9415))
    End Sub
#End Region

#Region "Forｍ関連処理"

    ''' <summary>
    ''' Refreshes the memory readout on MIRACLE_1 before closing: the load percentage and the
    ''' available virtual memory.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        ' GlobalMemoryStatus 関数は、システムのメモリ使用に関する情報を取得する
        Call Declare_System.GlobalMemoryStatus(lpBuffer0)                         '

        '物理メモリを表示

        MIRACLE_1.Memory(0).Text = lpBuffer0.dwMemoryLoad & " %"

        ' The value is in decimal megabytes, truncated to three decimals: 2,345,678,901 bytes
        ' becomes Int(2345678.901) = 2345678, then 2345.678 MB.
        MIRACLE_1.Memory(1).Text = Int(lpBuffer0.dwAvailVirtual / 1000) / 1000 & " MB"

        ' Close raises FormClosing, which may cancel the close, so the form can stay open after
        ' this line.
        Me.Close()
    End Sub

    Private Sub formDRC_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        ' When frmType is 1, a close request is turned into cmdRtn_Click and always cancelled. The
        ' save prompt below is then never reached.
        If frmType = 1 Then
            Call cmdRtn_Click(eventSender, eventArgs)
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' Only a close by the user or by Application.Exit gets the save prompt. Any other close
        ' reason proceeds without prompting and without saving.
        If eventArgs.CloseReason <> CloseReason.UserClosing And eventArgs.CloseReason <> CloseReason.ApplicationExitCall Then
            Exit Sub
        End If
        ' If no page reports a change, the form closes without asking.
        If UpdCheck() = False Then
            Exit Sub
        End If
        Dim result As MsgBoxResult
        ' Yes validates and then saves; No lets the close go ahead and drops the edits.
        result = MsgBox(UpgradeUtility.ResourcesGetString(2285), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(2232))
        If result = MsgBoxResult.Yes Then
            ' A failed check cancels the close so the user can correct the rows. CheckParam has
            ' already shown its own message for the failure.
            If CheckParam() = False Then    '2004/01/29
                eventArgs.Cancel = True
                Exit Sub
            End If
            PutPrmFile()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form is gone. It clears the three parameter arrays, resets state through
    ''' SetInit(2), closes frmPTN_Gap, writes the journal entry, unlocks the menu, sets MENU_code
    ''' back to 999 and refreshes the menu name and message.
    ''' </summary>
    Private Sub formDRC_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        FILE_LYOUT.DRCP = Nothing
        FILE_LYOUT.DRC2 = Nothing
        FILE_LYOUT.DRC3 = Nothing
        SetInit(2)
        frmPTN_Gap.Close()
        JOURNAL_PUT("B-DRC", -1, -1)
        Call MENU_LOCK_OFF()

        DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 999

        Call MENU_NAME_DISP()

        Call MSG_DISP(999)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' ORs the UpdateCheck of Item(i) for every tab index. It is True if any page reports a change,
    ''' and False when there are no tabs. Item must accept every index from 0 to TabPages.Count - 1.
    ''' </summary>
    Private Function UpdCheck() As Boolean
        UpdCheck = False
        Dim i As Integer
        For i = 0 To TabControl1.TabPages.Count - 1
            UpdCheck = UpdCheck Or Me.Item(i).UpdateCheck
        Next
    End Function

    Private Sub VScrollBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any error in the cast, the division or the assignment is ignored, and the next statement
        ' runs.
        On Error Resume Next

        If CType(sender, VScrollBar).Value < 0 Then
            CType(sender, VScrollBar).Value = 0
        End If
        Dim i As Integer
        With TabControl1.SelectedTab.Controls
            For i = 0 To .Count - 1
                If TypeOf .Item(i) Is GenericDRCTabpage Then

                    ' Shifts the page's first child upward in proportion to the scroll position.
                    ' With Value 5, Maximum 20 and a child height of 800, Top = 5 * (800 / 20) *
                    ' -1 = -200.
                    .Item(i).Controls(0).Top = CType(sender, VScrollBar).Value _
                        * (.Item(i).Controls(0).Height / CType(sender, VScrollBar).Maximum) * -1

                    ' Only the first GenericDRCTabpage found on the selected tab is moved.
                    Exit Sub
                End If

            Next
        End With
    End Sub

    Private Sub frmDRC_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' 空いているタブページ内にカーソルを当ててホイールを動かす
        Dim VSc As VScrollBar = Me.GetGDRCVScroll()
        Dim v As Integer
        If Not VSc.Enabled Then Exit Sub

        ' The code treats Maximum - 9 as the bottom position, and clamps it to 0 when Maximum is
        ' below 9.
        v = VSc.Maximum - 9
        If v < 0 Then v = 0
        ' A negative Delta scrolls down by _scrollsize, stopping at the bottom position. Example:
        ' Maximum 30, _scrollsize 5, Value 18 gives 23, which is >= 21, so Value becomes 21. A
        ' positive Delta scrolls up, stopping at Minimum.
        If eventArgs.Delta < 0 Then
            '最下部
            If VSc.Value + Me._scrollsize >= VSc.Maximum - 9 Then
                VSc.Value = v
            Else
                VSc.Value += Me._scrollsize
            End If
        Else
            '最上部
            If VSc.Value - Me._scrollsize <= VSc.Minimum Then
                VSc.Value = VSc.Minimum
            Else
                VSc.Value -= Me._scrollsize
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticks every _ExeCute check box on the current page. Nothing happens if the page is disabled.
    ''' </summary>
    Private Sub btnAllCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAllCheck.Click
        Dim i As Integer
        Dim Tp As GenericDRCTabpage = Me.Item()
        If Not Tp.Enabled Then Exit Sub
        For i = 0 To Tp._ExeCute.Count - 1
            Tp._ExeCute(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Clears every _ExeCute check box on the current page. Nothing happens if the page is
    ''' disabled.
    ''' </summary>
    Private Sub btnAllUnCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAllUnCheck.Click
        Dim i As Integer
        Dim Tp As GenericDRCTabpage = Me.Item()
        If Not Tp.Enabled Then Exit Sub
        For i = 0 To Tp._ExeCute.Count - 1
            Tp._ExeCute(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Covers the first ListData.spno entries. Where LCount is not 1 and, of the first four flags,
    ''' only flg(0) is set, SettingFlg copies flg(0) to the other layer flags. With LCount 3, flags
    ''' 1,0,0,0 become 1,1,1,1.
    ''' </summary>
    Private Sub CheckFlg()
        Dim i As Integer
        For i = 0 To ListData.spno - 1
            If ListData.LCount(i) <> 1 Then
                If DRC3(i).flg(0) = 1 And DRC3(i).flg(1) = 0 _
                    And DRC3(i).flg(2) = 0 And DRC3(i).flg(3) = 0 Then
                    SettingFlg(i, DRC3(i).flg(0))
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Sets flg(0), then sets flags 1 to 3 from LCount. With 1 they are cleared; with 2, flags 1
    ''' and 2 copy Flg and flag 3 is cleared; with 3 all three copy Flg. Any other LCount leaves
    ''' flags 1 to 3 as they were.
    ''' </summary>
    Private Sub SettingFlg(ByVal Index As Integer, ByVal Flg As Byte)
        DRC3(Index).flg(0) = Flg
        Select Case ListData.LCount(Index)
        Case 1
            DRC3(Index).flg(1) = 0
            DRC3(Index).flg(2) = 0
            DRC3(Index).flg(3) = 0
        Case 2
            DRC3(Index).flg(1) = Flg
            DRC3(Index).flg(2) = Flg
            DRC3(Index).flg(3) = 0
        Case 3
            DRC3(Index).flg(1) = Flg
            DRC3(Index).flg(2) = Flg
            DRC3(Index).flg(3) = Flg
        End Select
    End Sub

    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Me.Item().ADD()
        ' prno for the current type is kept equal to the page's parameter count after every add.
        prno(BDRCType) = Me.Item().ParamCount
        ' The scroll bar is shown once the page is taller than the tab area minus 25 pixels.
        If TabControl1.Height - 25 < Me.Item().Height Then 'chinese l is changed from 22 to 25
            Me.GetGDRCVScroll.Enabled = True
            Me.GetGDRCVScroll.Visible = True
        End If
        If Me.GetGDRCVScroll.Enabled Then
            Me.GetGDRCVScroll.Minimum = 0
            ' Rows are counted as 20 pixels. Maximum is the overflow in rows plus LargeChange - 1,
            ' because the highest value a user can reach is Maximum - LargeChange + 1. Example:
            ' page 600, tab 425, overflow 200 gives 10 rows; with LargeChange 10, Maximum is 19
            ' and the reachable top is 10.
            Me.GetGDRCVScroll.Maximum = CInt((Me.Item().Height - (TabControl1.Height - 25)) / 20 + Me.GetGDRCVScroll.LargeChange - 1) ' chinese l is changed from 22 to 25
        End If
        Me.DispMsg(0)
    End Sub

    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        ' Deletes the selected row, then keeps prno in step with the new parameter count.
        Me.Item().DEL(Me.Item.GetSelNo)
        prno(BDRCType) = Me.Item().ParamCount
        ' The bar is hidden only when the page is strictly shorter than the area. At exactly equal
        ' heights neither this handler nor cmdAdd_Click changes the bar's visibility.
        If TabControl1.Height - 25 > Me.Item().Height Then 'chinese l is changed from 22 to 25
            Me.GetGDRCVScroll.Enabled = False
            Me.GetGDRCVScroll.Visible = False
        End If
        If Me.GetGDRCVScroll.Enabled Then
            Me.GetGDRCVScroll.Minimum = 0
            Me.GetGDRCVScroll.Maximum = CInt((Me.Item().Height - (TabControl1.Height - 25)) / 20 + Me.GetGDRCVScroll.LargeChange - 1) ' chinese l is changed from 22 to 25
        End If
        Me.DispMsg(0)
    End Sub

    Private Sub cmdUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp.Click
        Dim Tp As GenericDRCTabpage = Me.Item()
        Dim n As Integer = Tp.GetSelNo
        ' For selection number n, CHANGE gets (n - 1, n - 2); n = 3 gives (2, 1). cmdDown_Click
        ' passes (n - 1, n) instead, so both move the row at position n - 1, in opposite
        ' directions.
        Tp.CHANGE(n - 1, n - 2)
        Me.DispMsg(0)
    End Sub

    Private Sub cmdDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown.Click
        Dim Tp As GenericDRCTabpage = Me.Item()
        Dim n As Integer = Tp.GetSelNo
        Tp.CHANGE(n - 1, n)
        Me.DispMsg(0)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Tab changes during initialization are ignored, so BDRCType keeps its earlier value.
        If IsInitializing Then Exit Sub
        ' Tab indexes 0, 1 and 2 map to types 1, 2 and 3. Other indexes change no buttons.
        BDRCType = TabControl1.SelectedIndex + 1
        Select Case BDRCType
            Case 1
                cmdAdd.Enabled = True
                cmdDel.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
                cmdSync.Enabled = True
                chk_svia.Enabled = True

            Case 2
                cmdAdd.Enabled = True
                cmdDel.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
                cmdSync.Enabled = False
                chk_svia.Enabled = False

            Case 3
                ' Type 3 rows cannot be added, deleted or reordered. Sync and chk_svia are enabled
                ' only for type 1.
                cmdAdd.Enabled = False
                cmdDel.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False

                cmdSync.Enabled = False
                chk_svia.Enabled = False
        End Select
        Me.DispMsg(0)
        ' The result button caption follows the rsltyp slot of the newly selected type.
        If rsltyp(BDRCType) = 0 Then
            cmdResult.Text = UpgradeUtility.ResourcesGetString(3730)
        Else
            cmdResult.Text = UpgradeUtility.ResourcesGetString(2923)
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' Nothing is written unless every check passes.
        If CheckParam() = False Then Exit Sub
        PutPrmFile()
    End Sub

    ''' <summary>
    ''' Checks the rows of the current type and then, for all types, that the colour numbers in
    ''' ArDRC and SigTbl exist in DRCG. It starts as True and turns False on a failure, showing a
    ''' message box for each one it finds.
    ''' </summary>
    Private Function CheckParam() As Boolean
        Dim j, k, PNo As Integer
        Dim Buf As String
        Dim msg() As String

        Dim jBDRC1 As Integer
        CheckParam = True
        Buf = UpgradeUtility.ResourcesGetString(2232)
        Select Case BDRCType
            Case 1
                ' With no DRCP rows the function returns True right away, which also skips the
                ' ArDRC and SigTbl checks below. The same applies to DRC2 under type 2.
                If DRCP Is Nothing Then Exit Function
                For j = 0 To DRCP.Length - 1
                    ' Only enabled rows are checked here, and the loop stops at the first failing
                    ' row.
                    If DRCP(j).flg = 0 Then Continue For
                    If Not CaseUtility.Range(DRCP(j).ply, 0, PL_TBL(0).PNo) Then 'chinese No is changed from PNoto PNo
                        msg = New String() {CStr(j + 1)}
                        MsgBox(UpgradeUtility.ResourcesGetString(20018, msg), MsgBoxStyle.OkOnly, Buf)
                        CheckParam = False
                    ElseIf DRCP(j).ERR_Renamed = 0 Or TF_IX(DRCP(j).ERR_Renamed).flg = 0 Then
                        If DRCP(j).ERR_Renamed = 0 Then
                            msg = New String() {CStr(j + 1)}
                            MsgBox(UpgradeUtility.ResourcesGetString(20019, msg), MsgBoxStyle.OkOnly, Buf)
                        Else
                            msg = New String() {CStr(j + 1)}
                            MsgBox(UpgradeUtility.ResourcesGetString(20020, msg), MsgBoxStyle.OkOnly, Buf)
                        End If
                        CheckParam = False
                    End If
                    If CheckParam = False Then Exit For
                Next
                ' This pass covers every row, enabled or not, and checks ply against 0 to
                ' PL_TBL(0).PNo - 1. It does not stop at a failure, so several messages can
                ' appear.
                For j = 0 To DRCP.Length - 1
                    PNo = DRCP(j).ply
                    If PNo < 0 Or PNo > PL_TBL(0).PNo - 1 Then 'chinese No is changed from PNoto PNo
                        MsgBox(UpgradeUtility.ResourcesGetString(10120) & ControlChars.Lf _
                           & UpgradeUtility.ResourcesGetString(10121) & "=" & (j + 1), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                        CheckParam = False
                    ElseIf DRCP(j).flg = 1 Then
                        ' Pcnv(0).PNo holds the entry count, and the matching entries are read
                        ' from index 1 up.
                        For k = 1 To Pcnv(0).PNo 'chinese No is changed from PNoto PNo
                            If Pcnv(k).PNo = PNo Then
                                ' An L_ZOK from 61 to 120 switches the row off (flg = 0) and shows
                                ' a message, but leaves the result True. An L_ZOK of 60 or 121
                                ' keeps the row on.
                                If Pcnv(k).L_ZOK > 60 And Pcnv(k).L_ZOK < 121 Then
                                    DRCP(j).flg = 0
                                    MsgBox(UpgradeUtility.ResourcesGetString(10122) & ControlChars.Lf _
                                       & UpgradeUtility.ResourcesGetString(10121) & "=" & (j + 1), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
            Case 2
                If DRC2 Is Nothing Then Exit Function
                For j = 0 To DRC2.Length - 1
                    If DRC2(j).flg = 0 Then Continue For
                    ' Both ply values of a type 2 row must pass the range 1 to PL_TBL(0).PNo - 1.
                    ' The message labels the failing one as row-0 or row-1.
                    If Not CaseUtility.Range(DRC2(j).ply(0), 1, PL_TBL(0).PNo - 1) Then 'chinese No is changed from PNoto PNo
                        msg = New String() {CStr(j + 1) & "-" & 0}
                        MsgBox(UpgradeUtility.ResourcesGetString(20018, msg), MsgBoxStyle.OkOnly, Buf)
                        CheckParam = False
                    Else
                        If Not CaseUtility.Range(DRC2(j).ply(1), 1, PL_TBL(0).PNo - 1) Then 'chinese No is changed from PNoto PNo
                            msg = New String() {CStr(j + 1) & "-" & 1}
                            MsgBox(UpgradeUtility.ResourcesGetString(20018, msg), MsgBoxStyle.OkOnly, Buf)
                            CheckParam = False
                        ElseIf DRC2(j).ERR_Renamed = 0 Or TF_IX(DRC2(j).ERR_Renamed).flg = 0 Then
                            If DRC2(j).ERR_Renamed = 0 Then
                                msg = New String() {CStr(j + 1)}
                                MsgBox(UpgradeUtility.ResourcesGetString(20019, msg), MsgBoxStyle.OkOnly, Buf)
                            Else
                                msg = New String() {CStr(j + 1)}
                                MsgBox(UpgradeUtility.ResourcesGetString(20020, msg), MsgBoxStyle.OkOnly, Buf)
                            End If
                            CheckParam = False
                        End If
                    End If
                    If CheckParam = False Then Exit For
                Next
            Case 3
                ' Unlike types 1 and 2, there is no Nothing check on DRC3, and a failure ends only
                ' the current row's loop. The later rows are still checked.
                For j = 0 To DRC3.Length - 1
                    If DRC3(j).flg(0) = 0 Then Continue For '2004/03/17move  after If
                    jBDRC1 = 0
                    Do
                        ' With more than one layer, layer index 0 is skipped and checking starts
                        ' at 1, so flg(0) works only as the row's on switch. With LCount 2 and
                        ' flags 1,1,1,0, ErrLay(1) and ErrLay(2) are checked.
                        If jBDRC1 = 0 And ListData.LCount(j) <> 1 Then
                            jBDRC1 = 1
                        End If
                        ' A layer whose flag is off jumps straight to the increment. Indexes run
                        ' up to 3 inclusive.
                        If DRC3(j).flg(jBDRC1) = 0 Then GoTo BDRC_3
                        If DRC3(j).ErrLay(jBDRC1) = 0 Or TF_IX(DRC3(j).ErrLay(jBDRC1)).flg = 0 Then
                            If DRC3(j).ErrLay(jBDRC1) = 0 Then
                                msg = New String() {CStr(j + 1)}
                                MsgBox(UpgradeUtility.ResourcesGetString(20019, msg), MsgBoxStyle.OkOnly, Buf)
                            Else
                                MsgBox(UpgradeUtility.ResourcesGetString(1580) &
                                        "(No." & (j + 1) & ")", MsgBoxStyle.OkOnly, Buf)
                            End If
                            CheckParam = False
                            Exit Do
                        End If
BDRC_3:
                        jBDRC1 += 1
                    Loop Until jBDRC1 > 3
                Next
        End Select


        ' Each active ArDRC entry's CL must match a DRCG NO. When the search finds no match, k
        ' ends equal to noDRCG(), and the first such miss stops the check.
        For j = 0 To nArDRC - 1
            If ArDRC(j).fg = 0 Then Continue For
            For k = 0 To noDRCG() - 1
                If DRCG(k).NO = ArDRC(j).CL Then Exit For
            Next

            If k >= noDRCG() Then
                MsgBox(UpgradeUtility.ResourcesGetString(20049, CStr(ArDRC(j).CL), CStr(ArDRC(j).NO)), MsgBoxStyle.OkOnly, Buf)
                CheckParam = False
                Exit For
            End If
        Next

        With SigTbl(0)
            ' Entries 0 to SigTbl(0).col inclusive are checked. Only entries with bit &H2 set in
            ' SEL need their clr to match a DRCG NO.
            For jBDRC1 = 0 To (.col)

                If (SigTbl(jBDRC1).SEL And &H2) = 0 Then Continue For

                For k = 0 To noDRCG() - 1
                    If DRCG(k).NO = SigTbl(jBDRC1).clr Then Exit For
                Next
                If k >= noDRCG() Then
                    MsgBox(UpgradeUtility.ResourcesGetString(20021, CStr(SigTbl(jBDRC1).clr), SigTbl(jBDRC1).SIG), MsgBoxStyle.OkOnly, Buf)
                    CheckParam = False
                    Exit For
                End If
            Next
        End With
    End Function

    Private Sub PutPrmFile(Optional ByRef fp As String = "")
        Dim FILE_NAME As String
        ' An empty or omitted fp writes next to B_FILE_NAME.
        If fp = "" Then FILE_NAME = B_FILE_NAME Else FILE_NAME = fp

        Dim PFILE As String
        PFILE = FileUtility.ChangeExtention(FILE_NAME, "DRC")
        ' Each of the three files is deleted before it is written, so no stale contents remain.
        FileUtility.FileDelete(PFILE)

        FileUtility.BinaryPut(PFILE, DRCP)
        UpdFlg(1) = False
        PFILE = FileUtility.ChangeExtention(FILE_NAME, "DR2")
        FileUtility.FileDelete(PFILE)
        ' The DR2 file is written only when DRC2 has rows. Otherwise the delete above leaves no
        ' DR2 file.
        If DRC2 IsNot Nothing AndAlso DRC2.Length > 0 Then
            FileUtility.BinaryPut(PFILE, DRC2)
        End If
        UpdFlg(2) = False
        PFILE = FileUtility.ChangeExtention(FILE_NAME, "DR3")
        FileUtility.FileDelete(PFILE)
        FileUtility.BinaryPut(PFILE, DRC3)
        ' UpdFlg 1 to 3 are cleared once the files are written.
        UpdFlg(3) = False
    End Sub

    Public Sub DispMsg(ByRef NO As Short, Optional ByRef vl As Integer = 0)
        Dim st As String
        Dim LayStr As String
        st = ""
        ' The colours are reset on every call, so the red text from case 3 does not carry over to
        ' the next message. An unknown NO leaves the label empty.
        _lblPrompt_0.BackColor = Color.FromKnownColor(KnownColor.Control)
        _lblPrompt_0.ForeColor = System.Drawing.Color.Black
        SetSelCmd()
        Select Case NO
            Case 0 ' 通常
                If BDRCType = 3 Then
                    st = ""
                Else
                    st = UpgradeUtility.ResourcesGetString(2271)
                    ' For types 1 and 2 the prompt changes depending on whether GetSelNo(-1)
                    ' returns a selection.
                    If GetSelNo(-1) IsNot Nothing Then
                        st = UpgradeUtility.ResourcesGetString(2267)
                    End If
                End If
            Case 1 ' マウスカーソル移動
                st = UpgradeUtility.ResourcesGetString(1037)
            Case 2
                st = UpgradeUtility.ResourcesGetString(20016, CStr(vl))
                ' For type 3 the numbered message is replaced by one naming ListData.spnm(vl - 1),
                ' so vl is treated as one-based. The layer name is added in parentheses when Lay3
                ' is above 0.
                If BDRCType = 3 Then
                    If Lay3 > 0 Then
                        LayStr = "(" & ListData.LayName(Lay3) & ")"
                    Else
                        LayStr = ""
                    End If
                    st = UpgradeUtility.ResourcesGetString(20048, ListData.spnm(vl - 1), LayStr)

                End If
            Case 3 ' エラ−
                _lblPrompt_0.BackColor = Color.FromKnownColor(KnownColor.Control)
                _lblPrompt_0.ForeColor = System.Drawing.Color.Red
                st = UpgradeUtility.ResourcesGetString(1566) & UpgradeUtility.ResourcesGetString(11429)
            Case 4 '実行待ち
                ' A vl of 0 picks one waiting message, and any other value picks the other.
                If vl = 0 Then
                    st = UpgradeUtility.ResourcesGetString(1567)
                Else
                    st = UpgradeUtility.ResourcesGetString(4389)
                End If
            Case 5 '同期するレイヤーの選択
                st = UpgradeUtility.ResourcesGetString(8703)
        End Select

        _lblPrompt_0.Text = st
    End Sub

#End Region

#Region "Dispクラス用"
    ''' <summary>
    ''' Updates the result cell of DRCP row id2 on row id1 of panel 0, using the rsltyp(1) slot. Row
    ''' controls start at child index 1 and the cell is child 10. An id2 of -1 blanks and disables
    ''' the cell. inhibit stays True throughout the update, including the DoEvents pump.
    ''' </summary>
    Private Sub DispDRC_Item(ByRef id1 As Short, ByRef id2 As Short)
        inhibit = True
        Dim c As System.Windows.Forms.Control

        Dim CS As String
        Dim ck As Boolean
        CS = ""
        If id2 = -1 Then
            ck = False
        Else
            ck = True
        End If

        c = GetGDTPanel(0).Controls(id1 + 1).Controls(10)
        If id2 <> -1 Then
            Select Case DRCP(id2).exe(rsltyp(1))
                Case -1
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    CS = UpgradeUtility.ResourcesGetString(4974)
                Case 0
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(nercol)
                    CS = UpgradeUtility.ResourcesGetString(6868)
                ' Other counts use errcol and the absolute value. Str gives a leading space, so -3
                ' becomes " 3" followed by the suffix string that marks negative counts.
                Case Else
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(errcol)
                    CS = Str(System.Math.Abs(DRCP(id2).exe(rsltyp(1))))
                    If DRCP(id2).exe(rsltyp(1)) < 0 Then CS = CS & UpgradeUtility.ResourcesGetString(5985)
            End Select
        End If
        c.Text = CS
        c.Enabled = ck
        System.Windows.Forms.Application.DoEvents()
        inhibit = False
    End Sub
    ''' <summary>
    ''' Does the same as DispDRC_Item for DRC2 rows: panel 1, child 11 and the rsltyp(2) slot.
    ''' </summary>
    Private Sub DispDRC_Item2(ByRef id1 As Short, ByRef id2 As Short)
        inhibit = True
        Dim c As System.Windows.Forms.Control

        Dim CS As String
        Dim ck As Boolean
        CS = ""
        If id2 = -1 Then
            ck = False
        Else
            ck = True
        End If

        c = GetGDTPanel(1).Controls(id1 + 1).Controls(11)
        If id2 <> -1 Then
            Select Case DRC2(id2).exe(rsltyp(2))
                Case -1
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    CS = UpgradeUtility.ResourcesGetString(4974)
                Case 0
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(nercol)
                    CS = UpgradeUtility.ResourcesGetString(6868)
                Case Else
                    c.ForeColor = System.Drawing.ColorTranslator.FromOle(errcol)
                    CS = Str(System.Math.Abs(DRC2(id2).exe(rsltyp(2))))
                    If DRC2(id2).exe(rsltyp(2)) < 0 Then CS = CS & UpgradeUtility.ResourcesGetString(5985)
            End Select
        End If
        c.Text = CS
        c.Enabled = ck
        System.Windows.Forms.Application.DoEvents()
        inhibit = False
    End Sub
#End Region
End Class
