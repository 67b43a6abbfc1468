' Runs the enabled design-rule checks from this dialog and shows their results. cmdExec_Click
' builds a signal table from the selected signals, then runs each flagged DRCP check through
' ExecDRC, with an ExecINH pass when its stk bits ask for one, and then each flagged DRC3 layer
' through ExecDRC3. Each count goes through Check and SetEN into fb, and SetDRCPData or
' SetDRC3Data stores it. Those writers call cmdResult_Click first when result display is on, and
' they set UpdFlg. rsltyp, DPP(0), ErrPos, DREED/DREPD, Lay3 and pgs_total are shared state across
' these members.
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic

Imports Common
Imports Common.PTN_DEF
Imports Common.CmnDefNC
Imports Common.UpgradeUtility
Imports Common.StringUtility

Imports DataSetLibrary
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Imports Common.DrcModule
Imports Common.Declare_Nclstd
Imports Common.Structures

Imports System.Collections.Generic

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

#Const PH420 = True


    ''' <summary>
    ''' Fills parameter record DPP(0) and the per-layer flags L1/L2, runs the background check, then
    ''' turns the reported error pairs into ErrPos entries keyed by id. F gets 0 on a non-negative
    ''' run result, otherwise the negative result. The return is the negated result while
    ''' DPP(0).R(10) still holds the 1000000 cap set below, otherwise the result itself.
    ''' </summary>
    Private Function ExecINH(ByRef id As Short, ByVal NO As Short, ByRef stk As Short(), ByRef tp As Short, ByRef F As Integer, ByVal ly As Short) As Integer
        Dim Lmt As Single
        Dim CPC As Short
        Dim prg As Integer
        Dim DL(35, 10) As Single, DC(35, 10) As Short
        Dim cl As Integer

        Dim AreaTb() As VecTbl = {}             '対象エリアテーブル
        Dim SigTb() As RecTbl = {}               '信号(配線)テーブル

        ' Maps tp 0 to 4 onto clrChkINH indexes; tp 9 is handled separately and never reads this
        ' array.
        Dim cd() As Short = {0, 6, 9, 2, 4}
        Dim xy As XY00

        ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)

        ' cl stops at the first layer entry whose flg is 1; that entry's corners become R(0) to
        ' R(3).
        For cl = 1 To errcol
            If TF_IX(cl).flg = 1 Then
                Exit For
            End If
        Next
        '種別が' '芯線有'、' '先端有' ならinh対象図形指定


        'パラメータ設定
        With DPP(0)
            .R(0) = TF_IX(cl).x1
            .R(1) = TF_IX(cl).y1
            .R(2) = TF_IX(cl).x2
            .R(3) = TF_IX(cl).y2
            .R(4) = NO
            .R(5) = NO

            .R(6) = stk(0)
            .R(7) = stk(1)

            ' Width checks (tp 4) get check kind 1 and default colour 3; every other tp gets kind
            ' 2 and colour 1.
            If tp = 4 Then
                .R(8) = 1       'チェック種別＝幅
            Else
                .R(8) = 2
            End If

            .R(9) = 1       'チェック測定条件
            .R(10) = 1000000 '最大エラー数
            If tp = 4 Then
                .R(11) = 3       'デフォルトエラー色
            Else
                .R(11) = 1       'デフォルトエラー色
            End If
            .R(12) = 0      '休止属性（信号番号）
            ' tp 3 keeps the plane number as check number; other types are offset by 100, e.g. tp
            ' 9 gives 109.
            If tp = 3 Then
                .R(13) = NO     'チェック番号
            Else
                .R(13) = tp + 100     'チェック番号
            End If
        End With

        For cl = 1 To errcol

            Lmt = TF_IX(cl).L_ZOK
            CPC = TF_IX(cl).PNo

            ' Both flags are cleared first, so a layer matching no rule below stays out of both
            ' sides of the check.
            DPP(0).L1(cl) = 0
            DPP(0).L2(cl) = 0

            ' Select Case takes the first match, so if PL_TBL(0).PNo - 1 equals 1 the Case 1 rules
            ' win. The Case Else block only has rules for tp 1.
            Select Case NO
                Case 1
                    Select Case tp
                        Case 0
                            '芯線有のチェック
                            If Lmt = 7 Or Lmt = 30 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If Lmt = 9 Then '芯線(ＳＩＧ)
                                DPP(0).L2(cl) = 1
                            End If
                        Case 1
                            '先端
                            If Lmt = 6 Or Lmt = 27 Or Lmt = 29 Then
                                DPP(0).L1(cl) = 1
                            End If
                            ' Example: NO = 1, tp = 1, a layer with L_ZOK 2 and PNo 1 gets L2 = 1;
                            ' the same layer with PNo 2 does not.
                            If CPC = NO And (Lmt = 2 Or (Lmt >= 121 And Lmt <= 140)) Then
                                DPP(0).L2(cl) = 1
                            End If
                        Case 2
                            '先端属性
                            If Lmt = 8 Or Lmt = 26 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If CPC = NO And (Lmt = 2 Or (Lmt >= 121 And Lmt <= 140)) Then
                                DPP(0).L2(cl) = 1
                            End If
                        Case 3
                            '芯線ランド
                            If Lmt = 10 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If Lmt = 9 Then '芯線(ＳＩＧ)
                                DPP(0).L2(cl) = 1
                            End If
                        Case 4
                            '幅
                            If Lmt = 9 Then
                                DPP(0).L1(cl) = 1
                                DPP(0).L2(cl) = 1
                            End If
                    End Select
                Case PL_TBL(0).PNo - 1
                    Select Case tp
                        Case 0 '芯線有
                            If Lmt = 17 Or Lmt = 30 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If Lmt = 19 Then '芯線(ＳＩＧ)
                                DPP(0).L2(cl) = 1
                            End If
                        Case 1 '先端
                            If Lmt = 16 Or Lmt = 27 Or Lmt = 29 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If CPC = NO And (Lmt = 12 Or (Lmt >= 121 And Lmt <= 140)) Then
                                DPP(0).L2(cl) = 1
                            End If
                        Case 2 '先端属性
                            If Lmt = 18 Or Lmt = 26 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If CPC = NO And (Lmt = 12 Or (Lmt >= 121 And Lmt <= 140)) Then
                                DPP(0).L2(cl) = 1
                            End If
                        Case 3 '芯線ランド
                            If Lmt = 20 Then
                                DPP(0).L1(cl) = 1
                            End If
                            If Lmt = 19 Then '芯線(ＳＩＧ)
                                DPP(0).L2(cl) = 1
                            End If
                        Case 4 '幅
                            If Lmt = 19 Then
                                DPP(0).L1(cl) = 1
                                DPP(0).L2(cl) = 1
                            End If
                    End Select
                Case Else
                    Select Case tp
                        Case 1 '先端
                            If Lmt = 28 Or Lmt = 29 Then
                                DPP(0).L1(cl) = 1
                            End If
                            ' And binds tighter than Or here, so the test is CPC = NO and L_ZOK in
                            ' 31 to 60 or in 121 to 140.
                            If CPC = NO And (Lmt >= 31 And Lmt <= 60 Or (Lmt >= 121 And Lmt <= 140)) Then
                                DPP(0).L2(cl) = 1
                            End If
                    End Select
            End Select
        Next

        '-------------------------------------------------------------
        '・テスト用にスタックを0時見立てにして実行（溝部配線）
        If tp = 9 Then
            Lmt = 0
        Else
            Lmt = clrChkINH(cd(tp))
        End If
        ' Only column 0 of the 36 gap and code rows is set; the other columns stay zero.
        For cl = 0 To 35
            DL(cl, 0) = Lmt
            DC(cl, 0) = 0
        Next

        ' The gap table, code table and the empty area and signal tables are handed over in these
        ' fields before bgStart reads them.
        _gap1 = DL
        _dcd1 = DC
        _area1 = AreaTb
        _sig1 = SigTb
        prg = bgStart(CShort(0))
        ' Both result buffers are sized to the R(10) error cap before DRCCHK_FREE fills them and
        ' returns the entry count.
        ReDim_UTILITY.DoReDim(DREED, CInt(DPP(0).R(10)), False)
        ReDim_UTILITY.DoReDim(DREPD, CInt(DPP(0).R(10)), False)
        'DRC実行
        DRCPD = Declare_Nclstd.DRCCHK_FREE(DREED, DREPD)
        ReDim Preserve DREPD(DRCPD - 1)

        If prg >= 0 Then
            F = 0
        Else
            F = prg
        End If
        ' Errors are stored for layer ly while DREED is still filled, either when the run found
        ' errors or when SEL_SP(0) is set.
        If prg > 0 Or SEL_SP(0) > 0 Then
            TFDT_BDRCERR_set(DREED, DPP(0).R(10), ly)
        End If
        DREED = Nothing
        ' Only the first half of the returned entries are turned into ErrPos records below.
        DRCPD /= 2

        For cl = 0 To DRCPD - 1
            ' Coordinates are divided by 100000 into the XY00 pair.
            xy.x1 = DREPD(cl).cx(0) / 100000.0#
            xy.y1 = DREPD(cl).cy(0) / 100000.0#
            xy.x2 = DREPD(cl).cx(1) / 100000.0#
            xy.y2 = DREPD(cl).cy(1) / 100000.0#
            ' Keys count down from 99999: id 3 gives "103099999" for entry 0 and "103099998" for
            ' entry 1.
            ErrPos("1" & Format(id, "00") & "0" & Format(99999 - cl, "00000")) = xy
        Next
        DREPD = Nothing

        If (DPP(0).R(10)) = 1000000 Then
            Return -prg
        End If
        Return prg

    End Function

    ''' <summary>
    ''' When result display is on (rsltyp(3) = 1), cmdResult_Click is called first, so the write
    ''' lands on the other rsltyp column. A changed value is stored for layer Lay and raises
    ''' UpdFlg(3).
    ''' </summary>
    Private Sub SetDRC3Data(ByVal NO As Short, ByVal vl As Object, ByVal Lay As Byte)

        If rsltyp(3) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())
        If DRC3(NO).exe(rsltyp(3), Lay) <> vl Then
            ' Values of 32767 and above cannot fit a Short, so they are stored as -30000 instead.
            If vl >= 32767 Then
                vl = -30000
            End If
            DRC3(NO).exe(rsltyp(3), Lay) = CShort(vl)
            UpdFlg(3) = True
        End If

    End Sub

    '----- 初期設定値の書き込み(角度，溝長，溝部配線) 
    Private Sub SetDRC2Data(ByVal NO As Short, ByVal vl As Object, Optional ByVal ix As Short = 0, Optional ByVal id As Short = 0)

        ' Same order as SetDRC3Data: leave result display first, then write only a changed value
        ' and raise UpdFlg(2).
        If rsltyp(2) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())
        If DRC2(NO).exe(rsltyp(2)) <> vl Then
            DRC2(NO).exe(rsltyp(2)) = CShort(vl)
            UpdFlg(2) = True
        End If

    End Sub

    '----- 初期設定値の書き込み(ＧＩＶＨ溝チェック(表面/裏面)
    Private Sub SetDRCPData(ByVal NO As Short, ByVal vl As Short, Optional ByVal id As Short = 0)

        ' Leaves result display if it is on, then stores a changed value and raises UpdFlg(1).
        If rsltyp(1) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())
        If DRCP(NO).exe(rsltyp(1)) <> vl Then
            DRCP(NO).exe(rsltyp(1)) = vl
            UpdFlg(1) = True
        End If

    End Sub


    ''' <summary>
    ''' Runs all enabled checks in order: DRCP items (with optional INH passes), then DRC3 layers.
    ''' It keeps pgs_total in step and finally re-enables the controls and redraws the work view.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        ' Static, so it keeps its value between clicks; with bgWorker.IsBusy it turns a second
        ' click during a run into a cancel request.
        Static ExecNow As Boolean = False
#If PH420 Then
        Dim swno(1) As Short
#End If
        Dim ID(64) As Short, ERRCNT As Integer
        Dim ERR_Renamed As Short                'エラー№
        Dim i As Integer
        Dim j As Integer
        Dim gp As String
        Dim fg As Boolean
        Dim fb As Short
        Dim typ As Short
        Dim j2 As Integer
        Dim clr As Integer
        Dim k As Integer
        Dim exist As Short
        Dim SigTbA() As SigClr = {}             '信号設定テーブル

        Dim SigTb() As PRecTbl = {}             '画面表示用信号(配線)テーブル

        If CheckParam() = False Then Exit Sub

        '多重起動の禁止
        If bgWorker.IsBusy Or ExecNow = True Then
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcPgs_Cancel()
            Exit Sub
        End If
        Exec_ChangeEnabled(False)
        ExecNow = True

        gp = ResourcesGetString(2228)
        fg = False
        ' fb stays -1 until some check runs; each check then resets it to 0 before SetEN adds its
        ' result.
        fb = -1

        '信号設定取得
        ReDim SigTb(0)
        With SigTb(0)
            .clr = 0
        End With
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        elayInit()
        Me.pgs_total.Minimum = 0
        Me.pgs_total.Maximum = 0
        Me.pgs_total.Value = 0
        Me.GetGDRCTab.UpdateSet()
        work_dw.Enabled = False
        ErrPos.Clear()
        exist = 0
        ' First pass only counts the enabled DRCP checks for the progress maximum and registers
        ' their error layers.
        For NO = 0 To prno(1) - 1
            If DRCP(NO).flg <> 0 Then
                elaySet(DRCP(NO).ERR_Renamed)
                Me.pgs_total.Maximum += 1
                exist = 1
            End If
        Next

        If exist <> 0 Then
            '----- 対象信号を作成
            j = 0
            ReDim_UTILITY.DoReDim(SigTbA, SigTbl(0).col, False)

            For i = 1 To SigTbl(0).col
                ' Bit 2 of SEL marks a signal as chosen; its conduction is recomputed and stored
                ' back into the board's signal before its rpt is copied.
                If (SigTbl(i).SEL And 2) <> 0 Then
                    SigTbA(j).inx = i
                    Call PutStr(SigTbl(i).SIG, SigTbA(j).SIG)
                    SigTbA(j).clr = SigTbl(i).clr
                    j += 1
                    Call GetConduction(SigTbl(i).sid, 0)
                    DataSetLibrary.DataSet.ActiveBoardFile.Signal.SetCNT(i, crctb)
                    DataSetLibrary.DataSet.ActiveBoardFile.Signal.RedimRpt(i, crctb, False)
                    DataSetLibrary.DataSet.ActiveBoardFile.Signal.SetRpt(i, rctb)

                End If
            Next

            If j > 1 Then
                Call COM_SCLSORT(SigTbA, j)
            End If
            clr = -1
            ' Each sorted signal gets its own new group, because typ is always one past the
            ' current count. Its rpt entries are appended after the k entries already there, which
            ' is 0 for a new group.
            For i = 0 To j - 1
                clr = SigTbA(i).clr
                typ = SigTb(0).clr + 1
                ReDim Preserve SigTb(typ)
                SigTb(typ).clr = clr
                SigTb(typ).CNT = 0
                ReDim SigTb(typ).rpt(0)
                SigTb(0).clr = typ
                k = SigTb(SigTb(0).clr).CNT
                SigTb(SigTb(0).clr).CNT += SigTbl(SigTbA(i).inx).CNT
                ReDim Preserve SigTb(SigTb(0).clr).rpt(SigTb(SigTb(0).clr).CNT)
                For j2 = 0 To SigTbl(SigTbA(i).inx).CNT - 1
                    SigTb(SigTb(0).clr).rpt(k + j2) = SigTbl(SigTbA(i).inx).rpt(j2)
                Next
            Next


            ' Groups are joined into SigTb(0).rpt in group order. Example: groups with CNT 3 and 2
            ' fill entries 0 to 2 and then 3 to 4, and SigTb(0).CNT becomes 5.
            k = 0
            For clr = 1 To SigTb(0).clr
                j = k
                k = k + SigTb(clr).CNT
                ReDim Preserve SigTb(0).rpt(k)
                For j2 = 0 To SigTb(clr).CNT - 1
                    SigTb(0).rpt(j + j2) = SigTb(clr).rpt(j2)
                Next
            Next
            SigTb(0).CNT = k
        End If

        '-------------------------------------------------------------
        For NO = 0 To prno(1) - 1
            If DRCP(NO).flg <> 0 Then
                ERR_Renamed = DRCP(NO).ERR_Renamed
                elaySel(ERR_Renamed)
                fb = 0
                j = 0
                DispMsg(2, NO + 1)
                Application.DoEvents()
                ' typ is a bit set: &H400 asks for detail, and debug mode adds Debug_DRC times 16,
                ' or 1. In debug mode only the first enabled check runs.
                If Debug_DRCDetail = True Then
                    typ = &H400S
                Else
                    typ = 0
                End If
                If Debug_DRCMode = True Then
                    If Debug_DRC <> 0 Then
                        typ += Debug_DRC * &H10S
                    Else
                        typ += 1
                    End If
                    ERRCNT = ExecDRC(NO, j, SigTb, typ)
                    Exit For
                Else
                    ERRCNT = ExecDRC(NO, j, SigTb, typ)
                End If
                elayClrSel()
                ' When Check returns False the remaining DRCP checks are skipped, but the DRC3
                ' loop still runs.
                If Check(ERRCNT, fg, j, gp) = False Then Exit For

                If ERRCNT <> 0 Then
                    ' A -1 in elayBgn marks that error layer as holding results.
                    elayBgn(DRCP(NO).ERR_Renamed) = -1
                End If
                Call SetEN(ERRCNT, fb)

                ' Stack bits 1 or 4 add an INH pass with tp 9, using the item's ply as plane and
                ' its stk for both stack entries.
                If (DRCP(NO).stk And 5) <> 0 Then
                    ERR_Renamed = DRCP(NO).ERR_Renamed
                    elaySel(ERR_Renamed)
                    swno(0) = DRCP(NO).stk
                    swno(1) = DRCP(NO).stk
                    ERRCNT = ExecINH(NO, DRCP(NO).ply, swno, 9, j, DRCP(NO).ERR_Renamed)
                    elayClrSel()
                    If Check(ERRCNT, fg, j, gp) = False Then Exit For

                    If ERRCNT <> 0 Then
                        elayBgn(DRCP(NO).ERR_Renamed) = -1
                    End If

                    ' Positive INH counts are halved before they are added to fb; negative codes
                    ' pass through unchanged.
                    If ERRCNT > 0 Then
                        ERRCNT /= 2
                    End If
                    Call SetEN(ERRCNT, fb)

                End If
                Call SetDRCPData(NO, fb)
                Call DispDRC_Item(NO, NO)
                Me.pgs_total.Value += 1
            End If
        Next

        ' Error layers of every DRC3 item are registered, enabled or not.
        For NO = 0 To prno(3) - 1
            For i = 0 To 3
                elaySet(DRC3(NO).ErrLay(i))
            Next
        Next

        ' Counting pass, which must skip exactly what the run pass below skips so that Value
        ' reaches Maximum. Layer 0 is skipped when the item's layer count is not 1 and any of
        ' layers 1 to 3 is flagged.
        For NO = 0 To prno(3) - 1
            If DRC3(NO).flg(0) = 0 Then GoTo NEXT3
            For i = 0 To 3
                If i = 0 And ListData.LCount(NO) <> 1 Then
                    If DRC3(NO).flg(1) Or DRC3(NO).flg(2) Or DRC3(NO).flg(3) Then
                        ' Raising i moves this round to layer 1, and Next then continues from 2.
                        i += 1
                    End If
                End If
                If DRC3(NO).flg(i) <> 1 Then GoTo NEXT32
                Me.pgs_total.Maximum += 1
NEXT32:
            Next i
NEXT3:
        Next NO
        For NO = 0 To prno(3) - 1
            If DRC3(NO).flg(0) = 0 Then GoTo NEXT4
            For i = 0 To 3
                If i = 0 And ListData.LCount(NO) <> 1 Then
                    If DRC3(NO).flg(1) Or DRC3(NO).flg(2) Or DRC3(NO).flg(3) Then
                        i += 1
                    End If
                End If
                If DRC3(NO).flg(i) <> 1 Then GoTo NEXT42
                elaySel(DRC3(NO).ErrLay(i))
                ' Lay3 is read by DispMsg for the layer name in the progress text.
                Lay3 = CByte(i)
                fb = 0
                DispMsg(2, NO + 1)
                Application.DoEvents()
                ERRCNT = ExecDRC3(NO, j)
                elayClrSel()
                ' A False from Check abandons the remaining DRC3 checks and goes straight to the
                ' final display.
                If Check(ERRCNT, fg, j, gp) = False Then GoTo GUIDRAW
                If ERRCNT <> 0 Then
                    elayBgn(DRC3(NO).ErrLay(i)) = -1
                End If

                Call SetEN(ERRCNT, fb)
                Call SetDRC3Data(NO, fb, CByte(i))
                Me.pgs_total.Value += 1
NEXT42:
            Next
NEXT4:
        Next NO
GUIDRAW:
        DispDRC_Item3()
        Me.lbl_total.Text = CStr(pgs_total.Value) & "/" & CStr(pgs_total.Maximum)
        Call Beep()
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Any fb other than -1 is cleared to 0, so message 4 picks text 1567; fb -1, with no check
        ' run, picks text 4389.
        If fb <> -1 Then fb = 0
        If fg Then
            Call DispMsg(3)
        Else
            Call DispMsg(4, fb)
        End If
        Exec_ChangeEnabled(True)
        ExecNow = False
        work_dw.Enabled = True
        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(1, True)
    End Sub


    ''' <summary>
    ''' Toggles result display for the current BDRCType between its two rsltyp states. It redraws
    ''' that type's items and sets the button caption from the new state.
    ''' </summary>
    Private Sub cmdResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResult.Click


        rsltyp(BDRCType) = rsltyp(BDRCType) Xor 1S
        Select Case BDRCType
            Case 1
                ' Type 1 and type 2 pass different title and label indexes from the panel's header
                ' row.
                Call DispDRC_Result(-1, 10, 10)
            Case 2
                Call DispDRC_Result(-1, 8, 11)
            Case 3

                Call DispDRC_Result3()
        End Select
        If rsltyp(BDRCType) = 0 Then
            cmdResult.Text = ResourcesGetString(3730)
        Else
            cmdResult.Text = ResourcesGetString(2923)
        End If

    End Sub

    ''' <summary>
    ''' layer is forced to 1 whatever is passed, so the title follows rsltyp(2) and every row is
    ''' drawn by DispDRC_Item2. Control 0 is the header row and rows from 1 on are items, stopping
    ''' at prno(1).
    ''' </summary>
    Private Sub DispDRC_Result(ByVal layer As Integer, ByVal titleNo As Integer, ByVal lblNo As Integer)

        layer = 1
        With Me.GetGDTPanel
            With .Controls.Item(0).Controls.Item(titleNo)
                If rsltyp(layer + 1) = 0 Then
                    .Text = ResourcesGetString(5515)
                Else
                    .Text = ResourcesGetString(3731)
                End If
            End With
            For no = 0 To Me.GetGDTPanel.Controls.Count - 2
                With .Controls.Item(no + 1).Controls.Item(lblNo)
                    If no >= prno(1) Then Exit For
                    DispDRC_Item_Sel(no, no, layer)
                End With
            Next
        End With

    End Sub

    ''' <summary>
    ''' Layer 0 draws through DispDRC_Item and layer 1 through DispDRC_Item2; any other value draws
    ''' nothing.
    ''' </summary>
    Private Sub DispDRC_Item_Sel(ByVal id1 As Integer, ByVal id2 As Integer, ByVal layer As Integer)
        If layer = 0 Then
            Call DispDRC_Item(id1, id2)
        ElseIf layer = 1 Then
            DispDRC_Item2(id1, id2)
        End If
    End Sub

    ''' <summary>
    ''' Sets header control 4's caption from rsltyp(3), then redraws every DRC3 item.
    ''' </summary>
    Private Sub DispDRC_Result3()
        Dim layer As Integer

        layer = 1

        With Me.GetGDTPanel
            With .Controls.Item(0).Controls.Item(4)
                If rsltyp(3) = 0 Then
                    .Text = ResourcesGetString(5515)
                Else
                    .Text = ResourcesGetString(3731)
                End If
            End With
            Call DispDRC_Item3()
        End With

    End Sub
#Const MsgTelop = True
    ''' <summary>
    ''' Each call first resets the prompt label to black on the control colour and refreshes the
    ''' command selection, so only case 3 shows red.
    ''' </summary>
    Public Overloads Sub DispMsg(ByRef NO As Short, Optional ByRef vl As Integer = 0)

        Dim MSG As String

        MSG = ""
        _lblPrompt_0.BackColor = Color.FromKnownColor(KnownColor.Control)
        _lblPrompt_0.ForeColor = Color.Black
        SetSelCmd()
        Select Case NO
            Case 0
                If BDRCType = 3 Then
                    MSG = ""
                Else
                    MSG = ResourcesGetString(2271)
                    If GetGDRCTab Is Nothing Then
                        MSG = ResourcesGetString(2267)
                    End If
                End If
            Case 1
                MSG = ResourcesGetString(1037)
            Case 2
                ' vl is a 1-based item number. For type 3 it indexes spnm from 0, and the layer
                ' name is added only when Lay3 is above 0.
                MSG = ResourcesGetString(20016, vl)
                If BDRCType = 3 Then
                    Dim lstr As String
                    If Lay3 > 0 Then lstr = "(" & ListData.LayName(Lay3) & ")" Else lstr = ""
                    MSG = ResourcesGetString(20048, ListData.spnm(vl - 1), lstr)
                End If
            Case 3
                _lblPrompt_0.BackColor = Color.FromKnownColor(KnownColor.Control)
                _lblPrompt_0.ForeColor = Color.Red
                MSG = ResourcesGetString(1566) + ResourcesGetString(11429)
            Case 4
                If vl = 0 Then
                    MSG = ResourcesGetString(1567)
                Else
                    MSG = ResourcesGetString(4389)
                End If
#If MsgTelop Then
            ' Case 5 exists only when MsgTelop is defined; otherwise NO 5 leaves the prompt empty.
            Case 5
                MSG = ResourcesGetString(8703)
#End If
        End Select
        _lblPrompt_0.Text = MSG
    End Sub

End Class
