' Runs a pattern analysis pass over the candidate table PD_Tbl: each boundary entry (status 1)
' whose records form an outline chain or a circle is tested against the target entries (status 2),
' and every target found inside is moved into that boundary's record chain under increasing
' sequence numbers. Geometry flows from TF_DT records through GETFIELD_TFDT into vector tables,
' then through PGetRLine2 or RinMake into integer row tables scaled by 100000, and back out
' through PUTFIELD_TFDT and TFDT_set. When RinTbl lists shapes, they are merged into polygons by
' the CppFacade routines, tested for enclosure with COM_CheckImply3 and handed to TFDT_GenBeta.
' Targets still unmatched afterwards have their records cleared, the record counters are written
' back to the active board file, and PD_Tbl is cleared on both exits; the TFDT, WW1 and
' RinTbl0/1/2 buffers are reused between steps, so each must be refilled before it is read.
Imports Common
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Class GBER_PRC
    Inherits System.Windows.Forms.Form

#Region " work area "

    '---------------------------------------------------------------
    '   処理内容　　：解析処理メイン
    '   変更履歴　　：H17/12/7  初版
    '---------------------------------------------------------------
    Private Function _PD_Proc() As Integer
        ' Holds segment start and end points, plus an arc radius when the record has one, read
        ' from a record chain in the form PGetRLine2 takes; it is resized in blocks of 100 while a
        ' chain is walked.
        Dim vecTbl() As Vectbltag
        Dim TBL2() As Integer
        Dim cnt As Integer
        ' Squared distance in scaled units, compared against the squared radius in the circle test
        ' so no square root is needed.
        Dim IIX As Double
        Dim TFDT3() As TFDATA_MODULE.TFDATA
        Dim PNT_CNT As Single
        ' polyTbl and recTbl use (0,0) as an entry count, (0,n) as the PNT_CNT value at which
        ' polygon n starts and (1,n) as its record count.
        Dim polyTbl(,) As Single
        Dim recTbl(,) As Single
        Dim ii As Long
        Dim jj, kk As Integer
        Dim L As Long
        ' prc is the highest sequence number already used in the boundary chain; it is raised by
        ' one for each target merged in, and ptr is a row or slot index.
        Dim prc, ptr As Integer
        ' Counts target entries (status 2) still waiting; the main loop stops early when it
        ' reaches zero, and later the variable is reused for the row count of each polygon read
        ' back.
        Dim ON_QTR As Integer
        Dim RinTbl(,) As Single
        Dim iix1, iix2 As Long
        ' Comes from the first record of the boundary and is copied into every record of a merged
        ' target, so moved shapes take the boundary's DCD.
        Dim DCD As Integer
        Dim w As Double
        Dim iptr As Integer
        Dim np1 As Long
        Dim pT() As Integer
        Dim pt1 As Single

        ' Any runtime error jumps to ERR, which returns -2 and still clears PD_Tbl.
        On Error GoTo ERR
        ' 0 is the success result; -2 is set only on the error path.
        _PD_Proc = 0
        '---------------------------------------------------------------
        'バッファ仕様領域設定
        '---------------------------------------------------------------
        ReDim RinTbl(1, 0)

        ' PD_Tbl row 0 is a status per entry (1 boundary, 2 target, 3 marked, 0 done), row 1 is
        ' the TF_DT index and rows 2 to 5 are bounds compared in the overlap test; column 0 of row
        ' 0 holds the entry count.
        For ii = 1 To CLng(PD_Tbl(0, 0))
            If PD_Tbl(0, ii) = 2 Then
                ON_QTR += 1
            End If
        Next
        ' With no targets there is nothing to test, so the function only clears PD_Tbl and returns
        ' 0.
        If ON_QTR <> 0 Then
            '---------------------------------------------------------------
            PNT_CNT = TF_IX(CInt(ACT_SOU_NO)).EP
            cnt = TF_IX(CInt(ACT_SOU_NO)).CNT
            ' RinW starts at 9999 and falls to the smallest radius above 0.0009 among type-0
            ' entries with code below 10000; RinDC keeps that entry's code for the polygons
            ' written later. Example: radii 0.0005, 0.2 and 0.1 leave RinW = 0.1, because 0.0005
            ' is below the threshold.
            RinW = 9999                                  '## 'M'06.02.27
            For ii = 1 To DC_TBL(0).cd
                If DC_TBL(ii).typ = 0 And DC_TBL(ii).cd < 10000 Then
                    If DC_TBL(ii).R(0) > 0.0009 And DC_TBL(ii).R(0) < RinW Then
                        RinW = DC_TBL(ii).R(0)
                        RinDC = DC_TBL(ii).cd
                    End If
                End If
            Next

            ' Entries whose TF_DT record is already flagged 0 are set to status 0, so neither loop
            ' below treats them as boundary or target.
            For ii = 1 To CLng(PD_Tbl(0, 0))                '## 'B'06.06.12 
                If TF_DT(CInt(PD_Tbl(1, ii))).flg = 0 Then
                    PD_Tbl(0, ii) = 0
                End If
            Next
            For ii = 1 To CLng(PD_Tbl(0, 0))               '##'B'06.06.12
                If ON_QTR = 0 Then
                    Exit For
                End If

                ' Only type 9 (record chain) or type 10 (circle) boundaries are processed; L
                ' counts the targets marked for this boundary.
                If PD_Tbl(0, ii) = 1 Then 'クリア
                    If TF_DT(CInt(PD_Tbl(1, ii))).flg > 0 And (TF_DT(CInt(PD_Tbl(1, ii))).typ = 9 Or TF_DT(CInt(PD_Tbl(1, ii))).typ = 10) Then
                        L = 0
                        If TF_DT(CInt(PD_Tbl(1, ii))).typ = 9 Then
                            RinN = 0
                            DCD = 0
                            RinMax = 100
                            ReDim_UTILITY.DoReDim(vecTbl, CInt(RinMax), False)
                            pt1 = PD_Tbl(1, ii)
                            ' Walks the boundary chain: records flagged 0 are skipped, and the
                            ' loop ends after a record with RID 4 or before one whose L(1) is
                            ' above 0.
                            Do                        '## 'B'06.06.12
10:
                                If TF_DT(CInt(pt1)).flg > 0 Then
                                    ' An IID 9 record is a link whose R(0) gives the index of the
                                    ' next record, so the walk jumps there without collecting a
                                    ' segment.
                                    If TF_DT(CInt(pt1)).IID = 9 Then
                                        pt1 = CSng(TF_DT(CInt(pt1)).R(0))
                                        Continue Do
                                    End If
                                    TFDT = TF_DT(CInt(pt1))
                                    Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                                    ' A record with L(1) above 0 ends the outline here and is not
                                    ' added to vecTbl.
                                    If WW1(0).L(1) > 0 Then
                                        Exit Do
                                    End If
                                    ' When vecTbl is full it grows by 100 slots while keeping its
                                    ' contents, so chains of any length fit.
                                    If RinMax <= RinN Then
                                        RinMax = RinMax + 100
                                        ReDim_UTILITY.DoReDim(vecTbl, CInt(RinMax), True)
                                    End If
                                    vecTbl(RinN).stxy(0) = WW1(0).R(0)
                                    vecTbl(RinN).stxy(1) = WW1(0).R(1)
                                    vecTbl(RinN).endxy(0) = WW1(0).R(2)
                                    vecTbl(RinN).endxy(1) = WW1(0).R(3)
                                    ' The radius is stored only when L(2) is 1; otherwise the
                                    ' segment keeps whatever R value the slot already had.
                                    If WW1(0).L(2) = 1 Then
                                        vecTbl(RinN).R = CSng(WW1(0).R(4))
                                    End If
                                    If DCD = 0 Then
                                        DCD = TFDT.DCD
                                    End If
                                    RinN += 1
                                    ' RID 4 marks the last record of a chain, so it is collected
                                    ' and then the walk ends.
                                    If TF_DT(CInt(pt1)).RID = 4 Then
                                        Exit Do
                                    End If
                                End If
                                '
                                pt1 += 1
                            Loop
20:
                            ' Six rows are reserved per segment before PGetRLine2 fills RinTbl1;
                            ' 10 segments reserve 60 rows.
                            RinMax = RinN * 6                '## 'M'06.02.27
                            ReDimRinTbl1(True, CInt(RinMax), 6)
                            ' iptr is the number of rows PGetRLine2 produced, and those rows are
                            ' the scaled integer form of the outline used by CppComFigin.
                            iptr = Declare_Nclstd.PGetRLine2(CInt(RinN), vecTbl, _RinTbl1)              '## 'M'06.02.27
                            ' If the first and last rows both have code 0 and the same columns 1
                            ' and 2, the last row repeats the start and is dropped. Example: 5
                            ' rows with row 4 matching row 0 gives iptr 4, so the sentinel
                            ' overwrites row 4 and RinN becomes 5.
                            If RinTbl1(0, 0) = 0 And RinTbl1(iptr - 1, 0) = 0 And RinTbl1(0, 1) = RinTbl1(iptr - 1, 1) And RinTbl1(0, 2) = RinTbl1(iptr - 1, 2) Then
                                iptr -= 1
                            End If
                            ' A -1 in column 0 ends the row list; later readers stop at the first
                            ' negative code.
                            RinTbl1(iptr, 0) = -1
                            RinN = iptr + 1
                            For kk = 1 To CInt(PD_Tbl(0, 0))                           '## 'B'06.06.12
                                If PD_Tbl(0, kk) = 2 _
                                And TF_DT(CInt(PD_Tbl(1, kk))).flg > 0 Then
                                    ' The bounds test rejects targets whose box does not overlap
                                    ' the boundary's box, so CppComFigin is called only for
                                    ' candidates that can be inside.
                                    If PD_Tbl(2, ii) <= PD_Tbl(4, kk) _
                                    And PD_Tbl(3, ii) <= PD_Tbl(5, kk) _
                                    And PD_Tbl(4, ii) >= PD_Tbl(2, kk) _
                                    And PD_Tbl(5, ii) >= PD_Tbl(3, kk) Then
                                        pt1 = PD_Tbl(1, kk)
                                        ' The target's R(0) and R(1) are scaled by 100000 to the
                                        ' integer units of RinTbl1; 1.5 becomes 150000.
                                        iix1 = CLng(TF_DT(CInt(pt1)).R(0) * 100000)
                                        iix2 = CLng(TF_DT(CInt(pt1)).R(1) * 100000)
                                        ' A return of 2 is the only result that marks the target
                                        ' with status 3 and counts it in L.
                                        If DataSetLibrary.DataSet.Instance().CppFacade.CppComFigin(CInt(iix1), CInt(iix2), _RinTbl1) = 2 Then
                                            PD_Tbl(0, kk) = 3 'マーク付け
                                            L += 1
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            If TF_DT(CInt(PD_Tbl(1, ii))).typ = 10 Then
                                RinMax = 100             '## 'M'06.02.27
                                ReDimRinTbl1(True, CInt(RinMax), 6)
                                TFDT = TF_DT(CInt(PD_Tbl(1, ii)))
                                ' A circle boundary becomes one code-2 row: centre x, centre y and
                                ' radius scaled by 100000, then 0 and 36000 in columns 4 and 5,
                                ' followed by the -1 sentinel.
                                RinTbl1(0, 0) = 2
                                RinTbl1(0, 1) = CInt(TFDT.R(0) * 100000)
                                RinTbl1(0, 2) = CInt(TFDT.R(1) * 100000)
                                RinTbl1(0, 3) = CInt(TFDT.R(2) * 100000)
                                RinTbl1(0, 4) = 0
                                RinTbl1(0, 5) = 36000
                                RinTbl1(0, 6) = 0
                                RinTbl1(1, 0) = -1
                                RinN = 2
                                DCD = TFDT.DCD 'Dcdの記録

                                For kk = 1 To CInt(PD_Tbl(0, 0))                           '## 'B'06.06.12
                                    If PD_Tbl(0, kk) = 2 _
                                    And TF_DT(CInt(PD_Tbl(1, kk))).flg > 0 Then
                                        pt1 = PD_Tbl(1, kk)
                                        iix1 = CLng(TF_DT(CInt(pt1)).R(0) * 100000)
                                        iix2 = CLng(TF_DT(CInt(pt1)).R(1) * 100000)
                                        ' A target is marked only when its point is strictly
                                        ' inside. Example: centre (100000, 0), radius 50000 and
                                        ' point (130000, 40000) give 900000000 + 1600000000 =
                                        ' 2500000000, equal to 50000 squared, so a point on the
                                        ' rim is not marked.
                                        IIX = RinTbl1(0, 1) - iix1
                                        IIX *= IIX
                                        w = RinTbl1(0, 2) - iix2
                                        w *= w
                                        IIX += w
                                        w = RinTbl1(0, 3)
                                        w *= w
                                        If IIX < w Then
                                            PD_Tbl(0, kk) = 3 'マーク付け
                                            L += 1
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        '----lptr2 -----------
                        'NEXTファイルに処理データを埋め込む
                        If L > 0 Then
                            ' Boundary records are rewritten so the chain can continue past its
                            ' old end and receive the marked targets.
                            pt1 = PD_Tbl(1, ii)
                            prc = 0
                            TFDT = TF_DT(CInt(pt1))
                            ' RID 2 starts a multi-record chain; any other RID takes the
                            ' single-record branch below.
                            If TFDT.RID = 2 Then
                                jj = 0                 '最初のクリア図形
                                Do                   '## 'B'06.06.12
30:
                                    If TF_DT(CInt(pt1)).flg > 0 Then
                                        If TF_DT(CInt(pt1)).IID = 9 Then        'link
                                            pt1 = CSng(TF_DT(CInt(pt1)).R(0))
                                            Continue Do
                                        End If
                                        TFDT = TF_DT(CInt(pt1))
                                        ' flg is set to 0 only while TFDT_Update is called with
                                        ' the old index, then back to 1 so the record written by
                                        ' TFDT_set stays active.
                                        TFDT.flg = 0
                                        TFDT_Update(pt1)                     'Kill Kjr ptr
                                        TFDT.flg = 1
                                        ' The old terminal RID 4 becomes 3 so the chain no longer
                                        ' ends here; jj stops the walk right after this record is
                                        ' rewritten.
                                        If TFDT.RID = 4 Then
                                            TFDT.RID = 3
                                            jj = 1
                                        End If
                                        ' prc ends as the highest R(4) in the chain, so sequence
                                        ' numbers for merged targets continue above it.
                                        If prc < TFDT.R(4) Then
                                            prc = CInt(TFDT.R(4))
                                        End If
                                        TFDT_set(PNT_CNT, cnt, 0)                 'entry開放
                                        If jj = 1 Then
                                            Exit Do
                                        End If
                                    End If
                                    pt1 += 1
                                Loop
                            Else
                                ' A single-record boundary is cleared at its old index and
                                ' rewritten as a type 9 chain start (RID 2) with L(0) set to 1, so
                                ' target records can follow it.
                                TFDT.flg = 0
                                TFDT_Update(pt1)                      'Kill Kjr ptr
                                TFDT.flg = 1

                                TFDT.typ = 9                                   'ADDON付加
                                TFDT.RID = 2
                                Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                                WW1(0).L(0) = 1
                                Declare_Nclstd.PUTFIELD_TFDT(TFDT, WW1(0))
                                TFDT_set(PNT_CNT, cnt, 0)
                            End If
40:
                            ' Each marked target is moved in turn; L counts down the targets still
                            ' to be moved and reaches 0 on the last one.
                            For kk = 1 To CInt(PD_Tbl(0, 0))
                                If PD_Tbl(0, kk) = 3 Then         '## 'B'06.06.12
                                    L -= 1
                                    prc += 1
                                    If TF_DT(CInt(PD_Tbl(1, kk))).typ = 2 Then
                                        ' Only type 2 targets rebuild RinTbl2: RinMake builds the
                                        ' rows, RinTbl2 is sized six rows per result row and
                                        ' ConstRLine2 converts them.
                                        iptr = RinMake(PD_Tbl(1, kk), 2)                '## 'M'06.02.27

                                        np1 = (iptr + 1) * 6
                                        ReDimRinTbl2(True, CInt(np1), 6)               '## 'M'06.02.27
                                        Declare_Nclstd.ConstRLine2(_RinTbl0, _RinTbl2)
                                    End If

                                    ' Clears every record of the target's old chain, following
                                    ' links, until a record with RID 1 or 4 has been cleared.
                                    pt1 = PD_Tbl(1, kk)
                                    Do '## 'B'06.06.12
45:
                                        TFDT = TF_DT(CInt(pt1))
                                        TFDT.flg = 0
                                        TFDT_Update(pt1)

                                        If (TFDT.RID <> 1 And TFDT.RID <> 4) Then
                                            pt1 += 1
                                            If TF_DT(CInt(pt1)).IID = 9 Then
                                                pt1 = CSng(TF_DT(CInt(pt1)).R(0))
                                            End If
                                        Else
                                            Exit Do
                                        End If
                                    Loop

                                    ' The last TFDT read serves as the template for the new
                                    ' records: active, type 9, mid-chain RID 3, this target's
                                    ' sequence number and the boundary's DCD.
                                    TFDT.flg = 1
                                    TFDT.typ = 9
                                    TFDT.RID = 3
                                    TFDT.R(4) = CDbl(prc)
                                    TFDT.DCD = CShort(DCD)
                                    TFDT.POJ = 1
                                    ptr = 0
                                    ' One record is written per RinTbl2 row until the negative
                                    ' sentinel.
                                    While RinTbl2(ptr, 0) >= 0
                                        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                                        ' A code 3 row is written with L(0) 1 and three values
                                        ' (columns 1 to 3); other rows are written as segments
                                        ' with start, end and an optional radius.
                                        If RinTbl2(ptr, 0) = 3 Then       '':2004.09.02
                                            ' Any code 3 row written after the last target has
                                            ' begun moving gets RID 4, ending the chain.
                                            If L = 0 Then
                                                TFDT.RID = 4
                                            End If
                                            WW1(0).L(0) = 1
                                            WW1(0).L(1) = prc
                                            ' Row values are divided by 100000 to go back from
                                            ' integer units to record units; 150000 becomes 1.5.
                                            WW1(0).R(0) = RinTbl2(ptr, 1) / 100000
                                            WW1(0).R(1) = RinTbl2(ptr, 2) / 100000
                                            WW1(0).R(2) = RinTbl2(ptr, 3) / 100000
                                            Declare_Nclstd.PUTFIELD_TFDT(TFDT, WW1(0))
                                            TFDT_set(PNT_CNT, cnt, 0)
                                        Else
                                            WW1(0).L(0) = 0
                                            WW1(0).L(1) = prc
                                            WW1(0).R(0) = RinTbl2(ptr, 1) / 100000
                                            WW1(0).R(1) = RinTbl2(ptr, 2) / 100000
                                            WW1(0).R(2) = RinTbl2(ptr, 3) / 100000
                                            WW1(0).R(3) = RinTbl2(ptr, 4) / 100000
                                            WW1(0).L(2) = 0
                                            WW1(0).R(4) = 0
                                            ' A positive column 5 holds an arc radius; zero or
                                            ' less leaves L(2) and R(4) at 0.
                                            If RinTbl2(ptr, 5) > 0 Then
                                                WW1(0).L(2) = 1
                                                WW1(0).R(4) = RinTbl2(ptr, 5) / 100000
                                            End If
                                            ' Only the last row of the last target gets RID 4, so
                                            ' the merged chain has one terminal record.
                                            If L = 0 And _
                                              RinTbl2((ptr + 1), 0) = -1 Then
                                                TFDT.RID = 4
                                            End If
                                            Declare_Nclstd.PUTFIELD_TFDT(TFDT, WW1(0))
                                            TFDT_set(PNT_CNT, cnt, 0)
                                        End If
                                        ptr += 1
                                    End While
                                    ' The moved target is set to status 0 and no longer counted as
                                    ' waiting.
                                    PD_Tbl(0, kk) = 0
                                    ON_QTR -= 1
                                End If                           '## 'B'06.06.12
                            Next
                            ' The boundary is also set to status 0 once its targets are merged.
                            PD_Tbl(0, ii) = 0
                            '----

                        End If           '## 'B'06.06.12
                    End If
                End If
            Next
            ' RinTbl(0,0) gives the number of shapes listed; this step runs only when it is above
            ' 0.
            If RinTbl(0, 0) > 0 Then
                ReDim TBL2(CInt(RinTbl(0, 0) - 1))
                iix1 = 0
                RinMax = 100
                RinN = 0
                ReDimRinTbl2(True, CInt(RinMax), 6)

                ' Starting at 1, the test at ii = 0 never matches, so a shape is taken only when
                ' its index differs from the previous column; repeated consecutive indices are
                ' processed once.
                For ii = 1 To CLng(RinTbl(0, 0))
                    L = 0
                    If ii = 0 Then
                        L = 1
                    ElseIf RinTbl(0, ii) <> RinTbl(0, ii - 1) Then
                        L = 1
                    End If

                    If L = 1 Then                  '## 'B'06.06.12
                        TFDT = TF_DT(CInt(RinTbl(0, ii)))
                        ' RinMake returns the last row index of the rows it builds, or -1, which
                        ' is handled as an error.
                        iptr = RinMake(RinTbl(0, ii), 1)
                        If iptr = -1 Then
                            GoTo ERR
                        End If
                        ' The source record is flagged 0 and passed to TFDT_Update before its rows
                        ' are copied.
                        TFDT.flg = 0                  'kill req
                        TFDT_Update(RinTbl(0, ii))
                        'サブパターンの取り出し
                        '非外延パターンの抽出＋サブパターン化
                        '外延増し分のバッファを作成

                        For kk = 0 To iptr
                            ' RinTbl2 grows by 100 rows whenever RinN reaches its size, keeping
                            ' earlier shapes' rows.
                            If RinMax <= RinN Then
                                RinMax = RinMax + 100
                                ReDimRinTbl2(True, CInt(RinMax), 6)
                            End If
                            'ディクテーションは（Ｒ１）に記憶
                            For L = 0 To 6
                                ' All seven columns of each row are copied; TBL2 then records how
                                ' many rows each shape added, so the polygon routine can split
                                ' RinTbl2 by shape.
                                RinTbl2(RinN, L) = RinTbl0(kk, L)
                            Next
                            RinN += 1
                        Next
                        '全パターンバッファを作成
                        TBL2(iix1) = iptr + 1
                        ' iix1 is the number of shapes passed to CppComCalPolygonBuf2.
                        iix1 += 1
                    End If
                Next
                ' kk is the number of polygons returned; each is read back by index below.
                kk = DataSetLibrary.DataSet.Instance().CppFacade.CppComCalPolygonBuf2(2, 0, RinTbl2(0, 0), TBL2(0), iix1)

                ReDim polyTbl(1, kk)
                For L = 0 To kk - 1
                    ' Gets the row count of polygon L, then its values as a flat Integer array of
                    ' seven per row.
                    ON_QTR = DataSetLibrary.DataSet.Instance().CppFacade.CppComGetPolygonBufCnt2(CInt(L))
                    ReDimRinTbl2(False, ON_QTR, 6)
                    pT = New Integer(7 * ON_QTR - 1) {}
                    iptr = DataSetLibrary.DataSet.Instance().CppFacade.CppComGetPolygonBuf2(CInt(L), pT(0))
                    For jj = 0 To ON_QTR * 7 - 1
                        ' The flat buffer is unpacked row by row with seven columns: jj = 15 goes
                        ' to row 2, column 1.
                        RinTbl2(jj \ 7, jj Mod 7) = pT(jj)
                    Next
                    If jj < ON_QTR * 7 Then ON_QTR = jj \ 7 + 1
                    ' RinTbl0 is sized six rows per polygon row, plus six, before ConstRLine fills
                    ' it from RinTbl2.
                    RinMax = (ON_QTR + 1) * 6
                    ReDimRinTbl0(False, CInt(RinMax), 6)
                    Declare_Nclstd.ConstRLine(_RinTbl2, _RinTbl0)

                    ' Every polygon record is written active, type 9, with code RinDC and layer
                    ' ACT_SOU_NO.
                    TFDT.flg = 1
                    TFDT.DCD = RinDC
                    TFDT.typ = 9
                    TFDT.L = ACT_SOU_NO

                    For jj = 0 To ON_QTR - 1           '## 'B'06.06.12
                        ' Only the first row of polygon 0 starts a chain (RID 2) and is registered
                        ' in polyTbl with the current PNT_CNT and its row count.
                        If L = 0 And jj = 0 Then
                            TFDT.RID = 2
                            polyTbl(0, 0) = polyTbl(0, 0) + 1
                            polyTbl(0, CInt(polyTbl(0, 0))) = PNT_CNT
                            polyTbl(1, CInt(polyTbl(0, 0))) = ON_QTR
                        Else
                            TFDT.RID = 3
                            ' The last row of the last polygon gets RID 4, so all polygons written
                            ' here form one chain.
                            If L = kk - 1 And jj = ON_QTR - 1 Then
                                TFDT.RID = 4
                            End If
                        End If
                        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                        WW1(0).L(0) = 0
                        WW1(0).L(0) = 0
                        ' Columns 1 to 4 hold start and end points in units of 1/100000; column 5
                        ' holds an arc radius when positive.
                        WW1(0).R(0) = RinTbl0(jj, 1) / 100000
                        WW1(0).R(1) = RinTbl0(jj, 2) / 100000
                        WW1(0).R(2) = RinTbl0(jj, 3) / 100000
                        WW1(0).R(3) = RinTbl0(jj, 4) / 100000
                        WW1(0).L(2) = 0
                        WW1(0).R(4) = 0
                        If RinTbl0(jj, 5) > 0 Then
                            WW1(0).L(2) = 1
                            WW1(0).R(4) = RinTbl0(jj, 5) / 100000
                        End If
                        ' Each row becomes one record, written through TFDT_set with the shared
                        ' counters.
                        Declare_Nclstd.PUTFIELD_TFDT(TFDT, WW1(0))
                        TFDT_set(PNT_CNT, cnt, 0)
                    Next
                Next

                'X軸
                ReDim TBL2(CInt(RinTbl(0, 0) - 1))                       '## 'M'06.05.18
                ' The same steps repeat for the indices in RinTbl row 1, and their polygons are
                ' registered in recTbl.
                iix1 = 0
                RinMax = 100
                RinN = 0
                ReDimRinTbl2(False, CInt(RinMax), 6)

                For ii = 1 To CLng(RinTbl(0, 0))                     '## 'M'06.05.18
                    L = 0
                    If ii = 0 Then
                        L = 1
                    ElseIf RinTbl(1, ii) <> RinTbl(1, ii - 1) Then
                        L = 1
                    End If
                    If L = 1 Then  '## 'B'06.06.12 'M'06.05.18
                        TFDT = TF_DT(CInt(RinTbl(1, ii)))
                        ' As above, -1 from RinMake is sent to the error path and the record is
                        ' flagged 0 before its rows are copied.
                        iptr = RinMake(RinTbl(1, ii), 1)
                        If iptr = -1 Then
                            GoTo ERR
                        End If
                        TFDT.flg = 0                  'kill req
                        TFDT_Update(RinTbl(1, ii))

                        'サブパターンの取り出し
                        '非外延パターンの抽出＋サブパターン化
                        '外延増し分のバッファを作成
                        For kk = 0 To iptr
                            If RinMax <= RinN Then
                                RinMax = RinMax + 100
                                ReDimRinTbl2(True, CInt(RinMax), 6)
                            End If
                            'ディクテーションは（Ｒ１）に記憶
                            For L = 0 To 6
                                RinTbl2(RinN, L) = RinTbl0(kk, L)
                            Next
                            RinN += 1
                        Next
                        ' Row count for this shape, so the polygon routine can split the combined
                        ' buffer.
                        TBL2(iix1) = iptr + 1
                        iix1 += 1
                    End If
                Next

                ' kk is again the polygon count; each polygon is read back and written as records
                ' below.
                kk = DataSetLibrary.DataSet.Instance().CppFacade.CppComCalPolygonBuf2(2, 0, RinTbl2(0, 0), TBL2(0), iix1)
                ReDim recTbl(1, kk)
                For L = 0 To kk - 1
                    ON_QTR = DataSetLibrary.DataSet.Instance().CppFacade.CppComGetPolygonBufCnt2(CInt(L))
                    ReDimRinTbl2(False, CInt(RinMax), 6)
                    pT = New Integer(7 * ON_QTR - 1) {}
                    iptr = DataSetLibrary.DataSet.Instance().CppFacade.CppComGetPolygonBuf2(CInt(L), pT(0))
                    For jj = 0 To ON_QTR * 7 - 1
                        RinTbl2(jj \ 7, jj Mod 7) = pT(jj)
                    Next
                    If jj < ON_QTR * 7 Then ON_QTR = jj \ 7 + 1
                    RinMax = (ON_QTR + 1) * 6
                    ReDimRinTbl0(False, CInt(RinMax), 6)
                    Declare_Nclstd.ConstRLine(_RinTbl2, _RinTbl0)

                    TFDT.flg = 1
                    TFDT.DCD = RinDC
                    TFDT.typ = 9
                    TFDT.L = ACT_SOU_NO
                    'set pattern

                    For jj = 0 To (ON_QTR - 1)
                        ' The first row of polygon 0 starts the chain and is registered in recTbl;
                        ' the last row of the last polygon closes it with RID 4.
                        If (L = 0) And (jj = 0) Then
                            TFDT.RID = 2
                            recTbl(0, 0) = recTbl(0, 0) + 1
                            recTbl(0, CInt(recTbl(0, 0))) = PNT_CNT
                            recTbl(1, CInt(recTbl(0, 0))) = ON_QTR
                        Else
                            TFDT.RID = 3
                            If (L = kk - 1) And (jj = (ON_QTR - 1)) Then
                                TFDT.RID = 4
                            End If
                        End If

                        ' GETFIELD_TFDT fills WW1(0) from TFDT so fields not set below keep the
                        ' template's values.
                        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))

                        WW1(0).L(0) = 0
                        WW1(0).L(0) = 0
                        WW1(0).R(0) = RinTbl0(jj, 1) / 100000
                        WW1(0).R(1) = RinTbl0(jj, 2) / 100000
                        WW1(0).R(2) = RinTbl0(jj, 3) / 100000
                        WW1(0).R(3) = RinTbl0(jj, 4) / 100000
                        WW1(0).L(2) = 0
                        WW1(0).R(4) = 0

                        If RinTbl0(jj, 5) > 0 Then
                            WW1(0).L(2) = 1
                            WW1(0).R(4) = RinTbl0(jj, 5) / 100000
                        End If

                        Declare_Nclstd.PUTFIELD_TFDT(TFDT, WW1(0))
                        TFDT_set(PNT_CNT, cnt, 0)
                    Next
                Next

                ' rctb holds one slot per recTbl entry plus slot 0.
                ReDim rctb(CInt(recTbl(0, 0)))

                ' For each polyTbl chain, slot 0 holds its start record; each recTbl chain found
                ' inside it is added from slot 1.
                For ii = 1 To CLng(polyTbl(0, 0))
                    rctb(0).bsr = polyTbl(0, ii)
                    rctb(0).ber = -1
                    ptr = 1
                    pt1 = polyTbl(0, ii)
                    RinN = 0
                    RinMax = polyTbl(1, ii) + 1
                    ' The vector table is sized to the registered record count plus one and grows
                    ' by 100 if a chain holds more.
                    ReDim_UTILITY.DoReDim(vecTbl, CInt(polyTbl(1, ii) + 1), False)

                    ' Walks the chain, following IID 9 links, until the record with RID 4 has been
                    ' collected.
                    Do
                        TFDT = TF_DT(CInt(pt1))
                        If TFDT.IID = 9 Then        'link
                            pt1 = CSng(TFDT.R(0))
                        Else
                            If RinMax <= RinN Then
                                RinMax = RinMax + 100
                                ReDim_UTILITY.DoReDim(vecTbl, CInt(RinMax), True)
                            End If
                            Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                            vecTbl(RinN).stxy(0) = WW1(0).R(0)
                            vecTbl(RinN).stxy(1) = WW1(0).R(1)
                            vecTbl(RinN).endxy(0) = WW1(0).R(2)
                            vecTbl(RinN).endxy(1) = WW1(0).R(3)
                            If WW1(0).L(2) = 1 Then
                                vecTbl(RinN).R = CSng(WW1(0).R(4))
                            End If

                            RinN += 1
                            If TFDT.RID = 4 Then
                                Exit Do
                            End If
                            pt1 += 1
                        End If
                    Loop                     '## 'B'06.06.12

                    ' Converts the outer chain to rows in RinTbl0 with a -1 sentinel for
                    ' COM_CheckImply3.
                    ReDimRinTbl0(False, CInt(RinN * 6), 6)                            '## 'M'06.02.27
                    iptr = Declare_Nclstd.PGetRLine2(CInt(RinN), vecTbl, _RinTbl0)
                    RinTbl0(iptr, 0) = -1

                    ' Each recTbl chain is read and converted the same way into RinTbl2.
                    For kk = 1 To CInt(recTbl(0, 0))                            '## 'B'06.06.12
                        '----　図形のチェック　　----------------------------------------
                        pt1 = recTbl(0, kk)
                        np1 = 0
                        RinMax = recTbl(1, kk) + 1
                        ReDim_UTILITY.DoReDim(vecTbl, CInt(recTbl(1, kk) + 1), False)

                        Do
                            TFDT = TF_DT(CInt(pt1))
                            If TFDT.IID = 9 Then        'link
                                pt1 = CSng(TFDT.R(0))
                            Else
                                If RinMax <= np1 Then
                                    RinMax = RinMax + 100
                                    ReDim_UTILITY.DoReDim(vecTbl, CInt(RinMax), True)
                                End If
                                Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
                                vecTbl(np1).stxy(0) = WW1(0).R(0)
                                vecTbl(np1).stxy(1) = WW1(0).R(1)
                                vecTbl(np1).endxy(0) = WW1(0).R(2)
                                vecTbl(np1).endxy(1) = WW1(0).R(3)
                                If WW1(0).L(2) = 1 Then
                                    vecTbl(np1).R = CSng(WW1(0).R(4))
                                End If
                                np1 += 1
                                If TFDT.RID = 4 Then
                                    Exit Do
                                End If
                                pt1 += 1
                            End If
                        Loop                        '## 'B'06.06.12
                        ReDimRinTbl2(False, CInt(np1 * 6), 6)                             '## 'M'06.02.27
                        iptr = Declare_Nclstd.PGetRLine2(CInt(np1), vecTbl, _RinTbl2)
                        RinTbl2(iptr, 0) = -1             '## 'M'06.02.27

                        ' A result of 1 is the only case that adds the chain's start record to
                        ' rctb.
                        iptr = Declare_Nclstd.COM_CheckImply3(_RinTbl0, _RinTbl2)
                        If iptr = 1 Then
                            rctb(ptr).bsr = recTbl(0, kk)
                            rctb(ptr).ber = -1
                            ptr += 1
                        End If
                    Next
                    '----　生成　　----------------------------------------
                    L = DataSetLibrary.DataSet.Instance().CppFacade.CppComCalPolygon(3, 0, rctb, ptr)
                    ' A negative result shows a message with the returned code and skips
                    ' generation for this polygon.
                    If L < 0 Then
                        'エラーだった場合(0822)
                        MsgBox(UpgradeUtility.ResourcesGetString(3591) & "(" & UpgradeUtility.ResourcesGetString(8705) & " " & L & ")", MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(8215)) 'B'07.01.16
                    Else
                        ' L is the number of result items; TFDT3 is sized for them and filled by
                        ' COM_GetPolygon.
                        ReDim TFDT3(CInt(L))
                        Declare_Nclstd.COM_GetPolygon(TFDT3)

                        'データの作成
                        ptr = 0

                        ' TFDT_GenBeta is called with -1 first and then with 0 and ptr, using the
                        ' same TFDT3 data and rctb.
                        TFDT_GenBeta(2, -1, 1.0F, TFDT3, L, CInt(ACT_SOU_NO), 0, rctb)
                        TFDT_GenBeta(2, 0, 1.0F, TFDT3, L, CInt(ACT_SOU_NO), ptr, rctb) 'B'07.01.16
                    End If
                Next
            End If
            ' Targets still at status 2 were enclosed by no boundary; their records are flagged 0
            ' and passed to TFDT_Update, and their status becomes 3.
            For ii = 1 To CLng(PD_Tbl(0, 0))
                If PD_Tbl(0, ii) = 2 Then
                    ' A RID 2 target is a chain, so each record is cleared, following links, until
                    ' RID 4; any other target is a single record.
                    If TF_DT(CInt(PD_Tbl(1, ii))).RID = 2 Then
                        pt1 = PD_Tbl(1, ii)
                        PD_Tbl(0, ii) = 3
                        Do
                            If TF_DT(CInt(pt1)).IID = 9 Then
                                pt1 = CSng(TF_DT(CInt(pt1)).R(0))
                            End If
                            TFDT = TF_DT(CInt(pt1))
                            TFDT.flg = 0
                            TFDT_Update(pt1)                 'Kill Kjr ptr
                            If TF_DT(CInt(pt1)).RID = 4 Then
                                Exit Do
                            End If
                            pt1 += 1
                        Loop                       '## 'B'06.06.12
                    Else
                        TFDT = TF_DT(CInt(PD_Tbl(1, ii)))
                        TFDT.flg = 0
                        TFDT_Update(PD_Tbl(1, ii))
                        PD_Tbl(0, ii) = 3
                    End If
                End If
            Next
            ' Writes PNT_CNT and cnt, advanced by the TFDT_set calls, back to the board's Tfix for
            ' ACT_SOU_NO.
            CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(CInt(ACT_SOU_NO), PNT_CNT, CShort(cnt), 0)

        End If   '## 'B'06.06.12
        'Clear-----------
        PD_Tbl.Clear()

        ' Leaves before ERR so a successful run keeps the result 0.
        Exit Function               '## 'M'06.05.18
ERR:
        ' The error path returns -2 and clears PD_Tbl, as the normal path does.
        _PD_Proc = -2                                 '## 'M'06.05.18
        PD_Tbl.Clear()

    End Function

#End Region

End Class
