' Rebuilds the connection records of the selected signals in the active board file, and keeps the
' per-signal record tables in step with the index and data tables. SetConduction drives the work:
' it calls GetConduction for each selected signal that has no records yet. It then gives each
' shared base record its own copy of index and data entries and shifts each record's psr by how
' far that data moved. Most helpers read and write module-level search state (crctb/rctb,
' cpntb/pntb, ccntb/cntb and the sig* indexes), which SearchConnectInit resets. So a pick,
' NETPCK_GET, CppDrcPckAllPin and DRCPCK_GETPIN have to run in that order before the tables are
' read. The other routines work out length and width limits from net properties, draw the pick
' results, and check the contact points at a line's two ends.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.Declare_Nclstd
Imports Common.PinTbl_MODULE
Imports Common.Structures_MODULE
Imports DataSetLibrary
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Module mdlPTN_Input
    '
    '   撤去
    '
    Public Sub SetConduction(ByRef fg As Short)
        ' Works in three passes over SigTbl rows 1..SigTbl(0).col. In the first pass, fg<>0 clears
        ' every signal and the C++ pointer table; otherwise dsg is seeded from existing records.
        ' In the second pass, each selected signal with CNT=0 is searched, and its CNT is stored
        ' negated as a "just built" mark. In the third pass, each negative row is relocated, then
        ' stored with a positive CNT and registered through SigPtr.
        Dim flg As Short
        ' dsg holds one entry per distinct bsr already handled; its PER field is reused to hold
        ' the psr offset that every other record with that bsr must receive.
        Dim dsg() As RecTbl
        ReDim dsg(-1)
        Dim pl, p1, p2, p3, p4, p5, p6, sp, cp As Integer
        ' j(0) and j(1) hold the lengths of the two data ranges (EP-SP) of the index entry being
        ' copied.
        Dim j(1) As Integer
        Dim sigs As SigInf_MODULE.SigInf
        flg = 0
        cp = 0
        ' With fg<>0 every record is rebuilt, so all counts go to 0 and every selected row is
        ' searched again in the next pass.
        If fg <> 0 Then
            'コマンド先頭での機能追加選択による処理
            '全てのパターンの全てのレコードが再設定になるため、管理テーブル消去
            DataSet.Instance().CppFacade.CppComClrPtr()

            For pl = 1 To FileLyoutModule.SigTbl(0).col
                ActiveBoardFile().Signal.SetCNT(pl, 0)
                sigs = FileLyoutModule.SigTbl(pl)
                sigs.ReDimRpt(0, False)
                ActiveBoardFile().Signal.SetAt(pl, sigs)
            Next pl
        Else
            '選択された機能を持つすべてのパターンのすべてのレコードを対象とする
            For pl = 1 To FileLyoutModule.SigTbl(0).col
                ' Only selected signals that already hold records seed dsg; their data stays where
                ' it is, which is why PER is 0.
                If FileLyoutModule.SigTbl(pl).SEL = 0 Then GoTo DoNext2
                If FileLyoutModule.SigTbl(pl).CNT <= 0 Then GoTo DoNext2
                crctb = FileLyoutModule.SigTbl(pl).CNT
                ReDim_UTILITY.DoReDim(rctb, crctb - 1, False)
                For p1 = 0 To crctb - 1
                    rctb(p1) = FileLyoutModule.SigTbl(pl).rpt(p1)
                Next p1
                For p1 = 0 To crctb - 1
                    If rctb(p1).fid = 0 Then GoTo NextRec
                    ' A bsr already in dsg is skipped, so each base record is seeded once no
                    ' matter how many signals refer to it.
                    For p2 = 0 To cp - 1
                        If dsg(p2).bsr = rctb(p1).bsr Then GoTo NextRec
                    Next p2
                    ReDim_UTILITY.DoReDim(True, dsg, cp)
                    dsg(cp) = rctb(p1)
                    dsg(cp).PER = 0
                    cp += 1
NextRec:
                Next p1
DoNext2:
            Next pl
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For pl = 1 To FileLyoutModule.SigTbl(0).col
            sigs = FileLyoutModule.SigTbl(pl)
            '消去対象でない信号であればスキップする
            If sigs.SEL = 0 Then GoTo DoNext
            ' A signal with a nonzero CNT is either already built or was marked negative by an
            ' earlier step, so it is not searched again.
            If FileLyoutModule.SigTbl(pl).CNT <> 0 Then GoTo DoNext
            '消去対象の信号でかつまだレコード数が格納されていない
            '場合、レコード情報テーブルを再作成する
            GetConduction(FileLyoutModule.SigTbl(pl).sid, 0)
            ' GetConduction leaves the result in the module-level rctb/crctb; a crctb of 0 leaves
            ' CNT at 0, and the last pass then skips the row.
            If crctb <> 0 Then
                '消去対象の信号でかつレコード情報テーブルが作成済の場合
                '作成されたレコード情報テーブルをコントロールテーブルへ格納し
                '消去対象のレコードの数を負数で格納する
                sigs = FileLyoutModule.SigTbl(pl)
                sigs.ReDimRpt(crctb - 1, False)
                For p1 = 0 To crctb - 1
                    sigs.rpt(p1) = rctb(p1)
                Next p1
                ActiveBoardFile().Signal.SetAt(pl, sigs)
                ' The negative count makes the next loop relocate this row exactly once; for
                ' example, 5 records are stored as -5 and later restored to 5.
                ActiveBoardFile().Signal.SetCNT(pl, -crctb)
            End If
DoNext:
        Next pl
        For pl = 1 To FileLyoutModule.SigTbl(0).col
            sigs = FileLyoutModule.SigTbl(pl)
            If sigs.SEL = 0 Then GoTo DoNext2b
            If FileLyoutModule.SigTbl(pl).CNT >= 0 Then GoTo DoNext2b
            crctb = -FileLyoutModule.SigTbl(pl).CNT
            ReDim_UTILITY.DoReDim(rctb, crctb - 1, False)
            For p1 = 0 To crctb - 1
                rctb(p1) = FileLyoutModule.SigTbl(pl).rpt(p1)
            Next p1
            For p1 = 0 To crctb - 1
                If rctb(p1).fid = 0 Then GoTo NextRec2
                ' When no match is found, the loop ends with p2 = cp, so p2 < cp means dsg(p2) has
                ' the same bsr.
                For p2 = 0 To cp - 1
                    If dsg(p2).bsr = rctb(p1).bsr Then Exit For
                Next p2
                If p2 < cp Then
                    ' The base data was already copied for an earlier record, so this record gets
                    ' the same offset without a second copy.
                    rctb(p1).psr = rctb(p1).psr + dsg(p2).PER
                Else
                    flg = 1
                    ' The first time a bsr appears, its index entry (TF_DT(bsr).R(7)) is copied
                    ' into a new slot p4. BF_IX(0).SP(0) serves as the slot count, and
                    ' BF_IX(0).EP(0) serves as the end of the used data.
                    p3 = TF_DT(CInt(rctb(p1).bsr)).R(7)
                    p4 = BF_IX(0).SP(0)
                    ActiveBoardFile().Bfix.SetSP(0, 0, p4 + 1)
                    ActiveBoardFile().Bfix.ReDimDatas(True, BF_IX(0).SP(0))
                    Dim bf As BFIndex_MODULE.BFIndex = BF_IX(p3)
                    ' The new slot starts with flg cleared, and the record's R(7) is moved to
                    ' point at the copy, so the original entry stays as it is.
                    bf.flg = 0
                    ActiveBoardFile().Bfix.SetAt(p4, bf)
                    ActiveBoardFile().Tfdt.SetR(CInt(rctb(p1).bsr), 7, p4)
                    For p2 = 0 To 1
                        j(p2) = BF_IX(p3).EP(p2) - BF_IX(p3).SP(p2)
                    Next p2
                    p5 = BF_IX(0).EP(0)
                    ' Data space grows by both ranges at once; for example, an end of 100 with j =
                    ' 3 and 2 gives 105, so range 0 goes to 100..102 and range 1 to 103..104.
                    ActiveBoardFile().Bfix.SetEP(0, 0, p5 + j(0) + j(1))
                    For p6 = 0 To 1
                        ActiveBoardFile().Bfix.SetSP(p4, p6, p5)
                        For p2 = 0 To j(p6) - 1
                            ActiveBoardFile().Bfdt.SetAt(p5 + p2, BTF_DT(CInt(BF_IX(p3).SP(p6) + p2)))
                        Next p2
                        p5 += j(p6)
                        ActiveBoardFile().Bfix.SetEP(p4, p6, p5)
                        ' A start of -1 marks an empty range, which gives no offset; sp ends up as
                        ' the shift of the last non-empty range, for example 103 minus the old
                        ' start of range 1.
                        If BF_IX(p3).SP(p6) <> -1 Then
                            sp = BF_IX(p4).SP(p6) - BF_IX(p3).SP(p6)
                        End If
                    Next p6
                    rctb(p1).psr = rctb(p1).psr + sp
                    ReDim_UTILITY.DoReDim(True, dsg, cp)
                    dsg(cp) = rctb(p1)
                    ' Storing the shift in PER lets later records that share this bsr use the same
                    ' copy through the p2 < cp branch.
                    dsg(cp).PER = sp
                    cp += 1
                End If
NextRec2:
            Next p1
            sigs = FileLyoutModule.SigTbl(pl)
            sigs.ReDimRpt(crctb - 1, False)
            For p1 = 0 To crctb - 1
                sigs.rpt(p1) = rctb(p1)
            Next p1
            ActiveBoardFile().Signal.SetAt(pl, sigs)
            ActiveBoardFile().Signal.SetCNT(pl, crctb)
            ActiveBoardFile().SigPtr(rctb, CShort(pl))
DoNext2b:
        Next pl
        ' The pick and map tables are rebuilt only when at least one index and data copy was made.
        If flg <> 0 Then
            PickAll()
            MapAll()
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets the search state, then picks at net rno's point: on all layers when TSYU is 0,
    ''' otherwise only on the layer of TF_IX(TSYU). When tp is 0 and the pick found records, it
    ''' fills the pin table pntb, sets the signal range indexes and the signal name, and fills cntb
    ''' and rctb with the control table built with pick mask 4. When tp is nonzero, only the pick
    ''' result is left in rctb/crctb.
    ''' </summary>
    Public Sub GetConduction(ByRef rno As Integer, ByRef tp As Short)
        Dim brush As Byte
        Dim tfg As Short
        Dim x, y As Double
        SearchConnectInit()
        x = NETS(rno).X
        y = NETS(rno).Y
        If NETS(rno).TSYU = 0 Then
            PckAll(x, y, 1)
        Else
            tfg = NETS(rno).TSYU

            pcklay(TF_IX(tfg).PNo, x, y, True)
        End If
        If tp = 0 Then
            If crctb <> 0 Then
                '指定点から伝達するすべての接続情報をピン情報
                cpntb = DataSet.Instance().CppFacade.CppNetPckAll(rctb, crctb, brush, CSng(x), CSng(y), tfg)
                If cpntb <> 0 Then
                    ReDim_UTILITY.DoReDim(pntb, cpntb - 1, False)
                    sigcr = NETPCK_GET(sigsr, siger, sigmr, pntb)
                    sgnl = NETS(sigsr).SIG_String
                    '撤去機能モードで対象信号のコントロールテーブルを作成する
                    ccntb = DataSet.Instance().CppFacade.CppDrcPckAllPin(pntb, cpntb, crctb, 4, 0)
                    ReDim cntb(ccntb - 1)
                    ReDim_UTILITY.DoReDim(rctb, crctb - 1, False)
                    DRCPCK_GETPIN(cntb(0), rctb(0))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns every counter to 0 and every index to a "not found" value (-1, or -9 for the begin
    ''' and end pins), and takes sigcd from the current D_code. Each search starts from this state.
    ''' </summary>
    Private Sub SearchConnectInit()
        crctb = 0
        cprctb = 0
        cpntb = 0
        ccntb = 0
        cmrctb = 0
        cnflg = -1
        scntb = 0
        ecntb = -1
        pickmsk = -1
        sgnl = ""
        sgid = 0
        sigcr = -1
        sigmr = -1
        sigsr = -1
        siger = -1
        sigpr = -1
        sigbr = -9
        sigtr = -9
        prpflg = 0
        sigcd = D_code
    End Sub
    ''' <summary>
    ''' Picks at the start point of rec's base record on its own layer and builds the pin and
    ''' control tables. The result is 9 when no pins were found; otherwise it is CheckProperty's
    ''' result, 1 when a type-1 zone attribute matched and 0 when none did. The begin and end pins
    ''' are looked up only when pins were found; otherwise sigbr and sigtr keep the -9 set by
    ''' SearchConnectInit, which then goes to DispPin.
    ''' </summary>
    Private Function SearchConnect2(ByRef rec As RecTbl) As Short
        Dim x2, y2 As Double
        Dim tx As Single
        Dim spn As Byte
        Dim cnt As Short
        Dim pnf(15) As Byte
        Dim p1, p2 As Integer

        cnt = 9
        SearchConnectInit()
        x2 = TF_DT(CInt(rec.bsr)).R(0)
        y2 = TF_DT(CInt(rec.bsr)).R(1)
        pcklay(TF_IX(CInt(TF_DT(CInt(rec.bsr)).L)).PNo, x2, y2, True)
        cpntb = DataSet.Instance().CppFacade.CppNetPckAll(rctb, crctb, spn, CSng(TF_DT(CInt(rec.bsr)).R(0)), CSng(TF_DT(CInt(rec.bsr)).R(1)), TF_DT(CInt(rec.bsr)).L)
        If cpntb = 0 Then GoTo PinPckExit1
        ReDim_UTILITY.DoReDim(pntb, cpntb - 1, False)
        sigcr = NETPCK_GET(sigsr, siger, sigmr, pntb)
        sgnl = NETS(sigsr).SIG_String
        sgid = NETS(sigsr).STYP
        ccntb = DataSet.Instance().CppFacade.CppDrcPckAllPin(pntb, cpntb, crctb, pickmsk, 0)
        ReDim cntb(ccntb - 1)
        ReDim rctb(crctb - 1)
        DRCPCK_GETPIN(cntb(0), rctb(0))
        cnt = CheckProperty()
PinPckExit1:
        If cnt = 9 Then GoTo PinPckExit2
        p1 = 0
        p2 = 1
        sigbr = GetPin(TF_DT(CInt(rec.bsr)).R(p1), TF_DT(CInt(rec.bsr)).R(p2))
        ' GetOneBlock gives a record index from rec.bsr, and that record's end point (R(2), R(3))
        ' is looked up as the end pin.
        tx = GetOneBlock(ActiveBoardFile().Tfdt.ToArray(), rec.bsr)
        p1 = 2
        p2 = 3
        sigtr = GetPin(TF_DT(CInt(tx)).R(p1), TF_DT(CInt(tx)).R(p2))
PinPckExit2:
        DispSignal()
        DispPin(sigbr, 0)
        DispPin(sigtr, 1)
        SetPRctb()
        DataSet.Instance().CppFacade.CppDrcMapData(2, crctb, rctb)
        SearchConnect2 = cnt
    End Function
    Private Sub SigPostProcess()
    End Sub
    ''' <summary>
    ''' Leaves the displayed length unchanged in sub-command 8, and also in sub-command 2 unless fg
    ''' is True. Otherwise it measures records 0..crec-1 as one range (psr and PER are -1) into
    ''' ptolen, or sets it to 0 when there are none.
    ''' </summary>
    Private Sub AddLen(Optional ByRef fg As Boolean = False)
        Dim d(4) As Double
        Dim s As Single
        Dim r(0) As RecTbl

        If PTN_SubCmd = 8 Or (PTN_SubCmd = 2 And Not fg) Then Exit Sub

        If crec > 0 Then
            r(0).fid = 0
            r(0).bsr = 0
            r(0).ber = crec - 1
            r(0).psr = -1
            r(0).PER = -1

            DataSet.Instance().CppFacade.CppComPatLen(r, 1, ptolen, -1, -1, d, s)
        Else
            ptolen = 0
        End If
        DispLen()
    End Sub
    ''' <summary>
    ''' Runs the pattern length routine on each of the cmrctb records in mrctb, sends the returned
    ''' lengths to a dummy variable, and then redraws the length display.
    ''' </summary>
    Private Sub DeleteLen()
        Dim d(4) As Double
        Dim dmy, s As Single
        Dim r As Short
        For r = 0 To cmrctb - 1
            DataSet.Instance().CppFacade.CppComPatLen(mrctb(r), 1, dmy, -1, -1, d, s)
        Next r
        DispLen()
    End Sub
    ''' <summary>
    ''' The range from bit &amp;H1 (min/max length) takes priority over bit &amp;H4 (centre ±
    ''' tolerance); for example, a centre of 50 with a tolerance of 2 gives 48..52. With neither bit
    ''' set, both limits are 0.
    ''' </summary>
    Private Sub ProcessProperty()
        Dim dmy1 As Single
        Dim dmy2(4) As Double
        If prpflg And &H1 Then
            ptmax = prpprm(0, 1)
            ptmin = prpprm(0, 0)
        ElseIf prpflg And &H4 Then
            ptmax = prpprm(2, 0) + prpprm(2, 2)
            ptmin = prpprm(2, 0) - prpprm(2, 2)
        Else
            ptmax = 0
            ptmin = 0
        End If
        DispLenLimit()
        DataSet.Instance().CppFacade.CppComPatLen(rctb, crctb, ptlen, -1, -1, dmy2, dmy1)
        ' AddLen is given True so that the total length is updated even in sub-command 2.
        AddLen(True)
        If prpflg And &H2 Then
            ' The width code from the net property wins; otherwise the DCD of the first mrctb
            ' record is used, and D_code is left as it is when mrctb is empty.
            D_code = CShort(prpprm(1, 0))
        Else
            If cmrctb > 0 Then
                D_code = TF_DT(CInt(mrctb(0).bsr)).DCD
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses sigmr when no current net was found (sigcr = -1). A PR_TN of -1 ends the function with
    ''' no flags set. For a nonzero PR_TN, the first other net in sigsr..siger with the same PR_TN
    ''' becomes the pair, and the control table is cut down to the two nets.
    ''' </summary>
    Private Function CheckProperty() As Short '消去対象レコード特有の属性を調べる
        Dim cl, ch As Short
        Dim cno As Integer
        CheckProperty = 0
        prpflg = 0
        prpsig = 0
        sigpr = -1
        If sigcr = -1 Then
            If NETS(sigmr).PR_TN = -1 Then Exit Function
            cno = sigmr
        Else
            Select Case NETS(sigcr).PR_TN
                Case -1
                    Exit Function
                Case 0
                Case Else
                    For cl = sigsr To siger
                        If NETS(cl).PR_TN = NETS(sigcr).PR_TN And cl <> sigcr Then
                            sigpr = cl
                            prpsig = 1
                            SetPairCntb()
                            Exit For
                        End If
                    Next cl
            End Select
            cno = sigcr
        End If
        ' Row 0 of prpprm holds min/max length and row 1 holds the width code. Each matching zone
        ' of type ZTYP fills row ZTYP+1 and sets its bit, from &H4 for type 1 up to &H40 for type
        ' 5.
        If NETS(cno).MINL <> -1 Then
            prpflg = prpflg Or &H1
            prpprm(0, 0) = NETS(cno).MINL
            prpprm(0, 1) = NETS(cno).MAXL
        End If
        If NETS(cno).W_DC <> 0 Then
            prpflg = prpflg Or &H2
            prpprm(1, 0) = NETS(cno).W_DC
        End If
        If Len(NETS(cno).SATR_String) <> 0 Then
            ' NETZ(0).p(0) holds the number of zone entries; only entries with flg = 1 and the
            ' same attribute name are used.
            Dim p As Short = FileLyoutModule.NETZ(0).p(0)
            For cl = 1 To p
                If FileLyoutModule.NETZ(cl).flg = 1 And NETS(cno).SATR_String = GetStr(FileLyoutModule.NETZ(cl).SATR) Then
                    For ch = 0 To 4
                        prpprm(FileLyoutModule.NETZ(cl).ZTYP + 1, ch) = FileLyoutModule.NETZ(cl).p(ch)
                    Next ch
                    Select Case FileLyoutModule.NETZ(cl).ZTYP
                        Case 1
                            prpflg = prpflg Or &H4
                            CheckProperty = 1
                        Case 2
                            prpflg = prpflg Or &H8
                        Case 3
                            prpflg = prpflg Or &H10
                        Case 4
                            prpflg = prpflg Or &H20
                        Case 5
                            prpflg = prpflg Or &H40
                    End Select
                End If
            Next cl
        End If
    End Function
    ''' <summary>
    ''' Does nothing in pattern mode 9. It draws one line from (x1,y1) to (x2,y2) in the current
    ''' view, 3 dots wide with draw mode 7. When md is 0 the end points are also kept in mpnt1 and
    ''' mpnt2. DrawWidth is reset to 1 afterwards.
    ''' </summary>
    Private Sub DispMinLine(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef md As Short)
        Dim pit As DspLine
        Dim aln As New VecTbl_MODULE.VecTbl
        aln.Initialize()
        If (patmod = 9) Then
            Exit Sub
        End If
        pit.xmin = MX1
        pit.ymin = MY1
        pit.xmax = MX2
        pit.ymax = MY2
        pit.XC = POL_XC
        pit.YC = POL_YC
        pit.dot1 = CSng(DOT1_SIZE)
        pit.act_layer = 1
        pit.disp_width = 2
        pit.draw_mode = 7
        pit.CNT = 1
        pit.wdt = 3 * CSng(DOT1_SIZE)
        If md = 0 Then
            pit.col = QBColor(3)
            mpnt1.X = x1
            mpnt1.Y = y1
            mpnt2.X = x2
            mpnt2.Y = y2
        Else
            pit.col = QBColor(3)
        End If
        aln.x1 = x1
        aln.y1 = y1
        aln.x2 = x2
        aln.y2 = y2
        DISP_LINE(work_dw.P1Graphics, pit, aln)
        work_dw.P1.Refresh()
        work_dw.P1Graphics.DrawWidth = 1
    End Sub
    ''' <summary>
    ''' A nonzero md clears the control table count and removes the "ConPnt" overlay. Otherwise
    ''' every entry whose flag is neither cnflg nor the &amp;HFFFFFFFF mark (which is Integer -1)
    ''' gets a yellow circle of radius 0.2.
    ''' </summary>
    Private Sub DispConPnt(ByRef md As Short)
        Dim cntp As Short
        If patmod = 9 Then
            Exit Sub
        End If
        If md <> 0 Then
            ccntb = 0
            work_dw.Disp.AfterDraw.DelItem("ConPnt")
            Exit Sub
        End If
        For cntp = 0 To ccntb - 1
            If cntb(cntp).F <> cnflg And cntb(cntp).F <> &HFFFFFFFF Then
                work_dw.Disp.AfterDraw.AddCircle("ConPnt", cntb(cntp).X, cntb(cntp).Y, QBColor(14), 0.2, 2, False)
            End If
        Next cntp
    End Sub
    ''' <summary>
    ''' The first unmarked flag becomes the reference, and the result is True as soon as another
    ''' unmarked entry has a different flag. With all entries marked, or with only one flag value,
    ''' the result is False.
    ''' </summary>
    Private Function CheckConFlg()
        Dim pin As Short
        Dim curfg As Short
        For pin = 0 To ccntb - 1
            If cntb(pin).F <> &HFFFFFFFF Then
                curfg = cntb(pin).F
                Exit For
            End If
        Next pin
        For pin = 1 To ccntb - 1
            If cntb(pin).F <> curfg And cntb(pin).F <> &HFFFFFFFF Then CheckConFlg = True : Exit Function
        Next pin
        CheckConFlg = False
    End Function

    ''' <summary>
    ''' Compares positions with a tolerance of 0.01 on each axis and returns the flag of the first
    ''' unmarked entry there, with its index in id. When nothing matches, it returns -1 and leaves
    ''' id as it was.
    ''' </summary>
    Private Function GetCurFlg(ByRef X As Double, ByRef Y As Double, ByRef id As Integer) As Integer
        Dim pin As Short
        For pin = 0 To ccntb - 1
            If Math.Abs(X - cntb(pin).X) < 0.01 And Math.Abs(Y - cntb(pin).Y) < 0.01 And cntb(pin).F <> &HFFFFFFFF Then _
                GetCurFlg = cntb(pin).F : id = pin : Exit Function
        Next pin
        Return &HFFFFFFFF
    End Function

    ''' <summary>
    ''' Keeps only the control entries whose flag equals the flag at the current net's point or at
    ''' the paired net's point, and marks all others -1. A point with no entry gives -1, which only
    ''' matches entries that are already marked.
    ''' </summary>
    Private Sub SetPairCntb()
        Dim cur1, cur2 As Integer
        Dim pin As Short
        Dim id As Integer
        cur1 = GetCurFlg(NETS(sigcr).X, NETS(sigcr).Y, id)
        cur2 = GetCurFlg(NETS(sigpr).X, NETS(sigpr).Y, id)
        For pin = 0 To ccntb - 1
            If cntb(pin).F <> cur1 And cntb(pin).F <> cur2 Then
                cntb(pin).F = &HFFFFFFFF
            End If
        Next pin
    End Sub
    ''' <summary>
    ''' Reads bytes up to the first zero and turns each into a character, so the array must contain
    ''' a zero byte.
    ''' </summary>
    Private Function GetStr(ByRef s() As Byte) As String
        GetStr = ""
        Dim i As Short = 0
        Do While CInt(s(i)) <> 0
            GetStr = GetStr & Chr(s(i))
            i += 1
        Loop
    End Function


    ''' <summary>
    ''' True only when the first record's start point and the last record's end point both pass
    ''' CheckLBgn on their own layers; if the start fails, the end is not checked and the result
    ''' stays False.
    ''' </summary>
    Private Function CheckLBgnEnd() As Boolean
        Dim tf As TFIndex = TF_IX(CInt(irec(0).L))
        If CheckLBgn(tf.PNo, irec(0).R(0), irec(0).R(1)) Then
            tf = TF_IX(CInt(irec(crec - 1).L))
            CheckLBgnEnd = CheckLBgn(tf.PNo, irec(crec - 1).R(2), irec(crec - 1).R(3))
        End If
    End Function

    ''' <summary>
    ''' The first pick has to find something. The map data is then rebuilt (modes 1 and 2), and the
    ''' second pick has to return 0, with ptn &gt; 0 or typ &gt;= 0. X and Y receive the picked
    ''' coordinates only when the result is True, because the pick works on the copies xx and yy.
    ''' </summary>
    Private Function CheckLBgn(ByVal PNo As Short, ByRef X As Double, ByRef Y As Double) As Boolean
        Dim vno As Integer
        Dim ptn, typ As Short
        Dim t As Single
        Dim rc As Short
        Dim r As RecTbl
        Dim xx As Double = X
        Dim yy As Double = Y
        CheckLBgn = False
        rc = DataSet.Instance().CppFacade.CppDrcPckPin3(PNo, xx, yy, vno, ptn, typ, t, r)
        If rc = 0 Then Exit Function
        DataSet.Instance().CppFacade.CppDrcMapData(1, crctb, rctb)
        DataSet.Instance().CppFacade.CppDrcMapData(2, crctb, rctb)
        rc = DataSet.Instance().CppFacade.CppDrcPckPin3(PNo, xx, yy, vno, ptn, typ, t, r)
        If rc <> 0 Then Exit Function
        If ptn <= 0 And typ < 0 Then Exit Function
        X = xx
        Y = yy
        CheckLBgn = True
    End Function
End Module
