' Runs the design rule checks selected on the form and shows their results. cmdExec_Click picks
' one of three check families by BDRCType and runs ExecDRC, ExecDRC2 or ExecDRC3 once for each
' enabled rule entry; ExecINH adds a fixed inhibit pass for DRCP entries. Each result passes
' through Check and SetEN into a per-rule count that SetDRCPData, SetDRC2Data or SetDRC3Data
' stores in FILE_LYOUT. cmdResult_Click toggles rsltyp between a signal view and an EXG# view and
' redraws the rows. The Set*Data helpers reset that toggle through the click handler before
' writing, and set UpdFlg so the change is seen.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class formDRC
    Inherits System.Windows.Forms.Form

#Region "メソッド"

#Region "固定INHチェック実行"

    ''' <summary>
    ''' Fills the shared parameter record DPP(0) and the gap, code, area and signal tables, then
    ''' runs bgStart(0), collects the error pairs it reports into ErrPos and returns a signed
    ''' status. The sign depends on whether DPP(0).R(10) still equals ErrBuf when the check ends:
    ''' equal gives -SX, different gives SX. F receives SX only when SX is negative and 0 otherwise.
    ''' cmdExec_Click always calls it with tp = 9.
    ''' </summary>
    Private Function ExecINH( _
                                ByRef id As Short, _
                                ByVal NO As Short, _
                                ByRef stk() As Short, _
                                ByRef tp As Short, _
                                ByRef F As Integer, _
                                ByVal ly As Short _
                              ) As Integer

        Dim d1 As Single
        Dim OLDV(,) As Single
        Dim CHKCS(,) As Short

        Dim Ldt(-1) As VecTbl_MODULE.VecTbl
        Dim sig(-1) As RecTbl

        Dim coln() As Short
        Dim i As Short
        Dim pn As Short
        Dim pno As Short

        Dim xy As Structures_MODULE.XY00
        Dim SX As Integer

        '画面内容を現在レイヤのデータにセット
        '戻る場合は退避している内容をセット

        ReDim coln(4)

        ' Gap and code tables are 36 by 11; only column 0 of each row is filled below. DREED is
        ' sized to the error buffer capacity before the check.
        ReDim OLDV(35, 10), CHKCS(35, 10)
        ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)

        ' coln maps tp 0 to 4 to the column that clrChkINH reads, so it is read only for tp 0 to 4
        ' and tp = 9 skips it further down.
        coln(0) = 0 '固定INHチェック
        coln(1) = 6
        coln(2) = 9 'EXT基板辺チェック
        coln(3) = 2
        coln(4) = 4

        ' Finds the first TF_IX entry whose flg is 1; its rectangle becomes the check area in R(0)
        ' to R(3).
        For i = 1 To 255
            If BoadFileModule.TF_IX(i).flg = 1 Then Exit For
        Next

        ' Fields of the parameter record as set here: R(4) and R(5) get the layer number NO, R(6)
        ' and R(7) the two stk values, and R(10) the error buffer capacity, which is later read
        ' back as the output size.
        With DPP(0)
            .R(0) = BoadFileModule.TF_IX(i).x1
            .R(1) = BoadFileModule.TF_IX(i).y1
            .R(2) = BoadFileModule.TF_IX(i).x2
            .R(3) = BoadFileModule.TF_IX(i).y2
            .R(4) = NO
            .R(5) = NO
            .R(6) = stk(0)
            .R(7) = stk(1)

            ' tp = 4 is the only value that gives R(8) = 1 and R(11) = 3; every other tp gives 2
            ' and 1.
            If tp = 4 Then
                .R(8) = 1
            Else
                .R(8) = 2
            End If

            .R(9) = 1

            .R(10) = ErrBuf

            If tp = 4 Then
                .R(11) = 3
            Else
                .R(11) = 1
            End If

            .R(12) = 0

            ' R(13) carries NO for tp = 3 and tp + 100 otherwise, so with tp = 9 it is 109.
            If tp = 3 Then
                .R(13) = NO
            Else
                .R(13) = tp + 100
            End If

            ' L1 and L2 are per-attribute selection flags for TF_IX entries 1 to 255 and are
            ' cleared before each test, so anything not matched stays 0. They are chosen from the
            ' entry's L_ZOK attribute (pn) and, for some cases, from whether its PNo equals NO.
            For i = 1 To 255
                pn = BoadFileModule.TF_IX(i).L_ZOK
                pno = BoadFileModule.TF_IX(i).PNo
                .L1(i) = 0
                .L2(i) = 0

                ' NO = 1 and NO = PL_TBL(0).PNo - 1 each have their own attribute sets, which
                ' differ by 10 (7/9 against 17/19 and so on). No tp branch exists for 9, so the
                ' call from cmdExec_Click leaves every flag at 0.
                Select Case NO
                    Case 1
                        Select Case tp
                            Case 0
                                If pn = 7 Or pn = 30 Then
                                    .L1(i) = 1
                                End If

                                If pn = 9 Then
                                    .L2(i) = 1
                                End If

                            Case 1
                                If pn = 6 Or pn = 27 Or pn = 29 Then
                                    .L1(i) = 1
                                End If

                                If pno = NO And (pn = 2 Or (121 <= pn And pn <= 140)) Then
                                    .L2(i) = 1
                                End If

                            Case 2
                                If pn = 8 Or pn = 26 Then
                                    .L1(i) = 1
                                End If

                                If pno = NO And (pn = 2 Or (121 <= pn And pn <= 140)) Then
                                    .L2(i) = 1
                                End If

                            Case 3
                                If pn = 10 Then
                                    .L1(i) = 1
                                End If

                                If pn = 9 Then
                                    .L2(i) = 1
                                End If

                            Case 4
                                If pn = 9 Then
                                    .L1(i) = 1
                                    .L2(i) = 1
                                End If

                        End Select

                    Case BoadFileModule.PL_TBL(0).PNo - 1

                        Select Case tp
                            Case 0
                                If pn = 17 Or pn = 30 Then
                                    .L1(i) = 1
                                End If

                                If pn = 19 Then
                                    .L2(i) = 1
                                End If

                            Case 1
                                If pn = 16 Or pn = 27 Or pn = 29 Then
                                    .L1(i) = 1
                                End If

                                If pno = NO And (pn = 12 Or (121 <= pn And pn <= 140)) Then
                                    .L2(i) = 1
                                End If

                            Case 2
                                If pn = 18 Or pn = 26 Then
                                    .L1(i) = 1
                                End If

                                If pno = NO And (pn = 12 Or (121 <= pn And pn <= 140)) Then
                                    .L2(i) = 1
                                End If

                            Case 3
                                If pn = 20 Then
                                    .L1(i) = 1
                                End If

                                If pn = 19 Then
                                    .L2(i) = 1
                                End If

                            Case 4
                                If pn = 19 Then
                                    .L1(i) = 1
                                    .L2(i) = 1
                                End If

                        End Select

                    ' Any other layer number sets flags only for tp = 1: L1 for attributes 28 and
                    ' 29, and L2 for attributes 31 to 60 or 121 to 140 on the same PNo.
                    Case Else

                        Select Case tp
                            Case 1
                                If pn = 28 Or pn = 29 Then
                                    .L1(i) = 1
                                End If

                                If pno = NO And ((31 <= pn And pn <= 60) Or (121 <= pn And pn <= 140)) Then
                                    .L2(i) = 1
                                End If

                        End Select

                End Select

            Next

        End With

        ' The clearance for tp = 9 is 0; otherwise it is read from the column that coln selects.
        If tp = 9 Then
            d1 = 0
        Else
            d1 = clrChkINH(coln(tp))
        End If

        ' Each of the 36 rows gets the same clearance in column 0 and a zero code.
        For i = 0 To 35
            OLDV(i, 0) = d1
            CHKCS(i, 0) = 0
        Next

        ' The check reads its inputs from these shared fields. Area and signal tables are passed
        ' empty.
        _gap1 = OLDV
        _dcd1 = CHKCS

        _area1 = Ldt
        _sig1 = sig

        SX = bgStart(0)

        'エラー出力
        ReDim_UTILITY.DoReDim(DREED, CInt(DPP(0).R(10)), False)
        ' Both output arrays are resized to the capacity the check left in R(10) before
        ' DRCCHK_FREE copies and counts the results.
        ReDim_UTILITY.DoReDim(DREPD, CInt(DPP(0).R(10)), False)

        ' DRCPD is the count of points returned; DREPD is trimmed to that count.
        DRCPD = DRCCHK_FREE(DREED, DREPD)

        ReDim Preserve DREPD(DRCPD - 1)

        If SX < 0 Then
            F = SX
        Else
            F = 0
        End If


        ' Errors are written back to layer ly when the check reported some (SX > 0) or when
        ' SEL_SP(0) is set.
        If SX > 0 Or SEL_SP(0) > 0 Then
            TFDT_BDRCERR_set(DREED, DPP(0).R(10), ly)
        End If

        DREED = Nothing


        ' Points come in pairs, one error per pair, so the loop below runs over half the count.
        DRCPD = DRCPD / 2


        'リスト出力
        For i = 0 To DRCPD - 1
            With xy
                .x1 = DREPD(i).cx(0) / 100000
                .y1 = DREPD(i).cy(0) / 100000
                .x2 = DREPD(i).cx(1) / 100000
                .y2 = DREPD(i).cy(1) / 100000
            End With

            ' Coordinates are scaled down by 100000. The key is "1", id as two digits, "0", then
            ' 99999 - i as five digits; for id 3 and the first error it is "103099999", and later
            ' errors count downward.
            ErrPos(("1" & Format(id, "00") & "0" & Format(99999 - i, "00000"))) = xy
        Next i

        DREPD = Nothing

        If DPP(0).R(10) = ErrBuf Then
            ExecINH = -SX
        Else
            ExecINH = SX
        End If

    End Function

#End Region

    ''' <summary>
    ''' Stores a DRC3 result count for entry NO and layer index Lay in the exe slot chosen by
    ''' rsltyp(3). Writing an equal value returns early, so UpdFlg(3) is set only on a real change.
    ''' </summary>
    Private Sub SetDRC3Data(ByVal NO As Short, ByVal vl As Object, ByVal Lay As Byte)

        ' cmdResult_Click flips rsltyp(BDRCType); when BDRCType is 3 this returns the view to 0
        ' before the write.
        If rsltyp(3) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())

        With FILE_LYOUT.DRC3(NO)
            If .exe(rsltyp(3), Lay) = vl Then Exit Sub

            ' Counts at or above Short.MaxValue are stored as -30000 to keep the value in the
            ' Short range.
            If vl >= Short.MaxValue Then vl = -30000

            .exe(rsltyp(3), Lay) = vl

        End With

        UpdFlg(3) = True

    End Sub

    ''' <summary>
    ''' Stores a DRC2 result for entry NO in the exe slot chosen by rsltyp(2), resetting the result
    ''' view first in the same way and marking UpdFlg(2) only when the stored value changes.
    ''' </summary>
    Private Sub SetDRC2Data(ByVal NO As Short, ByVal vl As Object, Optional ByVal ix As Short = 0, Optional ByVal id As Short = 0)

        If rsltyp(2) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())

        With FILE_LYOUT.DRC2(NO)
            If .exe(rsltyp(2)) = vl Then Exit Sub
            .exe(rsltyp(2)) = vl
        End With

        UpdFlg(2) = True

    End Sub

    ''' <summary>
    ''' Stores a DRCP result for entry NO in slot rsltyp(1); an unchanged value leaves UpdFlg(1)
    ''' untouched.
    ''' </summary>
    Private Sub SetDRCPData(ByVal NO As Short, ByVal vl As Short, Optional ByVal id As Short = 0)

        If rsltyp(1) = 1 Then cmdResult_Click(cmdResult, New System.EventArgs())

        If FILE_LYOUT.DRCP(NO).exe(rsltyp(1)) = vl Then Exit Sub
        FILE_LYOUT.DRCP(NO).exe(rsltyp(1)) = vl

        UpdFlg(1) = True

    End Sub

#Region "DRC実行"

    ''' <summary>
    ''' Runs every enabled rule of the current family in order, updating the progress bar, error
    ''' layers and stored counts as it goes. crc stays -1 unless at least one rule ran; afterwards
    ''' it is forced to 0, so the final message gets either -1 (nothing ran) or 0.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        Dim SelNo(1) As Short       '信号列選択数    20060110

        Dim EXNO As Integer         'ステータス
        Dim i As Short
        Dim j As Integer

        Dim ix As Short
        Dim k As Short

        Dim F1 As Boolean
        Dim msg2 As String


        Dim inf() As SigClr_MODULE.SigClr


        Dim F As Boolean

        Dim crc As Short
        Dim drcMode As Short
        Dim sts() As Short          '状態(直交/斜め/ﾌﾗﾝｼﾞ)
        Dim no As Short
        Dim zoku As Short           'エラー配線数

        Dim SX As Integer
        Dim Rec() As Structures_MODULE.PRecTbl


        ReDim sts(64)
        ReDim inf(-1)
        ReDim Rec(-1)

        '20100706
        Static N As Boolean = False

        '20060404
        If CheckParam() = False Then Exit Sub

        '20110131
        If bgWorker.IsBusy = True Or N = True Then
            ' A click while the worker is busy or a run is still in progress cancels the native
            ' check instead of starting a new run; N is the static guard that makes this work
            ' across the Application.DoEvents calls below.
            DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPgs_Cancel()
            Exit Sub
        End If

        Exec_ChangeEnabled(False)

        N = True

        msg2 = UpgradeUtility.ResourcesGetString(2228)
        F = False       '20120527
        crc = -1
        ReDim Rec(0)
        Rec(0).clr = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        elayInit()

        pgs_total.Minimum = 0
        pgs_total.Maximum = 0
        pgs_total.Value = 0

        Me(-1).UpdateSet()

        work_dw.Enabled = False
        ErrPos.Clear()

        ' Each family first counts its enabled entries into pgs_total.Maximum and registers their
        ' error layers, then runs them in a second loop.
        Select Case BDRCType
            Case 1

                'ルールモードサーチ
                k = 0
                ' k records whether any DRCP entry is enabled; signal collection is skipped when
                ' none is.
                For j = 0 To prno(1) - 1
                    If FILE_LYOUT.DRCP(j).flg <> 0 Then
                        elaySet(FILE_LYOUT.DRCP(j).ERR_Renamed)
                        pgs_total.Maximum += 1
                        k = 1   '20120527追加
                    End If
                Next

                If k Then '20120527

                    i = 0

                    With SigTbl(0)
                        ReDim_UTILITY.DoReDim(inf, .col, False)
                    End With


                    ' Collects signals whose SEL has bit 2 set into inf and reloads each one's
                    ' conduction data into the board's signal collection before the clustering.
                    For j = 1 To SigTbl(0).col
                        With SigTbl(j)
                            If (.SEL And 2) Then
                                inf(i).inx = j
                                StringUtility.PutStr(SigTbl(j).SIG, inf(i).SIG)
                                inf(i).clr = SigTbl(j).clr
                                i += 1

                                GetConduction(SigTbl(j).sid, 0)

                                CType(DataSetLibrary.DataSet.ActiveBoardFile().Signal, SignalCollection).SetCNT(j, crctb)
                                DataSetLibrary.DataSet.ActiveBoardFile().Signal.RedimRpt(j, crctb, False)
                                DataSetLibrary.DataSet.ActiveBoardFile().Signal.SetRpt(j, rctb)

                            End If
                        End With
                    Next j

                    ' Sorting is needed only with two or more signals.
                    If i > 1 Then       'クラスタソート

                        COM_SCLSORT(inf, i)

                    End If

                    '----------------------------------------------------------
                    'クラスターソート後の信号セット
                    '20060722
                    j = -1
                    ' Each signal gets its own Rec entry after Rec(0), in sorted order, holding
                    ' its clr and a copy of its rpt list; Rec(0).clr counts the entries. ReDim to
                    ' CNT leaves one extra slot at the end of each list.
                    For ix = 0 To i - 1
                        j = inf(ix).clr
                        k = (Rec(0).clr + 1)
                        ReDim Preserve Rec(k)
                        Rec(k).clr = j      '20120216    powerpcdrc.cpp側の関数が変わった
                        Rec(k).CNT = 0
                        '--------------------------


                        ReDim Rec(k).rpt(0)
                        Rec(0).clr = k


                        SX = Rec(Rec(0).clr).CNT
                        Rec(Rec(0).clr).CNT += SigTbl(inf(ix).inx).CNT

                        ReDim Preserve Rec(Rec(0).clr).rpt(Rec(Rec(0).clr).CNT)

                        For no = 0 To SigTbl(inf(ix).inx).CNT - 1
                            Rec(Rec(0).clr).rpt(SX + no) = SigTbl(inf(ix).inx).rpt(no)
                        Next

                    Next ix

                    '----------------------------------------------------------

                    '20060710--排線順にDrcbd()に信号をセット()
                    zoku = 0
                    '-----------------------------------------------
                    For j = 1 To Rec(0).clr
                        ' Concatenates every entry's rpt into Rec(0).rpt. For two signals with 3
                        ' and 2 items, Rec(0).rpt(0..4) holds them in order and Rec(0).CNT becomes
                        ' 5.
                        SX = zoku
                        zoku += (Rec(j).CNT)
                        ReDim Preserve Rec(0).rpt(zoku)
                        For no = 0 To Rec(j).CNT - 1
                            Rec(0).rpt(SX + no) = Rec(j).rpt(no)
                        Next no
                    Next j

                    '-----------------------------------------------
                    Rec(0).CNT = zoku
                    '--------------------------
                End If

                For i = 0 To prno(1) - 1
                    If FILE_LYOUT.DRCP(i).flg <> 0 Then
                        j = FILE_LYOUT.DRCP(i).ERR_Renamed
                        elaySel(j)

                        crc = 0
                        SelNo(0) = 0
                        DispMsg(2, CInt(Str(i + 1)))                '20120702;
                        '----20110131
                        Application.DoEvents()

                        ' drcMode bit &H400 asks for detailed debug output; debug mode then adds
                        ' Debug_DRC times 16, or 1 when Debug_DRC is 0, and runs only the first
                        ' enabled rule.
                        If Debug_DRCDetail = True Then
                            drcMode = &H400S
                        Else
                            drcMode = &H0S
                        End If

                        If Debug_DRCMode = True Then
                            If Debug_DRC <> 0 Then
                                drcMode += Debug_DRC * 16S
                            Else
                                drcMode += 1S
                            End If
                            EXNO = ExecDRC(i, SelNo(0), Rec, drcMode)
                            Exit For
                        End If

                        '--------------------------------------------------------------
                        EXNO = ExecDRC(i, SelNo(0), Rec, drcMode)

                        '20120720
                        elayClrSel()

                        ' Check decides from the status whether to go on; returning False stops
                        ' the remaining rules of this family.
                        F1 = Check(EXNO, F, SelNo(0), msg2)

                        If F1 = False Then Exit For

                        ' Any nonzero status marks the rule's error layer with -1 in elayBgn.
                        If EXNO <> 0 Then elayBgn(FILE_LYOUT.DRCP(i).ERR_Renamed) = -1

                        SetEN(EXNO, crc)

                        'DRC結果セット
                        If (FILE_LYOUT.DRCP(i).stk And 5) Then
                            j = FILE_LYOUT.DRCP(i).ERR_Renamed
                            elaySel(j)

                            sts(0) = FILE_LYOUT.DRCP(i).stk
                            sts(1) = FILE_LYOUT.DRCP(i).stk

                            EXNO = ExecINH(i, FILE_LYOUT.DRCP(i).ply, sts, 9, SelNo(0), FILE_LYOUT.DRCP(i).ERR_Renamed)

                            '20120720
                            elayClrSel()

                            F1 = Check(EXNO, F, SelNo(0), msg2)

                            If F1 = False Then Exit For

                            If EXNO <> 0 Then elayBgn(FILE_LYOUT.DRCP(i).ERR_Renamed) = -1

                            ' A positive inhibit count is halved before it is added to crc through
                            ' SetEN.
                            If EXNO > 0 Then EXNO = EXNO / 2
                            SetEN(EXNO, crc)
                        End If

                        ' The combined count is stored and the entry's row redrawn before the
                        ' progress bar advances.
                        SetDRCPData(i, crc)
                        DispDRC_Item(i, i)

                        '20120720
                        pgs_total.Value += 1

                    End If
                Next i
            ' Enabled DRC2 entries are those with flg exactly 1; each runs ExecDRC2 once.
            Case 2
                For i = 0 To prno(2) - 1
                    If FILE_LYOUT.DRC2(i).flg = 1 Then
                        j = FILE_LYOUT.DRC2(i).ERR_Renamed
                        elaySet(j)
                        pgs_total.Maximum += 1
                    End If
                Next

                For i = 0 To prno(2) - 1
                    If FILE_LYOUT.DRC2(i).flg = 1 Then
                        j = FILE_LYOUT.DRC2(i).ERR_Renamed
                        elaySel(j)

                        crc = 0
                        DispMsg(2, CInt(Str(i + 1)))                '20120702;
                        '----20110131
                        Application.DoEvents()
                        EXNO = ExecDRC2(i, SelNo(0))
                        elayClrSel()

                        F1 = Check(EXNO, F, SelNo(0), msg2)

                        If F1 = False Then Exit For

                        If EXNO <> 0 Then elayBgn(FILE_LYOUT.DRC2(i).ERR_Renamed) = -1
                        SetEN(EXNO, crc)
                        SetDRC2Data(i, crc)
                        DispDRC_Item2(i, i)

                        '20120720
                        pgs_total.Value += 1

                    End If
                Next i
            ' Every DRC3 entry registers all four of its error layers, whether enabled or not.
            Case 3

                For i = 0 To prno(3) - 1
                    For ix = 0 To 3
                        elaySet(FILE_LYOUT.DRC3(i).ErrLay(ix))
                    Next
                Next i

                For i = 0 To prno(3) - 1
                    If FILE_LYOUT.DRC3(i).flg(0) <> 0 Then
                        For ix = 0 To 3

                            ' When the entry's LCount is not 1 and any of flags 1 to 3 is set,
                            ' layer index 0 is skipped by advancing the loop variable. The
                            ' counting loop and the run loop use the same test so that the
                            ' progress maximum matches the number of runs.
                            If ix = 0 And Not ListData.LCount(i) = 1 Then
                                If (FILE_LYOUT.DRC3(i).flg(1) Or FILE_LYOUT.DRC3(i).flg(2) Or FILE_LYOUT.DRC3(i).flg(3)) <> 0 Then ix += 1
                            End If

                            If FILE_LYOUT.DRC3(i).flg(ix) = 1 Then
                                pgs_total.Maximum += 1
                            End If

                        Next ix
                    End If
                Next i

                For i = 0 To prno(3) - 1
                    If FILE_LYOUT.DRC3(i).flg(0) <> 0 Then
                        For ix = 0 To 3

                            If ix = 0 And Not ListData.LCount(i) = 1 Then
                                If (FILE_LYOUT.DRC3(i).flg(1) Or FILE_LYOUT.DRC3(i).flg(2) Or FILE_LYOUT.DRC3(i).flg(3)) <> 0 Then ix += 1
                            End If

                            If FILE_LYOUT.DRC3(i).flg(ix) = 1 Then

                                elaySel(FILE_LYOUT.DRC3(i).ErrLay(ix))
                                ' Lay3 holds the layer index for ExecDRC3 to use.
                                Lay3 = ix

                                crc = 0
                                DispMsg(2, CInt(Str(i + 1)))                '20120702;
                                '----20110131
                                Application.DoEvents()
                                EXNO = ExecDRC3(i, SelNo(0))
                                elayClrSel()

                                F1 = Check(EXNO, F, SelNo(0), msg2)

                                ' On a stop the jump still reaches DispDRC_Item3, so rows run so
                                ' far are redrawn.
                                If F1 = False Then GoTo Exec3End

                                If EXNO <> 0 Then elayBgn(FILE_LYOUT.DRC3(i).ErrLay(ix)) = -1

                                SetEN(EXNO, crc)

                                SetDRC3Data(i, crc, ix)
                                '20120721
                                pgs_total.Value += 1
                            End If

                        Next ix
                    End If
                Next i

Exec3End:
                DispDRC_Item3()
        End Select

        ' Shows completed against planned runs, which differ when Check stopped early.
        lbl_total.Text = pgs_total.Value & "/" & pgs_total.Maximum

        Call Beep()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If crc <> -1 Then
            crc = 0
        End If

        If F = True Then
            DispMsg(3, 0)
        Else
            DispMsg(4, crc)
        End If

        '20110131
        Exec_ChangeEnabled(True)

        '20100706
        N = False

        work_dw.Enabled = True

        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(1, True)

        ' Reads system memory status to refresh the main form's memory display.
        GlobalMemoryStatus(lpBuffer0)

        MIRACLE_1.Memory(0).Text = lpBuffer0.dwMemoryLoad & " %"
        ' Available virtual memory is shown in MB to three decimals: 2147352576 bytes becomes
        ' Int(2147352.576) / 1000 = 2147.352.
        MIRACLE_1.Memory(1).Text = Int(lpBuffer0.dwAvailVirtual / 1000) / 1000 & " MB"

    End Sub

#End Region

#Region "結果表示"

    ''' <summary>
    ''' Flips the result view of the current family between 0 and 1 with Xor, redraws that family's
    ''' rows and sets the button caption to name the other view.
    ''' </summary>
    Private Sub cmdResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResult.Click

        rsltyp(BDRCType) = rsltyp(BDRCType) Xor 1S

        Select Case BDRCType
            Case 1
                Call DispDRC_Result()
            Case 2
                DispDRC_Result(-1, 8, 11)
            Case 3
                DispDRC_Result3()
        End Select

        If rsltyp(BDRCType) = 0 Then
            cmdResult.Text = UpgradeUtility.ResourcesGetString(3730) '"EX#表示"
        Else
            cmdResult.Text = UpgradeUtility.ResourcesGetString(2923) '"DRC状態"
        End If

    End Sub

    ''' <summary>
    ''' The layer argument is always replaced by the selected tab index, and rsltyp(layer + 1) picks
    ''' the title. titleNo and lblNo are child positions inside the header panel and the row panels;
    ''' the DRC2 family passes 8 and 11.
    ''' </summary>
    Private Sub DispDRC_Result(Optional ByVal layer As Integer = -1, Optional ByVal titleNo As Integer = 10, Optional ByVal lblNo As Integer = 10)
        layer = Me.TabControl1.SelectedIndex

        Dim PnlIX As Panel = DirectCast(Me.GetGDTPanel(layer), System.Windows.Forms.Panel)
        Dim lbl_title As System.Windows.Forms.Control = PnlIX.Controls.Item(0).Controls.Item(titleNo)

        If rsltyp(layer + 1) = 0 Then
            lbl_title.Text = UpgradeUtility.ResourcesGetString(5515) '"信号線"
        Else
            lbl_title.Text = UpgradeUtility.ResourcesGetString(3731)  '"EXG#"
        End If
        lbl_title = Nothing

        Dim lbl As Control
        Dim j As Integer

        ' Row panels follow the header at child 0, so row j is child j + 1.
        For j = 0 To Me.GetGDTPanel(layer).Controls.Count - 2
            lbl = PnlIX.Controls.Item(j + 1).Controls.Item(lblNo)

            ' Rows beyond the entry count of the tab's check type are not redrawn.
            If j >= prno(layer + 1) Then Exit For

            Call DispDRC_Item_Sel(j, j, layer)

            lbl = Nothing

        Next j
        PnlIX = Nothing
    End Sub

    ''' <summary>
    ''' Tab 0 redraws DRCP rows and tab 1 redraws DRC2 rows; any other tab draws nothing here.
    ''' </summary>
    Private Sub DispDRC_Item_Sel(ByVal id1 As Integer, ByVal id2 As Integer, ByVal layer As Integer)

        If layer = 0 Then
            Call DispDRC_Item(id1, id2)
        ElseIf layer = 1 Then
            Call DispDRC_Item2(id1, id2)
        End If

    End Sub

    ''' <summary>
    ''' Sets the DRC3 title from the header's child 5 by the current result view, then redraws all
    ''' DRC3 rows together.
    ''' </summary>
    Private Sub DispDRC_Result3()
        Dim layer As Integer = Me.TabControl1.SelectedIndex

        Dim PnlIX As Panel = DirectCast(Me.GetGDTPanel(layer), System.Windows.Forms.Panel)
        Dim lbl_title As Control = PnlIX.Controls.Item(0).Controls.Item(5)

        If rsltyp(layer + 1) = 0 Then
            lbl_title.Text = UpgradeUtility.ResourcesGetString(5515) '"信号線"
        Else
            lbl_title.Text = UpgradeUtility.ResourcesGetString(3731)  '"EXG#"
        End If
        lbl_title = Nothing

        Call DispDRC_Item3()
        PnlIX = Nothing
    End Sub

#End Region

#End Region

End Class
