' Runs a design-rule (DRC) clearance check for one ply by calling a native batch checker many
' times and collecting its error and position records. ExecDRC first fills DPP(0) from the rule
' set DRCP(id) and the flagged outline, gathers the enabled areas, then runs a first pass through
' bgStart(1). When sc(0).clr is nonzero it adds two calls for each signature group in sc.
' Outline-distance checks follow for each area, then for each area marked rl = 1. Every pass
' appends to the shared DREED and DREPD buffers, and the totals go to TFDT_BDRCERR_set and ErrPos
' at the end.
Imports DataSetLibrary.FilePackage
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports Common.VecTbl_MODULE
Imports Common.DRC_ERRDT_MODULE
Imports Common.ReDim_UTILITY


Partial Public Class formDRC
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns the running total l of engine results. The total is negated when the final error count
  ''' equals 1000000, and the function returns 0 when an early exit jumps to STP4. F is set to 0 at
  ''' entry and receives the negative code of a failing call. id indexes DRCP and also forms the
  ''' ErrPos keys; dbg is shifted into the upper bits of R(8).
  ''' </summary>
  Private Function ExecDRC(ByRef id As Short, ByRef F As Integer, ByRef sc() As PRecTbl, Optional ByRef dbg As Short = 0) As Integer
    Dim narea As Integer, nsig As Integer, nv As Integer, i As Integer, j As Integer, k As Integer, w As Integer
    Dim d1 As Integer, md2 As Integer, nar1 As Integer, md1 As Integer, id2 As Integer
    Dim l As Integer, rc As Integer, nd As Integer
    Dim jj As Short, kk As Short, ii As Short, li As Short, s As Short, md3 As Short, md4 As Short
    Dim sg As XY00

    ' ar1, c and s1 are parallel arrays: for each selected area they hold its rectangle and angle,
    ' its CL rule-group number, and its index back into ArDRC.
    Dim ar1(-1) As VecTbl, c(-1) As Short, s1(-1) As Short, ar2(-1) As VecTbl
    Dim p2 As Common.DCR_PP
    p2.Initialize()
    ' Each 36 by 11 table receives one ply's slice of a DRCG gap or DCD table: dcg/dp serve the
    ' outline being checked, dcg2/dp2 a signature group, and dcg3/dp3 the parent outline of an rl
    ' = 1 area.
    Dim dcg(35, 10) As Single, dp(35, 10) As Short, dcg3(35, 10) As Single, dp3(35, 10) As Short
    Dim sc1(-1) As Common.RecTbl
    Dim p1 As Common.DCR_PP
    p1.Initialize()
    Dim dcg2(35, 10) As Single, dp2(35, 10) As Short

    ' DREED starts sized to ErrBuf, the error capacity that every later pass is measured against.
    DoReDim(DREED, ErrBuf, False)
    Dim wEED(-1) As DRC_ERRDT, wEPD(-1) As DRC_ERRPR
    For i = 0 To wEED.GetLength(0) - 1
      wEED(i).Initialize()
    Next

    ' 外形枠である(allowance)用ループ変数を設定する 20081204
    For i = 1 To errcol
      ' Only the first TF_IX entry with flg = 1 supplies the outline rectangle; if none is
      ' flagged, R(0) to R(3) keep their previous values.
      If BoadFileModule.TF_IX(i).flg = 1 Then
        DPP(0).R(0) = BoadFileModule.TF_IX(i).x1
        DPP(0).R(1) = BoadFileModule.TF_IX(i).y1
        DPP(0).R(2) = BoadFileModule.TF_IX(i).x2
        DPP(0).R(3) = BoadFileModule.TF_IX(i).y2
        Exit For
      End If
    Next

    DPP(0).R(4) = DRCP(id).ply
    DPP(0).R(5) = 0
    DPP(0).R(6) = DRCP(id).stk
    DPP(0).R(7) = 0
    ' dbg is placed above the low four bits, so dbg = 1 gives 1 + 16 = 17 (&H11); these bits are
    ' tested after the first pass.
    DPP(0).R(8) = 1 + dbg * &H10
    DPP(0).R(9) = 1
    ' R(10) is sent as the capacity for error records and read back after each run as the count
    ' actually written.
    DPP(0).R(10) = 1000000
    DPP(0).R(11) = CSng(IIf(DRCP(id).crs = 0, 0, 2)) 'イメージデータチェック無し

    DPP(0).R(12) = CSng(IIf(DRCP(id).RIN = 0, 0, 1)) '    右と内部: 普通はチェック
    DPP(0).R(13) = 0

    ' L1 carries the per-layer selection for slots 1 to errcol.
    For i = 1 To errcol
      DPP(0).L1(i) = DRCP(id).lly(i)
    Next

    ' d1 stays 0 unless at least one area qualifies below, and F starts at 0 so it only turns
    ' negative on a failed call.
    d1 = 0 : DoReDim(ar1, 0, False) : F = 0

    If nArDRC <> 0 Then
      DoReDim(ar1, nArDRC - 1, False)
      ReDim c(nArDRC - 1), s1(nArDRC - 1)
      narea = 0
      For i = 0 To nArDRC - 1
        ' An area is taken only when it is enabled, applies to every ply (PNo = 0) or to this ply,
        ' and has rl = 0; rl = 1 areas are handled in the last phase.
        If ArDRC(i).fg = 1 And (ArDRC(i).PNo = 0 Or ArDRC(i).PNo = DRCP(id).ply) And ArImply(i).rl = 0 Then
          ar1(narea).x1 = ArDRC(i).pt(0).X
          ar1(narea).y1 = ArDRC(i).pt(0).Y
          ar1(narea).x2 = ArDRC(i).pt(1).X
          ar1(narea).y2 = ArDRC(i).pt(1).Y
          ar1(narea).a(0) = ArDRC(i).Ang
          c(narea) = ArDRC(i).CL
          s1(narea) = CShort(i) : narea = narea + 1
        End If
      Next i
      If narea > 0 Then d1 = 1
    End If

    nsig = 0
    DoReDim(sc1, 0, False)

    ' sc(0).clr holds how many signature groups follow in sc(1) onward; zero means only the first
    ' pass and the outline checks run.
    If sc(0).clr = 0 Then
      '面開箱(従来方式)
      _id1 = id : _Clip1 = d1 : _narea1 = narea : _area1 = ar1
      _nsig1 = nsig : _sig1 = sc1
      _svia1 = CInt(IIf(chk_svia.Checked = True, 1, 0))
      l = bgStart(1)

      DoReDim(DREED, CInt(DPP(0).R(10)), False)
      DoReDim(DREPD, CInt(DPP(0).R(10)), False)
      ' DRCCHK_FREE fills the sized buffers with the engine's error and position records and
      ' returns the number of positions.
      DRCPD = DRCCHK_FREE(DREED, DREPD)
      ' A non-negative bgStart result replaces the position count, and the ReDim fits DREPD to it:
      ' with 12 positions returned and l = 10, only records 0 to 9 remain; l = 0 leaves DREPD
      ' empty.
      If DRCPD <> l And l >= 0 Then DRCPD = l
      ReDim Preserve DREPD(DRCPD - 1)

      ' This test runs before the failure test. If bits 4 to 15 of R(8) read 1 after the run,
      ' control jumps to STP4 and nothing is stored. For example, 17 And &HFFF0 = 16, and 16 / 16
      ' = 1.
      If CShort(CLng(DPP(0).R(8)) And &HFFF0) / 16 = 1 Then GoTo STP4
      id2 = CInt(DPP(0).R(10))
      If l < 0 Then F = l : GoTo STP3
      ' id2 is the number of error records already held; a full buffer (id2 = ErrBuf) goes
      ' straight to storing results, otherwise the outline checks at STP0 follow.
      If id2 <> ErrBuf Then GoTo STP0 Else GoTo STP3
    End If

    '面開箱----従来方式
    nsig = sc(0).CNT
    ' Signature group 0 supplies the signature list for the first pass in this mode.
    DoReDim(sc1, nsig, False)
    For w = 0 To nsig - 1
      sc1(w) = sc(0).rpt(w)
    Next

    '面開通(私案)----送り方向にチェックする。
    nar1 = d1 Or 4
    ' d1 is 0 or 1 here, so the clip value passed to bgStart is 4 or 5.
    _id1 = id : _Clip1 = nar1 : _narea1 = narea
    _area1 = ar1 : _nsig1 = nsig
    _sig1 = sc1 : _svia1 = CInt(IIf(chk_svia.Checked = True, 1, 0))
    l = bgStart(1)

    DoReDim(DREED, CInt(DPP(0).R(10)), False)
    DoReDim(DREPD, CInt(DPP(0).R(10)), False)
    DRCPD = DRCCHK_FREE(DREED, DREPD)
    ' id2 takes the first pass's error count; a full buffer ends all checking.
    id2 = CInt(DPP(0).R(10))
    If l < 0 Then F = l : GoTo STP3
    If id2 = ErrBuf Then GoTo STP3

    '面開通(私案)----面開箱の右方向にチェックする。
    nar1 = d1 Or 8
    ' p1 starts as a copy of DPP(0) with R(5) and R(7) mirroring the ply and stack values, R(8) =
    ' 2 and L2 mirroring L1; it drives the second call for each group below.
    p1.Initialize(DPP(0)) : p1.R(5) = p1.R(4) : p1.R(7) = p1.R(6)
    p1.R(8) = 2
    For i = 1 To errcol : p1.L2(i) = p1.L1(i) : Next
    ' md1 is 132 or 133 depending on d1, and nar1 is now 8 or 9.
    md1 = d1 Or 132

    '-面開通(私案)で切り出されたシグネチャー境界線で開放チェック-----
    For k = 1 To sc(0).clr
      For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
        ' The search stops at the DRCG entry whose NO equals the group's clr; jj is then that
        ' entry's index.
        If FileLyoutModule.DRCG(jj).NO = sc(k).clr Then Exit For
      Next

      'コピー
      For md3 = 0 To 35
        For md4 = 0 To 10
          ' Only this ply's slice is copied, at index ply - 1 because ply counts from 1.
          dcg2(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
          dp2(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
        Next
      Next

      nsig = sc(k).CNT ' AREA
      DoReDim(sc1, nsig, False)
      For w = 0 To nsig - 1
        sc1(w) = sc(k).rpt(w)
      Next w
      ' Each call is told only the space left: with ErrBuf = 500 and id2 = 120, R(10) becomes 380.
      DPP(0).R(10) = ErrBuf - id2

      ' The first call for each group uses the rule set's own gap and DCD tables with nar1; the
      ' second uses the group's tables with md1.
      rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), DRCP(id).gap, DRCP(id).DCD, nar1, narea, ar1, nsig, sc1, 0)
      DoReDim(wEED, CInt(DPP(0).R(10)), False)
      DoReDim(wEPD, CInt(DPP(0).R(10)), False)
      nd = DRCCHK_FREE(wEED, wEPD)
      ' New positions are appended after the DRCPD records already stored, so results from earlier
      ' passes stay in front.
      DoReDim(True, DREPD, DRCPD + nd)
      For w = 0 To nd - 1
        DREPD(DRCPD + w) = wEPD(w)
      Next w
      DRCPD = DRCPD + nd

      ' Errors go in starting at id2, and id2 then advances by the count written: with id2 = 120
      ' and 30 new errors, they land at 120 to 149 and id2 becomes 150.
      DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
      For w = 0 To CInt(DPP(0).R(10) - 1)
        DREED(id2 + w) = wEED(w)
      Next w

      id2 = CInt(id2 + DPP(0).R(10))
      ' A negative engine result stops all checking and is stored in F and l; the records gathered
      ' so far are still stored at STP3.
      If rc < 0 Then l = rc : F = l : GoTo STP3
      l = l + rc
      If id2 = ErrBuf Then GoTo STP3
      p1.R(10) = ErrBuf - id2

      ' The space bookkeeping is the same as for the first call, but it runs through p1, so
      ' DPP(0)'s settings are left as they were.
      rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(p1, dcg2, dp2, md1, narea, ar1, nsig, sc1, 0)
      DoReDim(wEED, CInt(p1.R(10)), False) : DoReDim(wEPD, CInt(p1.R(10)), False)

      nd = DRCCHK_FREE(wEED, wEPD)
      DoReDim(True, DREPD, DRCPD + nd)
      For w = 0 To nd - 1
        DREPD(DRCPD + w) = wEPD(w)
      Next w
      DRCPD = DRCPD + nd

      DoReDim(True, DREED, CInt(id2 + p1.R(10)))
      For w = 0 To CInt(p1.R(10) - 1)
        DREED(id2 + w) = wEED(w)
      Next w

      id2 = CInt(id2 + p1.R(10))
      If rc < 0 Then l = rc : F = l : GoTo STP3
      l = l + rc
      If id2 = ErrBuf Then GoTo STP3
    Next k
' Both modes reach STP0 when room remains, for the distance checks against each outline area.
STP0:
    '～外形枠距離チェック～
    If nArDRC <> 0 Then
      ' p2 is a copy of DPP(0) like p1, but it keeps the debug bits in R(8).
      p2.Initialize(DPP(0))
      p2.R(5) = p2.R(4) : p2.R(7) = p2.R(6)
      '外形枠チェックでは外形の中身を除く
      p2.R(8) = 2 + dbg * &H10
      '外形枠チェックでは必ずX×Yのトータル開放とする
      For i = 1 To errcol
        p2.L2(i) = p2.L1(i)
      Next
      ' md2 and d1 are fixed for this phase, so nar1 and md1 below become 7, 11 and 135.
      md2 = 33
      d1 = 3

      ' Each rl = 0 area taken earlier is checked with the rule tables of its own CL group.
      For j = 0 To narea - 1 'もとの外形
        For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
          If FileLyoutModule.DRCG(jj).NO = c(j) Then Exit For
        Next

        'コピー
        For md3 = 0 To 35
          For md4 = 0 To 10
            dcg(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
            dp(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
          Next
        Next

        DPP(0).R(10) = ErrBuf - id2
        ' ar2 holds the outline first, then every other enabled area on this ply that shares its
        ' ArImply pt. Its nArDRC slots are enough because the outline's own index is excluded.
        DoReDim(ar2, nArDRC - 1, False) : ar2(0) = ar1(j) : nv = 1

        For ii = 0 To CShort(nArDRC - 1)
          If ArDRC(ii).fg = 1 And (ArDRC(ii).PNo = 0 Or ArDRC(ii).PNo = DRCP(id).ply) And ii <> s1(j) And ArImply(ii).pt = ArImply(s1(j)).pt Then
            ar2(nv).x1 = ArDRC(ii).pt(0).X
            ar2(nv).y1 = ArDRC(ii).pt(0).Y
            ar2(nv).x2 = ArDRC(ii).pt(1).X
            ar2(nv).y2 = ArDRC(ii).pt(1).Y
            ar2(nv).a(0) = ArDRC(ii).Ang
            nv = nv + 1
          End If
        Next

        If sc(0).clr = 0 Then '面開箱(従来方式)
          ' With no signature groups, nsig is still 0 here, and the whole area set is checked with
          ' d1 = 3.
          rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, d1, nv, ar2, nsig, sc1, 0)
          DoReDim(wEED, CInt(DPP(0).R(10)), False)
          DoReDim(wEPD, CInt(DPP(0).R(10)), False)
          nd = DRCCHK_FREE(wEED, wEPD)
          ' The engine's return value can lower how many positions are kept.
          If nd > rc And rc >= 0 Then nd = rc
          ' The masked R(8) is divided by 256 and compared with the outline's NO. Bits 4 to 7
          ' leave a fraction that cannot match: &H0310 gives 3.0625, while &H0300 gives 3.
          If CShort(CLng(DPP(0).R(8)) And &HFFF0) / 256 = ArDRC(s1(j)).NO Then GoTo STP4

          '割付ができない場合の誤差
          DoReDim(True, DREPD, DRCPD + nd)
          For w = 0 To nd - 1
            DREPD(DRCPD + w) = wEPD(w)
          Next w
          DRCPD = DRCPD + nd

          DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
          For w = 0 To CInt(DPP(0).R(10) - 1)
            DREED(id2 + w) = wEED(w)
          Next w

          id2 = CInt(id2 + DPP(0).R(10))
          If rc < 0 Then l = rc : F = l : GoTo STP3
          l = l + rc
          If id2 = ErrBuf Then GoTo STP3
          ' This mode skips the per-group loop and goes to the single-outline check at STP1.
          GoTo STP1
        End If

        '面開箱----従来方式
        nsig = sc(0).CNT
        DoReDim(sc1, nsig, False)
        For w = 0 To nsig - 1
          sc1(w) = sc(0).rpt(w)
        Next

        nar1 = d1 Or 4
        rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, nar1, nv, ar2, nsig, sc1, 0)
        DoReDim(wEED, CInt(DPP(0).R(10)), False)
        DoReDim(wEPD, CInt(DPP(0).R(10)), False)
        nd = DRCCHK_FREE(wEED, wEPD)

        '割付ができない場合の誤差
        DoReDim(True, DREPD, DRCPD + nd)
        For w = 0 To nd - 1
          DREPD(DRCPD + w) = wEPD(w)
        Next w
        DRCPD = DRCPD + nd

        DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
        For w = 0 To CInt(DPP(0).R(10) - 1)
          DREED(id2 + w) = wEED(w)
        Next w

        id2 = CInt(id2 + DPP(0).R(10))
        If rc < 0 Then l = rc : F = l : GoTo STP3
        l = l + rc
        If id2 = ErrBuf Then GoTo STP3

        nar1 = d1 Or 8
        p1.Initialize(DPP(0)) : p1.R(5) = p1.R(4) : p1.R(7) = p1.R(6)
        p1.R(8) = 2
        For li = 1 To errcol : p1.L2(li) = p1.L1(li) : Next li
        md1 = d1 Or 132

        '-距離チェックで切り出されたシグネチャー境界線で開放チェック----
        For kk = 1 To sc(0).clr
          For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
            If FileLyoutModule.DRCG(jj).NO = sc(kk).clr Then Exit For
          Next

          'コピー
          For md3 = 0 To 35
            For md4 = 0 To 10
              dcg2(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
              dp2(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
            Next
          Next

          nsig = sc(kk).CNT ' AREA
          DoReDim(sc1, nsig, False)
          For w = 0 To nsig - 1
            sc1(w) = sc(kk).rpt(w)
          Next w

          '-面開通
          DPP(0).R(10) = ErrBuf - id2

          ' In this loop the first call keeps the outline's tables dcg/dp, and only the signature
          ' list changes from group to group.
          rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, nar1, nv, ar2, nsig, sc1, 0)
          DoReDim(wEED, CInt(DPP(0).R(10)), False)
          DoReDim(wEPD, CInt(DPP(0).R(10)), False)
          nd = DRCCHK_FREE(wEED, wEPD)
          DoReDim(True, DREPD, DRCPD + nd)
          For w = 0 To nd - 1
            DREPD(DRCPD + w) = wEPD(w)
          Next w
          DRCPD = DRCPD + nd
          DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
          For w = 0 To CInt(DPP(0).R(10) - 1)
            DREED(id2 + w) = wEED(w)
          Next w
          id2 = CInt(id2 + DPP(0).R(10))
          If rc < 0 Then l = rc : F = l : GoTo STP3
          l = l + rc
          If id2 = ErrBuf Then GoTo STP3
          '--------------------------------------------

          p1.R(10) = ErrBuf - id2
          ' The second call checks the same areas with the group's tables.
          rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(p1, dcg2, dp2, md1, nv, ar2, nsig, sc1, 0)
          DoReDim(wEED, CInt(p1.R(10)), False) : DoReDim(wEPD, CInt(p1.R(10)), False)

          nd = DRCCHK_FREE(wEED, wEPD)
          DoReDim(True, DREPD, DRCPD + nd)
          For w = 0 To nd - 1
            DREPD(DRCPD + w) = wEPD(w)
          Next w
          DRCPD = DRCPD + nd

          DoReDim(True, DREED, CInt(id2 + p1.R(10)))
          For w = 0 To CInt(p1.R(10) - 1)
            DREED(id2 + w) = wEED(w)
          Next w

          id2 = CInt(id2 + p1.R(10))
          If rc < 0 Then l = rc : F = l : GoTo STP3
          l = l + rc
          If id2 = ErrBuf Then GoTo STP3

        Next kk
' Both modes end each outline with a check of ar2(0) alone (count 1) through p2 and md2.
STP1:
        p2.R(10) = ErrBuf - id2
        rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(p2, dcg, dp, md2, 1, ar2, nsig, sc1, 0)
        DoReDim(wEED, CInt(p2.R(10)), False)
        DoReDim(wEPD, CInt(p2.R(10)), False)
        nd = DRCCHK_FREE(wEED, wEPD)
        ' Only bits 4 to 11 are masked here, and bit &H1000 must also be set. With R(8) = &H1300
        ' and NO = 3, (&H1300 And &HFF0) / 256 = 3, and the jump to STP4 drops all results.
        If (CLng(p2.R(8)) And &HFF0) / 256 = ArDRC(s1(j)).NO And (CLng(p2.R(8)) And &H1000) <> 0 Then GoTo STP4

        DoReDim(True, DREPD, DRCPD + nd)
        For w = 0 To nd - 1
          DREPD(DRCPD + w) = wEPD(w)
        Next w
        DRCPD = DRCPD + nd

        DoReDim(True, DREED, CInt(id2 + p2.R(10)))
        For w = 0 To CInt(p2.R(10) - 1)
          DREED(id2 + w) = wEED(w)
        Next w

        id2 = CInt(id2 + p2.R(10))
        If rc < 0 Then l = rc : F = l : GoTo STP3
        l = l + rc
        If id2 = ErrBuf Then GoTo STP3
      Next j

      ' Areas with rl = 1 are checked one at a time with d1 = 2, which gives nar1 values 6 and 10
      ' and md1 = 134 below.
      d1 = 2 : DoReDim(ar2, 0, False)
      '2010-02-03 LIMITチェック追加
      For j = 0 To nArDRC - 1
        'allowanceに含まれた距離チェック
        If ArDRC(j).fg = 1 And (ArDRC(j).PNo = 0 Or ArDRC(j).PNo = DRCP(id).ply) And ArImply(j).rl = 1 Then

          For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
            If FileLyoutModule.DRCG(jj).NO = ArDRC(j).CL Then Exit For
          Next

          'コピー
          For md3 = 0 To 35
            For md4 = 0 To 10
              dcg(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
              dp(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
            Next
          Next

          DPP(0).R(10) = ErrBuf - id2
          ' Only ar2(0) is filled in this phase, and every call passes a count of 1.
          ar2(0).x1 = ArDRC(j).pt(0).X : ar2(0).y1 = ArDRC(j).pt(0).Y
          ar2(0).x2 = ArDRC(j).pt(1).X : ar2(0).y2 = ArDRC(j).pt(1).Y
          ar2(0).a(0) = ArDRC(j).Ang

          If sc(0).clr = 0 Then '面開箱(従来方式)
            ' nsig and sc1 are whatever the earlier phases left; in this mode nsig is 0.
            rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, d1, 1, ar2, nsig, sc1, 0)
            DoReDim(wEED, CInt(DPP(0).R(10)), False)
            DoReDim(wEPD, CInt(DPP(0).R(10)), False)
            nd = DRCCHK_FREE(wEED, wEPD)
            ' This is the same NO test as for the outlines, without the bit &H1000 condition.
            If CShort(CLng(DPP(0).R(8)) And &HFFF0) / 256 = ArDRC(j).NO Then GoTo STP4

            '割付ができない場合の誤差
            DoReDim(True, DREPD, DRCPD + nd)
            For w = 0 To nd - 1
              DREPD(DRCPD + w) = wEPD(w)
            Next w
            DRCPD = DRCPD + nd

            DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
            For w = 0 To CInt(DPP(0).R(10) - 1)
              DREED(id2 + w) = wEED(w)
            Next w

            id2 = CInt(id2 + DPP(0).R(10))
            If rc < 0 Then l = rc : F = l : GoTo STP3
            l = l + rc
            If id2 = ErrBuf Then GoTo STP3
            ' Control jumps to STP2 for the check against the parent outline.
            GoTo STP2
          End If

          '面開箱----従来方式
          nsig = sc(0).CNT
          DoReDim(sc1, nsig, False)
          For w = 0 To nsig - 1
            sc1(w) = sc(0).rpt(w)
          Next

          nar1 = d1 Or 4
          rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, nar1, 1, ar2, nsig, sc1, 0)
          DoReDim(wEED, CInt(DPP(0).R(10)), False)
          DoReDim(wEPD, CInt(DPP(0).R(10)), False)
          nd = DRCCHK_FREE(wEED, wEPD)

          '割付ができない場合の誤差
          DoReDim(True, DREPD, DRCPD + nd)
          For w = 0 To nd - 1
            DREPD(DRCPD + w) = wEPD(w)
          Next w
          DRCPD = DRCPD + nd

          DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
          For w = 0 To CInt(DPP(0).R(10) - 1)
            DREED(id2 + w) = wEED(w)
          Next w

          id2 = CInt(id2 + DPP(0).R(10))
          If rc < 0 Then l = rc : F = l : GoTo STP3
          l = l + rc
          If id2 = ErrBuf Then GoTo STP3

          nar1 = d1 Or 8
          p1.Initialize(DPP(0)) : p1.R(5) = p1.R(4) : p1.R(7) = p1.R(6)
          p1.R(8) = 2
          For li = 1 To errcol : p1.L2(li) = p1.L1(li) : Next li
          md1 = d1 Or 132

          '-距離チェックで切り出されたシグネチャー境界線で開放チェック----
          For kk = 1 To sc(0).clr
            For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
              If FileLyoutModule.DRCG(jj).NO = sc(kk).clr Then Exit For
            Next

            'コピー
            For md3 = 0 To 35
              For md4 = 0 To 10
                dcg2(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
                dp2(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
              Next
            Next

            nsig = sc(kk).CNT ' AREA
            DoReDim(sc1, nsig, False)
            For w = 0 To nsig - 1
              sc1(w) = sc(kk).rpt(w)
            Next w

            '-面開通
            DPP(0).R(10) = ErrBuf - id2

            rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), dcg, dp, nar1, 1, ar2, nsig, sc1, 0)
            DoReDim(wEED, CInt(DPP(0).R(10)), False)
            DoReDim(wEPD, CInt(DPP(0).R(10)), False)
            nd = DRCCHK_FREE(wEED, wEPD)
            DoReDim(True, DREPD, DRCPD + nd)
            For w = 0 To nd - 1
              DREPD(DRCPD + w) = wEPD(w)
            Next w
            DRCPD = DRCPD + nd
            DoReDim(True, DREED, CInt(id2 + DPP(0).R(10)))
            For w = 0 To CInt(DPP(0).R(10) - 1)
              DREED(id2 + w) = wEED(w)
            Next w
            id2 = CInt(id2 + DPP(0).R(10))
            If rc < 0 Then l = rc : F = l : GoTo STP3
            l = l + rc
            If id2 = ErrBuf Then GoTo STP3
            '--------------------------------------------

            p1.R(10) = ErrBuf - id2
            rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(p1, dcg2, dp2, md1, 1, ar2, nsig, sc1, 0)
            DoReDim(wEED, CInt(p1.R(10)), False) : DoReDim(wEPD, CInt(p1.R(10)), False)

            nd = DRCCHK_FREE(wEED, wEPD)
            DoReDim(True, DREPD, DRCPD + nd)
            For w = 0 To nd - 1
              DREPD(DRCPD + w) = wEPD(w)
            Next w
            DRCPD = DRCPD + nd

            DoReDim(True, DREED, CInt(id2 + p1.R(10)))
            For w = 0 To CInt(p1.R(10) - 1)
              DREED(id2 + w) = wEED(w)
            Next w

            id2 = CInt(id2 + p1.R(10))
            If rc < 0 Then l = rc : F = l : GoTo STP3
            l = l + rc
            If id2 = ErrBuf Then GoTo STP3
          Next kk
STP2:
          ' シグネチャー番号を求める
          For s = 0 To CShort(nArDRC - 1)
            ' The parent is the first area that shares this area's pt and has rl = 0; its CL
            ' selects the tables copied into dcg3/dp3.
            If ArImply(s).pt = ArImply(j).pt And ArImply(s).rl = 0 Then Exit For
          Next

          For jj = 0 To CShort(FileLyoutModule.noDRCG() - 1)
            If FileLyoutModule.DRCG(jj).NO = ArDRC(s).CL Then Exit For
          Next

          'コピー
          For md3 = 0 To 35
            For md4 = 0 To 10
              dcg3(md3, md4) = FileLyoutModule.DRCG(jj).gap(DRCP(id).ply - 1, md3, md4)
              dp3(md3, md4) = FileLyoutModule.DRCG(jj).DCD(DRCP(id).ply - 1, md3, md4)
            Next
          Next

          p2.R(10) = ErrBuf - id2
          ' The rl = 1 area is checked alone through p2 with md2 = 33, under the parent's rules
          ' rather than its own.
          rc = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(p2, dcg3, dp3, md2, 1, ar2, nsig, sc1, 0)
          DoReDim(wEED, CInt(p2.R(10)), False) : DoReDim(wEPD, CInt(p2.R(10)), False)
          nd = DRCCHK_FREE(wEED, wEPD)

          DoReDim(True, DREPD, DRCPD + nd)
          For w = 0 To nd - 1
            DREPD(DRCPD + w) = wEPD(w)
          Next w
          DRCPD = DRCPD + nd
          DoReDim(True, DREED, CInt(id2 + p2.R(10)))
          For w = 0 To CInt(p2.R(10) - 1)
            DREED(id2 + w) = wEED(w)
          Next w
          id2 = CInt(id2 + p2.R(10))
          If rc < 0 Then l = rc : F = l : GoTo STP3
          l = l + rc
          If id2 = ErrBuf Then GoTo STP3
          '--------------------------------------------
        End If
      Next j
    End If
STP3:
    ' R(10) now holds the total error count id2, for TFDT_BDRCERR_set and the return test.
    DPP(0).R(10) = id2
    ' Errors are written only when the checks produced a positive total or SEL_SP(0) is positive.
    If l > 0 Or SEL_SP(0) > 0 Then TFDT_BDRCERR_set(DREED, DPP(0).R(10), DRCP(id).ERR_Renamed)

    Erase DREED
    For i = 0 To DRCPD - 1
      ' Position coordinates are divided by 100000 before they are stored.
      sg.x1 = DREPD(i).cx(0) / 100000
      sg.y1 = DREPD(i).cy(0) / 100000
      sg.x2 = DREPD(i).cx(1) / 100000
      sg.y2 = DREPD(i).cy(1) / 100000
      ' The key is "1", then id as two digits, then "0", then the 1-based record number as five
      ' digits; id = 3 and the first record give "103000001".
      ErrPos("1" + Format(id, "00") + "0" + Format(i + 1, "00000")) = sg
    Next
    Erase DREPD
    ' DREED and DREPD are erased and the work arrays cleared, so the shared buffers keep nothing
    ' from this run.
    Array.Clear(wEED, 0, wEED.Length)
    Array.Clear(wEPD, 0, wEPD.Length)

    ' A final count of exactly 1000000 errors, the capacity first sent in R(10), makes the result
    ' negative.
    If DPP(0).R(10) = 1000000 Then ExecDRC = -l Else ExecDRC = l
' Early exits land here and skip STP3: no errors or positions are stored, F is still 0, and the
' function returns 0.
STP4:
  End Function
End Class '###### end of Form
