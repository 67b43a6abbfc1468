' Runs the design rule check for one rule of the DRCP table and gathers every error it finds. It
' first checks the whole board, either with one background call or with one native batch call per
' signal list. It then checks each registered region marked inside or outside a pattern, with that
' region's own film tables. Each CppDrcChkBatch call is given the buffer space still free in R(10)
' and leaves its error count there. DRCCHK_FREE then pulls the records, which are appended to
' DREED (error records) and DREPD (position pairs). At the end the errors are stored against the
' rule and each pair position is written into ErrPos.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage
Imports Common.Declare_Nclstd
Imports Common.CmdUtil
Imports DataSetLibrary.DataSet
Imports Common

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

    ' The gap and D-code tables of a rule (DRCPARA.gap/DCD): DRCMAX rows of MAXLYR.
    Private Const DRCMAX As Integer = 36
    Private Const MAXLYR As Integer = 11

    '統合DRC  mDRC_ALL.basより移植()
    Private Function ExecDRC(ByRef id As Short, ByRef F As Integer, ByRef sc() As Common.Structures_MODULE.PRecTbl, Optional ByRef dbg As Short = 0) As Integer
        ' Returns the sum of the positive batch results, negated when the final error count equals
        ' 1000000. F is 0 unless a call fails, in which case F and the result both take that
        ' call's negative code. sc(0).clr is the number of film entries sc(1) to sc(clr), and
        ' sc(0) holds the base signal list. When sc(0).clr is 0, no signal lists are used. dbg is
        ' packed into R(8) from bit 4 up to pick a debug stop.
        Dim Area() As Common.VecTbl_MODULE.VecTbl = {} 'CLP領域 
        Dim Area2() As Common.VecTbl_MODULE.VecTbl
        Dim Narea, Clip, ClipF, ClipM, ClipR As Integer
        Dim Nsig As Integer
        Dim Sig() As Common.RecTbl = {}
        Dim Covr(,) As Single       '版間DRC
        Dim Covd(,) As Short
        Dim DRCR As DCR_PP '版間DRC(パターン内)
        Dim DRCM As DCR_PP '版間DRC(パターン間)
        Dim GAP1(,) As Single '版内DRC
        Dim DCD1(,) As Short
        Dim Covr1(,) As Single       '版間DRC
        Dim Covd1(,) As Short
        Dim i, L2, n, Erd As Integer
        Dim j, K, K2, Pn As Short
        Dim n2 As Integer
        Dim Narea2 As Integer
        Dim Arimp() As Short = {}     'DRCエリアNo
        Dim ArIdx() As Short = {}
        '
        Area2 = {}
        ' DRCR carries the parameters for the facing check of each region (clip mode 33), and DRCM
        ' those for checks between sheets. Both are refilled from DPP(0) before use.
        DRCR = New DCR_PP
        DRCR.Initialize()
        ' GAP1/DCD1 hold the tables of the film picked for the current region, Covr1/Covd1 those
        ' of the inside region paired with an outside one, and Covr/Covd those of the current
        ' sc(n) film.
        ReDim GAP1(DRCMAX - 1, MAXLYR - 1)
        ReDim DCD1(DRCMAX - 1, MAXLYR - 1)
        ReDim Covr1(DRCMAX - 1, MAXLYR - 1)
        ReDim Covd1(DRCMAX - 1, MAXLYR - 1)
        '
        '<<<<<<<<<<<<<<<<<<<<<<<<<<<
        DRCM = New DCR_PP
        DRCM.Initialize()
        ReDim Covr(DRCMAX - 1, MAXLYR - 1)
        ReDim Covd(DRCMAX - 1, MAXLYR - 1)
        'DRCデータベース書き込み
        DoReDim(DREED, ErrBuf, False)
        Dim ecnt As Integer
        Dim ERRD1() As DRC_ERRDT = {}  'ErrBuf
        Dim ERRD2() As DRC_ERRPR = {}
        Dim ERRCNT As Integer = 0   'エラーカウント
        Dim RC As Integer
        Dim k1 As Integer
        Dim RET As Integer
        'エラー数の初期化
        For k1 = 0 To ERRD1.GetLength(0) - 1
            ERRD1(k1).Initialize()
        Next k1
        'パターンのクリッピング指定

        For n = 1 To errcol
            ' The first entry with flg = 1 gives the frame rectangle in R(0) to R(3). If no entry
            ' has it, R(0) to R(3) keep whatever DPP(0) already held.
            If BoadFileModule.TF_IX(n).flg = 1 Then    'ガーバー枠データ設定
                DPP(0).R(0) = BoadFileModule.TF_IX(n).x1 : DPP(0).R(1) = BoadFileModule.TF_IX(n).y1
                DPP(0).R(2) = BoadFileModule.TF_IX(n).x2 : DPP(0).R(3) = BoadFileModule.TF_IX(n).y2
                Exit For
            End If
        Next n
        DPP(0).R(4) = DRCP(id).ply         '''' 相対層番号
        DPP(0).R(5) = 0                    '''' 版間方向  '04で見直し要
        DPP(0).R(6) = DRCP(id).stk         '''' 組み合わせ層番号
        DPP(0).R(7) = 0                    '''' 相対方向
        ' Bit 0 marks frame data, and dbg from bit 4 up picks the debug stop. For example, dbg = 1
        ' gives 17.
        DPP(0).R(8) = 1 + dbg * 16         '''' 起動階層／EREAデータＮＯ
        DPP(0).R(9) = 1                    '''' 縮小率
        ' R(10) goes in as the number of error records the call may return and comes back as the
        ' number it returned. Each stage below resets it to the space left, ErrBuf - Erd.
        DPP(0).R(10) = 1000000             '''' エラー限度数
        ' Any nonzero crs becomes 2, and any nonzero RIN becomes 1. The native side gets only
        ' these coded values.
        DPP(0).R(11) = IIf(DRCP(id).crs = 0, 0, 2)
        DPP(0).R(12) = IIf(DRCP(id).RIN = 0, 0, 1)    '今回、1のみ 1998/12/16
        DPP(0).R(13) = 0
        For L2 = 1 To errcol                 ''''  対象層
            DPP(0).L1(L2) = DRCP(id).lly(L2)
        Next L2
        Clip = 0
        DoReDim(Area, 0, False)
        F = 0
        ' This collects the active regions inside a pattern (rl = 0) that belong to this rule's
        ' layer or to all layers (PNo 0). Arimp keeps each one's film number and ArIdx its index
        ' in ArDRC, so Area, Arimp and ArIdx stay aligned by Narea. Clip bit 1 is set only if at
        ' least one region qualifies.
        If nArDRC <> 0 Then
            DoReDim(Area, nArDRC - 1, False)
            ReDim Arimp(nArDRC - 1)
            ReDim ArIdx(nArDRC - 1)
            Narea = 0
            For i = 0 To nArDRC - 1     '登録図形でクリッピング
                If ArDRC(i).fg = 1 And (ArDRC(i).PNo = 0 Or ArDRC(i).PNo = DRCP(id).ply) And ArImply(i).rl = 0 Then  'パターン内
                    Area(Narea).x1 = ArDRC(i).pt(0).X
                    Area(Narea).y1 = ArDRC(i).pt(0).Y
                    Area(Narea).x2 = ArDRC(i).pt(1).X
                    Area(Narea).y2 = ArDRC(i).pt(1).Y
                    Area(Narea).a(0) = ArDRC(i).Ang
                    Arimp(Narea) = ArDRC(i).CL
                    ArIdx(Narea) = i
                    Narea += 1
                End If
            Next i
            If Narea > 0 Then Clip = 1
        End If


        Nsig = 0
        DoReDim(Sig, 0, False)
        ' Without signal lists, the whole board check goes through bgStart(1). The _id1.._svia1
        ' fields are set just before it, and _svia1 follows the chk_svia box.
        If sc(0).clr = 0 Then
            _id1 = id
            _Clip1 = Clip
            _narea1 = Narea
            _area1 = Area
            _nsig1 = Nsig
            _sig1 = Sig
            _svia1 = IIf(chk_svia.Checked = True, 1, 0)
            RET = bgStart(1)
            ' Both result arrays are sized from R(10) after the run. DRCCHK_FREE fills them and
            ' returns the number of pair records, which starts DRCPD.
            DoReDim(DREED, DPP(0).R(10), False)
            DoReDim(DREPD, DPP(0).R(10), False)
            DRCPD = DRCCHK_FREE(DREED, DREPD)
            ' This trims DREPD to exactly DRCPD pair records. With DRCPD = 0 it becomes empty,
            ' since the upper bound is -1.
            ReDim Preserve DREPD(DRCPD - 1)
            ' This is the debug stop for the board pass. The / is floating division, so with R(8)
            ' still 1 + dbg * 16 it stops only when the low twelve bits of dbg are 1, as with dbg
            ' = 1. It leaves before EXIT_DRC, so nothing is stored and the result is 0.
            If CShort(DPP(0).R(8) And &HFFF0&) / 16 = 1 Then Exit Function
            Erd = DPP(0).R(10)
            If RET < 0 Then F = RET : GoTo EXIT_DRC
            ' If the background run already filled the whole buffer, the region checks are
            ' skipped. The errors found so far are still stored.
            If Erd = ErrBuf Then GoTo EXIT_DRC
        Else
            ' With signal lists, the background run gets sc(0)'s list and clip bit 4. The check
            ' for each film then follows in the loop below.
            Nsig = sc(0).Cnt
            DoReDim(Sig, Nsig, False)
            For i = 0 To Nsig - 1
                Sig(i) = sc(0).rpt(i)
            Next i
            ClipF = Clip Or 4 'クリップ
            _id1 = id
            _Clip1 = ClipF
            _narea1 = Narea
            _area1 = Area
            _nsig1 = Nsig
            _sig1 = Sig
            _svia1 = IIf(chk_svia.Checked = True, 1, 0)
            RET = bgStart(1)
            DoReDim(DREED, DPP(0).R(10), False)
            DoReDim(DREPD, DPP(0).R(10), False)
            DRCPD = DRCCHK_FREE(DREED, DREPD)
            Erd = DPP(0).R(10)
            If RET < 0 Then F = RET : GoTo EXIT_DRC
            If Erd = ErrBuf Then GoTo EXIT_DRC
            ' Bit 8 replaces bit 4 for the per-film runs of DPP(0). For example, with Clip = 1,
            ' ClipF is 9 and ClipM is 1 Or 4 Or 128 = 133.
            ClipF = Clip Or 8
            ' DRCM copies DPP(0) and then points the combined layer and direction, R(5) and R(7),
            ' at this rule's own layer values, R(4) and R(6). L2 mirrors L1, so both sides check
            ' the same target layers.
            DRCM.Initialize(DPP(0))
            DRCM.R(5) = DRCM.R(4)    '組み合わせ層
            DRCM.R(7) = DRCM.R(6)    '相対方向
            DRCM.R(8) = 2   '0:フレームデータ無し１：フレームデータ有り
            For L2 = 1 To errcol                             '対象層
                DRCM.L2(L2) = DRCM.L1(L2)
            Next L2
            ClipM = Clip Or 4 Or 128
            ' Each film entry sc(n) names a film in clr and carries its own signal list. The
            ' search stops at the first DRCG row whose NO matches.
            For n = 1 To sc(0).clr
                For j = 0 To noDRCG() - 1
                    If DRCG(j).NO = sc(n).clr Then Exit For '対象フィルム指定
                Next j
                ' This copies the matched film's tables for this rule's layer, at index ply - 1,
                ' into Covr/Covd for the check between sheets.
                For K = 0 To DRCMAX - 1
                    For K2 = 0 To MAXLYR - 1
                        Covr(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                        Covd(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                    Next K2
                Next K
                Nsig = sc(n).Cnt
                DoReDim(Sig, Nsig, False)
                For i = 0 To Nsig - 1
                    Sig(i) = sc(n).rpt(i)
                Next i
                ' DPP(0) here runs with the rule's own gap/DCD tables but with this film's signal
                ' list.
                DPP(0).R(10) = ErrBuf - Erd

                RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), DRCP(id).gap, DRCP(id).DCD, ClipF, Narea, Area, Nsig, Sig, 0)

                ' These three steps repeat after every batch call. The arrays are sized to the
                ' returned count, and DRCCHK_FREE pulls the records and returns the pair count.
                ' The pairs are then appended at DRCPD, and the error records at Erd.
                DoReDim(ERRD1, DPP(0).R(10), False)
                DoReDim(ERRD2, DPP(0).R(10), False)
                ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                ' DREPD is sized to DRCPD + ecnt, and the new pairs land at DRCPD onward. The
                ' count advances only after the copy, so the indices stay valid.
                DoReDim(True, DREPD, DRCPD + ecnt)
                For i = 0 To ecnt - 1
                    DREPD(DRCPD + i) = ERRD2(i)
                Next
                DRCPD = DRCPD + ecnt
                DoReDim(True, DREED, Erd + DPP(0).R(10))
                For n2 = 0 To DPP(0).R(10) - 1
                    DREED(Erd + n2) = ERRD1(n2)
                Next n2
                Erd = Erd + DPP(0).R(10)
                ' A negative result aborts the whole check with that code, while the records
                ' already appended are still stored at EXIT_DRC. Positive results add into RET.
                If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC '---------独自拡張
                RET = RET + RC
                If Erd = ErrBuf Then GoTo EXIT_DRC
                DRCM.R(10) = ErrBuf - Erd

                ' The same film's signals are checked again with DRCM, using Covr/Covd and clip
                ' mode ClipM (bit 128 added).
                RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DRCM, Covr, Covd, ClipM, Narea, Area, Nsig, Sig, 0)

                DoReDim(ERRD1, DRCM.R(10), False)
                DoReDim(ERRD2, DRCM.R(10), False)
                ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                DoReDim(True, DREPD, DRCPD + ecnt)
                For i = 0 To ecnt - 1
                    DREPD(DRCPD + i) = ERRD2(i)
                Next
                DRCPD = DRCPD + ecnt
                DoReDim(True, DREED, Erd + DRCM.R(10))
                For n2 = 0 To DRCM.R(10) - 1
                    DREED(Erd + n2) = ERRD1(n2)
                Next n2
                Erd = Erd + DRCM.R(10)
                If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC '---- test
                RET = RET + RC
                If Erd = ErrBuf Then GoTo EXIT_DRC
            Next n

        End If
        '
GoTo_1:

        ' This section handles the registered inside-pattern regions collected above, taking them
        ' one at a time.
        If nArDRC <> 0 Then
            ' パターン内
            DRCR.Initialize(DPP(0))
            DRCR.R(5) = DRCR.R(4)    '組み合わせ層
            DRCR.R(7) = DRCR.R(6)    '組み合わせ層
            ' DRCR's R(8) keeps the debug bits, so the stop at SKIP3 can fire. DRCM, by contrast,
            ' always gets a plain 2.
            DRCR.R(8) = 2 + dbg * 16    ''1:フレームデータ無し＋デバッグ：フレームデータ有り＋デバッグ
            For L2 = 1 To errcol                      'clipしないので対象層の必要性が不明
                DRCR.L2(L2) = DRCR.L1(L2)
            Next L2
            ' ClipR 33 drives the facing check at SKIP3. Clip 3 gives 7 with bit 4 and 11 with bit
            ' 8, and ClipM becomes 135.
            ClipR = 33       '版内+面内 対
            Clip = 3
            ' Each region i is checked with its own film's tables, found through Arimp(i).
            ' GAP1/DCD1 are loaded here and reused for every call on this region.
            For i = 0 To Narea - 1
                For j = 0 To noDRCG() - 1
                    If DRCG(j).NO = Arimp(i) Then Exit For ' フィルムサーチ
                Next j
                For K = 0 To DRCMAX - 1
                    For K2 = 0 To MAXLYR - 1
                        GAP1(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                        DCD1(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                    Next K2
                Next K
                DPP(0).R(10) = ErrBuf - Erd

                ' Area2 starts with region i and then adds the other active regions that share its
                ' pt value in ArImply. It is sized to nArDRC - 1, so it has room even if every
                ' region joins.
                DoReDim(Area2, nArDRC - 1, False) 'パターン内＋面内＋指定
                Area2(0) = Area(i)
                Narea2 = 1
                For n = 0 To nArDRC - 1
                    If ArDRC(n).fg = 1 And (ArDRC(n).PNo = 0 Or ArDRC(n).PNo = DRCP(id).ply) And Not n = ArIdx(i) And ArImply(n).pt = ArImply(ArIdx(i)).pt Then
                        Area2(Narea2).x1 = ArDRC(n).pt(0).X
                        Area2(Narea2).y1 = ArDRC(n).pt(0).Y
                        Area2(Narea2).x2 = ArDRC(n).pt(1).X
                        Area2(Narea2).y2 = ArDRC(n).pt(1).Y
                        Area2(Narea2).a(0) = ArDRC(n).Ang
                        Narea2 += 1
                    End If
                Next n
                ' Without signal lists, one call covers the whole group, and control then jumps
                ' straight to the facing check.
                If sc(0).clr = 0 Then
                    RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, Clip, Narea2, Area2, Nsig, Sig, 0)

                    DoReDim(ERRD1, DPP(0).R(10), False)
                    DoReDim(ERRD2, DPP(0).R(10), False)
                    ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                    ' The number of pair records copied follows the count DRCCHK_FREE returned.
                    ' This is a debug stop after this region's check. The / is floating division,
                    ' so the test holds only when the masked bits are exactly NO * 256. If R(8)
                    ' still holds 1 + dbg * 16, dbg = 32 gives 513, which masks to 512 and stops
                    ' after region NO 2. Leaving here skips EXIT_DRC, so gathered records are not
                    ' stored and the result is 0.
                    If CShort(DPP(0).R(8) And &HFFF0&) / 256 = ArDRC(ArIdx(i)).NO Then Exit Function
                    DoReDim(True, DREPD, DRCPD + ecnt)
                    For n2 = 0 To ecnt - 1
                        DREPD(DRCPD + n2) = ERRD2(n2)
                    Next

                    DRCPD = DRCPD + ecnt
                    DoReDim(True, DREED, Erd + DPP(0).R(10))
                    For n2 = 0 To DPP(0).R(10) - 1
                        DREED(Erd + n2) = ERRD1(n2)
                    Next n2
                    Erd = Erd + DPP(0).R(10)
                    If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                    RET = RET + RC
                    If Erd = ErrBuf Then GoTo EXIT_DRC
                    GoTo SKIP3
                End If
                ' With signal lists, the region group is first checked against sc(0)'s signals,
                ' then against each film's signals, in the same order as the board pass.
                Nsig = sc(0).Cnt
                DoReDim(Sig, Nsig, False)
                For n2 = 0 To Nsig - 1
                    Sig(n2) = sc(0).rpt(n2)
                Next n2
                ClipF = Clip Or 4
                RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, ClipF, Narea2, Area2, Nsig, Sig, 0)

                DoReDim(ERRD1, DPP(0).R(10), False)
                DoReDim(ERRD2, DPP(0).R(10), False)
                ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                DoReDim(True, DREPD, DRCPD + ecnt)
                For n2 = 0 To ecnt - 1
                    DREPD(DRCPD + n2) = ERRD2(n2)
                Next n2

                DRCPD = DRCPD + ecnt
                DoReDim(True, DREED, Erd + DPP(0).R(10))
                For n2 = 0 To DPP(0).R(10) - 1
                    DREED(Erd + n2) = ERRD1(n2)
                Next n2
                Erd = Erd + DPP(0).R(10)
                If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                RET = RET + RC
                If Erd = ErrBuf Then GoTo EXIT_DRC

                ' From here, DPP(0) runs use clip 11, and DRCM is rebuilt from DPP(0) in case an
                ' earlier call changed it.
                ClipF = Clip Or 8
                DRCM.Initialize(DPP(0))
                DRCM.R(5) = DRCM.R(4)    '組み合わせ層
                DRCM.R(7) = DRCM.R(6)    '相対方向
                DRCM.R(8) = 2   '0:フレームデータ無し１：フレームデータ有り
                For L2 = 1 To errcol                             '対象層
                    DRCM.L2(L2) = DRCM.L1(L2)
                Next L2
                ClipM = Clip Or 4 Or 128
                For n = 1 To sc(0).clr
                    For j = 0 To noDRCG() - 1
                        If DRCG(j).NO = sc(n).clr Then Exit For
                    Next j
                    For K = 0 To DRCMAX - 1
                        For K2 = 0 To MAXLYR - 1
                            Covr(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                            Covd(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                        Next K2
                    Next K
                    Nsig = sc(n).Cnt
                    DoReDim(Sig, Nsig, False)
                    For n2 = 0 To Nsig - 1
                        Sig(n2) = sc(n).rpt(n2)
                    Next n2
                    DPP(0).R(10) = ErrBuf - Erd

                    ' Unlike the board pass, DPP(0) here uses the region's GAP1/DCD1 rather than
                    ' the rule's own tables.
                    RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, ClipF, Narea2, Area2, Nsig, Sig, 0)

                    DoReDim(ERRD1, DPP(0).R(10), False)
                    DoReDim(ERRD2, DPP(0).R(10), False)
                    ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                    DoReDim(True, DREPD, DRCPD + ecnt)
                    For n2 = 0 To ecnt - 1
                        DREPD(DRCPD + n2) = ERRD2(n2)
                    Next n2

                    DRCPD = DRCPD + ecnt
                    DoReDim(True, DREED, Erd + DPP(0).R(10))
                    For n2 = 0 To DPP(0).R(10) - 1
                        DREED(Erd + n2) = ERRD1(n2)
                    Next n2
                    Erd = Erd + DPP(0).R(10)
                    If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                    RET = RET + RC
                    If Erd = ErrBuf Then GoTo EXIT_DRC
                    DRCM.R(10) = ErrBuf - Erd

                    RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DRCM, Covr, Covd, ClipM, Narea2, Area2, Nsig, Sig, 0)

                    DoReDim(ERRD1, DRCM.R(10), False)
                    DoReDim(ERRD2, DRCM.R(10), False)
                    ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                    DoReDim(True, DREPD, DRCPD + ecnt)
                    For n2 = 0 To ecnt - 1
                        DREPD(DRCPD + n2) = ERRD2(n2)
                    Next n2
                    DRCPD = DRCPD + ecnt
                    DoReDim(True, DREED, Erd + DRCM.R(10))
                    For n2 = 0 To DRCM.R(10) - 1
                        DREED(Erd + n2) = ERRD1(n2)
                    Next n2
                    Erd = Erd + DRCM.R(10)
                    If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                    RET = RET + RC
                    If Erd = ErrBuf Then GoTo EXIT_DRC
                Next n
                '対向パターン内
SKIP3:
                ' The facing check covers only Area2(0), which is region i. Nsig/Sig keep whatever
                ' the previous step left: 0 and empty without lists, or else the last film's list.
                DRCR.R(10) = ErrBuf - Erd
                RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DRCR, GAP1, DCD1, ClipR, 1, Area2, Nsig, Sig, 0)

                DoReDim(ERRD1, DRCR.R(10), False)
                DoReDim(ERRD2, DRCR.R(10), False)
                ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                ' This is the debug stop for the facing check, and it also needs bit 4096. For
                ' example, dbg = 288 gives R(8) = 4610. That masks to 512, or 2 after dividing by
                ' 256, with bit 4096 set, so the check stops after region NO 2. EXIT_DRC is
                ' skipped and the result is 0.
                If (DRCR.R(8) And &HFF0&) / 256 = ArDRC(ArIdx(i)).NO And Not (DRCR.R(8) And 4096) = 0 Then Exit Function
                DoReDim(True, DREPD, DRCPD + ecnt)
                For n2 = 0 To ecnt - 1
                    DREPD(DRCPD + n2) = ERRD2(n2)
                Next

                DRCPD = DRCPD + ecnt
                DoReDim(True, DREED, Erd + DRCR.R(10))
                For n2 = 0 To DRCR.R(10) - 1
                    DREED(Erd + n2) = ERRD1(n2)
                Next n2
                Erd = Erd + DRCR.R(10)
                If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                RET = RET + RC
                If Erd = ErrBuf Then GoTo EXIT_DRC
            Next i
            'パターン外
            Clip = 2
            ' The outside-pattern regions (rl = 1) are checked one by one, each alone in Area2(0),
            ' with Clip 2. That gives 6 with bit 4, 10 with bit 8, and 134 for ClipM.
            ReDim Area2(0)
            For i = 0 To nArDRC - 1
                ' This loop walks ArDRC directly, not the collected Area list, so it also runs
                ' when no inside region qualified.
                If ArDRC(i).fg = 1 And (ArDRC(i).PNo = 0 Or ArDRC(i).PNo = DRCP(id).ply) And ArImply(i).rl = 1 Then   'パターン外
                    For j = 0 To noDRCG() - 1
                        If DRCG(j).NO = ArDRC(i).CL Then Exit For ' フィルムサーチ
                    Next j
                    For K = 0 To DRCMAX - 1
                        For K2 = 0 To MAXLYR - 1
                            GAP1(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                            DCD1(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                        Next K2
                    Next K
                    DPP(0).R(10) = ErrBuf - Erd

                    Area2(0).x1 = ArDRC(i).pt(0).X
                    Area2(0).y1 = ArDRC(i).pt(0).Y
                    Area2(0).x2 = ArDRC(i).pt(1).X
                    Area2(0).y2 = ArDRC(i).pt(1).Y
                    Area2(0).a(0) = ArDRC(i).Ang
                    ' Without signal lists, Nsig is still 0 from the start, so this call checks
                    ' the region alone.
                    If sc(0).clr = 0 Then
                        RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, Clip, 1, Area2, Nsig, Sig, 0)

                        DoReDim(ERRD1, DPP(0).R(10), False)
                        DoReDim(ERRD2, DPP(0).R(10), False)
                        ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                        ' This uses the same debug test as the inside pass, but compares against
                        ' the outside region's own NO.
                        If CShort(DPP(0).R(8) And &HFFF0&) / 256 = ArDRC(i).NO Then Exit Function
                        DoReDim(True, DREPD, DRCPD + ecnt)
                        For n2 = 0 To ecnt - 1
                            DREPD(DRCPD + n2) = ERRD2(n2)
                        Next n2

                        DRCPD = DRCPD + ecnt
                        DoReDim(True, DREED, Erd + DPP(0).R(10))
                        For n2 = 0 To DPP(0).R(10) - 1
                            DREED(Erd + n2) = ERRD1(n2)
                        Next n2
                        Erd = Erd + DPP(0).R(10)
                        If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                        RET = RET + RC
                        If Erd = ErrBuf Then GoTo EXIT_DRC
                        GoTo SKIP2
                    End If
                    Nsig = sc(0).Cnt
                    DoReDim(Sig, Nsig, False)
                    For n2 = 0 To Nsig - 1
                        Sig(n2) = sc(0).rpt(n2)
                    Next n2

                    ' With signal lists, this follows the same sc(0)-then-films order as for the
                    ' inside regions, but on the single outside region.
                    ClipF = Clip Or 4
                    RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, ClipF, 1, Area2, Nsig, Sig, 0)

                    DoReDim(ERRD1, DPP(0).R(10), False)
                    DoReDim(ERRD2, DPP(0).R(10), False)
                    ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                    DoReDim(True, DREPD, DRCPD + ecnt)
                    For n2 = 0 To ecnt - 1
                        DREPD(DRCPD + n2) = ERRD2(n2)
                    Next

                    DRCPD = DRCPD + ecnt
                    DoReDim(True, DREED, Erd + DPP(0).R(10))
                    For n2 = 0 To DPP(0).R(10) - 1
                        DREED(Erd + n2) = ERRD1(n2)
                    Next n2
                    Erd = Erd + DPP(0).R(10)
                    If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                    RET = RET + RC
                    If Erd = ErrBuf Then GoTo EXIT_DRC

                    ClipF = Clip Or 8
                    DRCM.Initialize(DPP(0))
                    DRCM.R(5) = DRCM.R(4)    '組み合わせ層
                    DRCM.R(7) = DRCM.R(6)    '相対方向
                    DRCM.R(8) = 2   '0:フレームデータ無し１：フレームデータ有り
                    For L2 = 1 To errcol                             '対象層
                        DRCM.L2(L2) = DRCM.L1(L2)
                    Next L2
                    ClipM = Clip Or 4 Or 128
                    For n = 1 To sc(0).clr
                        For j = 0 To noDRCG() - 1
                            If DRCG(j).NO = sc(n).clr Then Exit For
                        Next j
                        For K = 0 To DRCMAX - 1
                            For K2 = 0 To MAXLYR - 1
                                Covr(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                                Covd(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                            Next K2
                        Next K
                        Nsig = sc(n).Cnt
                        DoReDim(Sig, Nsig, False)
                        For n2 = 0 To Nsig - 1
                            Sig(n2) = sc(n).rpt(n2)
                        Next n2
                        DPP(0).R(10) = ErrBuf - Erd

                        RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), GAP1, DCD1, ClipF, 1, Area2, Nsig, Sig, 0)

                        DoReDim(ERRD1, DPP(0).R(10), False)
                        DoReDim(ERRD2, DPP(0).R(10), False)
                        ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                        DoReDim(True, DREPD, DRCPD + ecnt)
                        For n2 = 0 To ecnt - 1
                            DREPD(DRCPD + n2) = ERRD2(n2)
                        Next n2

                        DRCPD = DRCPD + ecnt
                        DoReDim(True, DREED, Erd + DPP(0).R(10))
                        For n2 = 0 To DPP(0).R(10) - 1
                            DREED(Erd + n2) = ERRD1(n2)
                        Next n2
                        Erd = Erd + DPP(0).R(10)
                        If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                        RET = RET + RC
                        If Erd = ErrBuf Then GoTo EXIT_DRC
                        DRCM.R(10) = ErrBuf - Erd

                        RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DRCM, Covr, Covd, ClipM, 1, Area2, Nsig, Sig, 0)

                        DoReDim(ERRD1, DRCM.R(10), False)
                        DoReDim(ERRD2, DRCM.R(10), False)
                        ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                        DoReDim(True, DREPD, DRCPD + ecnt)
                        For n2 = 0 To ecnt - 1
                            DREPD(DRCPD + n2) = ERRD2(n2)
                        Next n2

                        DRCPD = DRCPD + ecnt
                        DoReDim(True, DREED, Erd + DRCM.R(10))
                        For n2 = 0 To DRCM.R(10) - 1
                            DREED(Erd + n2) = ERRD1(n2)
                        Next n2
                        Erd = Erd + DRCM.R(10)
                        If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                        RET = RET + RC
                        If Erd = ErrBuf Then GoTo EXIT_DRC
                    Next n
SKIP2:
                    ' This finds the first inside-pattern region (rl = 0) that shares this outside
                    ' region's pt. Its film supplies Covr1/Covd1 for the facing check.
                    For Pn = 0 To nArDRC - 1
                        If ArImply(Pn).pt = ArImply(i).pt And ArImply(Pn).rl = 0 Then Exit For
                    Next Pn
                    For j = 0 To noDRCG() - 1
                        If DRCG(j).NO = ArDRC(Pn).CL Then Exit For ' フィルムサーチ
                    Next j
                    For K = 0 To DRCMAX - 1
                        For K2 = 0 To MAXLYR - 1
                            Covr1(K, K2) = DRCG(j).gap(DRCP(id).ply - 1, K, K2)
                            Covd1(K, K2) = DRCG(j).DCD(DRCP(id).ply - 1, K, K2)
                        Next K2
                    Next K
                    DRCR.R(10) = ErrBuf - Erd
                    ' The facing check runs on the outside region's area but uses the paired
                    ' inside region's tables.
                    RC = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DRCR, Covr1, Covd1, ClipR, 1, Area2, Nsig, Sig, 0)

                    DoReDim(ERRD1, DRCR.R(10), False)
                    DoReDim(ERRD2, DRCR.R(10), False)
                    ecnt = DRCCHK_FREE(ERRD1, ERRD2)
                    DoReDim(True, DREPD, DRCPD + ecnt)
                    For n2 = 0 To ecnt - 1
                        DREPD(DRCPD + n2) = ERRD2(n2)
                    Next n2

                    DRCPD = DRCPD + ecnt
                    DoReDim(True, DREED, Erd + DRCR.R(10))
                    For n2 = 0 To DRCR.R(10) - 1
                        DREED(Erd + n2) = ERRD1(n2)
                    Next n2
                    Erd = Erd + DRCR.R(10)
                    If RC < 0 Then RET = RC : F = RET : GoTo EXIT_DRC
                    RET = RET + RC
                    If Erd = ErrBuf Then GoTo EXIT_DRC
                End If
            Next i
        End If
EXIT_DRC:
        ' R(10) now holds the total error count for the result test below.
        DPP(0).R(10) = Erd
        ' The errors are stored against the rule's ERR_Renamed entry only if some call reported a
        ' positive count or SEL_SP(0) is set.
        If RET > 0 Or SEL_SP(0) > 0 Then TFDT_BDRCERR_set(DREED, DPP(0).R(10), DRCP(id).ERR_Renamed)
        DREED = Nothing
        Dim st As Common.Structures_MODULE.XY00
        ' Each pair's coordinates are divided by 100000 and stored under a key made of 1, the rule
        ' id in two digits, 0, and the pair number in five digits. For example, rule 3's first
        ' pair is stored under 103000001.
        For i = 0 To DRCPD - 1
            st.x1 = DREPD(i).cx(0) / 100000.0#
            st.y1 = DREPD(i).cy(0) / 100000.0#
            st.x2 = DREPD(i).cx(1) / 100000.0#
            st.y2 = DREPD(i).cy(1) / 100000.0#
            ErrPos.Item("1" + Format(id, "00") + "0" + Format(i + 1, "00000")) = st
        Next i
        DREPD = Nothing
        System.Array.Clear(ERRD1, 0, ERRD1.Length)
        System.Array.Clear(ERRD2, 0, ERRD2.Length)
        ' A final count of exactly 1000000 returns the sum negated. For example, RET = 5 gives -5.
        If DPP(0).R(10) = 1000000 Then
            ExecDRC = -RET
            Exit Function
        End If
        ExecDRC = RET

    End Function


End Class
