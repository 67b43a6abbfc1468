' Turns one piece of transformed DXF data into fixed-layout TFDT records and passes each to
' TFDT_set, together with the end pointer and record count read from TF_IX for the current circuit
' LNoGai. The Kind code picks the source buffer: single lines, polylines, text, arcs, circles,
' pattern elements, inserts or a closed point outline. Check boxes on the form decide whether each
' kind is written at all. Most records are tested with LimitCheck first, and any failure makes the
' function return 1 and skips the final SetEP_CNT, so the pointer and count are not stored back.
' Inserts go through DXF_IST_PUT, and runtime errors or failed helpers return -1.
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    'TFIXにセット
    '----------------------------------------------------
    '    [関 数 名] DXF_TFDT_PUT
    '    [機能] 座標変換後のデータを一時ファイルF2(:)に書く
    '    [注意] (1) 呼出し元:File_Read, DXF_IST_PUT
    '           (2)
    '    [備考] F2形式：
    '        TFDT.flg = 1
    '        TFDT.IID = 2
    '        TFDT.L   = LNoGai (回路番号)
    '        TFDT.RID = 1, 2, 3, 4 (L2..L4),5 (スプライン回転角度) (外形)
    '        TFDT.typ = 1, 2, 9   (線分、面取円, スプライン) (外形)
    '                 = 2, 3, 4, 5, 6, 7, 8, 15, 150(制御線分), 160(円エリア)
    '        TFDT.POJ = 1, 2
    '        TFDT.DCD = DnoGai, DnoCom
    '        記入文字の場合：
    '        TFDT.flg = 1
    '        TFDT.IID = 2
    '        TFDT.L   = LNoGai (回路番号)
    '        TFDT.RID = 2
    '        TFDT.typ = 4, 5
    '        TFDT.POJ = 1, 2
    '        TFDT.DCD = MDno
    '----------------------------------------------------
    '    [戻 り 値] N O R M A L ：正常
    '               E R R O R   ：異常
    '    [作 成 日] 92.10.14
    '    [変 更 履 歴] 93/07/19 形削りデータのサポート
    '----------------------------------------------------
    Private Function DXF_TFDT_Put(ByVal Kind As Integer) As Integer
        ' Fno is the circuit's record count. Fno and GETID are the two variables handed to every
        ' TFDT_set and DXF_IST_PUT call below.
        Dim Fno As Short
        Dim GETID As Single
        Dim EE, LimitErrFlg As Integer
        ' SX and SY are added to pattern line coordinates, and to pattern arc centres when DimFlg
        ' is 3. TxAng is the rotation used for pattern text.
        Dim SX, SY, TxAng As Single
        Dim PL, i, j, k, n As Integer
        ' Xc, Yc and Rct receive the centre and radius from DxfTPos, and Stt and Mpb its start and
        ' end angles. In pattern text, Rct is reused for the size correction read from DC_TBL.
        Dim Xc, Yc, Stt, Rct, Mpb As Double
        ' Rows 0 and 1 hold X and Y, and row 2 holds the radius tied to that point (0 for a plain
        ' vertex). In the circle and single-arc cases, column 0 instead holds centre, radius and
        ' angles.
        Dim Pnt(,) As Double
        ' X and Y pairs: either the up to two intermediate points DxfTPos returns, or the start
        ' and end points of an arc.
        Dim SttP(1), RctP(1) As Double
        '
        ReDim Pnt(-1, -1)
        ' Return code: 0 means everything was written and committed. 1 means at least one record
        ' failed its range test. -1 means an unknown Kind or an error.
        LimitErrFlg = 0    '//P87

        ' Any runtime error, such as an index outside Pnt or SunData, ends in ErrFrm with -1 and
        ' nothing committed.
        On Error GoTo ErrFrm

        ' Snapshot of the circuit's end pointer. It is stored back by SetEP_CNT only if
        ' LimitErrFlg is still 0 at NextLoop1.
        GETID = TF_IX(LNoGai).EP
        Fno = TF_IX(LNoGai).CNT

        PL = 0
        ' When Bid is even, it is raised to the next odd value and the current end pointer is
        ' saved in DO_ST(1). A later call that finds Bid already odd leaves DO_ST(1) unchanged.
        If Bid Mod 2 = 0 Then   '13行目が'1と違うものに張り付ける
            Bid = Bid + 1
            DO_ST(1) = TF_IX(LNoGai).EP
        End If
        'TFDTの初期化
        ZeroMemory(TFDT, Len(TFDT))


        ' TFDT was zeroed just above, so fields a case does not set stay 0. Cases that loop over
        ' several items clear it again for each item.
        Select Case Kind        '何点データか

            ' (1)円データのとき呼ばれる(CIRCLE)

            Case 10
                ' When InChk0 is unchecked nothing is written, and the function returns 0 after
                ' storing back the unchanged pointer and count.
                If InChk0.Checked Then

                    With TFDT
                        .flg = 1
                        .IID = 2
                        .L = LNoGai
                        .RID = 1
                        .typ = 1
                        .POJ = 1
                        .SGN = 99
                        .DCD = DnoGai

                        ' LineSet column 0 holds X1, Y1, X2, Y2 of one straight segment, written
                        ' as a single record with RID 1.
                        For i = 0 To 3
                            .R(i) = LineSet(i, 0)
                        Next i


                        '                                       '//P87    S
                        If LimitCheck(.R(0), .R(1)) Then
                            LimitErrFlg = 1
                            ' Jumping to NextLoop1 skips the write and leaves LimitErrFlg at 1, so
                            ' the end pointer is not committed.
                            GoTo NextLoop1
                        End If

                        If LimitCheck(.R(2), .R(3)) Then
                            LimitErrFlg = 1
                            GoTo NextLoop1
                        End If
                        '                                       '//P87    E
                        'F2にWRITE
                        TFDT_set(GETID, Fno, 0)
                    End With
                End If


                ' (2)線分、面取りデータのとき、F2にデータを作る

            Case 30, 100, 80
                ' Only a polyline with PolyLineCnt > 0 is handled; its vertices run from index 0
                ' to PolyLineCnt. k then chooses the output form: 0 is a chain of segments, 1 is
                ' one full circle, and 2 is one arc record pair.
                If InChk0.Checked Then

                    ' ----- 線分回転処理 -----

                    '2 03/20/03 S
                    If PolyLineCnt > 0 Then
                        '2 03/20/03 E
                        k = 0

                        ' ----- ２点で構成されているポリラインの円弧判定処理 -----

                        If PolyLineCnt = 2 Then

                            '2 03/26/03 S
                            If PolyLineSet(0, 0) = PolyLineSet(0, 2) And PolyLineSet(1, 0) = PolyLineSet(1, 2) And PolyLineSet(2, 0) > 0 And PolyLineSet(2, 1) > 0 Then
                                '2 03/26/03 E
                                k = 1
                                ' A closed two-vertex polyline (vertex 2 repeats vertex 0) with
                                ' both bulges positive becomes one full circle. Only the centre
                                ' and radius DxfTPos derives from the first vertex pair and its
                                ' bulge are kept.
                                j = 1   '17    04/01/we

                                '2 03/26/03 S
                                ReDim Pnt(2, 0)
                                '2 03/26/03 E

                                EE = DxfTPos(PolyLineSet(0, 0), PolyLineSet(1, 0), PolyLineSet(0, 1), PolyLineSet(1, 1), PolyLineSet(2, 0), SttP, RctP, Xc, Yc, Rct, Stt, Mpb)

                                ' A negative DxfTPos result aborts at once with -1, bypassing
                                ' NextLoop1, so nothing is committed.
                                If EE < 0 Then
                                    DXF_TFDT_Put = -1
                                    Exit Function
                                End If

                                Pnt(0, 0) = Xc
                                Pnt(1, 0) = Yc
                                Pnt(2, 0) = Rct

                            End If
                        ElseIf PolyLineCnt = 1 AndAlso PolyLineSet(2, 0) > 0 Then

                            ' ２点ポリラインの逆順処理

                            EE = DxfTPos(PolyLineSet(0, 0), PolyLineSet(1, 0), PolyLineSet(0, 1), PolyLineSet(1, 1), PolyLineSet(2, 0), SttP, RctP, Xc, Yc, Rct, Stt, Mpb)

                            If EE < 0 Then
                                DXF_TFDT_Put = -1
                                Exit Function
                            End If

                            ' A single bulged segment becomes one arc. Pnt column 0 keeps centre
                            ' and radius, Pnt(2,1) and Pnt(2,2) keep the angles, and columns 1 and
                            ' 2 get the end points recomputed on the circle. Example: centre
                            ' (0,0), radius 5, angles 0 and π/2 give (5,0) and (0,5).
                            k = 2     '17 04/01/we
                            ReDim Pnt(2, 2)     '楕円、スプラインのエラーの対策に変更17 04/01/we
                            Pnt(0, 0) = Xc
                            Pnt(1, 0) = Yc
                            Pnt(2, 0) = Rct
                            Pnt(2, 1) = Stt
                            Pnt(2, 2) = Mpb
                            Pnt(0, 1) = Xc + Rct * System.Math.Cos(Stt)
                            Pnt(1, 1) = Yc + Rct * System.Math.Sin(Stt)
                            Pnt(0, 2) = Xc + Rct * System.Math.Cos(Mpb)
                            Pnt(1, 2) = Yc + Rct * System.Math.Sin(Mpb)

                        End If

                        ' Chain mode: Pnt is sized for 4*PolyLineCnt+1 points. Each vertex is
                        ' stored, followed by the zero, one or two intermediate points DxfTPos
                        ' returns for a bulged segment. Those points carry the radius in row 2;
                        ' plain vertices keep the 0 left by ReDim.
                        If k = 0 Then
                            j = 0
                            'PolyLineSet(0..2, 0)の処理
                            ReDim Pnt(2, PolyLineCnt * 4)
                            For i = 0 To PolyLineCnt
                                Pnt(0, j) = PolyLineSet(0, i)
                                Pnt(1, j) = PolyLineSet(1, i)
                                j = j + 1
                                ' A bulged segment between consecutive vertices is always
                                ' expanded. A bulge on the last vertex is expanded only when
                                ' PolyLineFlg(1) marks the polyline closed, and that arc then runs
                                ' back to vertex 0.
                                If PolyLineSet(2, i) <> 0 And ((i < PolyLineCnt Or (i = PolyLineCnt And PolyLineFlg(1) = 1))) Then

                                    ' ----- 同一ポリライン内での円弧判定処理 -----

                                    If (i < PolyLineCnt) Then
                                        EE = DxfTPos(PolyLineSet(0, i), PolyLineSet(1, i), PolyLineSet(0, i + 1), PolyLineSet(1, i + 1), PolyLineSet(2, i), SttP, RctP, Xc, Yc, Rct, Stt, Mpb)
                                    Else
                                        EE = DxfTPos(PolyLineSet(0, i), PolyLineSet(1, i), PolyLineSet(0, 0), PolyLineSet(1, 0), PolyLineSet(2, i), SttP, RctP, Xc, Yc, Rct, Stt, Mpb)
                                    End If

                                    ' EE = 0 adds one intermediate point and EE > 0 adds two. Each
                                    ' stores the radius, so the segment ending at that point is
                                    ' later flagged as an arc piece.
                                    If EE = 0 Then
                                        Pnt(0, j) = SttP(0)
                                        Pnt(1, j) = RctP(0)
                                        Pnt(2, j) = Rct
                                        j = j + 1
                                    ElseIf EE > 0 Then
                                        For k = 0 To 1
                                            Pnt(0, j) = SttP(k)
                                            Pnt(1, j) = RctP(k)
                                            Pnt(2, j) = Rct
                                            j = j + 1
                                        Next k
                                    ElseIf EE < 0 Then
                                        DXF_TFDT_Put = -1
                                        Exit Function
                                    End If
                                End If
                            Next i
                            ' For a closed polyline the first point is appended again, so the last
                            ' segment returns to the start. j ends as the point count, giving j -
                            ' 1 segments.
                            If PolyLineFlg(1) = 1 Then
                                Pnt(0, j) = Pnt(0, 0)
                                Pnt(1, j) = Pnt(1, 0)
                                Pnt(2, j) = Pnt(2, 0)
                                j = j + 1
                            End If
                            ' Needed because the For k loop above can leave k at 2, which would
                            ' otherwise select the single-arc branch below.
                            k = 0
                        End If
                        'F2にWRITE

                        With TFDT
                            .flg = 1
                            .IID = 2
                            .L = LNoGai
                            .typ = 1
                            .POJ = 1
                            .SGN = 99
                            If PL = 0 Then    'バーコードセットのとき
                                .DCD = DnoGai
                            Else                  '17 04/01/we　PL=1のとき → 組み合わせ連続線登録　
                                .DCD = DnoSun
                            End If

                            If k = 0 Then
                                ' Each consecutive point pair becomes one type-1 record. RID gives
                                ' its place in the chain: 1 when there is only one segment (j =
                                ' 2), otherwise 2 for the first, 3 for middle ones and 4 for the
                                ' last. Example: j = 4 gives RID 2, 3, 4.
                                For i = 0 To j - 2

                                    'PALトラ時の面とりと円弧線でのRID対応

                                    If i = 0 Then
                                        .RID = 2
                                        If j = 2 Then
                                            .RID = 1
                                        End If
                                    Else
                                        .RID = 3
                                        If i = j - 2 Then
                                            .RID = 4
                                        End If
                                    End If

                                    .R(0) = Pnt(0, i)
                                    .R(1) = Pnt(1, i)
                                    .R(2) = Pnt(0, i + 1)
                                    .R(3) = Pnt(1, i + 1)
                                    '2008/1/25 ADD PALトラ時の面とりと円弧線で円弧情報は"R[6]"に
                                    Call GETFIELD_TFDT(TFDT, WW1(0))
                                    ' TFDT was unpacked into WW1(0) so the end point's radius can
                                    ' go into R(6) with L(1) = 1 as an arc marker, or L(1) = 0 for
                                    ' a straight piece. The record is packed back before the check
                                    ' and the write.
                                    If Pnt(2, i + 1) > 0 Then
                                        WW1(0).R(6) = Pnt(2, i + 1)
                                        WW1(0).L(1) = 1
                                    Else
                                        WW1(0).L(1) = 0
                                    End If
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))

                                    'F2にWRITE
                                    If LimitCheck(.R(0), .R(1)) Then
                                        ' In chain mode a segment out of limits is skipped but the
                                        ' loop goes on. The flag still blocks the final commit.
                                        LimitErrFlg = 1

                                    ElseIf LimitCheck(.R(2), .R(3)) Then
                                        LimitErrFlg = 1

                                    Else
                                        '                                                   '//P87    E
                                        TFDT_set(GETID, Fno, 0)
                                    End If
                                Next i
                            ElseIf k = 1 Then
                                ' A full circle is one type-3 record of centre and radius, checked
                                ' at its bounding-box corners. Example: centre (10, 20), radius 5
                                ' tests (5, 15) and (15, 25).
                                .RID = 1
                                .typ = 3
                                .R(0) = Pnt(0, 0)
                                .R(1) = Pnt(1, 0)
                                .R(2) = Pnt(2, 0)

                                If LimitCheck(.R(0) - .R(2), .R(1) - .R(2)) Then
                                    LimitErrFlg = 1
                                    GoTo NextLoop1
                                End If

                                If LimitCheck(.R(0) + .R(2), .R(1) + .R(2)) Then
                                    LimitErrFlg = 1
                                    GoTo NextLoop1
                                End If

                                TFDT_set(GETID, Fno, 0)

                            Else    '17 04/01/we
                                ' A single arc is written as two records. The first is type 4 with
                                ' centre, radius and the start and end angles. The second is a RID
                                ' 4, type-5 continuation holding the two end points, which are the
                                ' points checked first.
                                .RID = 2
                                .typ = 4
                                .R(0) = Pnt(0, 0)
                                .R(1) = Pnt(1, 0)
                                .R(2) = Pnt(2, 0)
                                .R(3) = Pnt(2, 1)
                                .R(4) = Pnt(2, 2)

                                If LimitCheck(Pnt(0, 1), Pnt(1, 1)) Then
                                    LimitErrFlg = 1
                                    GoTo NextLoop1

                                End If

                                If LimitCheck(Pnt(0, 2), Pnt(1, 2)) Then
                                    LimitErrFlg = 1
                                    GoTo NextLoop1
                                End If
                                TFDT_set(GETID, Fno, 0)

                                .RID = 4
                                .typ = 5
                                .R(0) = Pnt(0, 1)
                                .R(1) = Pnt(1, 1)
                                .R(2) = Pnt(0, 2)
                                .R(3) = Pnt(1, 2)
                                TFDT_set(GETID, Fno, 0)

                            End If
                        End With
                    End If
                End If

                ' (3)文字データのとき、→F2に書く

            Case 40, 50
                ' Text is written only when InChk3 is checked and TextSet is not empty.
                If InChk3.Checked Then

                    If Len(TextSet) > 0 Then        '19 04/03/mo

                        ' Every character code goes through MOJI_CHECK with PL = 3. If it reports
                        ' -1, the whole string is dropped and the function returns LimitErrFlg,
                        ' still 0 here, without writing or committing anything.
                        For i = 1 To Len(TextSet)
                            k = Asc(Mid(TextSet, i, 1))
                            PL = 3
                            Call MOJI_CHECK(k, PL)
                            If PL = -1 Then
                                DXF_TFDT_Put = LimitErrFlg
                                Exit Function
                            End If
                        Next i

                        With TFDT
                            .flg = 1
                            .IID = 2
                            .L = LNoGai
                            .RID = 2
                            .typ = 6
                            .POJ = 1
                            .SGN = 99
                            .DCD = MDno

                            ' The origin is TxPos moved back by half the string width,
                            ' Len*(MWidth+MGap)-MGap, and by half the height, turned by TxAgl.
                            ' Example: 3 characters, width 4, gap 1, height 6, angle 0 and TxPos
                            ' (100, 50) give width 14 and origin (93, 47).
                            WW1(0).R(1 - 1) = TxPos(0) - (Len(TextSet) * (MWidth + MGap) - MGap) / 2 * System.Math.Cos(TxAgl) + MHeight / 2 * System.Math.Sin(TxAgl)
                            WW1(0).R(2 - 1) = TxPos(1) - MHeight / 2 * System.Math.Cos(TxAgl) + (Len(TextSet) * (MWidth + MGap) - MGap) / 2 * System.Math.Sin(TxAgl)
                            WW1(0).R(3 - 1) = TxAgl
                            ' Height and width shrink by MHaba while the gap grows by it, so the
                            ' character pitch (width plus gap) stays the same.
                            WW1(0).R(4 - 1) = MHeight - MHaba
                            WW1(0).R(5 - 1) = MWidth - MHaba
                            WW1(0).R(6 - 1) = MGap + MHaba
                            WW1(0).L(1 - 1) = 0 '複数行モード
                            WW1(0).L(2 - 1) = -1 '文字列方向
                            WW1(0).L(3 - 1) = 0 '固定文字長
                            Call PUTFIELD_TFDT(TFDT, WW1(0))

                            'F2にWRITE
                            If LimitCheck(.R(0), .R(1)) Then
                                ' If the text origin is out of limits, neither the header record
                                ' nor the character record is written.
                                LimitErrFlg = 1
                            Else

                                ' The header record (RID 2, type 6) goes first. The same TFDT is
                                ' then reused as the RID 4, type-7 record holding the character
                                ' codes.
                                TFDT_set(GETID, Fno, 0)
                                .RID = 4
                                .typ = 7
                                k = Len(TextSet)
                                ' At most 63 codes are stored. The For loop leaves i at k + 1, so
                                ' C(k) gets the 0 terminator. Example: a 70-character string fills
                                ' C(0..62) and sets C(63) = 0.
                                If k > 63 Then k = 63
                                For i = 1 To k
                                    WW1(0).C(i - 1) = Asc(Mid(TextSet, i, 1))
                                Next i
                                WW1(0).C(i - 1) = 0
                                Call PUTFIELD_TFDT(TFDT, WW1(0))
                                'F2にWRITE
                                TFDT_set(GETID, Fno, 0)
                            End If
                        End With
                    End If
                End If

            Case 60

                ' (4)円弧データのとき DXFPICKのとき（→F2に書く）

                If InChk1.Checked Then


                    ' ArcDt holds one arc per column from 0 to ArcCnt: centre X, centre Y, radius,
                    ' and start and end angles in degrees. Each arc is turned into the same type-4
                    ' and type-5 record pair used for a single polyline arc.
                    For i = 0 To ArcCnt
                        ' Cleared for each arc, so values from the previous arc's continuation
                        ' record do not carry into the next header.
                        ZeroMemory(TFDT, Len(TFDT))
                        With TFDT
                            .flg = 1
                            .IID = 2
                            .L = LNoGai
                            .RID = 2
                            .typ = 4
                            .POJ = 1
                            .SGN = 99

                            If PL = 0 Then    'バーコードセットのとき
                                .DCD = DnoGai
                            Else                  '17 04/01/we　PL=1のとき → 組み合わせ連続線登録　
                                .DCD = DnoSun
                            End If

                            .R(0) = ArcDt(0, i)
                            .R(1) = ArcDt(1, i)
                            .R(2) = ArcDt(2, i)
                            .R(3) = ArcDt(3, i) * System.Math.PI / 180
                            .R(4) = ArcDt(4, i) * System.Math.PI / 180
                            ' End points are the centre plus radius times cos and sin of each
                            ' angle. Example: centre (0,0), radius 10, 0° to 90° gives (10, 0) and
                            ' (0, 10). These are the points LimitCheck tests.
                            SttP(0) = ArcDt(2, i) * System.Math.Cos(ArcDt(3, i) * System.Math.PI / 180) + ArcDt(0, i)
                            RctP(0) = ArcDt(2, i) * System.Math.Sin(ArcDt(3, i) * System.Math.PI / 180) + ArcDt(1, i)
                            SttP(1) = ArcDt(2, i) * System.Math.Cos(ArcDt(4, i) * System.Math.PI / 180) + ArcDt(0, i)
                            RctP(1) = ArcDt(2, i) * System.Math.Sin(ArcDt(4, i) * System.Math.PI / 180) + ArcDt(1, i)

                            '                                               '//P87    S
                            If LimitCheck(SttP(0), RctP(0)) Then
                                ' An arc out of limits is skipped and the loop moves on to the
                                ' next arc.
                                LimitErrFlg = 1

                            ElseIf LimitCheck(SttP(1), RctP(1)) Then
                                LimitErrFlg = 1

                            Else
                                '                                               '//P87    E
                                TFDT_set(GETID, Fno, 0)
                                .RID = 4
                                .typ = 5
                                .R(0) = ArcDt(2, i) * System.Math.Cos(ArcDt(3, i) * System.Math.PI / 180) + ArcDt(0, i)
                                .R(1) = ArcDt(2, i) * System.Math.Sin(ArcDt(3, i) * System.Math.PI / 180) + ArcDt(1, i)
                                .R(2) = ArcDt(2, i) * System.Math.Cos(ArcDt(4, i) * System.Math.PI / 180) + ArcDt(0, i)
                                .R(3) = ArcDt(2, i) * System.Math.Sin(ArcDt(4, i) * System.Math.PI / 180) + ArcDt(1, i)
                                'F2にWRITE
                                TFDT_set(GETID, Fno, 0)
                            End If
                        End With
                    Next i

                End If

                ' (5)点データのとき、→F2にデータは書かない


            Case 70        'DXFPICKのとき
                ' One circle from ArcDt column 0 (centre and radius), checked at its bounding box
                ' like the polyline circle.
                If InChk2.Checked Then

                    With TFDT
                        .flg = 1
                        .IID = 2
                        .L = LNoGai
                        .RID = 1
                        .typ = 3
                        .POJ = 1
                        .SGN = 99
                        If PL = 0 Then    'バーコードセットのとき
                            .DCD = DnoGai
                        Else                  '17 04/01/we　PL=1のとき → 組み合わせ連続線登録　
                            .DCD = DnoSun
                        End If

                        .R(0) = ArcDt(0, 0)
                        .R(1) = ArcDt(1, 0)
                        .R(2) = ArcDt(2, 0)

                        '                                       '//P87    S
                        If LimitCheck(.R(0) - .R(2), .R(1) - .R(2)) Then
                            LimitErrFlg = 1

                        ElseIf LimitCheck(.R(0) + .R(2), .R(1) + .R(2)) Then
                            LimitErrFlg = 1

                        Else
                            '                                       '//P87    E
                            'F2にWRITE
                            TFDT_set(GETID, Fno, 0)
                        End If

                    End With
                End If

                ' (6)公式のとき
                '   ----- 公式種別

                ' 0:グリッドパターン
                ' 1:ラインパターン
                ' 2:扇型パターン
                ' 3:ドットパターン
                ' 4:文字列
                ' 7:イメージ

            Case 90
                ' With SBChk unchecked, the function leaves here returning 0 without calling
                ' SetEP_CNT.
                If Not SBChk.Checked Then
                    Exit Function
                End If

                ' A negative SunID returns -1 before any pattern element is read.
                If SunID < 0 Then
                    DXF_TFDT_Put = -1
                    Exit Function
                End If

                PL = -1
                n = -1
                ' The pattern's elements are SunData columns SunSP to SunEP of its SunList entry.
                ' Row 0 picks the element kind, and rows 1 onward hold its parameters.
                For i = SunList(SunID).SunSP To SunList(SunID).SunEP
                    Select Case SunData(0, i)
                        Case 0
                            ZeroMemory(TFDT, Len(TFDT))
                            With TFDT
                                .flg = 1
                                .IID = 2
                                .L = LNoGai
                                .RID = 1
                                .typ = 1
                                .POJ = 1
                                .SGN = 99
                                .DCD = DnoGai

                                ' Even indices are X and get SX added; odd indices are Y and get
                                ' SY added.
                                For k = 0 To 3
                                    If k Mod 2 = 0 Then
                                        .R(k) = SunData(k + 1, i) + SX
                                    Else
                                        .R(k) = SunData(k + 1, i) + SY
                                    End If
                                Next k

                                If LimitCheck(.R(0), .R(1)) Then
                                    LimitErrFlg = 1

                                ElseIf LimitCheck(.R(2), .R(3)) Then
                                    LimitErrFlg = 1

                                Else
                                    TFDT_set(GETID, Fno, 0)
                                End If
                            End With

                        ' Same line record as kind 0, but the coordinates are taken without any
                        ' offset.
                        Case 3
                            ZeroMemory(TFDT, Len(TFDT))
                            With TFDT
                                .flg = 1
                                .IID = 2
                                .L = LNoGai
                                .RID = 1
                                .typ = 1
                                .POJ = 1
                                .SGN = 99
                                .DCD = DnoGai

                                For k = 0 To 3
                                    If k Mod 2 = 0 Then
                                        .R(k) = SunData(k + 1, i)
                                    Else
                                        .R(k) = SunData(k + 1, i)
                                    End If
                                Next k

                                If LimitCheck(.R(0), .R(1)) Then
                                    LimitErrFlg = 1

                                ElseIf LimitCheck(.R(2), .R(3)) Then
                                    LimitErrFlg = 1

                                Else
                                    TFDT_set(GETID, Fno, 0)
                                End If
                            End With

                        ' A circle with centre X, Y and radius in rows 1 to 3, checked at its
                        ' bounding box.
                        Case 1
                            ZeroMemory(TFDT, Len(TFDT))
                            With TFDT
                                .flg = 1
                                .IID = 2
                                .L = LNoGai
                                .RID = 1
                                .typ = 3
                                .POJ = 1
                                .SGN = 99
                                .DCD = DnoGai

                                For k = 0 To 2
                                    .R(k) = SunData(k + 1, i)
                                Next k

                                If LimitCheck(.R(0) - .R(2), .R(1) - .R(2)) Then
                                    LimitErrFlg = 1

                                ElseIf LimitCheck(.R(0) + .R(2), .R(1) + .R(2)) Then
                                    LimitErrFlg = 1

                                Else
                                    TFDT_set(GETID, Fno, 0)
                                End If
                            End With

                        Case 2
                            ZeroMemory(TFDT, Len(TFDT))
                            With TFDT
                                .flg = 1
                                .IID = 2
                                .L = LNoGai
                                .RID = 2
                                .typ = 4
                                .POJ = 1
                                .SGN = 99
                                .DCD = DnoGai

                                ' Rows 1 to 3 are centre and radius. Rows 4 and 5 are start and
                                ' end angles in degrees, converted to radians.
                                For k = 0 To 4
                                    If k < 3 Then
                                        .R(k) = SunData(k + 1, i)
                                    Else
                                        .R(k) = SunData(k + 1, i) * System.Math.PI / 180
                                    End If
                                Next k

                                ' When DimFlg is 3 the stored centre is shifted by SX and SY;
                                ' otherwise it is replaced by DimPos column 4. The end points
                                ' below use whichever centre results.
                                If DimFlg = 3 Then
                                    .R(0) = .R(0) + SX
                                    .R(1) = .R(1) + SY
                                Else
                                    .R(0) = DimPos(0, 4)
                                    .R(1) = DimPos(1, 4)
                                End If
                                SttP(0) = .R(0) + .R(2) * System.Math.Cos(.R(3))
                                RctP(0) = .R(1) + .R(2) * System.Math.Sin(.R(3))
                                SttP(1) = .R(0) + .R(2) * System.Math.Cos(.R(4))
                                RctP(1) = .R(1) + .R(2) * System.Math.Sin(.R(4))

                                If LimitCheck(SttP(0), RctP(0)) Then
                                    LimitErrFlg = 1

                                ElseIf LimitCheck(SttP(1), RctP(1)) Then
                                    LimitErrFlg = 1

                                Else
                                    TFDT_set(GETID, Fno, 0)

                                    ' Header fields are set again for the type-5 record, whose
                                    ' R(0) to R(3) become the end points computed above.
                                    .flg = 1
                                    .IID = 2
                                    .L = LNoGai
                                    .RID = 4
                                    .typ = 5
                                    .POJ = 1
                                    .SGN = 99
                                    .DCD = DnoGai

                                    'dxf仕様では、半径、開始角、終了角の順 (16)(17)(18)
                                    'TFDTでは、開始角、終了角、半径の順につけたい(3,4序,5)
                                    .R(0) = SttP(0)
                                    .R(1) = RctP(0)
                                    .R(2) = SttP(1)
                                    .R(3) = RctP(1)

                                    TFDT_set(GETID, Fno, 0)
                                End If
                            End With

                        Case 4
                            ' Row 4 indexes SunStr, and blank strings are skipped. The string is
                            ' copied into TextSet, so this call overwrites the form-level text
                            ' buffer.
                            If Len(Trim(SunStr(SunData(4, i)))) > 0 Then        ' error 04/02/10 0 -> SunStr
                                ZeroMemory(TFDT, Len(TFDT))
                                With TFDT
                                    .flg = 1
                                    .IID = 2
                                    .L = LNoGai
                                    .RID = 2
                                    .typ = 6
                                    .POJ = 1
                                    .SGN = 99
                                    .DCD = MDno

                                    TextSet = SunStr(SunData(4, i))     '⑩ 2004/04/12

                                    '最小で０だが、とりあえず半角は必ずあると考えている
                                    For k = 1 To DC_TBL(0).cd
                                        If DC_TBL(k).cd = MDno Then
                                            Rct = DC_TBL(k).R(0)
                                            Exit For
                                        End If
                                    Next k

                                    ' Same pitch-keeping correction as for plain text: height and
                                    ' width shrink by Rct and the gap grows by it.
                                    MHeight = SunData(5, i) - Rct
                                    MWidth = SunData(6, i) - Rct
                                    MGap = SunData(7, i) + Rct
                                    TxAng = SunData(3, i)


                                    ' Centred on DimPos column 1 with the same half-width and
                                    ' half-height offset as plain text. Unlike plain text, no
                                    ' MOJI_CHECK or LimitCheck is applied here.
                                    WW1(0).R(1 - 1) = DimPos(0, 1) - (Len(TextSet) * (MWidth + MGap) - MGap) / 2 * System.Math.Cos(TxAng) + MHeight / 2 * System.Math.Sin(TxAng)
                                    WW1(0).R(2 - 1) = DimPos(1, 1) - MHeight / 2 * System.Math.Cos(TxAng) + (Len(TextSet) * (MWidth + MGap) - MGap) / 2 * System.Math.Sin(TxAng)

                                    WW1(0).R(3 - 1) = TxAng
                                    WW1(0).R(4 - 1) = MHeight
                                    WW1(0).R(5 - 1) = MWidth
                                    WW1(0).R(6 - 1) = MGap
                                    WW1(0).L(1 - 1) = 0 '複数行モード
                                    WW1(0).L(2 - 1) = -1 '文字列方向
                                    WW1(0).L(3 - 1) = 0 '固定文字長
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))
                                    TFDT_set(GETID, Fno, 0) '14 04/09/we

                                    .RID = 4
                                    .typ = 7
                                    For k = 1 To System.Math.Min(Len(TextSet), 63)
                                        WW1(0).C(k - 1) = Asc(Mid(TextSet, k, 1))
                                    Next k
                                    ' As with plain text, k ends one past the last copied code, so
                                    ' C(k-1) receives the terminator.
                                    WW1(0).C(k - 1) = 0
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))

                                    TFDT_set(GETID, Fno, 0)
                                End With
                            End If

                        Case 7
                            ' Inserts are delegated to DXF_IST_PUT, with the pattern rotation
                            ' SunAgl added to the element's angle and the same pointer and count
                            ' variables passed. A negative result goes to ErrFrm and returns -1.
                            If DXF_IST_PUT( _
                                        SunData(1, i), _
                                        SunData(2, i), _
                                        SunData(3, i), _
                                        (SunData(4, i) + SunAgl), _
                                        SunData(5, i), _
                                        SunData(6, i), _
                                        SunData(7, i), _
                                        SunData(8, i), _
                                        SunData(9, i), _
                                        SunData(10, i), _
                                        GETID, Fno, 1) < 0 Then
                                GoTo ErrFrm
                            End If

                    End Select
                Next i
                ' (7)埋め込みとき
            Case 110
                ' IstSet column 0 holds one insert, and a negative row 0 means there is none, so
                ' nothing happens. The insert point is tested against DxfMinX..DxfMaxX and
                ' DxfMinY..DxfMaxY (bounds included) instead of with LimitCheck.
                If IstSet(0, 0) >= 0 Then
                    If IstSet(1, 0) < DxfMinX Or IstSet(1, 0) > DxfMaxX Or IstSet(2, 0) < DxfMinY Or IstSet(2, 0) > DxfMaxY Then
                        LimitErrFlg = 1

                    Else
                        If DXF_IST_PUT(IstSet(0, 0), IstSet(1, 0), IstSet(2, 0), IstSet(3, 0), IstSet(4, 0), IstSet(5, 0), IstSet(6, 0), IstSet(7, 0), IstSet(8, 0), IstSet(9, 0), GETID, Fno, 0) < 0 Then GoTo ErrFrm
                    End If
                End If

            Case 120
                If InChk0.Checked Then
                    k = 0
                    ' First pass removes repeated points. A point equal to its successor is
                    ' dropped by shifting the rest left, and a last point equal to the first is
                    ' dropped, since the writer below closes the outline itself.
                    For i = 0 To (SDcnt - 1)
                        ' The For bound was fixed when the loop began, so this exit stops i once
                        ' removals have shortened SDcnt.
                        If i >= SDcnt Then Exit For
                        If i < SDcnt - 1 Then
                            If SdPos(0, i) = SdPos(0, i + 1) And SdPos(1, i) = SdPos(1, i + 1) Then
                                ' PL serves only as a loop index here. Example: A, B, B, C becomes
                                ' A, B, C with SDcnt 3; the stale copy of C beyond the end is
                                ' ignored.
                                For PL = i To SDcnt - 2
                                    SdPos(0, PL) = SdPos(0, PL + 1)
                                    SdPos(1, PL) = SdPos(1, PL + 1)
                                Next PL
                                SDcnt = SDcnt - 1
                            End If
                        Else
                            If SdPos(0, i) = SdPos(0, 0) And SdPos(1, i) = SdPos(1, 0) Then
                                SDcnt = SDcnt - 1
                            End If
                        End If
                    Next i
                    ' Each point is joined to the next and the last back to point 0, so A, B, C
                    ' gives segments AB, BC, CA. All are RID 1, type-1 records.
                    For i = 0 To SDcnt - 1
                        ZeroMemory(TFDT, Len(TFDT))
                        With TFDT
                            .flg = 1
                            .IID = 2
                            .L = LNoGai
                            .RID = 1
                            .typ = 1
                            .POJ = 1
                            .SGN = 99
                            .DCD = DnoGai
                            .R(0) = SdPos(0, i)
                            .R(1) = SdPos(1, i)
                            If i < SDcnt - 1 Then
                                .R(2) = SdPos(0, i + 1)
                                .R(3) = SdPos(1, i + 1)
                            Else
                                .R(2) = SdPos(0, 0)
                                .R(3) = SdPos(1, 0)
                            End If

                            '                                               '//P87    S
                            If LimitCheck(.R(0), .R(1)) Then
                                LimitErrFlg = 1
                                ' Unlike the other cases, the first out-of-limit segment stops the
                                ' whole outline; segments before it were already passed to
                                ' TFDT_set.
                                Exit For
                            End If
                            If LimitCheck(.R(2), .R(3)) Then
                                LimitErrFlg = 1
                                Exit For
                            End If
                            '                                               '//P87    E
                            TFDT_set(GETID, Fno, 0)
                        End With
                    Next i
                End If
            ' An unknown Kind returns -1. Because the flag is not 0, the pointer is not committed.
            Case Else
                'エラー処理 ERROR!!
                LimitErrFlg = -1
        End Select
NextLoop1:
        '                                       '//P87    S
        'リミットエラーがあればTF_FLA(LNoGai).SP LCNTAをセットしない
        If LimitErrFlg = 0 Then
            ' Stores the end pointer and count, as they stand after the calls above, back into the
            ' circuit's Tfix entry, and records EP_Save in DO_EN(1). Both steps are skipped on any
            ' limit error or -1.
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(LNoGai, GETID, Fno, 0)
            DO_EN(1) = EP_Save
        End If
        DXF_TFDT_Put = LimitErrFlg
        Exit Function
        '                                       '//P87    E
ErrFrm:
        ' Reached through On Error or a failed DXF_IST_PUT, both of which skip the commit at
        ' NextLoop1.
        DXF_TFDT_Put = -1
    End Function
End Class
