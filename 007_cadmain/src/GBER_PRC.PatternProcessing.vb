' Turns the pending fill entries in PD_Tbl into shapes on the active layer ACT_SOU_NO and logs the
' start of each new shape in PD_Tbl2. Kind 1 entries at the end of the table are copied over
' whole. The remaining entries go into rctb (kind 1) and mrctb (kind 2), and CppDRCSrfChk groups
' them into outline and member pairs. Each group is rebuilt as chains at the work layer WK_SOU_NO
' through RinMake and ConstRLine2, combined by CppComCalPolygon and handed to TFDT_GenBeta. Groups
' with polyline outlines get a second such pass from rpx. Both exits clear PD_Tbl and reset PdKind
' and PdF, returning 0 or -1.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form
#Region "パターン処理"
    ''' <summary>
    ''' PD_Tbl keeps the entry count in PD_Tbl(0, 0). For each column from 1 to that count, row 0
    ''' holds the entry's kind (1 or 2, or -1 once consumed) and row 1 holds a TF_DT record index.
    ''' Returns 0 when the table has been worked through or is empty, and -1 when RinMake reports -1
    ''' or a runtime error reaches L1.
    ''' </summary>
    Private Function PD_Proc() As Integer
        ' rpx collects (flag, record index) pairs in the same layout as tbl2, for groups whose
        ' outline is a polyline. st_CNT is the number of slots used and rr is the upper bound,
        ' grown by 100 whenever the next pair would not fit.
        Dim rpx() As Single
        Dim I As Integer
        Dim j As Integer
        Dim k As Integer
        Dim M As Integer
        Dim i1 As Integer
        Dim i5 As Integer
        Dim idx As Integer
        Dim idx2 As Integer
        Dim C As Integer
        ' Receives the combined polygons through COM_GetPolygon, sized from the count
        ' CppComCalPolygon returns, before they are moved to the active layer and passed to
        ' TFDT_GenBeta.
        Dim tbl As TFDATA_MODULE.TFDATA() 'ポリゴン処理用
        ' Set to 1 once a group's outline turns out to be a polyline, so the rest of that group's
        ' member pairs follow it into rpx; the next outline pair sets it back to 0.
        Dim ss As Integer '折れ線有り
        Dim rr As Integer
        Dim st_CNT As Integer
        Dim X As Single
        Dim rcnt As Integer
        ' Pairs read back after CppDRCSrfChk. The even slot is a flag: 0 for an outline, -1 for
        ' the end, any other value for a member of the current outline's group. The odd slot is a
        ' TF_DT record index.
        Dim tbl2() As Single
        Dim ret As Integer
        ' Row count of each contour in RinTbl0, its closing -1 row included, used to cut RinTbl0
        ' into RinTbl1 slices.
        Dim rinnto1() As Integer
        Dim ii As Integer
        Dim cnt1 As Integer
        Dim k5 As Integer
        ' Value that wk_EP held just before a TFDT_set call; it becomes the bsr of the rctb entry
        ' that follows.
        Dim didx As Integer 'データIdx
        ' Working copies of the work layer's EP and CNT taken from TF_IX(WK_SOU_NO); they are
        ' handed to the TFDT_set calls that build work-layer records and then stored back with
        ' SetEP_CNT.
        Dim wk_EP As Integer
        Dim wk_CNT As Integer
        ' Original RID of a source record whose RID is changed for RinMake or for a copy, so the
        ' loop can still end on the record's real RID and the Tfdt collection can get it back.
        Dim sv_RID As Integer

        Dim rin_Fix(3, 4) As Integer '選択線 Fix

        ' Any runtime error from here on, such as an index past the end of rctb or RinTbl2, lands
        ' at L1, which clears PD_Tbl and returns -1.
        On Error GoTo L1

        '-------------------------------------------------------------------------------
        '   パターン処理
        '-------------------------------------------------------------------------------
        If PD_Tbl(0, 0) < 1 Then
            ' With no pending entries, 0 is returned at once; unlike both later exits, PD_Tbl,
            ' PdKind and PdF are left untouched.
            PD_Proc = 0
            Exit Function
        End If

        'ポリゴンＩＤを仮作成
        With DataSetLibrary.DataSet.Instance.CppFacade
            ' BX1, BY1, BX2 and BY2 are given to CppLayMinMax for the work layer here and later
            ' passed to SetMINMAX ahead of CppDRCSrfChk, so this call has to stay before the
            ' individual phase.
            .CppLayMinMax(WK_SOU_NO, BX1, BY1, BX2, BY2, 1)
        End With

        '-------------------------------------------------------------------------------
        ' 全塗りつぶし
        '-------------------------------------------------------------------------------
        C = CInt(PD_Tbl(0, 0))         ' P/D件数
        ' Works from the last entry down while entries are kind 1, and stops at the first entry of
        ' any other kind, cutting the count to it. Example: count 4 with kinds 1, 2, 1, 1 copies
        ' entries 4 and 3, then sets PD_Tbl(0, 0) to 2, so the later phases see only entries 1 and
        ' 2. If every entry is kind 1, C runs down to 0 and the count stays as it was.
        Do While (C >= 1)
            If PD_Tbl(0, C) = 1 Then

                'ポリゴンＩＤ退避
                EP = TF_IX(ACT_SOU_NO).EP
                ' EP and CNT are read afresh for each entry, so each entry copied here becomes its
                ' own run on the active layer and its own PD_Tbl2 entry.
                CNT = TF_IX(ACT_SOU_NO).CNT
                'Idxを取得
                X = (PD_Tbl(1, C))
                ' X is a Single that walks record indexes; CInt turns it back into an array index
                ' wherever TF_DT is read.
                TFDT = TF_DT(CInt(X))

                ' An RID of 2 starts a run, which is walked forward until a record with RID 4 has
                ' been copied; a record with any other RID is copied alone.
                If TFDT.RID = 2 Then
                    Do
                        Dim tfdt_cnt As Integer
                        Dim tfdt_id As Integer
                        tfdt_cnt = TF_DT(CInt(X)).flg
                        If tfdt_cnt > 0 Then
                            tfdt_id = TF_DT(CInt(X)).IID
                            ' An IID of 9 marks a link record: R(0) holds the index to go on from,
                            ' and Continue Do restarts the step there without advancing X and
                            ' without copying the link itself.
                            If tfdt_id = 9 Then
                                X = TF_DT(CInt(X)).R(0)
                                Continue Do
                            Else
                                TFDT = TF_DT(CInt(X))
                                ' The copy is given layer ACT_SOU_NO before TFDT_set is called
                                ' with the active layer's EP and CNT.
                                TFDT.L = ACT_SOU_NO
                                TFDT_set(EP, CNT, 0)
                            End If
                        End If
                        If TFDT.RID = 4 Then
                            Exit Do
                        End If
                        ' Between links, the run is read from consecutive TF_DT indexes.
                        X = X + 1
                    Loop
                Else
                    TFDT.L = ACT_SOU_NO
                    TFDT_set(EP, CNT, 0)
                End If

                ' Stores EP and CNT for the active layer in the Tfix collection once the whole run
                ' has gone through TFDT_set.
                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)

                ' Both rows are set to -1 so that later phases pass over this entry: the split
                ' below matches neither kind 1 nor kind 2, and the copy loop at the end skips any
                ' negative index.
                PD_Tbl(1, C) = -1
                PD_Tbl(0, C) = -1
                ' X is reused for the TpGet result on EP_Save, which PD_Tbl2 records as a kind 1
                ' entry together with MenFlg.
                X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                PD_Tbl2.Add(1, CInt(X), MenFlg)

            Else    'PD_Tbl(0, C) = 2

                ' Cuts the count to this entry, so the split below covers entries 1 to C only; the
                ' kind 1 entries above C are already consumed.
                PD_Tbl(0, 0) = C
                Exit Do

            End If
            C = C - 1

        Loop

        '-------------------------------------------------------------------------------
        '   個別塗りつぶし
        '-------------------------------------------------------------------------------

        crctb = 0   'Rec件数
        cmrctb = 0  'MRec件数
        ' idx and idx2 are the current upper bounds of rctb and mrctb; both start at 0, so the
        ' first append allocates.
        idx = 0     'Max Idx
        idx2 = 0

        For C = 1 To CInt(PD_Tbl(0, 0))

            If PD_Tbl(0, C) = 1 Then
                ' The array grows in steps of 100 before the write, and a fresh array is made for
                ' the first entry. Example: crctb 0 and idx 0 give rctb(100), which is 101 slots;
                ' when crctb reaches 100, the array is kept and grown to 201 slots.
                If crctb >= idx Then
                    idx = idx + 100
                    If crctb = 0 Then
                        ReDim rctb(idx)
                    Else
                        ReDim Preserve rctb(idx)
                    End If
                End If
                ' Only bsr carries data, the entry's TF_DT index; fid is 0 and ber, psr and PER
                ' are -1, as in every rctb and mrctb entry built in this function.
                With rctb(crctb)
                    .fid = 0
                    .bsr = PD_Tbl(1, C)
                    .ber = -1
                    .psr = -1
                    .PER = -1
                End With
                crctb = crctb + 1

            ElseIf PD_Tbl(0, C) = 2 Then
                ' Kind 2 entries are gathered the same way in mrctb, with cmrctb as the count and
                ' idx2 as the bound.
                If cmrctb >= idx2 Then
                    idx2 = idx2 + 100
                    If cmrctb = 0 Then
                        ReDim mrctb(idx2)
                    Else
                        ReDim Preserve mrctb(idx2)
                    End If
                End If
                With mrctb(cmrctb)
                    .fid = 0
                    .bsr = PD_Tbl(1, C)
                    .ber = -1
                    .psr = -1
                    .PER = -1
                End With
                cmrctb = cmrctb + 1

            End If

        Next C

        ' The check below runs only when at least one kind 2 entry is pending; otherwise the
        ' remaining kind 1 entries are copied directly in the Else branch at the end.
        If cmrctb > 0 Then

            With DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection)
                ' Hands the bounds obtained from CppLayMinMax to the Tfix collection before
                ' CppDRCSrfChk.
                .SetMINMAX(BX1, BY1, BX2, BY2)
            End With

            ' CppDRCSrfChk gets both arrays with their counts and the work layer; its return is
            ' the number of flag and index pairs then read into tbl2.
            rcnt = DataSetLibrary.DataSet.Instance.CppFacade.CppDRCSrfChk(rctb, crctb, mrctb, cmrctb, WK_SOU_NO)
            ' When no pairs come back, nothing is written in the individual phase, and the pending
            ' table is still cleared at the end.
            If rcnt > 0 Then
                ' Room for rcnt pairs plus one more: an rcnt of 3 gives indices 0 to 7. DRCSRF_GET
                ' is handed tbl2(0) as the start of the array.
                ReDim tbl2(rcnt * 2 + 1)
                DRCSRF_GET(tbl2(0))
                st_CNT = 0
                ss = 0
                rr = 0
                ' Each step reads one pair. tbl2(C + 2) is the flag of the next pair, so a next
                ' flag of 0 or -1 makes the current pair the last of its group. Example flags 0,
                ' 1, 1, 0, -1: the first outline has two members and its polygon is combined at
                ' the third pair; the fourth outline has none and is copied as it is; -1 ends the
                ' loop.
                For C = 0 To rcnt * 2 Step 2
                    If tbl2(C) = -1 Then Exit For
                    X = tbl2(C + 1)

                    ' TFDT, loaded from the pair's record, decides the branch and serves as the
                    ' template for every record built from it.
                    TFDT = TF_DT(X)
                    If tbl2(C) = 0 Then

                        '外形
                        If ss > 0 Then ss = 0
                        ' An outline with no members is copied straight to the active layer, as in
                        ' the full fill phase, and logged in PD_Tbl2.
                        If tbl2(C + 2) = 0 Or tbl2(C + 2) = -1 Then

                            'PDでいんさーと

                            EP = TF_IX(ACT_SOU_NO).EP
                            CNT = TF_IX(ACT_SOU_NO).CNT

                            'Idxを取得
                            If TFDT.RID = 2 Then
                                ' Same walk as in the full fill phase: IID 9 links are followed,
                                ' and copying ends after the RID 4 record.
                                Do
10:
                                    If TF_DT(CInt(X)).flg > 0 Then
                                        If TF_DT(CInt(X)).IID = 9 Then
                                            X = TF_DT(CInt(X)).R(0)
                                            Continue Do
                                        Else
                                            TFDT = TF_DT(CInt(X))
                                            TFDT.L = ACT_SOU_NO
                                            TFDT_set(EP, CNT, 0)
                                        End If
                                    End If
                                    If TFDT.RID = 4 Then
                                        Exit Do
                                    End If
                                    X = X + 1
                                Loop
                            Else
                                TFDT.L = ACT_SOU_NO
                                TFDT_set(EP, CNT, 0)
                            End If

                            ' EP and CNT go back to the Tfix collection once for each outline
                            ' copied this way.
                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)

                            X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                            PD_Tbl2.Add(1, CInt(X), MenFlg)

                        Else
                            ' A new group begins. crctb and idx return to 0 so that rctb collects
                            ' only this group's records, and the earlier array is replaced on the
                            ' first append. mrctb is not used again in this pass.
                            crctb = 0
                            idx = 0
                            ' An outline that is already of typ 9 or 10 needs no conversion and is
                            ' added to rctb by its own index.
                            If TFDT.typ = 9 Or TFDT.typ = 10 Then
                                '外形処理へ
                                If crctb >= idx Then
                                    If crctb = 0 Then
                                        idx = 100
                                        ReDim rctb(idx)
                                    Else
                                        idx = idx + 100
                                        ReDim Preserve rctb(idx)
                                    End If
                                End If
                                With rctb(crctb)
                                    .fid = 0
                                    .bsr = X
                                    .ber = -1
                                    .psr = -1
                                    .PER = -1
                                End With
                                crctb = crctb + 1

                            ElseIf TFDT.RID = 2 Then
                                ' A typ 4 chain is converted by RinMake in mode 1. The rows of the
                                ' first ConstRLine2 call are written reversed, then RinTbl0 is
                                ' shifted and the rows of a second call are written forward, all
                                ' as one chain in WK_SOU_NO.
                                If TFDT.typ = 4 Then
                                    ' Mode 1 is used for outlines in this pass; a result of -1
                                    ' ends the whole run through L1.
                                    i1 = RinMake(X, 1)
                                    If i1 = -1 Then GoTo L1

                                    'ROGIC別にバックアップ
                                    i5 = (i1 + 1) * 6
                                    ' RinTbl2 is sized from the RinMake count, (i1 + 1) * 6 rows,
                                    ' so an i1 of 4 gives 30.
                                    ReDimRinTbl2(False, i5, 6)
                                    ConstRLine2(_RinTbl0, _RinTbl2)

                                    j = 0
                                    ' j counts the RinTbl2 rows ahead of the first negative marker
                                    ' in column 0.
                                    Do Until RinTbl2(j, 0) < 0
                                        j = j + 1
                                    Loop
                                    ' The work layer's EP and CNT are read once here and passed
                                    ' through both runs below, so the two runs form one chain.
                                    wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                    wk_CNT = TF_IX(WK_SOU_NO).CNT

                                    ' Row i5 is written with its start and end swapped: columns 3
                                    ' and 4 go to R(0) and R(1), and columns 1 and 2 go to R(2)
                                    ' and R(3). The arc value comes from row i5 - 1, so row 0 gets
                                    ' none. Example j = 3: rows 2, 1 and 0 are written as RID 2, 3
                                    ' and 3.
                                    For i5 = j - 1 To 0 Step -1
                                        TFDT.flg = 1
                                        TFDT.typ = 9
                                        TFDT.DCD = RinDC
                                        ' No record in this run gets RID 4, so the chain stays
                                        ' open for the second run, which closes it.
                                        If i5 = j - 1 Then
                                            TFDT.RID = 2
                                            TFDT.POJ = 1
                                        Else
                                            TFDT.RID = 3
                                        End If

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        ' RinTbl2 holds values scaled by 100000, and dividing
                                        ' gives the stored Single; for example, 1500000 becomes
                                        ' 15.
                                        WW1(0).R(0) = RinTbl2(i5, 3) / 100000
                                        WW1(0).R(1) = RinTbl2(i5, 4) / 100000
                                        WW1(0).R(2) = RinTbl2(i5, 1) / 100000
                                        WW1(0).R(3) = RinTbl2(i5, 2) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        ' A positive column 5 sets L(2) to 1 and puts that value,
                                        ' also divided by 100000, into R(4); otherwise both stay
                                        ' 0.
                                        If i5 > 0 Then
                                            If RinTbl2(i5 - 1, 5) > 0 Then
                                                WW1(0).L(2) = 1
                                                WW1(0).R(4) = RinTbl2(i5 - 1, 5) / 100000
                                            End If
                                        End If

                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        ' didx keeps the position wk_EP had before TFDT_set, so
                                        ' the head's rctb entry points at it.
                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)
                                        ' Only the head, the first record written, is added to
                                        ' rctb; the rest of the chain follows on from it.
                                        If TFDT.RID = 2 Then
                                            If crctb >= idx Then
                                                If crctb = 0 Then
                                                    idx = 100
                                                    ReDim rctb(idx)
                                                Else
                                                    idx = idx + 100
                                                    ReDim Preserve rctb(idx)
                                                End If
                                            End If
                                            With rctb(crctb)
                                                .fid = 0
                                                .bsr = didx
                                                .ber = -1
                                                .psr = -1
                                                .PER = -1
                                            End With
                                            crctb = crctb + 1
                                        End If
                                    Next i5

                                    ' RinTbl2 is sized anew before the second conversion.
                                    ReDimRinTbl2(False, (i1 + 1) * 6, 6)
                                    j = 0
                                    Do Until RinTbl0(j, 0) < 0
                                        j = j + 1
                                    Loop

                                    ' Skips the rows of RinTbl0 up to and including its first
                                    ' negative marker, and moves the rest to the top up to and
                                    ' including the next marker. For rows a, b, -1, c, d, -1 the
                                    ' table starts c, d, -1 afterwards.
                                    j = j + 1
                                    i5 = 0
                                    Do
                                        For k = 0 To 6
                                            RinTbl0(i5, k) = RinTbl0(j, k)
                                        Next k
                                        If RinTbl0(j, 0) < 0 Then
                                            Exit Do
                                        End If
                                        j = j + 1
                                        i5 = i5 + 1
                                    Loop

                                    ConstRLine2(_RinTbl0, _RinTbl2)

                                    j = 0
                                    Do Until RinTbl2(j, 0) < 0

                                        ' flg, typ and RID are not set in this run, so they carry
                                        ' over from the last record of the reversed run. When that
                                        ' run had more than one row, records stay RID 3 until the
                                        ' last row gets RID 4. Nothing from this run goes into
                                        ' rctb.
                                        TFDT.DCD = RinDC

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                        WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                        WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                        WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        If RinTbl2(j, 5) > 0 Then
                                            WW1(0).L(2) = 1
                                            WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                        End If

                                        ' A -1 in column 0 of row j + 1 makes this the last row,
                                        ' which closes the chain with RID 4.
                                        If RinTbl2(j + 1, 0) = -1 Then
                                            TFDT.RID = 4
                                        End If
                                        ' Sets R(0) and R(1) to TFDT.R(2) and R(3), the values
                                        ' from the record packed last, whenever they differ, so
                                        ' each record starts from those stored values rather than
                                        ' from the table.
                                        If WW1(0).R(0) <> TFDT.R(2) Or WW1(0).R(1) <> TFDT.R(3) Then
                                            WW1(0).R(0) = TFDT.R(2)
                                            WW1(0).R(1) = TFDT.R(3)
                                        End If
                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        ' In this branch, SetEP_CNT for the work layer is reached
                                        ' only on the RID 4 record, after both runs have gone
                                        ' through TFDT_set.
                                        If TFDT.RID = 4 Then
                                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                        End If
                                        j = j + 1
                                    Loop
                                Else
                                    '外形処理へ
                                    ss = 1 '折れ線有り

                                    ' Each pair takes two slots, so growth is checked against
                                    ' st_CNT + 1. Example: st_CNT 0 and rr 0 grow rpx to 101
                                    ' slots, and the next growth comes when st_CNT reaches 100,
                                    ' after 50 pairs.
                                    If st_CNT + 1 >= rr Then
                                        rr = rr + 100
                                        ReDim Preserve rpx(rr)
                                    End If
                                    ' The pair is stored unchanged, flag first and then index, so
                                    ' the polyline pass reads rpx just as this loop reads tbl2.
                                    rpx(st_CNT) = tbl2(C)
                                    st_CNT = st_CNT + 1
                                    rpx(st_CNT) = tbl2(C + 1)
                                    st_CNT = st_CNT + 1
                                End If
                            Else '折れ線
                                ' When RID is not 2, a typ 1 outline goes to the polyline pass,
                                ' like an RID 2 outline that is not typ 4; any other typ is
                                ' converted by RinMake in mode 1.
                                If TFDT.typ = 1 Then
                                    '外形処理へ
                                    ss = 1 '折れ線有り

                                    If st_CNT + 1 >= rr Then
                                        rr = rr + 100
                                        ReDim Preserve rpx(rr)
                                    End If
                                    rpx(st_CNT) = tbl2(C)
                                    st_CNT = st_CNT + 1
                                    rpx(st_CNT) = tbl2(C + 1)
                                    st_CNT = st_CNT + 1
                                Else
                                    i1 = RinMake(CSng(X), 1)
                                    If i1 = -1 Then GoTo L1

                                    'ROGIC別に処理
                                    If i1 = 3 Then
                                        ' i1 = 3 gives exactly two records: a RID 2 head from
                                        ' RinTbl0 row 0 and a RID 4 tail from row 2, both with
                                        ' L(0) = 1, told apart by L(1). This test must stay ahead
                                        ' of the i1 > 1 case.
                                        wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                        wk_CNT = TF_IX(WK_SOU_NO).CNT
                                        TFDT.flg = 1
                                        TFDT.DCD = RinDC
                                        TFDT.typ = 9
                                        ' Only the head sets POJ; the tail built next reuses TFDT,
                                        ' so it keeps POJ 1 as well.
                                        TFDT.POJ = 1
                                        TFDT.RID = 2
                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 1
                                        WW1(0).L(1) = 0
                                        ' Rows 0 and 2 each supply three values, from columns 1 to
                                        ' 3 divided by 100000; row 1 is not read.
                                        WW1(0).R(0) = RinTbl0(0, 1) / 100000
                                        WW1(0).R(1) = RinTbl0(0, 2) / 100000
                                        WW1(0).R(2) = RinTbl0(0, 3) / 100000

                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        ' didx is taken before the head is written, so rctb gets
                                        ' the head and not the tail.
                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        TFDT.flg = 1
                                        TFDT.DCD = RinDC
                                        TFDT.typ = 9
                                        TFDT.RID = 4
                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 1
                                        WW1(0).L(1) = 1
                                        WW1(0).R(0) = RinTbl0(2, 1) / 100000
                                        WW1(0).R(1) = RinTbl0(2, 2) / 100000
                                        WW1(0).R(2) = RinTbl0(2, 3) / 100000

                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        If crctb >= idx Then
                                            If crctb = 0 Then
                                                idx = 100
                                                ReDim rctb(idx)
                                            Else
                                                idx = idx + 100
                                                ReDim Preserve rctb(idx)
                                            End If
                                        End If
                                        With rctb(crctb)
                                            .fid = 0
                                            .bsr = didx
                                            .ber = -1
                                            .psr = -1
                                            .PER = -1
                                        End With
                                        crctb = crctb + 1

                                        ' SetEP_CNT runs once, after both records have gone
                                        ' through TFDT_set.
                                        With DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection)
                                            .SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                        End With

                                    ElseIf i1 > 1 Then
                                        '通常処理
                                        i5 = (i1 + 1) * 6
                                        ' Each RinTbl2 row before the marker becomes one record of
                                        ' a single chain: RID 2 for the first, RID 4 for the last
                                        ' and RID 3 in between. Example with three rows: RID 2, 3
                                        ' and 4.
                                        ReDimRinTbl2(False, i5, 6)
                                        ConstRLine2(_RinTbl0, _RinTbl2)
                                        wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                        wk_CNT = TF_IX(WK_SOU_NO).CNT
                                        j = 0
                                        Do Until RinTbl2(j, 0) < 0

                                            TFDT.flg = 1
                                            TFDT.DCD = RinDC
                                            TFDT.typ = 9
                                            If j = 0 Then
                                                TFDT.RID = 2
                                                TFDT.POJ = 1
                                            Else
                                                TFDT.RID = 3
                                            End If

                                            GETFIELD_TFDT(TFDT, WW1(0))

                                            WW1(0).L(0) = 0
                                            WW1(0).L(1) = 0
                                            WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                            WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                            WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                            WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                            WW1(0).L(2) = 0
                                            WW1(0).R(4) = 0
                                            If RinTbl2(j, 5) > 0 Then
                                                WW1(0).L(2) = 1
                                                WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                            End If

                                            If RinTbl2(j + 1, 0) = -1 Then
                                                TFDT.RID = 4
                                            End If

                                            PUTFIELD_TFDT(TFDT, WW1(0))

                                            didx = wk_EP
                                            TFDT_set(wk_EP, wk_CNT, 0)

                                            If TFDT.RID = 2 Then
                                                If crctb >= idx Then
                                                    If crctb = 0 Then
                                                        idx = 100
                                                        ReDim rctb(idx)
                                                    Else
                                                        idx = idx + 100
                                                        ReDim Preserve rctb(idx)
                                                    End If
                                                End If
                                                With rctb(crctb)
                                                    .fid = 0
                                                    .bsr = didx
                                                    .ber = -1
                                                    .psr = -1
                                                    .PER = -1
                                                End With
                                                crctb = crctb + 1
                                            End If
                                            ' The work layer's EP and CNT are stored when the
                                            ' chain's RID 4 record has been written.
                                            If TFDT.RID = 4 Then
                                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                            End If
                                            j = j + 1

                                        Loop
                                    Else

                                        ' An i1 of 0 or 1 gives one typ 10 record with RID 1,
                                        ' complete on its own, built from RinTbl0 row 0.
                                        wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                        wk_CNT = TF_IX(WK_SOU_NO).CNT
                                        TFDT.flg = 1

                                        ' The record is complete on its own, so its layer and
                                        ' values are set in TFDT directly, without GETFIELD_TFDT,
                                        ' and SetEP_CNT follows at once.
                                        TFDT.typ = 10
                                        TFDT.RID = 1
                                        TFDT.L = WK_SOU_NO
                                        TFDT.POJ = 1
                                        TFDT.R(0) = RinTbl0(0, 1) / 100000
                                        TFDT.R(1) = RinTbl0(0, 2) / 100000
                                        TFDT.R(2) = RinTbl0(0, 3) / 100000
                                        TFDT.DCD = RinDC

                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)
                                        DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)

                                        ' crctb is 0 here, after the reset at the start of the
                                        ' group, so this makes rctb a single slot. idx stays 0, so
                                        ' the next append takes the crctb >= idx path and grows
                                        ' the array to 101 slots.
                                        If crctb = 0 Then
                                            ReDim rctb(crctb)
                                        Else
                                            ReDim Preserve rctb(crctb)
                                        End If
                                        With rctb(crctb)
                                            .fid = 0
                                            .bsr = didx
                                            .ber = -1
                                            .psr = -1
                                            .PER = -1
                                        End With
                                        crctb = crctb + 1

                                    End If
                                End If
                            End If
                        End If
                    ElseIf ss > 0 Then

                        '外形処理へ
                        If st_CNT + 1 >= rr Then
                            rr = rr + 100
                            ReDim Preserve rpx(rr)
                        End If
                        ' A member of a group whose outline went to rpx follows the outline there
                        ' without conversion.
                        rpx(st_CNT) = tbl2(C)
                        st_CNT = st_CNT + 1
                        rpx(st_CNT) = tbl2(C + 1)
                        st_CNT = st_CNT + 1

                    Else

                        ' From here on, the pair is a member of a group whose outline was not a
                        ' polyline. A member of typ 9 or 10 is added to rctb by its own index.
                        If TFDT.typ = 9 Or TFDT.typ = 10 Then
                            If crctb >= idx Then
                                If crctb = 0 Then
                                    idx = 100
                                    ReDim rctb(idx)
                                Else
                                    idx = idx + 100
                                    ReDim Preserve rctb(idx)
                                End If
                            End If
                            With rctb(crctb)
                                .fid = 0
                                .bsr = X
                                .ber = -1
                                .psr = -1
                                .PER = -1
                            End With
                            crctb = crctb + 1
                        ElseIf TFDT.RID <> 2 Then    '2007/12/30
                            i1 = RinMake(CSng(X), 2)
                            If i1 = -1 Then GoTo L1

                            '選択線と結合後のポリゴン
                            If i1 = 3 Then
                                ' Same two-record build as the outline's i1 = 3 case, except that
                                ' POJ is 2.
                                wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                wk_CNT = TF_IX(WK_SOU_NO).CNT
                                TFDT.flg = 1
                                TFDT.DCD = RinDC
                                TFDT.typ = 9
                                TFDT.POJ = 2
                                TFDT.RID = 2
                                GETFIELD_TFDT(TFDT, WW1(0))

                                WW1(0).L(0) = 1
                                WW1(0).L(1) = 0
                                WW1(0).R(0) = RinTbl0(0, 1) / 100000
                                WW1(0).R(1) = RinTbl0(0, 2) / 100000
                                WW1(0).R(2) = RinTbl0(0, 3) / 100000

                                PUTFIELD_TFDT(TFDT, WW1(0))

                                didx = wk_EP
                                TFDT_set(wk_EP, wk_CNT, 0)

                                TFDT.flg = 1
                                TFDT.DCD = RinDC
                                TFDT.typ = 9
                                TFDT.RID = 4
                                GETFIELD_TFDT(TFDT, WW1(0))

                                WW1(0).L(0) = 1
                                WW1(0).L(1) = 1
                                WW1(0).R(0) = RinTbl0(2, 1) / 100000
                                WW1(0).R(1) = RinTbl0(2, 2) / 100000
                                WW1(0).R(2) = RinTbl0(2, 3) / 100000

                                PUTFIELD_TFDT(TFDT, WW1(0))

                                TFDT_set(wk_EP, wk_CNT, 0)

                                If crctb >= idx Then
                                    If crctb = 0 Then
                                        idx = 100
                                        ReDim rctb(idx)
                                    Else
                                        idx = idx + 100
                                        ReDim Preserve rctb(idx)
                                    End If
                                End If
                                With rctb(crctb)
                                    .fid = 0
                                    .bsr = didx
                                    .ber = -1
                                    .psr = -1
                                    .PER = -1
                                End With
                                crctb = crctb + 1

                                With DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection)
                                    .SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                End With

                            ElseIf i1 > 1 Then '通常処理

                                ' rinnto1 gets the row count of each contour in RinTbl0, with its
                                ' -1 row included, and ii gets the number of contours. Only column
                                ' 0 is tested; other columns jump straight to jj3s. For rows a, b,
                                ' -1, c, d, e, -1 it holds 3 and 4, with ii = 2.
                                ReDim rinnto1(i1)
                                ii = 0
                                j = 0
                                For k = 0 To i1 + 1
                                    For M = 0 To 6
                                        If M <> 0 Then GoTo jj3s
                                        j = j + 1
                                        If RinTbl0(k, M) = -1 Then
                                            rinnto1(ii) = j
                                            ii = ii + 1
                                            j = 0
                                            Exit For
                                        End If
jj3s:
                                    Next M
                                Next k

                                '-------------------------------------------------------------------------------
                                wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                ' The work layer's EP and CNT are read once for all contours, so
                                ' every contour goes into the same chain.
                                wk_CNT = TF_IX(WK_SOU_NO).CNT
                                cnt1 = 0
                                ' Each contour k is copied into RinTbl1 from row cnt1 on,
                                ' converted by ConstRLine2 and written out. Example with rinnto1
                                ' holding 3 and 4: contour 0 takes rows 0 to 2, cnt1 becomes 3,
                                ' and contour 1 takes rows 3 to 6.
                                For k = 0 To ii - 1

                                    'rinnto--initへ
                                    ReDimRinTbl1(False, rinnto1(k), 6)
                                    For M = 0 To rinnto1(k) - 1
                                        For k5 = 0 To 6
                                            RinTbl1(M, k5) = RinTbl0(M + cnt1, k5)
                                        Next k5
                                    Next M
                                    ' cnt1 moves past this contour's rows, its -1 row included, to
                                    ' the start of the next contour.
                                    cnt1 = cnt1 + rinnto1(k)

                                    '---------------------------------------------------------------------------
                                    ReDimRinTbl2(False, (rinnto1(k) + 1) * 6, 6)
                                    ' RinTbl1, sized to this contour's rows, is the input here,
                                    ' and RinTbl2 was given (rows + 1) * 6 rows, for example 24
                                    ' for a three-row contour.
                                    ConstRLine2(_RinTbl1, _RinTbl2)

                                    '-------------------------------------------------------------------------------
                                    j = 0
                                    Do Until RinTbl2(j, 0) < 0
                                        '-------------------------------------------------------------------------------
                                        TFDT.flg = 1
                                        TFDT.DCD = RinDC
                                        TFDT.typ = 9
                                        TFDT.POJ = 1
                                        ' Only the first record of the first contour gets RID 2
                                        ' and an rctb entry; POJ is 1 on every record of the
                                        ' chain.
                                        If k = 0 And j = 0 Then
                                            TFDT.RID = 2
                                        Else
                                            TFDT.RID = 3
                                        End If

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                        WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                        WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                        WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        If RinTbl2(j, 5) > 0 Then
                                            WW1(0).L(2) = 1
                                            WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                        End If

                                        '--- 20060713
                                        WW1(0).L(1) = k
                                        '---------------
                                        If RinTbl2(j + 1, 0) = -1 And k = ii - 1 Then
                                            TFDT.RID = 4
                                        End If
                                        ' Before packing, L(1) is replaced with the contour number
                                        ' k. RID 4 is given only on the last row of the last
                                        ' contour, so the last row of an earlier contour stays RID
                                        ' 3 and the chain runs on into the next contour.
                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        If TFDT.RID = 2 Then
                                            If crctb >= idx Then
                                                If crctb = 0 Then
                                                    idx = 100
                                                    ReDim rctb(idx)
                                                Else
                                                    idx = idx + 100
                                                    ReDim Preserve rctb(idx)
                                                End If
                                            End If
                                            With rctb(crctb)
                                                .fid = 0
                                                .bsr = didx
                                                .ber = -1
                                                .psr = -1
                                                .PER = -1
                                            End With
                                            crctb = crctb + 1
                                        End If
                                        If TFDT.RID = 4 Then
                                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                        End If
                                        j = j + 1
                                    Loop
                                Next k

                            Else

                                ' An i1 of 0 or 1 gives one typ 10 record with RID 1 from RinTbl0
                                ' row 0, as in the outline case but with POJ 2.
                                wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                wk_CNT = TF_IX(WK_SOU_NO).CNT
                                TFDT.flg = 1

                                TFDT.typ = 10
                                TFDT.RID = 1
                                TFDT.L = WK_SOU_NO
                                TFDT.POJ = 2
                                TFDT.R(0) = RinTbl0(0, 1) / 100000
                                TFDT.R(1) = RinTbl0(0, 2) / 100000
                                TFDT.R(2) = RinTbl0(0, 3) / 100000
                                TFDT.DCD = RinDC

                                didx = wk_EP
                                TFDT_set(wk_EP, wk_CNT, 0)
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)

                                If crctb >= idx Then
                                    If crctb = 0 Then
                                        idx = 100
                                        ReDim rctb(idx)
                                    Else
                                        idx = idx + 100
                                        ReDim Preserve rctb(idx)
                                    End If
                                End If
                                With rctb(crctb)
                                    .fid = 0
                                    .bsr = didx
                                    .ber = -1
                                    .psr = -1
                                    .PER = -1
                                End With
                                crctb = crctb + 1

                            End If
                        ElseIf TFDT.typ = 4 Then
                            ' An RID 2 member of typ 4 goes through the same reversed-then-forward
                            ' build as a typ 4 outline, but RinMake runs in mode 2; the head still
                            ' gets POJ 1.
                            i1 = RinMake(CSng(X), 2)
                            If i1 = -1 Then GoTo L1

                            i5 = (i1 + 1) * 6
                            ReDimRinTbl2(False, i5, 6)
                            ConstRLine2(_RinTbl0, _RinTbl2)

                            j = 0
                            Do Until RinTbl2(j, 0) < 0
                                j = j + 1
                            Loop
                            wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                            wk_CNT = TF_IX(WK_SOU_NO).CNT

                            For i5 = j - 1 To 0 Step -1
                                TFDT.flg = 1
                                TFDT.typ = 9
                                TFDT.DCD = RinDC
                                If i5 = j - 1 Then
                                    TFDT.RID = 2
                                    TFDT.POJ = 1
                                Else
                                    TFDT.RID = 3
                                End If

                                GETFIELD_TFDT(TFDT, WW1(0))

                                WW1(0).L(0) = 0
                                WW1(0).L(1) = 0
                                WW1(0).R(0) = RinTbl2(i5, 3) / 100000
                                WW1(0).R(1) = RinTbl2(i5, 4) / 100000
                                WW1(0).R(2) = RinTbl2(i5, 1) / 100000
                                WW1(0).R(3) = RinTbl2(i5, 2) / 100000

                                WW1(0).L(2) = 0
                                WW1(0).R(4) = 0
                                If i5 > 0 Then
                                    If RinTbl2(i5 - 1, 5) > 0 Then
                                        WW1(0).L(2) = 1
                                        WW1(0).R(4) = RinTbl2(i5 - 1, 5) / 100000
                                    End If
                                End If

                                PUTFIELD_TFDT(TFDT, WW1(0))

                                didx = wk_EP
                                TFDT_set(wk_EP, wk_CNT, 0)
                                If TFDT.RID = 2 Then
                                    If crctb >= idx Then
                                        If crctb = 0 Then
                                            idx = 100
                                            ReDim rctb(idx)
                                        Else
                                            idx = idx + 100
                                            ReDim Preserve rctb(idx)
                                        End If
                                    End If
                                    With rctb(crctb)
                                        .fid = 0
                                        .bsr = didx
                                        .ber = -1
                                        .psr = -1
                                        .PER = -1
                                    End With
                                    crctb = crctb + 1
                                End If
                            Next i5

                            ReDimRinTbl2(False, (i1 + 1) * 6, 6)
                            j = 0
                            Do Until RinTbl0(j, 0) < 0
                                j = j + 1
                            Loop

                            ' Skips past the first marker and moves the next contour, with its
                            ' marker, to the top of RinTbl0, as in the outline's typ 4 case.
                            j = j + 1
                            i5 = 0
                            Do
                                For k = 0 To 6
                                    RinTbl0(i5, k) = RinTbl0(j, k)
                                Next k
                                If RinTbl0(j, 0) < 0 Then
                                    Exit Do
                                End If
                                j = j + 1
                                i5 = i5 + 1
                            Loop

                            ConstRLine2(_RinTbl0, _RinTbl2)

                            j = 0
                            Do Until RinTbl2(j, 0) < 0

                                TFDT.DCD = RinDC

                                GETFIELD_TFDT(TFDT, WW1(0))

                                WW1(0).L(0) = 0
                                WW1(0).L(1) = 0
                                WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                WW1(0).L(2) = 0
                                WW1(0).R(4) = 0
                                If RinTbl2(j, 5) > 0 Then
                                    WW1(0).L(2) = 1
                                    WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                End If

                                If RinTbl2(j + 1, 0) = -1 Then
                                    TFDT.RID = 4
                                End If
                                ' As in the outline case, the start is forced to the end values
                                ' left in TFDT by the record packed before.
                                If WW1(0).R(0) <> TFDT.R(2) Or WW1(0).R(1) <> TFDT.R(3) Then
                                    WW1(0).R(0) = TFDT.R(2)
                                    WW1(0).R(1) = TFDT.R(3)
                                End If
                                PUTFIELD_TFDT(TFDT, WW1(0))

                                TFDT_set(wk_EP, wk_CNT, 0)

                                If TFDT.RID = 4 Then
                                    DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                End If
                                j = j + 1
                            Loop
                        Else
                            ' Any other RID 2 member: each record of its run is converted on its
                            ' own and gives its own chain with its own rctb entry.
                            Do
                                ' A single link hop: if the record at X has IID 9, X moves to R(0)
                                ' once before the RID is read.
                                If TF_DT(CInt(X)).IID = 9 Then
                                    X = TF_DT(CInt(X)).R(0)
                                End If
                                sv_RID = TF_DT(CInt(X)).RID
                                ' The record is marked RID 1 in the Tfdt collection for the
                                ' RinMake call. Its saved RID is put back after the conversion,
                                ' and also before the jump to L1 when RinMake returns -1.
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfdt, DataSetLibrary.FilePackage.TfdtCollection).SetRID(CInt(X), 1)
                                i1 = RinMake(CSng(X), 2)
                                If i1 = -1 Then DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfdt, DataSetLibrary.FilePackage.TfdtCollection).SetRID(CInt(X), CByte(sv_RID)) : GoTo L1

                                i5 = (i1 + 1) * 6
                                ReDimRinTbl2(False, i5, 6)
                                ConstRLine2(_RinTbl0, _RinTbl2)
                                ' wk_EP and wk_CNT are read again for each source record, since
                                ' every conversion closes its own chain with SetEP_CNT.
                                wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                wk_CNT = TF_IX(WK_SOU_NO).CNT
                                j = 0
                                Do Until RinTbl2(j, 0) < 0

                                    TFDT.typ = 9
                                    TFDT.DCD = RinDC
                                    TFDT.POJ = 1
                                    ' j restarts at 0 for each source record, so each conversion
                                    ' opens with an RID 2 head that is added to rctb.
                                    If j = 0 Then
                                        TFDT.RID = 2
                                    Else
                                        TFDT.RID = 3
                                    End If

                                    GETFIELD_TFDT(TFDT, WW1(0))

                                    WW1(0).L(0) = 0
                                    WW1(0).L(1) = 0
                                    WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                    WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                    WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                    WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                    WW1(0).L(2) = 0
                                    WW1(0).R(4) = 0
                                    If RinTbl2(j, 5) > 0 Then
                                        WW1(0).L(2) = 1
                                        WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                    End If

                                    If RinTbl2(j + 1, 0) = -1 Then
                                        TFDT.RID = 4
                                    End If

                                    PUTFIELD_TFDT(TFDT, WW1(0))

                                    didx = wk_EP
                                    TFDT_set(wk_EP, wk_CNT, 0)

                                    If TFDT.RID = 2 Then
                                        If crctb >= idx Then
                                            If crctb = 0 Then
                                                idx = 100
                                                ReDim rctb(idx)
                                            Else
                                                idx = idx + 100
                                                ReDim Preserve rctb(idx)
                                            End If
                                        End If
                                        With rctb(crctb)
                                            .fid = 0
                                            .bsr = didx
                                            .ber = -1
                                            .psr = -1
                                            .PER = -1
                                        End With
                                        crctb = crctb + 1
                                    End If
                                    If TFDT.RID = 4 Then
                                        DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                    End If
                                    j = j + 1
                                Loop
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfdt, DataSetLibrary.FilePackage.TfdtCollection).SetRID(CInt(X), CByte(sv_RID))
                                ' The loop ends after the record whose saved RID is 4; otherwise X
                                ' steps to the next record. Example: a run with RIDs 2, 3 and 4 is
                                ' converted three times and leaves three rctb entries.
                                If sv_RID = 4 Then
                                    Exit Do
                                End If
                                X = X + 1
                            Loop
                        End If

                        ' At the last member of the group, where the next flag is 0 or -1, the
                        ' rctb entries collected since the outline are combined.
                        If tbl2(C + 2) = 0 Or tbl2(C + 2) = -1 Then
                            ' Nega_Chk is given rctb and crctb before the count is tested.
                            Call Nega_Chk(rctb, crctb)

                            If crctb > 1 Then

                                ' The parentheses pass 3, 0 and crctb by value, so the call cannot
                                ' change crctb. A negative return is reported in a message box
                                ' with its code, and nothing is written for the group; a return of
                                ' 0 writes nothing either.
                                ret = DataSetLibrary.DataSet.Instance.CppFacade.CppComCalPolygon((3), (0), rctb, (crctb))
                                If ret < 0 Then
                                    MsgBox(Common.UpgradeUtility.ResourcesGetString(3591) & "(" & Common.UpgradeUtility.ResourcesGetString(8705) & " " & ret & ")", MsgBoxStyle.Exclamation, Common.UpgradeUtility.ResourcesGetString(8215))
                                ElseIf ret > 0 Then

                                    '--- 20060220追加
                                    ReDim tbl(ret)
                                    ' ReDim tbl(ret) gives ret + 1 slots. After COM_GetPolygon,
                                    ' the loop moves the ret polygons to the active layer.
                                    COM_GetPolygon(tbl)
                                    For k = 0 To ret - 1
                                        tbl(k).L = ACT_SOU_NO
                                    Next k
                                    '----------------------
                                    I = 0
                                    ' The active layer's EP is saved before the two TFDT_GenBeta
                                    ' calls, which take -1 and then 0 as their second argument;
                                    ' the scan below runs from that saved position.
                                    X = TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).EP '座標情報をセーブ
                                    TFDT_GenBeta(2, -1, 1, tbl, ret, ACT_SOU_NO, 0, rctb)
                                    TFDT_GenBeta(2, 0, 1, tbl, ret, ACT_SOU_NO, I, rctb)
                                    ' From the saved EP up to EP_Save, each flg 1 record with RID
                                    ' 1 or 2 is logged in PD_Tbl2 as a kind 1 entry, and IID 9
                                    ' links are followed through R(0).
                                    Do
                                        If TF_DT(CInt(X)).flg = 1 Then
                                            If TF_DT(CInt(X)).IID = 9 Then
                                                X = TF_DT(CInt(X)).R(0)
                                                Continue Do
                                            Else
                                                If TF_DT(CInt(X)).RID = 1 Or TF_DT(CInt(X)).RID = 2 Then
                                                    PD_Tbl2.Add(1, CInt(X), MenFlg)
                                                End If
                                            End If
                                        End If
                                        ' The scan ends once X equals EP_Save.
                                        If X = EP_Save Then Exit Do
                                        X = X + 1
                                    Loop
                                End If
                            ElseIf crctb = 1 Then
                                ' With a single rctb entry there is nothing to combine, so its run
                                ' is copied to the active layer starting at rctb(0).bsr.
                                EP = TF_IX(ACT_SOU_NO).EP '座標情報をセーブ
                                CNT = TF_IX(ACT_SOU_NO).CNT
                                X = rctb(0).bsr '座標情報をセーブ
                                Do
                                    TFDT = TF_DT(CInt(X))
                                    ' Here links are followed by IID alone, without the flg test.
                                    ' Copying stops after a record with RID 1 or 4, so both a lone
                                    ' record and a whole run are handled.
                                    If TFDT.IID = 9 Then
                                        X = TFDT.R(0)
                                    Else
                                        TFDT.L = ACT_SOU_NO
                                        TFDT_set(EP, CNT, 0)
                                        If TFDT.RID = 1 Or TFDT.RID = 4 Then
                                            Exit Do
                                        End If
                                        X = X + 1
                                    End If
                                Loop
                                ' EP and CNT are stored once for the copied run, and then the new
                                ' start from TpGet is logged.
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)
                                X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                                PD_Tbl2.Add(1, CInt(X), MenFlg)
                            End If
                        End If
                    End If
                Next C

                '-------------------------------------------------------------------------------
                '   折れ線の外形処理
                '-------------------------------------------------------------------------------
                If st_CNT > 0 Then
                    ' The polyline pass starts over with empty counts. rctb and mrctb are replaced
                    ' by one-slot arrays, and with idx and idx2 at 0 the first append grows each
                    ' array to 101 slots.
                    crctb = 0
                    cmrctb = 0
                    idx = 0
                    idx2 = 0
                    ReDim rctb(0)
                    ReDim mrctb(0)
                    ' The work layer's EP and CNT are read once, every outline copy below goes
                    ' through them, and SetEP_CNT stores them once after the loop.
                    wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                    wk_CNT = TF_IX(WK_SOU_NO).CNT
                    For C = 0 To st_CNT - 1 Step 2
                        ' Flag 0 marks an outline; any other flag marks a member, which goes to
                        ' mrctb under its original index.
                        If rpx(C) = 0 Then
                            X = rpx(C + 1)
                            Do
30:
                                TFDT = TF_DT(CInt(X))
                                If TFDT.IID = 9 Then
                                    X = TFDT.R(0)
                                Else
                                    ' Each record of the outline's run is copied to the work layer
                                    ' with RID 1 and POJ 1, so each becomes a separate rctb entry.
                                    ' The saved RID ends the walk after the record that was RID 4
                                    ' or 1. Example: a run with RIDs 2, 3 and 4 gives three
                                    ' one-record entries.
                                    sv_RID = TFDT.RID
                                    TFDT.RID = 1
                                    TFDT.POJ = 1
                                    didx = wk_EP
                                    TFDT_set(wk_EP, wk_CNT, 0)
                                    If crctb >= idx Then
                                        If crctb = 0 Then
                                            idx = 100
                                            ReDim rctb(idx)
                                        Else
                                            idx = idx + 100
                                            ReDim Preserve rctb(idx)
                                        End If
                                    End If
                                    With rctb(crctb)
                                        .fid = 0
                                        .bsr = didx
                                        .ber = -1
                                        .psr = -1
                                        .PER = -1
                                    End With
                                    crctb = crctb + 1
                                    If sv_RID = 4 Or sv_RID = 1 Then
                                        Exit Do
                                    End If
                                    X = X + 1
                                End If
                            Loop
                        Else
                            If cmrctb >= idx2 Then
                                If cmrctb = 0 Then
                                    idx2 = 100
                                    ReDim mrctb(idx2)
                                Else
                                    idx2 = idx2 + 100
                                    ReDim Preserve mrctb(idx2)
                                End If
                            End If
                            With mrctb(cmrctb)
                                .fid = 0
                                .bsr = rpx(C + 1)
                                .ber = -1
                                .psr = -1
                                .PER = -1
                            End With
                            cmrctb = cmrctb + 1
                        End If
                    Next C
                    DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)

                    ' The check runs again, now on the split outline records and the members, and
                    ' tbl2 is sized and read as in the first pass.
                    rcnt = DataSetLibrary.DataSet.Instance.CppFacade.CppDRCSrfChk(rctb, crctb, mrctb, cmrctb, WK_SOU_NO)
                    ReDim tbl2(rcnt * 2 + 1)
                    DRCSRF_GET(tbl2(0))
                    ss = 0
                    For C = 0 To rcnt * 2 Step 2
                        If tbl2(C) = -1 Then Exit For
                        X = tbl2(C + 1)
                        If tbl2(C) = 0 Then
                            '外形
                            If tbl2(C + 2) <= 0 Then
                                ' A next flag of 0 or less ends the group. An outline without
                                ' members is copied as a single record with TFDT_set rather than
                                ' walked as a run, and TpGet on EP_Save gives the PD_Tbl2 entry.
                                EP = TF_IX(ACT_SOU_NO).EP
                                CNT = TF_IX(ACT_SOU_NO).CNT
                                TFDT = TF_DT(CInt(X))
                                TFDT.L = ACT_SOU_NO
                                TFDT_set(EP, CNT, 0)
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)
                                X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                                PD_Tbl2.Add(1, CInt(X), MenFlg)
                            Else
                                ' A new group begins, so crctb and idx restart at 0.
                                crctb = 0
                                idx = 0
                                ' This pass has no i1 = 3 case, so an i1 of 3 goes through the
                                ' general chain build.
                                i1 = RinMake(CSng(X), 1)
                                If i1 = -1 Then GoTo L1

                                If i1 > 1 Then
                                    '通常処理
                                    i5 = (i1 + 1) * 6
                                    ' Same chain build as the first pass uses for outlines: one
                                    ' RID 2 head in rctb, RID 3 rows, RID 4 last, and SetEP_CNT at
                                    ' the end.
                                    ReDimRinTbl2(False, i5, 6)
                                    ConstRLine2(_RinTbl0, _RinTbl2)
                                    wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                    wk_CNT = TF_IX(WK_SOU_NO).CNT
                                    j = 0
                                    Do Until RinTbl2(j, 0) < 0

                                        TFDT.typ = 9
                                        TFDT.DCD = RinDC
                                        TFDT.POJ = 1
                                        If j = 0 Then
                                            TFDT.RID = 2
                                        Else
                                            TFDT.RID = 3
                                        End If

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                        WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                        WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                        WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        If RinTbl2(j, 5) > 0 Then
                                            WW1(0).L(2) = 1
                                            WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                        End If

                                        If RinTbl2(j + 1, 0) = -1 Then
                                            TFDT.RID = 4
                                        End If

                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        If TFDT.RID = 2 Then
                                            If crctb >= idx Then
                                                If crctb = 0 Then
                                                    idx = 100
                                                    ReDim rctb(idx)
                                                Else
                                                    idx = idx + 100
                                                    ReDim Preserve rctb(idx)
                                                End If
                                            End If
                                            With rctb(crctb)
                                                .fid = 0
                                                .bsr = didx
                                                .ber = -1
                                                .psr = -1
                                                .PER = -1
                                            End With
                                            crctb = crctb + 1
                                        End If
                                        If TFDT.RID = 4 Then
                                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                        End If
                                        j = j + 1
                                    Loop
                                Else
                                    wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                    wk_CNT = TF_IX(WK_SOU_NO).CNT
                                    TFDT.flg = 1

                                    ' An i1 of 0 or 1 gives one typ 10 record with RID 1 and POJ 1
                                    ' from RinTbl0 row 0, which is added to rctb.
                                    TFDT.typ = 10
                                    TFDT.RID = 1
                                    TFDT.L = WK_SOU_NO
                                    TFDT.POJ = 1
                                    TFDT.R(0) = RinTbl0(0, 1) / 100000
                                    TFDT.R(1) = RinTbl0(0, 2) / 100000
                                    TFDT.R(2) = RinTbl0(0, 3) / 100000

                                    didx = wk_EP
                                    TFDT_set(wk_EP, wk_CNT, 0)
                                    DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)

                                    If crctb >= idx Then
                                        If crctb = 0 Then
                                            idx = 100
                                            ReDim rctb(idx)
                                        Else
                                            idx = idx + 100
                                            ReDim Preserve rctb(idx)
                                        End If
                                    End If
                                    With rctb(crctb)
                                        .fid = 0
                                        .bsr = didx
                                        .ber = -1
                                        .psr = -1
                                        .PER = -1
                                    End With
                                    crctb = crctb + 1
                                End If
                            End If
                        Else
                            ' Member pairs: TFDT is reloaded from the member record before its typ
                            ' is tested.
                            TFDT = TF_DT(CInt(X))
                            If TFDT.typ <> 9 And TFDT.typ <> 10 Then
                                ' A typ 4 member is built reversed and then forward, as in the
                                ' first pass, but here the head gets POJ 2.
                                If TFDT.typ = 4 Then
                                    i1 = RinMake(CSng(X), 2)
                                    If i1 = -1 Then GoTo L1

                                    i5 = (i1 + 1) * 6
                                    ReDimRinTbl2(False, i5, 6)
                                    ConstRLine2(_RinTbl0, _RinTbl2)

                                    j = 0
                                    Do Until RinTbl2(j, 0) < 0
                                        j = j + 1
                                    Loop
                                    wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                    wk_CNT = TF_IX(WK_SOU_NO).CNT

                                    For i5 = j - 1 To 0 Step -1
                                        TFDT.flg = 1
                                        TFDT.typ = 9
                                        TFDT.DCD = RinDC
                                        If i5 = j - 1 Then
                                            TFDT.RID = 2
                                            TFDT.POJ = 2
                                        Else
                                            TFDT.RID = 3
                                        End If

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        WW1(0).R(0) = RinTbl2(i5, 3) / 100000
                                        WW1(0).R(1) = RinTbl2(i5, 4) / 100000
                                        WW1(0).R(2) = RinTbl2(i5, 1) / 100000
                                        WW1(0).R(3) = RinTbl2(i5, 2) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        If i5 > 0 Then
                                            If RinTbl2(i5 - 1, 5) > 0 Then
                                                WW1(0).L(2) = 1
                                                WW1(0).R(4) = RinTbl2(i5 - 1, 5) / 100000
                                            End If
                                        End If

                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)
                                        If TFDT.RID = 2 Then
                                            If crctb >= idx Then
                                                If crctb = 0 Then
                                                    idx = 100
                                                    ReDim rctb(idx)
                                                Else
                                                    idx = idx + 100
                                                    ReDim Preserve rctb(idx)
                                                End If
                                            End If
                                            With rctb(crctb)
                                                .fid = 0
                                                .bsr = didx
                                                .ber = -1
                                                .psr = -1
                                                .PER = -1
                                            End With
                                            crctb = crctb + 1
                                        End If
                                    Next i5

                                    ReDimRinTbl2(False, (i1 + 1) * 6, 6)
                                    j = 0
                                    Do Until RinTbl0(j, 0) < 0
                                        j = j + 1
                                    Loop

                                    j = j + 1
                                    i5 = 0
                                    Do
                                        For k = 0 To 6
                                            RinTbl0(i5, k) = RinTbl0(j, k)
                                        Next k
                                        If RinTbl0(j, 0) < 0 Then
                                            Exit Do
                                        End If
                                        j = j + 1
                                        i5 = i5 + 1
                                    Loop

                                    ConstRLine2(_RinTbl0, _RinTbl2)

                                    j = 0
                                    Do Until RinTbl2(j, 0) < 0

                                        TFDT.DCD = RinDC

                                        GETFIELD_TFDT(TFDT, WW1(0))

                                        WW1(0).L(0) = 0
                                        WW1(0).L(1) = 0
                                        WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                        WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                        WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                        WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                        WW1(0).L(2) = 0
                                        WW1(0).R(4) = 0
                                        If RinTbl2(j, 5) > 0 Then
                                            WW1(0).L(2) = 1
                                            WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                        End If

                                        If RinTbl2(j + 1, 0) = -1 Then
                                            TFDT.RID = 4
                                        End If
                                        If WW1(0).R(0) <> TFDT.R(2) Or WW1(0).R(1) <> TFDT.R(3) Then
                                            WW1(0).R(0) = TFDT.R(2)
                                            WW1(0).R(1) = TFDT.R(3)
                                        End If
                                        PUTFIELD_TFDT(TFDT, WW1(0))

                                        TFDT_set(wk_EP, wk_CNT, 0)

                                        If TFDT.RID = 4 Then
                                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                        End If
                                        j = j + 1
                                    Loop
                                Else
                                    ' Other members are converted in mode 2: an i1 above 1 gives a
                                    ' chain with POJ 2, and anything else gives one typ 10 record.
                                    ' This pass has no i1 = 3 case and no per-contour split.
                                    i1 = RinMake(CSng(X), 2)
                                    If i1 = -1 Then GoTo L1

                                    If i1 > 1 Then
                                        '通常処理
                                        i5 = (i1 + 1) * 6
                                        ReDimRinTbl2(False, i5, 6)
                                        ConstRLine2(_RinTbl0, _RinTbl2)
                                        wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                        wk_CNT = TF_IX(WK_SOU_NO).CNT
                                        j = 0
                                        Do Until RinTbl2(j, 0) < 0

                                            TFDT.typ = 9
                                            TFDT.DCD = RinDC
                                            TFDT.POJ = 2
                                            If j = 0 Then
                                                TFDT.RID = 2
                                            Else
                                                TFDT.RID = 3
                                            End If

                                            GETFIELD_TFDT(TFDT, WW1(0))

                                            WW1(0).L(0) = 0
                                            WW1(0).L(1) = 0
                                            WW1(0).R(0) = RinTbl2(j, 1) / 100000
                                            WW1(0).R(1) = RinTbl2(j, 2) / 100000
                                            WW1(0).R(2) = RinTbl2(j, 3) / 100000
                                            WW1(0).R(3) = RinTbl2(j, 4) / 100000

                                            WW1(0).L(2) = 0
                                            WW1(0).R(4) = 0
                                            If RinTbl2(j, 5) > 0 Then
                                                WW1(0).L(2) = 1
                                                WW1(0).R(4) = RinTbl2(j, 5) / 100000
                                            End If

                                            If RinTbl2(j + 1, 0) = -1 Then
                                                TFDT.RID = 4
                                            End If

                                            PUTFIELD_TFDT(TFDT, WW1(0))

                                            didx = wk_EP
                                            TFDT_set(wk_EP, wk_CNT, 0)

                                            If TFDT.RID = 2 Then
                                                If crctb >= idx Then
                                                    If crctb = 0 Then
                                                        idx = 100
                                                        ReDim rctb(idx)
                                                    Else
                                                        idx = idx + 100
                                                        ReDim Preserve rctb(idx)
                                                    End If
                                                End If
                                                With rctb(crctb)
                                                    .fid = 0
                                                    .bsr = didx
                                                    .ber = -1
                                                    .psr = -1
                                                    .PER = -1
                                                End With
                                                crctb = crctb + 1
                                            End If
                                            If TFDT.RID = 4 Then
                                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)
                                            End If
                                            j = j + 1
                                        Loop
                                    Else
                                        wk_EP = TF_IX(WK_SOU_NO).EP '座標情報をセーブ
                                        wk_CNT = TF_IX(WK_SOU_NO).CNT
                                        TFDT.flg = 1

                                        TFDT.typ = 10
                                        TFDT.RID = 1
                                        TFDT.L = WK_SOU_NO
                                        TFDT.POJ = 2
                                        TFDT.DCD = RinDC
                                        TFDT.R(0) = RinTbl0(0, 1) / 100000
                                        TFDT.R(1) = RinTbl0(0, 2) / 100000
                                        TFDT.R(2) = RinTbl0(0, 3) / 100000

                                        didx = wk_EP
                                        TFDT_set(wk_EP, wk_CNT, 0)
                                        DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(WK_SOU_NO, CSng(wk_EP), CType(wk_CNT, Short), 0)

                                        If crctb >= idx Then
                                            If crctb = 0 Then
                                                idx = 100
                                                ReDim rctb(idx)
                                            Else
                                                idx = idx + 100
                                                ReDim Preserve rctb(idx)
                                            End If
                                        End If
                                        With rctb(crctb)
                                            .fid = 0
                                            .bsr = didx
                                            .ber = -1
                                            .psr = -1
                                            .PER = -1
                                        End With
                                        crctb = crctb + 1
                                    End If
                                End If
                            Else

                                ' Members already of typ 9 or 10 are added under the index from
                                ' tbl2.
                                If crctb >= idx Then
                                    If crctb = 0 Then
                                        idx = 100
                                        ReDim rctb(idx)
                                    Else
                                        idx = idx + 100
                                        ReDim Preserve rctb(idx)
                                    End If
                                End If
                                With rctb(crctb)
                                    .fid = 0
                                    .bsr = tbl2(C + 1)
                                    .ber = -1
                                    .psr = -1
                                    .PER = -1
                                End With
                                crctb = crctb + 1

                            End If

                            ' The group ends when the next flag is 0 or less, and its rctb entries
                            ' are combined as in the first pass.
                            If tbl2(C + 2) <= 0 Then
                                Call Nega_Chk(rctb, crctb)

                                If crctb > 1 Then

                                    ret = DataSetLibrary.DataSet.Instance.CppFacade.CppComCalPolygon((3), (0), rctb, (crctb))
                                    If ret < 0 Then
                                        MsgBox(Common.UpgradeUtility.ResourcesGetString(3591) & "(" & Common.UpgradeUtility.ResourcesGetString(8705) & " " & ret & ")", MsgBoxStyle.Exclamation, Common.UpgradeUtility.ResourcesGetString(8215))
                                    Else
                                        ReDim tbl(ret)
                                        COM_GetPolygon(tbl)
                                        For k = 0 To ret - 1
                                            tbl(k).L = ACT_SOU_NO
                                            tbl(k).DCD = RinDC
                                        Next k
                                        I = 0
                                        ' Same scan as in the first pass, running from the active
                                        ' layer's EP saved before TFDT_GenBeta up to EP_Save.
                                        X = TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).EP '座標情報をセーブ
                                        TFDT_GenBeta(2, -1, 1, tbl, ret, ACT_SOU_NO, 0, rctb)
                                        TFDT_GenBeta(2, 0, 1, tbl, ret, ACT_SOU_NO, I, rctb)
                                        Do
                                            If TF_DT(CInt(X)).flg = 1 Then
                                                If TF_DT(CInt(X)).IID = 9 Then
                                                    X = TF_DT(CInt(X)).R(0)
                                                    Continue Do
                                                Else
                                                    If TF_DT(CInt(X)).RID = 1 Or TF_DT(CInt(X)).RID = 2 Then
                                                        PD_Tbl2.Add(1, CInt(X), MenFlg)
                                                    End If
                                                End If
                                            End If
                                            If X = EP_Save Then Exit Do
                                            X = X + 1
                                        Loop
                                    End If
                                ElseIf crctb = 1 Then
                                    ' A single entry is copied to the active layer as in the first
                                    ' pass.
                                    EP = TF_IX(ACT_SOU_NO).EP '座標情報をセーブ
                                    CNT = TF_IX(ACT_SOU_NO).CNT
                                    X = rctb(0).bsr '座標情報をセーブ
                                    Do
                                        TFDT = TF_DT(CInt(X))
                                        If TFDT.IID = 9 Then
                                            X = TFDT.R(0)
                                        Else
                                            TFDT.L = ACT_SOU_NO
                                            TFDT_set(EP, CNT, 0)
                                            If TFDT.RID = 1 Or TFDT.RID = 4 Then
                                                Exit Do
                                            End If
                                            X = X + 1
                                        End If
                                    Loop
                                    DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)
                                    X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                                    PD_Tbl2.Add(1, CInt(X), MenFlg)
                                End If
                            End If
                        End If
                    Next C
                End If
            End If
        Else
            '----------------------------------------------------
            EP = TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).EP '座標情報をセーブ
            ' Reached when no kind 2 entry is pending. EP and CNT are read once, so all remaining
            ' kind 1 entries are copied as one run, stored with one SetEP_CNT and logged as one
            ' PD_Tbl2 entry, unlike the full fill phase, which logs each entry.
            CNT = TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).CNT
            For C = 1 To CInt(PD_Tbl(0, 0))
                X = PD_Tbl(1, C)
                ' Entries already consumed by the full fill phase have -1 in row 1 and are
                ' skipped.
                If X < 0 Then Continue For
                ' Same walk as in the full fill phase.
                If TF_DT(CInt(X)).RID = 2 Then
                    Do
20:
                        If TF_DT(CInt(X)).flg > 0 Then
                            If TF_DT(CInt(X)).IID = 9 Then
                                X = TF_DT(CInt(X)).R(0)
                                Continue Do
                            Else
                                TFDT = TF_DT(CInt(X))
                                TFDT.L = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO
                                TFDT_set(EP, CNT, 0)
                            End If
                        End If
                        If TFDT.RID = 4 Then
                            Exit Do
                        End If
                        X = X + 1
                    Loop
                Else
                    TFDT = TF_DT(CInt(X))
                    TFDT.L = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO
                    TFDT_set(EP, CNT, 0)
                End If
            Next C
            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, CSng(EP), CType(CNT, Short), 0)
            X = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
            PD_Tbl2.Add(1, CInt(X), MenFlg)
            '----------------------------------------------------
        End If
        ' On success, the pending table is cleared and PdKind and PdF are reset before 0 is
        ' returned.
        PD_Tbl.Clear()
        PdKind = 0
        PdF = False
        PD_Proc = 0

        ' Keeps the success path from falling into L1.
        Exit Function

' Reached from On Error or from a RinMake result of -1. Only PD_Tbl, PdKind and PdF are reset
' here; nothing written before is undone.
L1:
        PD_Tbl.Clear()
        PdKind = 0
        PdF = False
        PD_Proc = -1

    End Function
#End Region

End Class
