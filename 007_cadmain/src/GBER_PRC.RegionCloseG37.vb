' Turns the point list in MLINE into a closed, offset outline and writes it out as a run of TFDT
' records for the active source entry. KIRIDASI_G37 first packs consecutive points into RinTbl1
' rows scaled by 100000 and closes the loop. It then offsets that loop by half of RinW through
' PSCplygof or COM_LineOffset into RinTbl0 and rebuilds it with ConstRLine into RinTbl2. Two merge
' passes then copy rows back and forth between RinTbl0 and RinTbl2 to fold very short pieces away.
' The finished loop is stored record by record, mirrored into vecbl and handed to PGetRLine2. The
' working tables mark their end with a row whose column 0 is -1, and the shared exit empties them
' and leaves RinTbl1 at RinMax 100 with RinLen 0.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    '   共通Ｇ３６・４８の切り抜きする点列が重なっている場合
    '   (溶着コードは、未判定)
    '   9/03
    '   03.3/12  G36,G37 G48の共通化
    '---------------------------------------------------------------------
    Private Function KIRIDASI_G37() As Boolean
        Dim am As Integer
        Dim ar As Integer
        Dim Ls As Single
        Dim m As Integer, n As Integer, jk As Integer, e As Integer
        Dim g As Integer, i12 As Integer
        ' vecbl starts empty and is sized to one entry per record once the outline is final.
        Dim vecbl(-1) As Vectbltag
        Dim jx As Integer, an As Boolean
        Dim t As Double, Ymen As Double, mn As Double
        Dim nnix As Double, jx0 As Integer, nN As Double
        Dim irs2 As Single, irr2 As Single

        ' Any run-time error resumes at the statement after the one that failed, so the routine
        ' keeps going with whatever the tables hold.
        On Error GoTo err_
        ' BB is used as the point count of MLINE (indices 1 to BB); with fewer than two points no
        ' rows are built and only what RinTbl1 already holds is used.
        If BB > 1.0# Then
            For i12 = 1 To CInt(BB - 1)
                ' For every segment except the first and last, a segment shorter than RinW is not
                ' stored; instead the previous row's end is moved to this segment's end, e.g. with
                ' RinW 0.5 a 0.3-long step just extends the row before it.
                If i12 <> 1 And i12 <> BB - 1 Then
                    irs2 = MLINE(i12).x1 - MLINE(i12 + 1).x1
                    irr2 = MLINE(i12).y1 - MLINE(i12 + 1).y1
                    nN = System.Math.Sqrt(irs2 * irs2 + irr2 * irr2)
                    If nN < RinW Then
                        RinTbl1(RinLen - 1, 3) = MLINE(i12 + 1).x1 * 100000
                        RinTbl1(RinLen - 1, 4) = MLINE(i12 + 1).y1 * 100000
                        GoTo skip25
                    End If
                End If
                ' The table grows 200 rows at a time once RinLen reaches RinMax; ReDimRinTbl1 gets
                ' True here, unlike the False calls that reset the tables at the exit.
                If RinLen >= RinMax Then
                    RinMax = RinMax + 200
                    ReDimRinTbl1(True, RinMax, 6)
                End If
                ' Column 0 = 0 marks a straight row; columns 1-4 hold start and end x,y multiplied
                ' by 100000, so 1.23456 is stored as 123456.
                RinTbl1(RinLen, 0) = 0
                RinTbl1(RinLen, 1) = MLINE(i12).x1 * 100000
                RinTbl1(RinLen, 2) = MLINE(i12).y1 * 100000
                RinTbl1(RinLen, 3) = MLINE(i12 + 1).x1 * 100000
                RinTbl1(RinLen, 4) = MLINE(i12 + 1).y1 * 100000
                RinLen = RinLen + 1
skip25:
            Next i12
            ' Closing step: an is set when the last end point does not meet the first start point,
            ' and then one more straight row is appended to bridge the gap.
            an = False
            If RinTbl1(0, 0) = 0 Then
                If RinTbl1(RinLen - 1, 0) = 0 Then
                    If RinTbl1(0, 1) <> RinTbl1(RinLen - 1, 3) Or RinTbl1(0, 2) <> RinTbl1(RinLen - 1, 4) Then
                        an = True
                        RinTbl1(RinLen, 0) = 0
                        RinTbl1(RinLen, 1) = RinTbl1(RinLen - 1, 3)
                        RinTbl1(RinLen, 2) = RinTbl1(RinLen - 1, 4)
                    End If
                Else
                    ' When the last row is not straight, its end is computed from columns 1 and 2
                    ' as a centre, column 3 as a radius and column 5 as an angle in hundredths of
                    ' a degree; e.g. centre (0,0), radius 1, column 5 = 9000 gives (0,1), stored
                    ' as (0,100000). m and n are Integer, so the result is rounded before it is
                    ' compared.
                    t = RinTbl1(RinLen - 1, 1) / 100000
                    mn = RinTbl1(RinLen - 1, 2) / 100000
                    Ymen = RinTbl1(RinLen - 1, 3) / 100000
                    m = (Ymen * System.Math.Cos(RinTbl1(RinLen - 1, 5) / 100 * 3.14159265358979 / 180.0#) + t) * 100000
                    n = (Ymen * System.Math.Sin(RinTbl1(RinLen - 1, 5) / 100 * 3.14159265358979 / 180.0#) + mn) * 100000
                    If RinTbl1(0, 1) <> m Or RinTbl1(0, 2) <> n Then
                        an = True
                        RinTbl1(RinLen, 0) = 0
                        RinTbl1(RinLen, 1) = m
                        RinTbl1(RinLen, 2) = n
                    End If
                End If
                If an Then
                    RinTbl1(RinLen, 3) = RinTbl1(0, 1)
                    RinTbl1(RinLen, 4) = RinTbl1(0, 2)
                    RinLen = RinLen + 1
                End If
            Else
                ' When the first row is not straight, its start point is computed the same way but
                ' with column 4 as the angle, and the closing row ends there.
                t = RinTbl1(0, 1) / 100000
                mn = RinTbl1(0, 2) / 100000
                Ymen = RinTbl1(0, 3) / 100000
                m = (Ymen * System.Math.Cos(RinTbl1(0, 4) / 100 * 3.14159265358979 / 180.0#) + t) * 100000
                n = (Ymen * System.Math.Sin(RinTbl1(0, 4) / 100 * 3.14159265358979 / 180.0#) + mn) * 100000
                If RinTbl1(RinLen - 1, 0) = 0 Then
                    If m <> RinTbl1(RinLen - 1, 3) Or n <> RinTbl1(RinLen - 1, 4) Then
                        an = True
                        RinTbl1(RinLen, 0) = 0
                        RinTbl1(RinLen, 1) = RinTbl1(RinLen - 1, 3)
                        RinTbl1(RinLen, 2) = RinTbl1(RinLen - 1, 4)
                    End If
                Else
                    ' With neither end straight, the closing row runs from the computed end of the
                    ' last row (jx, jx0) to the computed start of the first row (m, n).
                    t = RinTbl1(RinLen - 1, 1) / 100000
                    mn = RinTbl1(RinLen - 1, 2) / 100000
                    Ymen = RinTbl1(RinLen - 1, 3) / 100000
                    jx = (Ymen * System.Math.Cos(RinTbl1(RinLen - 1, 5) / 100 * 3.14159265358979 / 180.0#) + t) * 100000
                    jx0 = (Ymen * System.Math.Sin(RinTbl1(RinLen - 1, 5) / 100 * 3.14159265358979 / 180.0#) + mn) * 100000
                    If m <> jx Or n <> jx0 Then
                        an = True
                        RinTbl1(RinLen, 0) = 0
                        RinTbl1(RinLen, 1) = jx
                        RinTbl1(RinLen, 2) = jx0
                    End If
                End If
                If an Then
                    RinTbl1(RinLen, 3) = m
                    RinTbl1(RinLen, 4) = n
                    RinLen = RinLen + 1
                End If
            End If
        End If
        ' BB is reset to 0 once its points are in RinTbl1.
        BB = 0.0#
        '局面取込
        If RinLen = 0 Then
            If LPDC <> 2 Then
                GoTo RET_
            End If
            If PD_Tbl(0, PD_Tbl(0, 0)) = 2 And PD_Tbl(1, PD_Tbl(0, 0)) = BoadFileModule.EP_Save Then
                Ls = PD_Tbl(0, 0)
            End If
            jk = 0
        Else
            If RinLen > 1 Then
                ' A -1 in column 0 after the last row terminates the table for the offset
                ' routines. RinTbl0 is sized to six times the row count plus one, and RinDC and
                ' RinW are saved in StRinDC and StRinW for the later passes.
                RinTbl1(RinLen, 0) = -1
                RinMax = (RinLen + 1) * 6
                StRinDC = RinDC
                StRinW = RinW
                ReDimRinTbl0(False, RinMax, 6)
                ' If CheckCLine rejects the loop, PSCplygof offsets it by half of RinW in the
                ' 100000 scale (RinW 0.2 gives g = 10000), negated when LPDC is 1. Otherwise
                ' COM_LineOffset gets the half width unscaled, with direction +1 for LPDC 1 and -1
                ' otherwise.
                If Not CheckCLine(_RinTbl1, RinLen) Then
                    g = RinW * 50000
                    If LPDC = 1 Then
                        g = -g
                    End If
                    e = PSCplygof(g, _RinTbl1, _RinTbl0)

                Else

                    Dim dd As Double = RinW * 0.5
                    Dim aX As Integer
                    If LPDC = 1 Then
                        aX = 1
                    Else
                        aX = -1
                    End If
                    COM_LineOffset(_RinTbl1, _RinTbl0, dd, aX)
                End If
                ' RinN becomes the index of the last row before the -1 terminator in the offset
                ' result.
                For g = 0 To RinMax
                    If RinTbl0(g, 0) = -1 Then
                        RinN = g - 1
                        Exit For
                    End If
                Next g
                ' An offset result with no more than one row ends the routine returning True; G36
                ' is cleared first only when LPDC is not 2 and DCH is not 1.
                If RinN <= 0 Then
                    If LPDC <> 2 Then
                        If DCH = 1 Then
                            KIRIDASI_G37 = True
                            Exit Function
                        End If
                        G36 = 0
                    End If
                    KIRIDASI_G37 = True
                    Exit Function
                End If
                ' ConstRLine rebuilds the offset rows into RinTbl2, and the copy back into RinTbl0
                ' includes the terminator, leaving ar at the last row index.
                RinMax = (RinN + 1) * 6
                ReDimRinTbl2(False, RinMax, 6)
                ConstRLine(_RinTbl0, _RinTbl2)
                ReDimRinTbl0(False, RinMax, 6)
                For g = 0 To RinMax
                    For i12 = 0 To 6
                        RinTbl0(g, i12) = RinTbl2(g, i12)
                    Next i12
                    If RinTbl2(g, 0) = -1 Then
                        ar = g - 1
                        Exit For
                    End If
                Next g

                ' If the last row is shorter than the saved width, column 5 of the row before it
                ' is zeroed in both tables; a zero column 5 later becomes a straight record (L(2)
                ' = 0).
                nnix = Sqrt(RinTbl2(ar, 3) - RinTbl2(ar, 1), RinTbl2(ar, 4) - RinTbl2(ar, 2)) / 100000!
                If nnix < StRinW Then
                    RinTbl2(ar - 1, 5) = 0
                    RinTbl0(ar - 1, 5) = 0
                End If

                ' First merge pass: rows are copied from RinTbl0 to RinTbl2 with RinLen as the
                ' write index, so rows can be dropped or merged while g walks the source.
                RinLen = 0
                For g = 0 To RinMax
                    If RinTbl0(g, 0) = -1 Then
                        RinTbl2(RinLen, 0) = -1
                        Exit For
                    End If
                    For i12 = 0 To 6
                        RinTbl2(RinLen, i12) = RinTbl0(g, i12)
                    Next i12
                    RinLen = RinLen + 1
                    If g < ar And RinTbl0(g, 5) <> 0 Then
                        ' A row whose column 5 equals half of StRinW in the 100000 scale (within
                        ' 1) is collapsed when the next two rows also have that value, each is
                        ' shorter than 0.08, and the gap between them is under 0.08. The row three
                        ' ahead then starts at this row's end and the two rows between are
                        ' skipped. RinTbl2 at g + 1 and g + 2 still holds ConstRLine output,
                        ' because the write index never passes g.
                        If System.Math.Abs(RinTbl0(g, 5) - StRinW * 50000) < 1 And g < ar - 2 Then
                            nnix = Sqrt(RinTbl2(g + 1, 3) - RinTbl2(g + 1, 1), RinTbl2(g + 1, 4) - RinTbl2(g + 1, 2)) / 100000!
                            If nnix < 0.08 And System.Math.Abs(RinTbl0(g + 1, 5) - StRinW * 50000) < 1 Then
                                nnix = Sqrt(RinTbl2(g + 1, 3) - RinTbl2(g + 2, 1), RinTbl2(g + 1, 4) - RinTbl2(g + 2, 2)) / 100000!
                                If nnix < 0.08 And System.Math.Abs(RinTbl0(g + 2, 5) - StRinW * 50000) < 1 Then
                                    RinTbl0(g + 3, 1) = RinTbl0(g, 3)
                                    RinTbl0(g + 3, 2) = RinTbl0(g, 4)
                                    g = g + 2
                                    GoTo Next_g2
                                End If
                            End If
                        End If
                        ' A non-straight row no longer than StRinW is folded into the preceding
                        ' output row when that row is straight; a row under 0.01 always qualifies,
                        ' and that is the only test when StRinW is not positive. RinLen steps back
                        ' and the previous row's end becomes this row's end, e.g. with StRinW 0.3
                        ' a 0.2-long row after a straight row disappears and the straight row is
                        ' extended.
                        nnix = Sqrt(RinTbl2(g, 3) - RinTbl2(g, 1), RinTbl2(g, 4) - RinTbl2(g, 2)) / 100000!
                        If StRinW > 0 Then
                            If nnix <= StRinW Or nnix < 0.01 Then
                                If RinLen > 1 Then
                                    If RinTbl2(RinLen - 2, 5) = 0 Then
                                        RinLen = RinLen - 1
                                        RinTbl2(RinLen - 1, 3) = RinTbl0(g, 3)
                                        RinTbl2(RinLen - 1, 4) = RinTbl0(g, 4)
                                    End If
                                End If
                            End If
                        Else
                            If nnix < 0.01 Then
                                If RinLen > 1 Then
                                    If RinTbl2(RinLen - 2, 5) = 0 Then
                                        RinLen = RinLen - 1
                                        RinTbl2(RinLen - 1, 3) = RinTbl0(g, 3)
                                        RinTbl2(RinLen - 1, 4) = RinTbl0(g, 4)
                                    End If
                                End If
                            End If
                        End If
                    End If
Next_g2:
                Next g
                ' The merged result is copied back into RinTbl0 and ar is recomputed for the
                ' second pass.
                For g = 0 To RinMax
                    For i12 = 0 To 6
                        RinTbl0(g, i12) = RinTbl2(g, i12)
                    Next i12
                    If RinTbl2(g, 0) = -1 Then
                        ar = g - 1
                        Exit For
                    End If
                Next g
                RinLen = 0
                For g = 0 To RinMax
                    If RinTbl0(g, 0) = -1 Then
                        RinTbl2(RinLen, 0) = -1
                        Exit For
                    End If
                    For i12 = 0 To 6
                        RinTbl2(RinLen, i12) = RinTbl0(g, i12)
                    Next i12

                    RinLen = RinLen + 1
                    ' Second pass: a non-straight row with column 5 no larger than the half-width
                    ' value may be followed by two rows shorter than 0.08, each with column 5
                    ' positive and within the same limit. Then this row is made straight and the
                    ' row three ahead is appended as a straight row starting at its end. g
                    ' advances past the two short rows and the appended row.
                    If g < ar And RinTbl0(g, 5) <> 0 Then
                        If RinTbl0(g, 5) <= StRinW * 50000 And g < ar - 2 Then
                            nnix = Sqrt(RinTbl0(g + 1, 3) - RinTbl0(g + 1, 1), RinTbl0(g + 1, 4) - RinTbl0(g + 1, 2)) / 100000!
                            If nnix < 0.08 And RinTbl0(g + 1, 5) > 0 And RinTbl0(g + 1, 5) <= StRinW * 50000 Then
                                nnix = Sqrt(RinTbl0(g + 2, 3) - RinTbl0(g + 2, 1), RinTbl0(g + 2, 4) - RinTbl0(g + 2, 2)) / 100000!
                                If nnix < 0.08 And RinTbl0(g + 2, 5) > 0 And RinTbl0(g + 2, 5) <= StRinW * 50000 Then
                                    For i12 = 0 To 6
                                        RinTbl2(RinLen, i12) = RinTbl0(g + 3, i12)
                                    Next i12
                                    RinTbl2(RinLen, 5) = 0
                                    RinTbl2(RinLen - 1, 5) = 0

                                    RinLen = RinLen + 1
                                    RinTbl2(RinLen - 1, 1) = RinTbl0(g, 3)
                                    RinTbl2(RinLen - 1, 2) = RinTbl0(g, 4)
                                    g = g + 3
                                End If
                            End If
                        End If
                    End If
                    ' After each step, if the last output row is no longer than StRinW, the row
                    ' before it loses its column 5 value and becomes straight.
                    If g > 0 Then
                        nnix = Sqrt(RinTbl2(RinLen - 1, 3) - RinTbl2(RinLen - 1, 1), RinTbl2(RinLen - 1, 4) - RinTbl2(RinLen - 1, 2)) / 100000!
                        If nnix <= StRinW Then
                            RinTbl2(RinLen - 2, 5) = 0
                        End If
                    End If
                Next g
                ' Fewer than three rows after merging are not written.
                If RinLen < 3 Then
                    GoTo RET_
                End If
                ' RinLen is reset to the last row index, and that row's end is forced onto the
                ' first row's start so the outline closes exactly in the scaled integers.
                For g = 0 To RinMax
                    If RinTbl2(g, 0) = -1 Then
                        RinLen = g - 1
                        Exit For
                    End If
                Next g
                If RinTbl2(0, 1) <> RinTbl2(RinLen, 3) Then
                    RinTbl2(RinLen, 3) = RinTbl2(0, 1)
                End If
                If RinTbl2(0, 2) <> RinTbl2(RinLen, 4) Then
                    RinTbl2(RinLen, 4) = RinTbl2(0, 2)
                End If
                ' TFDT carries the fields shared by every record written below; its DCD comes from
                ' the RinDC saved before offsetting.
                TFDT.flg = 1 '1:1
                TFDT.IID = 2
                TFDT.L = ACT_SOU_NO
                TFDT.POJ = PJ_sw
                TFDT.SGN = 99
                TFDT.Lzok = 0
                TFDT.typ = 9
                TFDT.DCD = StRinDC

                '09/03/10
                'フラグ

                EP = TF_IX(ACT_SOU_NO).EP
                ' EP and CNT come from the active entry in TF_IX, go to TFDT_set for every record,
                ' and are stored back with SetEP_CNT after the loop.
                CNT = TF_IX(ACT_SOU_NO).CNT
                ReDim_UTILITY.DoReDim(vecbl, RinLen + 1, False)
                For g = 0 To RinLen

                    ' RID marks the position in the run: 2 for the first record, 4 for the last, 3
                    ' for all between.
                    Select Case g
                        Case 0
                            TFDT.RID = 2
                        Case RinLen
                            TFDT.RID = 4
                        Case Else
                            TFDT.RID = 3

                    End Select
                    ' Coordinates are scaled back down by 100000; a non-zero column 5 sets L(2) to
                    ' 1 and becomes R(4), otherwise both are 0.
                    WW1(0).R(0) = RinTbl2(g, 1) / 100000
                    WW1(0).R(1) = RinTbl2(g, 2) / 100000
                    WW1(0).R(2) = RinTbl2(g, 3) / 100000
                    WW1(0).R(3) = RinTbl2(g, 4) / 100000
                    WW1(0).L(0) = 0
                    WW1(0).L(1) = 0
                    If RinTbl2(g, 5) = 0 Then
                        WW1(0).L(2) = 0
                        WW1(0).R(4) = 0
                    Else
                        WW1(0).L(2) = 1
                        WW1(0).R(4) = RinTbl2(g, 5) / 100000
                    End If
                    PUTFIELD_TFDT(TFDT, WW1(0))
                    TFDT_set(EP, CNT, 0)
                    ' The first record's EP_Save and its start point, scaled up again, are kept in
                    ' SPEP(0) and XYSV.
                    If g = 0 Then
                        SPEP(0) = BoadFileModule.EP_Save
                        XYSV(0) = WW1(0).R(0) * 100000
                        XYSV(1) = WW1(0).R(1) * 100000
                    End If
                    ' vecbl mirrors each record's endpoints and R value for PGetRLine2 below.
                    vecbl(g).stxy(0) = WW1(0).R(0)
                    vecbl(g).stxy(1) = WW1(0).R(1)
                    vecbl(g).endxy(0) = WW1(0).R(2)
                    vecbl(g).endxy(1) = WW1(0).R(3)
                    If WW1(0).L(2) = 1 Then
                        vecbl(g).R = WW1(0).R(4)
                    End If
                Next g

                ' A new PD_Tbl entry is added only when the table is empty or the type from TpGet
                ' differs from its last entry. PdKind gains 1 when LPDC is 1 and it is even;
                ' otherwise it gains 2 when it is 0 or 1.
                PdW = TpGet(BoadFileModule.EP_Save)
                am = 0
                If PD_Tbl(0, 0) = 0 Then
                    am = 1
                ElseIf PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                    am = 1
                End If

                If am = 1 Then
                    If LPDC = 1 Then '外側
                        If PdKind Mod 2 = 0 Then PdKind = PdKind + 1 '外側
                    Else
                        If PdKind \ 2 = 0 Then PdKind = PdKind + 2
                    End If
                    Call PD_Tbl.Add(LPDC, PdW, MenFlg)
                End If

                SPEP(1) = BoadFileModule.EP_Save

                CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(ACT_SOU_NO, EP, CNT, 0)
            ElseIf RinN = 1 Then
                If LPDC <> 2 Then
                    If DCH <> 1 Then
                        G36 = 0
                        KIRIDASI_G37 = True
                    End If
                    Exit Function
                End If
                KIRIDASI_G37 = False
                Exit Function

            End If
            ' Reached after writing the records, or when RinLen is 1 and RinN is not 1. SPEP(1)
            ' takes the current EP_Save, and PGetRLine2 fills RinTbl2 from vecbl and returns the
            ' row count, where a -1 terminator is placed.
            SPEP(1) = BoadFileModule.EP_Save

            jk = CInt(RinN)
            ReDimRinTbl2(False, 6, RinN * 6)
            i12 = PGetRLine2(RinN, vecbl, _RinTbl2)

            RinTbl2(i12, 0) = -1
            ' The terminator is searched for within the first RinN + 1 rows. jk becomes its index,
            ' or RinN + 1 with a terminator written at RinN when none is found.
            For g = 0 To jk
                If RinTbl2(g, 0) = -1 Then
                    Exit For
                End If
            Next g
            If g <= jk Then
                jk = g
            Else
                jk = jk + 1
                RinTbl2(jk - 1, 0) = -1
            End If
            ' Rows of kind 1 have columns 4 and 5 multiplied by 100.
            i12 = 0
            Do While RinTbl2(i12, 0) <> -1
                If RinTbl2(i12, 0) = 1 Then
                    RinTbl2(i12, 4) = RinTbl2(i12, 4) * 100
                    RinTbl2(i12, 5) = RinTbl2(i12, 5) * 100
                End If
                i12 = i12 + 1
            Loop
        End If
        ' G36 is cleared when DCH is 0 before the shared exit.
        If DCH = 0 Then
            G36 = 0
        End If
        GSW = 4
        RinLen = 0
        If LPDC = 1 Then
            GoTo RET_
        End If
' Shared exit: all three tables and vecbl are emptied, RinTbl1 is re-created with RinMax 100 and
' RinLen 0, and GSW is set to 1.
RET_:
        ReDimRinTbl0(False, 0, 0)
        ReDimRinTbl1(False, 0, 0)
        ReDimRinTbl2(False, 0, 0)
        ReDim_UTILITY.DoReDim(vecbl, 0, False)
        RinLen = 0
        RinMax = 100
        ReDimRinTbl1(False, RinMax, 6)
        GSW = 1
        ' With DCH 1 the routine also resets BB, sets G36 to 1 and returns False; otherwise it
        ' returns True.
        If DCH = 1 Then
            RinLen = 0
            RinMax = 100
            ReDimRinTbl1(False, RinMax, 6)
            G36 = 1
            GSW = 1
            BB = 0
            KIRIDASI_G37 = False
            Exit Function
        End If
        KIRIDASI_G37 = True

        Exit Function
err_:
        Resume Next
    End Function

End Class
