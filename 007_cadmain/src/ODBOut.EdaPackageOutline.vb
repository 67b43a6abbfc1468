' Converts the shape records of one package side into EDA (BUR) outline command strings and
' appends them to PutData. EdaPkgPut scans the record range the package index gives for that side
' and keeps only records on that side's outline layer. It then writes at most one shape: a circle
' ("CR"), a closed contour ("CT" … "CE") built by PGetRLine2 from the collected line and arc
' vectors, or a bounding rectangle ("RC"). If no outline record qualifies, a second pass sizes the
' rectangle from other items of that side, and failing that from the extents stored in the package
' index. The function returns the largest R(7) value it saw, or -1 on error.
Option Strict Off
Option Explicit On
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common

Partial Public Class ODBOut
    Inherits Form
#Region "PKGデータ作成"

    '-----------------------------------------------------------------
    '	機能	:	パッケージデータのＥＤＡ変換
    '	備考	:	ＥＤＡ(BUR)形式出力
    '-----------------------------------------------------------------
    Private Function EdaPkgPut(ByRef BFIX As BFIndex_MODULE.BFIndex, ByVal flg As Integer, ByRef PutData As ArrayList) As Single
        ' Any runtime error jumps to EdaPkgErr, so the function returns -1 and any lines already
        ' added to PutData stay there.
        On Error GoTo EdaPkgErr
        ' c becomes 1 once a closed contour exists and a new RID=2 figure begins; while it is
        ' nonzero, records that are not RID=2 are skipped and RID=2 records touching the box built
        ' so far are dropped as overlaps.
        Dim c As Byte = 0
        Dim jyo, mn1, Lno4 As Integer
        Dim edacode As String
        Dim csv As String
        Dim csize, sv, ev As Double
        Dim sm, sb, sr, psize As Single
        Dim i, j, k, mj As Integer
        ' ix records the chosen output form: -1 means nothing found yet, 0 a rectangle from the
        ' bounding box, 1 a circle and 2 a closed contour held in Vect.
        Dim ix As Integer = -1
        ' size is the returned value: the largest R(7) among typ 1 records with RID=2 and typ 3
        ' records, and 0 when none occur.
        Dim size As Single = 0

        ' These are sentinel bounds: if xmin is still 9999 after both passes, nothing widened the
        ' box, which the final fallback tests.
        Dim xmin As Double = 9999 : Dim ymin As Double = 9999
        Dim xmax As Double = -9999 : Dim ymax As Double = -9999

        ' SP and EP give the half-open record range [SP, EP) for the side chosen by flg (0 or 1);
        ' the layer codes tested below differ by 10 between the two sides.
        For j = CInt(BFIX.SP(flg)) To CInt(BFIX.EP(flg) - 1)
            BTFDT = BTF_DT(j)
            If BTFDT.flg = 0 Then Continue For

            ' mn1 takes L_ZOK from the first Pcnv row whose LNO matches the record's layer;
            ' Pcnv(0).PNo holds the row count, and an unmatched layer leaves mn1 = 0, so the
            ' record is ignored.
            mn1 = 0
            For mj = 1 To Pcnv(0).PNo
                If Pcnv(mj).LNO = BTFDT.L Then mn1 = Pcnv(mj).L_ZOK : Exit For
            Next mj

            ' Only layer attribute 9 on side 0, or 19 on side 1, counts as outline in this pass.
            If (flg = 0 And mn1 = 9) Or (flg = 1 And mn1 = 19) Then

                With BTFDT
                    Select Case .typ
                        Case 1, 9

                            Lno4 = 0
                            If .RID = 2 Then
                                If .typ = 1 Then
                                    If size < BTFDT.R(7) Then size = BTFDT.R(7)
                                End If
                                'ＥＤＡの領域塗りつぶしがないため、RidType=2時は矢視方向を全て出力する
                                If ix = 2 And c = 0 Then c = 1
                            End If
                            ' Worked case: after a closed RID=4 contour sets ix=2, the next RID=2
                            ' record sets c=1; records with other RID values are then passed over
                            ' until a RID=2 record lying outside the current box resets c.
                            If c <> 0 And BTFDT.RID <> 2 Then Continue For

                            If .typ = 9 Then
                                Call GETFIELD_TFDT(BTFDT, WW1(0))
                                ' A nonzero WW1(0).L(1) on a typ 9 record ends the whole scan at
                                ' once, because Exit For leaves the j loop, keeping the ix and box
                                ' set so far; L(0)=1 marks a full circle, handled below.
                                If WW1(0).L(1) > 0 Then Exit For
                                If WW1(0).L(0) = 1 Then Lno4 = 1
                            End If

                            If Lno4 = 0 Then
                                ' A new RID=2 figure whose start or end point falls inside the box
                                ' of earlier figures is skipped; with the box spanning x 0..10 and
                                ' y 0..5, a start at (3,2) is dropped.
                                If c <> 0 And BTFDT.RID = 2 Then
                                    '前回の図形と、今回の図形が重複している場合
                                    If BTFDT.R(0) >= xmin And BTFDT.R(0) <= xmax And BTFDT.R(1) >= ymin And BTFDT.R(1) <= ymax Then Continue For
                                    If BTFDT.R(2) >= xmin And BTFDT.R(2) <= xmax And BTFDT.R(3) >= ymin And BTFDT.R(3) <= ymax Then Continue For
                                    c = 0
                                End If
                                ' Both endpoints widen the bounding box, so the box is ready for
                                ' RC output even if no contour closes later.
                                If BTFDT.R(0) > xmax Then xmax = BTFDT.R(0)
                                If BTFDT.R(0) < xmin Then xmin = BTFDT.R(0)
                                If BTFDT.R(2) > xmax Then xmax = BTFDT.R(2)
                                If BTFDT.R(2) < xmin Then xmin = BTFDT.R(2)
                                If BTFDT.R(1) > ymax Then ymax = BTFDT.R(1)
                                If BTFDT.R(1) < ymin Then ymin = BTFDT.R(1)
                                If BTFDT.R(3) > ymax Then ymax = BTFDT.R(3)
                                If BTFDT.R(3) < ymin Then ymin = BTFDT.R(3)

                                ' Each stored vector sets ix back to 0; only a later closing RID=4
                                ' record raises it to 2 again.
                                ix = 0

                                ' RID=2 starts a new figure: the buffer is sized to 100 entries
                                ' through DoReDim, and cnt restarts at 0, so an earlier figure's
                                ' vectors are overwritten.
                                If .RID = 2 Then
                                    cnt = 0 : max = 100
                                    DoReDim(False, Vect, max)
                                End If
                                ' A RID=1 record only widens the box and adds no vector.
                                If .RID = 1 Then Continue For

                                Call GETFIELD_TFDT(BTFDT, WW1(0))
                                ' The buffer grows by 100 entries whenever it is full; Vect, cnt
                                ' and max are declared outside this method.
                                If cnt >= max Then max += 100 : DoReDim(True, Vect, max)
                                Vect(cnt).stxy(0) = WW1(0).R(0)
                                Vect(cnt).stxy(1) = WW1(0).R(1)
                                Vect(cnt).endxy(0) = WW1(0).R(2)
                                Vect(cnt).endxy(1) = WW1(0).R(3)
                                ' A vector's R is set only when the flag field marks it present:
                                ' R(6) under L(1) for typ 1, and R(4) under L(2) for typ 9.
                                If BTFDT.typ = 1 Then
                                    If WW1(0).L(1) = 1 Then Vect(cnt).R = CSng(WW1(0).R(6))
                                Else
                                    If WW1(0).L(2) = 1 Then Vect(cnt).R = CSng(WW1(0).R(4))
                                End If
                                cnt += 1
                                '始点と終点が同じときは一筆書き
                                If .RID = 4 Then
                                    ' RID=4 closes a figure. A typ 1 line closes it only when more
                                    ' than two vectors exist and the last end point lies within
                                    ' 0.001 of the first start point in both x and y; a typ 9
                                    ' record closes it without that test.
                                    If .typ = 1 Then
                                        If cnt > 2 Then
                                            If Math.Abs(Vect(0).stxy(0) - Vect(cnt - 1).endxy(0)) < 0.001 And Math.Abs(Vect(0).stxy(1) - Vect(cnt - 1).endxy(1)) < 0.001 Then
                                                ix = 2
                                            End If
                                        End If
                                    Else
                                        ix = 2
                                    End If
                                End If
                                Continue For
                            End If

                            ' A full circle (typ 9 with L(0)=1) takes centre R(0),R(1) and size
                            ' R(2), then ends the scan.
                            sv = BTFDT.R(0) : ev = BTFDT.R(1) : csize = BTFDT.R(2) : ix = 1
                            Exit For

                        Case 3
                            ' typ 3 is treated as a circle in the same way, and it also feeds the
                            ' R(7) maximum.
                            sv = BTFDT.R(0) : ev = BTFDT.R(1) : csize = BTFDT.R(2)
                            If size < BTFDT.R(7) Then size = BTFDT.R(7)
                            ix = 1 : Exit For

                        Case 4
                            ' For typ 4, only the points at angles R(3) and R(4) (radians) on
                            ' radius R(2) around centre R(0),R(1) enter the box; a centre of
                            ' (0,0), radius 5 and angles 0 and π/2 add (5,0) and (0,5).
                            csize = .R(2)
                            sv = .R(0) + Math.Cos(.R(3)) * csize
                            ev = .R(1) + Math.Sin(.R(3)) * csize
                            If sv > xmax Then xmax = sv
                            If sv < xmin Then xmin = sv
                            If ev > ymax Then ymax = ev
                            If ev < ymin Then ymin = ev
                            sv = .R(0) + Math.Cos(.R(4)) * csize
                            ev = .R(1) + Math.Sin(.R(4)) * csize
                            If sv > xmax Then xmax = sv
                            If sv < xmin Then xmin = sv
                            If ev > ymax Then ymax = ev
                            If ev < ymin Then ymin = ev
                            ix = 0
                        Case Else
                            Continue For
                    End Select
                End With
            End If
        Next j

        ' Circle output is "CR", then the centre through XY_Cnv, then the size formatted by NumCnv
        ' in mode 2 when Unit is 0 and mode 3 otherwise.
        If ix = 1 Then
            '半径データ
            edacode = "CR "
            Call XY_Cnv(sv, ev, csv)
            edacode = edacode & csv & " "
            If Unit = 0 Then NumCnv(2, csize, csv) Else NumCnv(3, csize, csv)
            edacode = edacode & csv
            PutData.Add(edacode)
            Return size

        ElseIf ix >= 0 Then
            If ix = 2 Then
                'ベクトルデータ
                ReDim tbl(cnt * 2 * 7)

                ' PGetRLine2 fills tbl with seven values per element and returns the element
                ' count, with room for 2*cnt elements; with two or fewer elements nothing is
                ' written, though size is still returned.
                DtCnt = PGetRLine2(cnt, Vect, tbl)
                If DtCnt > 2 Then
                    PutData.Add("CT")
                    Dim x1, x2, y1, y2 As Double
                    ' Field 0 = 0 marks a line, with endpoints in fields 1-4; otherwise the
                    ' element is an arc with its centre in fields 1-2, radius in field 3, angles
                    ' in fields 4-5 and a flag in field 6. Lengths are stored multiplied by
                    ' 100000.
                    For i = 0 To DtCnt - 1
                        If tbl(i * 7 + 0) = 0 Then
                            x1 = CDbl(tbl(i * 7 + 1)) / 100000
                            y1 = CDbl(tbl(i * 7 + 2)) / 100000
                            x2 = CDbl(tbl(i * 7 + 3)) / 100000
                            y2 = CDbl(tbl(i * 7 + 4)) / 100000
                        Else
                            sv = CDbl(tbl(i * 7 + 1)) / 100000
                            ev = CDbl(tbl(i * 7 + 2)) / 100000
                            csize = CDbl(tbl(i * 7 + 3)) / 100000
                            ' Angles are stored in hundredths of a degree, and value/18000*π
                            ' converts them to radians, so 9000 becomes π/2 (90°).
                            x1 = sv + csize * (Math.Cos(CDbl(tbl(i * 7 + 4)) / 18000 * Math.PI))
                            y1 = ev + csize * (Math.Sin(CDbl(tbl(i * 7 + 4)) / 18000 * Math.PI))
                            x2 = sv + csize * (Math.Cos(CDbl(tbl(i * 7 + 5)) / 18000 * Math.PI))
                            y2 = ev + csize * (Math.Sin(CDbl(tbl(i * 7 + 5)) / 18000 * Math.PI))

                        End If
                        ' The first element's start point opens the outline with "OB x y I".
                        If i = 0 Then
                            'ペン移動位置
                            edacode = "OB "
                            csv = ""
                            Call XY_Cnv(x1, y1, csv)
                            edacode = edacode & csv & " I"
                            PutData.Add(edacode)
                        End If
                        ' A line emits "OS" with its end point; an arc emits "OC" with its end
                        ' point and centre, then "Y" when field 6 is nonzero and "N" otherwise.
                        If tbl(i * 7 + 0) = 0 Then
                            'OS
                            edacode = "OS "
                            csv = ""
                            Call XY_Cnv(x2, y2, csv)
                            edacode = edacode & csv
                        Else
                            edacode = "OC "
                            csv = ""
                            Call XY_Cnv(x2, y2, csv)
                            edacode = edacode & csv & " "
                            Call XY_Cnv(sv, ev, csv)
                            edacode = edacode & csv & " "
                            If tbl(i * 7 + 6) = 0 Then
                                edacode = edacode & "N"
                            Else
                                edacode = edacode & "Y"
                            End If
                        End If
                        PutData.Add(edacode)
                    Next
                    ' "OE" ends the outline and "CE" ends the contour block.
                    PutData.Add("OE")
                    PutData.Add("CE")
                End If
            Else
                'RC ﾃﾞｰﾀ
                edacode = "RC "
                ' RC lists the lower-left corner of the box, then its width and height.
                Call XY_Cnv(xmin, ymin, csv)
                edacode = edacode & csv & " "

                Call XY_Cnv(xmax - xmin, ymax - ymin, csv)
                edacode = edacode & csv
                PutData.Add(edacode)

            End If
            Return size
        End If

        ' This second pass runs only when no outline record set ix; it grows the box from other
        ' items on this side.
        For j = CInt(BFIX.SP(flg)) To CInt(BFIX.EP(flg) - 1)
            BTFDT = BTF_DT(j)

            If BTFDT.flg = 0 Then Continue For
            If BTFDT.typ = 13 Then
                ' typ 13 matches its DCD against the SCD values in ST_TABL, whose row 0 holds the
                ' count. Side 0 uses DC(1) and DC(3) and side 1 uses DC(2) and DC(4), and psize is
                ' the largest sm or sb that D_CD_SET returns; sm=1.0 with sb=1.6 gives 1.6, so a
                ' point at (10,10) spans 9.2..10.8.
                For k = 1 To ST_TABL(0).SCD
                    If ST_TABL(k).SCD = BTFDT.DCD Then
                        If flg = 0 Then
                            Call D_CD_SET(ST_TABL(k).DC(1), 1, jyo, sm, sb, sr)
                            psize = sm
                            If psize < sb Then psize = sb
                            Call D_CD_SET(ST_TABL(k).DC(3), 1, jyo, sm, sb, sr)
                            If psize < sm Then psize = sm
                            If psize < sb Then psize = sb
                        Else
                            Call D_CD_SET(ST_TABL(k).DC(2), 1, jyo, sm, sb, sr)
                            psize = sm
                            If psize < sb Then psize = sb
                            Call D_CD_SET(ST_TABL(k).DC(4), 1, jyo, sm, sb, sr)
                            If psize < sm Then psize = sm
                            If psize < sb Then psize = sb
                        End If
                        If xmin > BTFDT.R(0) - psize / 2 Then xmin = BTFDT.R(0) - psize / 2
                        If xmax < BTFDT.R(0) + psize / 2 Then xmax = BTFDT.R(0) + psize / 2
                        If ymin > BTFDT.R(1) - psize / 2 Then ymin = BTFDT.R(1) - psize / 2
                        If ymax < BTFDT.R(1) + psize / 2 Then ymax = BTFDT.R(1) + psize / 2
                        ix = 0
                        Exit For
                    End If
                Next k
            ElseIf BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                mn1 = 0
                For mj = 1 To Pcnv(0).PNo
                    If Pcnv(mj).LNO = BTFDT.L Then mn1 = Pcnv(mj).L_ZOK : Exit For
                Next mj
                ' typ 14 and typ 2 count only on layer attribute 2 or 4 for side 0, or 12 or 14
                ' for side 1.
                If (flg = 0 And (mn1 = 2 Or mn1 = 4)) Or (flg = 1 And (mn1 = 12 Or mn1 = 14)) Then
                    Call D_CD_SET(BTFDT.DCD, 1, jyo, sm, sb, sr)
                    ' The width always grows by sm/2 on each side; the height uses sm when jyo mod
                    ' 16 is 0, 4, 5, 6 or 8, and sb for any other value.
                    jyo = jyo Mod 16

                    If xmin > BTFDT.R(0) - sm / 2 Then xmin = BTFDT.R(0) - sm / 2
                    If xmax < BTFDT.R(0) + sm / 2 Then xmax = BTFDT.R(0) + sm / 2
                    If jyo = 0 Or jyo = 4 Or jyo = 5 Or jyo = 6 Or jyo = 8 Then
                        If ymin > BTFDT.R(1) - sm / 2 Then ymin = BTFDT.R(1) - sm / 2
                        If ymax < BTFDT.R(1) + sm / 2 Then ymax = BTFDT.R(1) + sm / 2
                    Else
                        If ymin > BTFDT.R(1) - sb / 2 Then ymin = BTFDT.R(1) - sb / 2
                        If ymax < BTFDT.R(1) + sb / 2 Then ymax = BTFDT.R(1) + sb / 2
                    End If
                    ix = 0
                End If
            End If
        Next j

        If ix = 0 Then
            '四角データ
            edacode = "RC "
            Call XY_Cnv(xmin, ymin, csv)
            edacode = edacode & csv & " "

            Call XY_Cnv(xmax - xmin, ymax - ymin, csv)
            edacode = edacode & csv
            PutData.Add(edacode)
            Return size

        End If
        If ix < 0 Then
            ' If neither pass widened the box, the rectangle comes from the corners x1,y1 and
            ' x2,y2 stored in the package index for this side.
            If xmin = 9999 Then
                xmin = BFIX.x1(flg) : ymin = BFIX.y1(flg)
                xmax = BFIX.x2(flg) : ymax = BFIX.y2(flg)
                edacode = "RC "
                Call XY_Cnv(xmin, ymin, csv)
                edacode = edacode & csv & " "

                Call XY_Cnv(xmax - xmin, ymax - ymin, csv)
                edacode = edacode & csv
                PutData.Add(edacode)
                Return size
            End If
        End If
        Return size

EdaPkgErr:
        ' On error, -1 is returned in place of size.
        EdaPkgPut = -1
    End Function
#End Region

End Class
