' Writes component packages as text records into PutData. For each component side that has data, a
' package header with pitch and two corner points is written, followed by one pin record and one
' tool-shape record per qualifying pin. EdaPkgOut drives the loop over components reached through
' CmpPtr and lists each distinct package name only once. For each pin, EdaAptPut resolves the pad
' code, through ST_TABL or directly, to a DC_TBL entry and writes a circle, square, rectangle or
' contour shape. EdaPkgMinMax builds a per-side bounding box from layer figures, falls back to pad
' extents, then to the box stored in the index. Shared fields such as BTFDT, ww1 and PkgData are
' overwritten by each call.
Option Strict Off
Option Explicit On
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Public Class ODBOut
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans BTF_DT entries SP(flg) to EP(flg)-1 of one component side (flg 0 or 1) and returns its
    ''' extents through the ByRef outputs. Returns 0 when a figure or pad contributed and -1
    ''' otherwise. When it returns -1, the outputs hold BFIX.x1/y1/x2/y2 for that side.
    ''' </summary>
    Private Function EdaPkgMinMax(ByRef BFIX As Common.BFIndex_MODULE.BFIndex, ByVal flg As Integer, ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Integer
        Dim L As Integer
        Dim ZOK As Integer
        Dim JJ As Integer
        Dim L1 As Integer
        Dim T As Single
        Dim D1, D2 As Single
        Dim F As Integer
        Dim MinMaxFlg As Integer
        Dim d As Double
        Dim PadW As Single
        Dim pminx, pminy As Double
        Dim pmaxx, pmaxy As Double
        Dim rx, ry As Double

        ' The ±9999 start values ensure any real coordinate replaces them on the first comparison.
        minx = 9999.0#
        miny = 9999.0#
        maxx = -9999.0#
        maxy = -9999.0#

        ' Pad extents are kept apart from figure extents, so they are used only when no figure was
        ' found.
        pminx = 9999.0#
        pminy = 9999.0#
        pmaxx = -9999.0#
        pmaxy = -9999.0#

        ' Stays -1 until some entry contributes to a box.
        MinMaxFlg = -1
        For L = BFIX.SP(flg) To (BFIX.EP(flg) - 1)
            BTFDT = BTF_DT(L)
            If BTFDT.flg = 0 Then Continue For
            ZOK = 0
            ' Looks up the L_ZOK code for the entry's layer; an unmatched layer leaves ZOK 0, so
            ' the entry is ignored below.
            For L1 = 1 To Pcnv(0).PNo
                If Pcnv(L1).LNO = BTFDT.L Then
                    ZOK = Pcnv(L1).L_ZOK
                    Exit For
                End If
            Next L1

            ' The first pass takes only figures on a layer coded 9 for side 0 or 19 for side 1.
            If (flg = 0 And ZOK = 9) Or (flg = 1 And ZOK = 19) Then  'Me?g
                Select Case BTFDT.typ
                    Case 1, 9
                        F = 0
                        ' Field data decides how typ 1/9 is read: L(1) > 0 skips the entry; L(0) =
                        ' 1 means a circle (centre R(0),R(1), radius R(2)); otherwise a segment
                        ' from (R(0),R(1)) to (R(2),R(3)). Example: segment (0,0)-(4,2) gives x
                        ' 0..4 and y 0..2.
                        Call GETFIELD_TFDT(BTFDT, ww1(0))
                        If ww1(0).L(1) > 0 Then Continue For
                        If ww1(0).L(0) = 1 Then F = 1
                        If F = 0 Then
                            If BTFDT.R(0) > maxx Then maxx = BTFDT.R(0)
                            If BTFDT.R(0) < minx Then minx = BTFDT.R(0)
                            If BTFDT.R(2) > maxx Then maxx = BTFDT.R(2)
                            If BTFDT.R(2) < minx Then minx = BTFDT.R(2)
                            If BTFDT.R(1) > maxy Then maxy = BTFDT.R(1)
                            If BTFDT.R(1) < miny Then miny = BTFDT.R(1)
                            If BTFDT.R(3) > maxy Then maxy = BTFDT.R(3)
                            If BTFDT.R(3) < miny Then miny = BTFDT.R(3)
                        Else
                            If BTFDT.R(0) + BTFDT.R(2) > maxx Then maxx = BTFDT.R(0) + BTFDT.R(2)
                            If BTFDT.R(0) - BTFDT.R(2) < minx Then minx = BTFDT.R(0) - BTFDT.R(2)
                            If BTFDT.R(1) + BTFDT.R(2) > maxy Then maxy = BTFDT.R(1) + BTFDT.R(2)
                            If BTFDT.R(1) - BTFDT.R(2) < miny Then miny = BTFDT.R(1) - BTFDT.R(2)
                        End If
                        MinMaxFlg = 0
                    ' Circle: centre ± radius. Example: centre (5,5) with R(2)=1 spans 4..6 on
                    ' both axes.
                    Case 3
                        If BTFDT.R(0) + BTFDT.R(2) > maxx Then maxx = BTFDT.R(0) + BTFDT.R(2)
                        If BTFDT.R(0) - BTFDT.R(2) < minx Then minx = BTFDT.R(0) - BTFDT.R(2)
                        If BTFDT.R(1) + BTFDT.R(2) > maxy Then maxy = BTFDT.R(1) + BTFDT.R(2)
                        If BTFDT.R(1) - BTFDT.R(2) < miny Then miny = BTFDT.R(1) - BTFDT.R(2)
                        MinMaxFlg = 0
                    ' Arc: only the two end points, at angles R(3) and R(4) in radians around
                    ' centre R(0),R(1), are added; points between them are not. Example: centre
                    ' (0,0), radius 2, angles 0 and π/2 add (2,0) and (0,2).
                    Case 4
                        d = BTFDT.R(2)
                        rx = BTFDT.R(0) + Math.Cos(BTFDT.R(3)) * d
                        ry = BTFDT.R(1) + Math.Sin(BTFDT.R(3)) * d
                        If rx > maxx Then maxx = rx
                        If rx < minx Then minx = rx
                        If ry > maxy Then maxy = ry
                        If ry < miny Then miny = ry
                        rx = BTFDT.R(0) + Math.Cos(BTFDT.R(4)) * d
                        ry = BTFDT.R(1) + Math.Sin(BTFDT.R(4)) * d
                        If rx > maxx Then maxx = rx
                        If rx < minx Then minx = rx
                        If ry > maxy Then maxy = ry
                        If ry < miny Then miny = ry
                        MinMaxFlg = 0
                End Select
            End If
        Next L

        ' Second pass, reached only when no figure was found: the box is built from pad sizes
        ' instead.
        If MinMaxFlg < 0 Then
            For L = BFIX.SP(flg) To (BFIX.EP(flg) - 1)
                BTFDT = BTF_DT(L)
                If BTFDT.flg = 0 Then Continue For 'Me???O
                ' Pad stack: the width is the larger of the two side-specific codes, DC(0)/DC(2)
                ' for side 0 and DC(1)/DC(3) for side 1. A pad at (10,5) with width 1.6 spans x
                ' 9.2..10.8 and y 4.2..5.8.
                If BTFDT.typ = 13 Then
                    ' ST_TABL(0).SCD holds the entry count; the first entry whose SCD equals the
                    ' pad's DCD is used.
                    For L1 = 1 To ST_TABL(0).SCD

                        If ST_TABL(L1).SCD = BTFDT.DCD Then
                            If flg = 0 Then
                                Call D_CD_SET(ST_TABL(L1).DC(0), 1, JJ, T, D1, D2)
                                PadW = T
                                Call D_CD_SET(ST_TABL(L1).DC(2), 1, JJ, T, D1, D2)
                                If PadW < T Then PadW = T
                            Else
                                Call D_CD_SET(ST_TABL(L1).DC(1), 1, JJ, T, D1, D2)
                                PadW = T
                                Call D_CD_SET(ST_TABL(L1).DC(3), 1, JJ, T, D1, D2)
                                If PadW < T Then PadW = T
                            End If
                            If pminx > BTFDT.R(0) - PadW / 2 Then pminx = BTFDT.R(0) - PadW / 2
                            If pmaxx < BTFDT.R(0) + PadW / 2 Then pmaxx = BTFDT.R(0) + PadW / 2
                            If pminy > BTFDT.R(1) - PadW / 2 Then pminy = BTFDT.R(1) - PadW / 2
                            If pmaxy < BTFDT.R(1) + PadW / 2 Then pmaxy = BTFDT.R(1) + PadW / 2
                            MinMaxFlg = 0
                            Exit For
                        End If
                    Next L1
                ElseIf BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                    F = 0
                    For L1 = 1 To Pcnv(0).PNo
                        If Pcnv(L1).LNO = BTFDT.L Then
                            F = Pcnv(L1).L_ZOK
                            Exit For
                        End If
                    Next L1
                    If (flg = 0 And (F = 2 Or F = 4)) Or (flg = 1 And (F = 12 Or F = 14)) Then
                        Call D_CD_SET(BTFDT.DCD, 1, JJ, T, D1, D2)
                        ' The lower four bits give the shape. Shapes 0, 4, 5, 6 and 8 use width T
                        ' on both axes; others use D1 for height. Example: T=2 and D1=1 at (3,3)
                        ' with another shape gives x 2..4 and y 2.5..3.5.
                        JJ = JJ Mod 16
                        If pminx > BTFDT.R(0) - T / 2 Then pminx = BTFDT.R(0) - T / 2
                        If pmaxx < BTFDT.R(0) + T / 2 Then pmaxx = BTFDT.R(0) + T / 2
                        If JJ = 0 Or JJ = 4 Or JJ = 5 Or JJ = 6 Or JJ = 8 Then
                            If pminy > BTFDT.R(1) - T / 2 Then pminy = BTFDT.R(1) - T / 2
                            If pmaxy < BTFDT.R(1) + T / 2 Then pmaxy = BTFDT.R(1) + T / 2
                        Else
                            If pminy > BTFDT.R(1) - D1 / 2 Then pminy = BTFDT.R(1) - D1 / 2
                            If pmaxy < BTFDT.R(1) + D1 / 2 Then pmaxy = BTFDT.R(1) + D1 / 2
                        End If
                        MinMaxFlg = 0
                    End If
                End If
            Next L

            ' Pad extents replace the outputs only if at least one pad matched.
            If MinMaxFlg = 0 Then
                minx = pminx
                miny = pminy
                maxx = pmaxx
                maxy = pmaxy
            End If
        End If

        ' When neither pass matched, the stored index box for this side is returned, with
        ' MinMaxFlg still -1.
        If MinMaxFlg < 0 AndAlso pminx = 9999.0# Then
            minx = BFIX.x1(flg)
            miny = BFIX.y1(flg)
            maxx = BFIX.x2(flg)
            maxy = BFIX.y2(flg)
        End If

        Return MinMaxFlg

    End Function

    ''' <summary>
    ''' For every component side with entries, writes a package header, records it in PkgData and
    ''' writes its pins. pname/pcnt collect distinct package names; a side whose name is already
    ''' listed is skipped entirely, pins included.
    ''' </summary>
    Private Sub EdaPkgOut(ByRef PutData As System.Collections.ArrayList, ByRef pname() As String, ByRef pcnt As Integer)

        Dim i, pc, ZOK, f0zok, f1zok, code, pkgNo As Integer
        Dim L1 As Single
        Dim i1 As Short
        Dim d As Double
        Dim PinS As String
        Dim D4 As String

        On Error GoTo ErrorHandler

        pkgNo = 0
        pcnt = 0
        ' pname starts with 101 slots and grows by 100 whenever pcnt reaches pc.
        pc = 100
        ReDim pname(pc)

        '[ ] ï¿½Aï¿½uï¿½ï¿½ï¿½ï¿½ (X,Y) [R1] [R2] [cont(1:on 0:off)]
        PkgMax = 100
        ' PkgData(0).PID serves as the next free slot index, starting at 1.
        ReDim PkgData(PkgMax)
        '   Package Nameï¿½Ì’ï¿½ï¿½oï¿½p
        PkgData(0).PID = 1
        ' Holds the LNO of the last Pcnv entry coded 2 (side 0) or 12 (side 1). Only typ 14/2 pins
        ' on that layer are written; with no such entry it stays 0.
        For i1 = 1 To Pcnv(0).PNo
            If Pcnv(i1).L_ZOK = 2 Then f0zok = Pcnv(i1).LNO
            If Pcnv(i1).L_ZOK = 12 Then f1zok = Pcnv(i1).LNO
        Next i1

        For i = 0 To CmpCnt - 1
            BFIX = BF_IX(CmpPtr(i))

            For i1 = 0 To 1
                ' Skips a side whose index range is empty.
                If BFIX.SP(i1) >= BFIX.EP(i1) Then Continue For 'Me???Ì‘Ì‚ï¿½ï¿½ï¿½ï¿½¢‚È‚ï¿½ï¿½ê‡

                If i1 = 0 Then
                    ZOK = f0zok
                Else
                    ZOK = f1zok
                End If

                PinS = BFIX.B_NM_String
                ' The pitch is written into the header; when it is negative, the pin records for
                ' this package are skipped.
                d = GetCompPitch(BFIX, i1)

                code = 0
                ' Linear search over the names collected so far; code becomes 1 on a duplicate.
                For L1 = 0 To pcnt - 1
                    If pname(L1) = PinS Then code = 1
                Next L1
                If code = 0 Then
                    If pcnt >= pc Then
                        pc += 100
                        ReDim Preserve pname(pc)
                    End If
                    pname(pcnt) = PinS
                    pcnt += 1

                    '   PKG Name Toolï¿½oï¿½ï¿½
                    PutData.Add("# PKG " & pkgNo)
                    PinS = "PKG " & PinS & " "

                    ' Unit 0 formats the pitch with NumCnv mode 2; any other Unit uses mode 3.
                    If Unit = 0 Then
                        Call NumCnv(2, d, D4)
                    Else
                        Call NumCnv(3, d, D4)
                    End If
                    PinS = PinS & " " & D4 & " "

                    '   PKG  Toolï¿½oï¿½ï¿½
                    Call XY_Cnv(BFIX.x1(i1), BFIX.y1(i1), D4)
                    PinS = PinS & D4 & " "

                    Call XY_Cnv(BFIX.x2(i1), BFIX.y2(i1), D4)
                    PinS = PinS & D4 & " "

                    PutData.Add(PinS)
                    pkgNo = pkgNo + 1
                    '   PKG Dataï¿½oï¿½^
                    PkgData(PkgData(0).PID).PID = CmpPtr(i)
                    PkgData(PkgData(0).PID).Hight = EdaPkgPut(BFIX, i1, PutData)
                    PkgData(0).PID = PkgData(0).PID + 1
                    ' Grows PkgData by 100 once the slot counter reaches PkgMax, so the next write
                    ' stays in range.
                    If PkgData(0).PID >= PkgMax Then
                        PkgMax = PkgMax + 100
                        ReDim Preserve PkgData(PkgMax)
                    End If

                    '   PIN Toolï¿½oï¿½ï¿½
                    If d < 0 Then Continue For
                    For L1 = BFIX.SP(i1) To (BFIX.EP(i1) - 1)

                        BTFDT = BTF_DT(L1)
                        If BTFDT.flg <= 0 Then Continue For

                        ' typ 13 pin: the name comes from the field string, or from L(66) when the
                        ' string is empty. The side letter is T when L(0)=1 and L(1) equals
                        ' PL_TBL(0).PNo-1; otherwise it is B.
                        If BTFDT.typ = 13 Then
                            Call GETFIELD_TFDT(BTFDT, ww1(0)) 'Spin : Naze
                            If ww1(0).c_Length() = 0 Then
                                PinS = ww1(0).L(66)
                            Else
                                PinS = ww1(0).c_String()
                            End If
                            PinS = "PIN " & PinS
                            If ww1(0).L(0) = 1 And ww1(0).L(1) = PL_TBL(0).PNo - 1 Then
                                PinS = PinS & " T "
                            Else
                                PinS = PinS & " B "
                            End If
                            Call XY_Cnv(BTFDT.R(0), BTFDT.R(1), D4)
                            PinS = PinS & D4
                            PinS = PinS & " 0 U U"
                            PutData.Add(PinS)
                            ' flg 1 makes EdaAptPut resolve DCD through ST_TABL for side i1.
                            Call EdaAptPut(1, i1, BTFDT.DCD, BTFDT.R(0), BTFDT.R(1), PutData)
                        ElseIf (BTFDT.typ = 14 Or BTFDT.typ = 2) And BTFDT.L = ZOK Then
                            Call GETFIELD_TFDT(BTFDT, ww1(0)) 'Spin : Naze
                            If ww1(0).c_Length() = 0 Then
                                PinS = ww1(0).L(0)
                            Else
                                PinS = ww1(0).c_String()
                            End If
                            PinS = "PIN " & PinS & " S "
                            Call XY_Cnv(BTFDT.R(0), BTFDT.R(1), D4)
                            PinS = PinS & D4
                            PinS = PinS & " 0 U U"
                            PutData.Add(PinS)
                            ' flg 0 passes DCD unchanged as the DC_TBL code.
                            Call EdaAptPut(0, 0, BTFDT.DCD, BTFDT.R(0), BTFDT.R(1), PutData)
                        End If
                    Next L1
                End If

            Next i1
        Next i

        Exit Sub

' Any runtime error skips the failing statement and continues, so a bad entry can leave a partly
' built record in PutData.
ErrorHandler:
        Resume Next

    End Sub

    ''' <summary>
    ''' Resolves a tool code, then writes one shape record, centred at x,y, for the first DC_TBL
    ''' entry with that code. If no entry matches, nothing is written.
    ''' </summary>
    Private Sub EdaAptPut(ByVal flg As Short, ByVal flg2 As Short, ByVal DCD As Short, ByVal x As Double, ByVal y As Double, ByRef PutData As System.Collections.ArrayList)

        Dim Lp2, code As Integer
        Dim L3_x, L3_Y As Double
        Dim L4_x, L4_Y As Double
        Dim PinS As String 'Spin Chg 2017/08/05
        Dim D4 As String

        ' flg2 selects the side. Side 0 takes DC(0) when DC(0) > 0, else DC(2); side 1 takes DC(1)
        ' when DC(0) > 0, else DC(3). With no ST_TABL match, code stays 0.
        If flg <> 0 Then
            '20010216
            For Lp2 = 1 To ST_TABL(0).SCD
                If ST_TABL(Lp2).SCD = DCD Then
                    If flg2 = 0 Then
                        If ST_TABL(Lp2).DC(0) > 0 Then
                            code = ST_TABL(Lp2).DC(0)
                        Else
                            code = ST_TABL(Lp2).DC(2)
                        End If
                    Else
                        If ST_TABL(Lp2).DC(0) > 0 Then
                            code = ST_TABL(Lp2).DC(1)
                        Else
                            code = ST_TABL(Lp2).DC(3)
                        End If
                    End If
                    Exit For
                End If
            Next Lp2
        Else
            code = DCD
        End If
        '   TOOL SHAPEï¿½oï¿½ï¿½
        For Lp2 = 1 To DC_TBL(0).cd
            If code = DC_TBL(Lp2).cd Then
                ' The lower four bits of typ choose the shape.
                Select Case DC_TBL(Lp2).typ Mod 16   'Shapeï¿½ï¿½ï¿½ï¿½
                    ' Circle written as "CR xy radius", with radius R(0)/2. Example: R(0)=1.2
                    ' gives 0.6.
                    Case 0, 5, 6
                        '[ ] ï¿½~
                        PinS = "CR "
                        Call XY_Cnv(x, y, D4)      'PADï¿½ì¬cmd
                        PinS = PinS & D4
                        D4 = ""
                        If Unit = 0 Then
                            Call NumCnv(2, DC_TBL(Lp2).R(0) / 2, D4)
                        Else
                            Call NumCnv(3, DC_TBL(Lp2).R(0) / 2, D4)
                        End If
                        PinS = PinS & " " & D4
                        PutData.Add(PinS)


                    Case 1, 2
                        '[ ] ï¿½l
                        If DC_TBL(Lp2).R(0) = DC_TBL(Lp2).R(1) Or DC_TBL(Lp2).typ = 2 Then
                            PinS = "SQ "
                            Call XY_Cnv(x, y, D4)
                            PinS = PinS & D4
                            If Unit = 0 Then
                                Call NumCnv(2, DC_TBL(Lp2).R(0) / 2, D4)
                            Else
                                Call NumCnv(3, DC_TBL(Lp2).R(0) / 2, D4)
                            End If
                            PinS = PinS & " " & D4
                            PutData.Add(PinS)
                        Else
                            '   ï¿½ï¿½ï¿½Ä`ï¿½ï¿½ï¿½ç‚ªï¿½ï¿½
                            PinS = "RC "
                            L3_x = x - DC_TBL(Lp2).R(0) / 2
                            L3_Y = y - DC_TBL(Lp2).R(1) / 2
                            Call XY_Cnv(L3_x, L3_Y, D4)
                            PinS = PinS & D4 & " "
                            Call XY_Cnv(DC_TBL(Lp2).R(0), DC_TBL(Lp2).R(1), D4)
                            PinS = PinS & D4


                            PutData.Add(PinS)
                        End If


                    ' Oval, cut and polygon outlines come from helper routines, bracketed by CT
                    ' and CE lines.
                    Case 3 'oval
                        '[ ]oval
                        PutData.Add("CT")
                        Call SymOvalPut(DC_TBL(Lp2).R(0), DC_TBL(Lp2).R(1), PutData, True, x, y)
                        PutData.Add("CE")
                    Case 4
                        PutData.Add("CT")
                        Call SymCutPut(DC_TBL(Lp2).R(0), DC_TBL(Lp2).R(1), PutData, True, x, y)
                        PutData.Add("CE")
                    Case 8
                        '[ ] ?qï¿½pï¿½`
                        PutData.Add("CT")
                        Call SymPolygonPut(1, x, y, DC_TBL(Lp2).R(0), DC_TBL(Lp2).R(1), DC_TBL(Lp2).R(2), PutData, True)
                        PutData.Add("CE")
                    ' Other shape codes take their size from COM_GETCASIZE on R(0) truncated to
                    ' Long, then follow the same SQ/RC rule.
                    Case Else
                        '[ ] Œ`ï¿½wï¿½è–³ï¿½ï¿½
                        Call COM_GETCASIZE(CLng(DC_TBL(Lp2).R(0)), L3_x, L3_Y)
                        If L3_x = L3_Y Then
                            PinS = "SQ "
                            Call XY_Cnv(x, y, D4)
                            PinS = PinS & D4
                            If Unit = 0 Then
                                Call NumCnv(2, L3_x / 2, D4)
                            Else
                                Call NumCnv(3, L3_x / 2, D4)
                            End If
                            PinS = PinS & " " & D4
                            PutData.Add(PinS)
                        Else
                            '   ï¿½ï¿½ï¿½Ä`ï¿½ï¿½ï¿½ç‚ªï¿½ï¿½
                            PinS = "RC "
                            L4_x = x - L3_x / 2
                            L4_Y = y - L3_Y / 2
                            Call XY_Cnv(L4_x, L4_Y, D4)
                            PinS = PinS & D4 & " "
                            L4_x = L3_x
                            L4_Y = L3_Y
                            Call XY_Cnv(L4_x, L4_Y, D4)
                            PinS = PinS & D4
                            PutData.Add(PinS)
                        End If
                End Select
                ' Stops at the first matching code, so a duplicated code in DC_TBL writes only one
                ' shape.
                Exit For
            End If
        Next Lp2

    End Sub
End Class
