' Draws overlays on the work drawing window and manages selection state and menu enabling for this
' module. Disp_Parts_Mark walks pattern-paste records, matches each pattern name against the color
' table PcolTbl and queues rotated rectangles, circles and crosses on work_dw.Disp.AfterDraw under
' the "MC" key. HASEN_LONG queues a single segment under a key chosen by disp_sw. L_ENKO_DISP
' draws a chain of MLINE segments directly on P1Graphics with filleted corners, using KAKUDO_PRC
' for directions, and writes zero back into MLINE radii it cannot honor. DISP_SEL_INIT reallocates
' the selection buffers, MLINE among them, and the MENU_LOCK routines flip MENU_lock_sw together
' with the matching controls on MIRACLE_1.
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports CadDataTypeModule
Imports DataSetLibrary.FilePackage
Imports Common
Partial Module DD_Module1
    ''パターンペーストをP1.DisPに書き込み
    Public Sub Disp_Parts_Mark()
        Dim PC_SCALE, PC_SP1, pc_col As Long
        Dim PMX, PMY0, PC_KAKU, rr, PC_EP1 As Double
        Dim flw As Single
        Dim TCEN(3) As Single, TCEN_Y(3) As Single
        Dim HC1 As Single
        Dim WX(1), WY(1) As Single
        Dim wx1(3), wy1(3) As Single
        Dim HR As Single
        Dim IYX, HYX As Integer
        Dim i, Mezai As Integer
        Dim U_ALM_COL(1) As Integer
        Dim D_ALM_COL(1) As Integer
        Dim WW As String

        ' Any runtime error jumps to ERR_RTN, whose Resume Next continues at the statement after
        ' the failing one, so a bad record or a missing table entry loses only that statement and
        ' drawing carries on.
        On Error GoTo ERR_RTN

        ' Nothing is drawn when the color table has no entries (its count is kept in
        ' PcolTbl(0).col) or when part-color display is switched off through PcolOnOff.
        If PcolTbl(0).col = 0 Or PcolOnOff = 0 Then Exit Sub

        ' Each scan keeps the LNO of the last Pcnv entry with the given L_ZOK, and leaves 0 when
        ' none matches; U_ALM_COL collects the entries for L_ZOK 9 and 19.
        U_ALM_COL(0) = 0
        U_ALM_COL(1) = 0
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = 9 Then
                U_ALM_COL(0) = Pcnv(i).LNO
            End If
            If Pcnv(i).L_ZOK = 19 Then
                U_ALM_COL(1) = Pcnv(i).LNO
            End If
        Next

        ' D_ALM_COL(0) and D_ALM_COL(1) get the LNO for L_ZOK 3 and 13; they are read below as
        ' TF_IX indices paired with slots 270 and 271.
        D_ALM_COL(0) = 0
        D_ALM_COL(1) = 0
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = 3 Then
                D_ALM_COL(0) = Pcnv(i).LNO
            End If
            If Pcnv(i).L_ZOK = 13 Then
                D_ALM_COL(1) = Pcnv(i).LNO
            End If
        Next

        work_dw.P1Graphics.DrawMode = GMN_MODE
        ' Slots 270 and 271 of TF_IX are handled in turn; IYX maps them to 0 and 1 so each uses
        ' its own D_ALM_COL entry, and a slot is skipped when its flg is 0 or when the TF_IX entry
        ' named by that D_ALM_COL has a nonzero KASI.
        For Mezai = 270 To 271
            IYX = Mezai - 270
            Select Case TF_IX(Mezai).flg
                Case 0
                Case Else
                    If TF_IX(D_ALM_COL(IYX)).KASI <> 0 Then Continue For

                    ' Records SP through EP of the slot are scanned in order; records whose flg is
                    ' 0 are passed over.
                    For PC_SP1 = TF_IX(Mezai).SP To TF_IX(Mezai).EP
                        Select Case TF_DT(PC_SP1).flg

                            Case 0
                            Case Else

                                If TF_DT(PC_SP1).IID = 9 Then
                                    ' An entry with IID 9 makes the loop jump: scanning resumes
                                    ' at R(0), as Next undoes the -1.
                                    PC_SP1 = TF_DT(PC_SP1).R(0) - 1
                                Else
                                    ' GETFIELD_TFDT fills the module-level WW1(0) from the record;
                                    ' a name whose first character is "#" leaves the record
                                    ' undrawn.
                                    Declare_Nclstd.GETFIELD_TFDT(TF_DT(PC_SP1), WW1(0))
                                    If Left(WW1(0).c_String, 1) = "#" Then Continue For

                                    PMX = TF_DT(PC_SP1).R(0)   '中心
                                    PMY0 = TF_DT(PC_SP1).R(1)
                                    ' R(2) is fed to Cos and Sin below, so it is the rotation in
                                    ' radians about the center R(0), R(1); R(7) indexes BF_IX to
                                    ' fetch the pattern name.
                                    PC_KAKU = TF_DT(PC_SP1).R(2)
                                    PC_SCALE = TF_DT(PC_SP1).R(7)  'パターン番号

                                    ' Cyan is the starting color; a pattern whose name matches no table entry is not drawn.
                                    pc_col = RGB(0, 255, 255)   'デフォルト色

                                    With BF_IX(PC_SCALE)
                                        WW = .B_NM_String
                                    End With


                                    ' Linear search of PcolTbl(1..col) by trimmed name; on a miss
                                    ' the For finishes with HYX at col + 1, which is how the test
                                    ' after the loop detects it.
                                    For HYX = 1 To PcolTbl(0).col
                                        If WW = Trim$(PcolTbl(HYX).pnm) Then
                                            pc_col = PcolTbl(HYX).col
                                            Exit For
                                        End If
                                    Next
                                    If HYX > PcolTbl(0).col Then GoTo L_0

                                    ' DsipP_Flg filters by PSYU: 1 hides entries whose PSYU is 0,
                                    ' 2 hides entries whose PSYU is 1, and 0 draws every matched
                                    ' pattern.
                                    If DsipP_Flg <> 0 Then
                                        If DsipP_Flg = 1 And PcolTbl(HYX).PSYU = 0 Then GoTo L_0
                                        If DsipP_Flg = 2 And PcolTbl(HYX).PSYU = 1 Then GoTo L_0
                                    End If
                                    ' Lw values 0, 1 and 2 select base widths 0.35, 0.12 and 0.02.
                                    If PcolTbl(HYX).Lw = 0 Then
                                        flw = 0.35
                                    End If
                                    If PcolTbl(HYX).Lw = 1 Then
                                        flw = 0.12
                                    End If
                                    If PcolTbl(HYX).Lw = 2 Then
                                        flw = 0.02
                                    End If

                                    ' The base width is scaled by 100 / SYS_PARA(1); for example
                                    ' Lw 0 with SYS_PARA(1) = 50 gives 0.35 * 100 / 50 = 0.7.
                                    flw = flw * 100 / SYS_PARA(1)


                                    ' The table rectangle is stored as two opposite corners and
                                    ' expanded in the order (X0,Y0), (X1,Y0), (X1,Y1), (X0,Y1), so
                                    ' corners 0 and 2 and corners 1 and 3 are the diagonal pairs
                                    ' the circle and cross code relies on.
                                    wx1(0) = PcolTbl(HYX).X(0)
                                    wy1(0) = PcolTbl(HYX).Y(0)
                                    wx1(1) = PcolTbl(HYX).X(1)
                                    wy1(1) = PcolTbl(HYX).Y(0)

                                    wx1(2) = PcolTbl(HYX).X(1)
                                    wy1(2) = PcolTbl(HYX).Y(1)

                                    wx1(3) = PcolTbl(HYX).X(0)
                                    wy1(3) = PcolTbl(HYX).Y(1)

                                    ' Each corner is rotated by PC_KAKU about the origin and
                                    ' shifted to the center; a corner (2, 0) at a quarter turn
                                    ' (Cos 0, Sin 1) lands at (PMX, PMY0 + 2). Edge i runs from
                                    ' corner i to corner i + 1, wrapping from 3 back to 0 so the
                                    ' outline closes, and TCEN keeps the rotated corners for the
                                    ' marks.
                                    For i = 0 To 3
                                        rr = wx1(i)
                                        PC_EP1 = wy1(i)
                                        WX(0) = PMX + (rr * Cos(PC_KAKU) - PC_EP1 * Sin(PC_KAKU))
                                        WY(0) = PMY0 + rr * Sin(PC_KAKU) + PC_EP1 * Cos(PC_KAKU)
                                        TCEN(i) = WX(0)
                                        TCEN_Y(i) = WY(0)

                                        If i = 3 Then
                                            rr = wx1(0)
                                            PC_EP1 = wy1(0)

                                        Else
                                            rr = wx1(i + 1)
                                            PC_EP1 = wy1(i + 1)
                                        End If

                                        WX(1) = PMX + (rr * Cos(PC_KAKU) - PC_EP1 * Sin(PC_KAKU))
                                        WY(1) = PMY0 + rr * Sin(PC_KAKU) + PC_EP1 * Cos(PC_KAKU)
                                        ' haba_sw picks the stroke style: 1 queues AddLines with
                                        ' the scaled width flw, 0 queues AddLine with width 1, and
                                        ' any other value uses flw * 5 * BAI as the width.
                                        If haba_sw = 1 Then
                                            work_dw.Disp.AfterDraw.AddLines(
                                                    "MC", WX(0), WY(0), WX(1), WY(1), pc_col, flw)
                                        Else
                                            If haba_sw = 0 Then
                                                HC1 = 1
                                            Else
                                                HC1 = flw * 5 * BAI
                                            End If
                                            work_dw.Disp.AfterDraw.AddLine(
                                               "MC", WX(0), WY(0), WX(1), WY(1), pc_col, HC1)
                                        End If

                                    Next


                                    ' MK 1 and 3 add a circle and MK 2 and 3 add the two
                                    ' diagonals, so MK 3 gets both marks.
                                    If PcolTbl(HYX).MK = 1 Or PcolTbl(HYX).MK = 3 Then

                                        ' The radius is half the shorter rectangle side so the
                                        ' circle fits inside, e.g. a 4 by 2 rectangle gives HR =
                                        ' 1; the center is the midpoint of rotated diagonal
                                        ' corners 0 and 2, which is the rotated rectangle center.
                                        If Abs(wx1(2) - wx1(0)) < Abs(wy1(2) - wy1(0)) Then
                                            HR = Abs(wx1(2) - wx1(0)) / 2
                                        Else
                                            HR = Abs(wy1(2) - wy1(0)) / 2
                                        End If

                                        rr = (TCEN(0) + TCEN(2)) / 2

                                        PC_EP1 = (TCEN_Y(0) + TCEN_Y(2)) / 2
                                        ' With haba_sw 1 the stroke width is shown as two circles
                                        ' at HR ± flw/2; HR = 1 and flw = 0.7 give radii 1.35 and
                                        ' 0.65.
                                        If haba_sw = 1 Then
                                            HC1 = HR + flw / 2
                                            work_dw.Disp.AfterDraw.AddCircle(
                                                "MC", rr, PC_EP1, pc_col, HC1, 1, False)
                                            HC1 = HR - flw / 2
                                            work_dw.Disp.AfterDraw.AddCircle(
                                             "MC", rr, PC_EP1, pc_col, HC1, 1, False)
                                        Else
                                            If haba_sw = 0 Then
                                                HC1 = 1
                                            Else
                                                HC1 = flw * 5 * BAI
                                            End If
                                            work_dw.Disp.AfterDraw.AddCircle(
                                     "MC", rr, PC_EP1, pc_col, HR, HC1, False)
                                        End If

                                    End If

                                    ' The diagonals join rotated corners 0–2 and 1–3 and cross at
                                    ' the rectangle center.
                                    If PcolTbl(HYX).MK = 2 Or PcolTbl(HYX).MK = 3 Then
                                        If haba_sw = 1 Then
                                            work_dw.Disp.AfterDraw.AddLines(
                                                "MC", TCEN(0), TCEN_Y(0), TCEN(2), TCEN_Y(2), pc_col, flw)
                                            work_dw.Disp.AfterDraw.AddLines(
                                               "MC", TCEN(1), TCEN_Y(1), TCEN(3), TCEN_Y(3), pc_col, flw)
                                        Else
                                            If haba_sw = 0 Then
                                                HC1 = 1
                                            Else
                                                HC1 = flw * 5 * BAI
                                            End If
                                            work_dw.Disp.AfterDraw.AddLine(
                                                "MC", TCEN(0), TCEN_Y(0), TCEN(2), TCEN_Y(2), pc_col, HC1)
                                            work_dw.Disp.AfterDraw.AddLine(
                                               "MC", TCEN(1), TCEN_Y(1), TCEN(3), TCEN_Y(3), pc_col, HC1)
                                        End If
                                    End If

                                End If
' Target for records skipped after the table lookup; control goes on with the next record.
L_0:
                        End Select
                    Next
            End Select
        Next
        Exit Sub
ERR_RTN:
        Resume Next
    End Sub
    ''Declare_Nclstd.GETFIELD_TFDTを呼ぶために作成
    Public Sub GETFIELD_TFDT_DUMY(ByVal TFDT As TFDATA)
        ' Thin wrapper; the decoded fields land in the module-level WW1(0), the same slot
        ' Disp_Parts_Mark reads after its own call.
        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
    End Sub

    Public Sub HASEN_LONG(ByVal TYP As Short, _
                          ByRef Htyp As Short, _
                          ByRef DC As Short, _
                          ByRef Hdt() As Double, _
                          ByRef Hlng1 As Double, _
                          ByRef Hlng2 As Double, _
                          ByRef HKlng As Double, _
       Optional ByVal disp_sw As Integer = 0, _
       Optional ByRef WCOL As Integer = 0)


        ' The three output lengths are reset to 0 on every call and are not computed anywhere in
        ' this routine.
        Hlng1 = 0
        Hlng2 = 0
        HKlng = 0
        ' The segment Hdt(0..3) is queued in color WCOL at the current P1DrawWidth, tagged "MM",
        ' "MC" or "EDIT" for disp_sw 1, 2 or 5; any other disp_sw, including the default 0, draws
        ' nothing.
        Select Case disp_sw
            Case 1
                work_dw.Disp.AfterDraw.AddLines(
                            "MM", Hdt(0), Hdt(1), Hdt(2), Hdt(3), WCOL, work_dw.P1DrawWidth)
            Case 2
                work_dw.Disp.AfterDraw.AddLines(
                            "MC", Hdt(0), Hdt(1), Hdt(2), Hdt(3), WCOL, work_dw.P1DrawWidth)
            Case 5
                work_dw.Disp.AfterDraw.AddLines(
                         "EDIT", Hdt(0), Hdt(1), Hdt(2), Hdt(3), WCOL, work_dw.P1DrawWidth)

        End Select


    End Sub

    ''' <summary>
    ''' Returns the direction of (dx, dy) between 0 and 2·PAI: Atan of dy over |dx| gives the angle
    ''' on the right half, a negative dx mirrors it as PAI − angle, and a negative result is lifted
    ''' by 2·PAI. For example dx = −1, dy = 1 gives PAI − Atan(1), and dx = 1, dy = −1 gives 2·PAI −
    ''' Atan(1).
    ''' </summary>
    Private Function KAKUDO_PRC(ByRef dx As Single, ByRef dy As Single) As Single
        Dim hx As Single
        ' A vertical vector maps to PAI/2 when pointing up and to 3·PAI/2 otherwise, so the zero
        ' vector also returns 3·PAI/2.
        If dx = 0 Then
            If dy > 0 Then
                hx = PAI / 2
            Else
                hx = (3 * PAI) / 2
            End If
        Else
            hx = Math.Atan(dy / Abs(dx))  '角度設定
            If dx < 0 Then
                hx = PAI - hx
            End If
            If hx < 0 Then
                hx = PAI * 2 + hx
            End If

        End If
        Return hx
    End Function

    ''ライン選択時のエンコ
    Public Sub L_ENKO_DISP( _
      ByRef FM0 As DisplayForm, _
      ByRef F_P As Short, _
      ByRef T_P As Short, _
      ByRef XX As Single, _
      ByRef YY As Single, _
      Optional ByVal disp_sw As Int32 = 5)


        ' Draws MLINE segments F_P through T_P shifted by XX and YY, rounding the corner at the
        ' end of each segment with an arc of that segment's r. The pen point DX(1), DY(1) carries
        ' the start of the next straight piece between passes, and any fillet that cannot be drawn
        ' has its r set to 0 in MLINE, changing the shared data.
        Dim i_p, SP As Short
        Dim TT(2), HY(2), DX(2), DY(2) As Double
        Dim CX(4), CY(4) As Single
        Dim HKK, EKK, HCR1, HCR2, HXL, SW, PCX, PCY, P_ZX, P_ZY As Single
        Dim HL2 As Single
        Dim KK As Integer
        Dim HCT1, HCT2, R As Single
        Dim DDX, DDY As Single '座標差分

        ' A lone segment flagged by MR = -1 is a full circle: center MLINE(1).x1, y1 plus the
        ' offset, radius MLINE(1).x2, drawn as one Arc over its screen bounding box before
        ' returning.
        If F_P = T_P And MR(F_P) = -1 Then
            DX(2) = MLINE(1).x1 + XX
            DY(2) = MLINE(1).y1 + YY
            R = MLINE(1).x2
            DX(0) = DX(2) - R
            DX(1) = DX(0)
            DY(0) = DY(2)
            DY(1) = DY(0)
            SW = 0
            If SW = 0 Then
                PCX = POL_XC
                PCY = POL_YC
                P_ZX = MX1
                P_ZY = MY2
            Else
                PCX = POL_ZXC
                PCY = POL_ZYC
                P_ZX = zx1
                P_ZY = zy2
            End If
            ' World to screen: x scales by PCX after subtracting P_ZX, and y is flipped as P_ZY −
            ' y before scaling by PCY, so CX(1), CY(1) and CX(2), CY(2) are opposite corners of
            ' the circle's box.
            CX(1) = PCX * (DX(2) - R - P_ZX)
            CY(1) = PCY * (P_ZY - DY(2) - R)
            CX(2) = PCX * (DX(2) + R - P_ZX)
            CY(2) = PCY * (P_ZY - DY(2) + R)

            If HCT2 > HCT1 Then
                CX(3) = PCX * (DX(0) - P_ZX)
                CX(4) = PCX * (DX(1) - P_ZX)
                CY(3) = PCY * (P_ZY - DY(0))
                CY(4) = PCY * (P_ZY - DY(1))
            Else
                CX(3) = PCX * (DX(1) - P_ZX)
                CX(4) = PCX * (DX(0) - P_ZX)
                CY(3) = PCY * (P_ZY - DY(1))
                CY(4) = PCY * (P_ZY - DY(0))
            End If

            work_dw.P1Graphics.Arc(CX(1), CY(1), CX(2), CY(2), HCT1, HCT2)
            work_dw.P1Graphics.PSet(0, 0, 0)
            Exit Sub
        End If

        ' When segment F_P starts where T_P ends the chain is closed, and SP = 1 makes the loop
        ' begin one step early so the corner joining T_P back to F_P is rounded as well; otherwise
        ' the pen starts at F_P's start point.
        If MLINE(F_P).x1 = MLINE(T_P).x2 And MLINE(F_P).y1 = MLINE(T_P).y2 Then
            SP = 1
        Else
            SP = 0
            DX(1) = MLINE(F_P).x1 + XX
            DY(1) = MLINE(F_P).y1 + YY
        End If


        ' Straight pieces, arcs and single pixels all use the current foreground color of
        ' P1Graphics.
        KK = work_dw.P1Graphics.ForeColor
        For i_p = F_P - SP To T_P
            ' The extra first pass treats T_P as the incoming leg and F_P's start as the corner;
            ' its radius comes from T_P only when TF_IX(0).IID > 1, and the pen is placed on the
            ' corner without drawing.
            If i_p < F_P Then
                TT(0) = MLINE(T_P).x1 + XX
                HY(0) = MLINE(T_P).y1 + YY

                TT(1) = MLINE(F_P).x1 + XX
                HY(1) = MLINE(F_P).y1 + YY
                If TF_IX(0).IID > 1 Then
                    R = MLINE(T_P).r
                Else
                    R = 0
                End If

                DX(1) = TT(1)
                DY(1) = HY(1)
            Else

                '始点  終点座標
                TT(0) = MLINE(i_p).x1 + XX
                HY(0) = MLINE(i_p).y1 + YY

                TT(1) = MLINE(i_p).x2 + XX
                HY(1) = MLINE(i_p).y2 + YY


                R = MLINE(i_p).r
            End If

            ' TT(2), HY(2) is the far end of the outgoing leg; on the last pass of a closed chain
            ' it wraps to the end of F_P.
            If i_p = T_P And SP = 1 Then
                TT(2) = MLINE(F_P).x2 + XX
                HY(2) = MLINE(F_P).y2 + YY

            Else
                TT(2) = MLINE(i_p + 1).x2 + XX
                HY(2) = MLINE(i_p + 1).y2 + YY
            End If

            ' And binds tighter than Or, so the corner stays sharp at the end of an open chain or
            ' whenever the radius is 0, and control falls through to the straight piece.
            If i_p = T_P And SP = 0 Or R = 0 Then

            Else
                '最初の角度
                DDX = TT(0) - TT(1)
                DDY = (HY(0) - HY(1))
                ' HKK points from the corner back along the incoming leg and EKK along the
                ' outgoing leg; HCR1 and HCR2 are the two leg lengths.
                HKK = KAKUDO_PRC(DDX, DDY)

                '２Ｐの長さ
                HCR1 = Math.Sqrt(DDX * DDX + DDY * DDY)

                DDX = TT(2) - TT(1)
                DDY = (HY(2) - HY(1))
                EKK = KAKUDO_PRC(DDX, DDY)

                HCR2 = Math.Sqrt(DDX * DDX + DDY * DDY)

                ' Collinear or reversed legs (difference 0 or PAI within 0.0001) cannot take a
                ' fillet, so the radius is cleared and the corner is drawn sharp.
                If Math.Abs(HKK - EKK) < 0.0001 Or Math.Abs(Math.Abs(HKK - EKK) - PAI) < 0.0001 Then
                    MLINE(If(i_p < F_P, T_P, i_p)).r = 0
                Else


                    ' Lifting the smaller direction by 2·PAI keeps the difference at most PAI, the
                    ' angle between the legs.
                    If Math.Abs(EKK - HKK) > PAI Then
                        If EKK < HKK Then
                            EKK = EKK + (2 * PAI)
                        Else
                            HKK = HKK + (2 * PAI)
                        End If
                    End If

                    ' HL2 is the distance from the corner to each tangent point, R·tan(PAI/2 −
                    ' θ/2) for leg angle θ; legs at a right angle give HL2 = R·tan(PAI/4) = R, so
                    ' with R = 5 each tangent point lies 5 units from the corner.
                    HL2 = R * Math.Tan((PAI / 2) - Math.Abs(HKK - EKK) / 2)
                    ' A tangent point must lie within both legs; otherwise the radius is cleared
                    ' and the corner is drawn sharp.
                    If HL2 >= HCR1 Or HL2 >= HCR2 Then
                        MLINE(If(i_p < F_P, T_P, i_p)).r = 0
                    Else

                        If i_p >= F_P Then

                            ' HXL is the distance from the pen, possibly already advanced by the
                            ' previous fillet, to this corner; a tangent point beyond it would
                            ' overlap that fillet, so the radius is cleared and only a straight
                            ' piece is drawn.
                            DDX = DX(1) - TT(1)
                            DDY = DY(1) - HY(1)
                            HXL = Math.Sqrt(DDX * DDX + DDY * DDY)
                            If HL2 > HXL Then
                                MLINE(i_p).r = 0
                                GoTo NEXT_RTN
                            End If

                        End If

                        '２の始点座標
                        DDX = TT(0) - TT(1)
                        DDY = (HY(0) - HY(1))
                        ' Tangent points are found by stepping HL2 from the corner along each unit
                        ' leg: DX(0), DY(0) on the incoming leg and DX(1), DY(1) on the outgoing
                        ' one.
                        DX(0) = TT(1) + HL2 * DDX / HCR1
                        DY(0) = HY(1) + HL2 * DDY / HCR1

                        '表示
                        If i_p >= F_P And (FM0 = DisplayForm.Work_dw Or FM0 = DisplayForm.Both) Then

                            work_dw.DLine(DX(1), DY(1), DX(0), DY(0), KK, 0)
                        End If

                        '２の終点座標
                        DDX = TT(2) - TT(1)
                        DDY = HY(2) - HY(1)
                        DX(1) = TT(1) + HL2 * DDX / HCR2
                        DY(1) = HY(1) + HL2 * DDY / HCR2
                        '円弧中心座標 
                        DDX = TT(0) - TT(1)
                        DDY = (HY(0) - HY(1))
                        ' The arc center lies R away from the incoming tangent point,
                        ' perpendicular to the incoming leg, with the sign of EKK − HKK choosing
                        ' the side.
                        If EKK - HKK > 0 Then

                            DX(2) = DX(0) - DDY * R / HCR1

                            DY(2) = DY(0) + DDX * R / HCR1

                        Else
                            DX(2) = DX(0) + DDY * R / HCR1

                            DY(2) = DY(0) - DDX * R / HCR1

                        End If


                        ' HCT1 and HCT2 are the directions from the center to the two tangent
                        ' points, unwrapped so they differ by at most PAI before being handed to
                        ' Arc as its angles.
                        DDX = DX(0) - DX(2)
                        DDY = DY(0) - DY(2)
                        HCT1 = KAKUDO_PRC(DDX, DDY)
                        DDX = DX(1) - DX(2)
                        DDY = DY(1) - DY(2)
                        HCT2 = KAKUDO_PRC(DDX, DDY)

                        If Math.Abs(HCT1 - HCT2) > PAI Then

                            If HCT1 < HCT2 Then
                                HCT1 = HCT1 + (2 * PAI)
                            Else
                                HCT2 = HCT2 + (2 * PAI)
                            End If
                        End If


                        '単票

                        If i_p >= F_P Then
                            If FM0 = DisplayForm.Work_dw Or FM0 = DisplayForm.Both Then

                                SW = 0
                                If SW = 0 Then
                                    PCX = POL_XC
                                    PCY = POL_YC
                                    P_ZX = MX1
                                    P_ZY = MY2
                                Else
                                    PCX = POL_ZXC
                                    PCY = POL_ZYC
                                    P_ZX = zx1
                                    P_ZY = zy2
                                End If
                                CX(1) = PCX * (DX(2) - R - P_ZX)
                                CY(1) = PCY * (P_ZY - DY(2) - R)
                                CX(2) = PCX * (DX(2) + R - P_ZX)
                                CY(2) = PCY * (P_ZY - DY(2) + R)


                                If HCT2 > HCT1 Then
                                    CX(3) = PCX * (DX(0) - P_ZX)
                                    CX(4) = PCX * (DX(1) - P_ZX)
                                    CY(3) = PCY * (P_ZY - DY(0))
                                    CY(4) = PCY * (P_ZY - DY(1))
                                Else
                                    CX(3) = PCX * (DX(1) - P_ZX)
                                    CX(4) = PCX * (DX(0) - P_ZX)
                                    CY(3) = PCY * (P_ZY - DY(1))
                                    CY(4) = PCY * (P_ZY - DY(0))
                                End If

                                ' When both ends map to the same screen point, one pixel is set in
                                ' place of the Arc call.
                                If CX(3) = CX(4) And CY(3) = CY(4) Then
                                    work_dw.P1Graphics.SetPixelV(CX(3), CY(3), KK)
                                Else
                                    work_dw.P1Graphics.Arc(CX(1), CY(1), CX(2), CY(2), HCT1, HCT2)
                                End If

                            End If
                        End If
                        ' After a fillet the pen already stands on the outgoing tangent point, so
                        ' the straight-piece step is skipped for this corner.
                        Continue For

                    End If
                End If
            End If
' Straight piece from the pen to a sharp corner, after which the corner becomes the next pen
' position; the closing pass only moves the pen.
NEXT_RTN:
            '直線表示
            If i_p >= F_P Then
                If FM0 = DisplayForm.Work_dw Or FM0 = DisplayForm.Both Then

                    '直線　表示
                    work_dw.DLine(DX(1), DY(1), TT(1), HY(1), KK, 0)

                End If
                '次のラインの始点
                DX(1) = TT(1)
                DY(1) = HY(1)
            End If
        Next i_p


        work_dw.P1Graphics.PSet(0, 0, 0)

    End Sub

    ''' <summary>
    ''' Switches to selection mode: redraws, hides the cross cursor and marker, then reallocates the
    ''' selection buffers; ReDim without Preserve discards old contents, so existing selections and
    ''' MLINE chains are emptied.
    ''' </summary>
    Public Sub DISP_SEL_INIT()
        Dim ms As Short
        SELECT_MODE = 1
        work_dw.Disp.Display(0, 0)
        CROSS_CUR_MOVE(-1, 0, 0)
        work_dw.KOKO.Visible = False

        work_dw.P1.Cursor = WCursor

        ' Selection ranges and the MLINE, bid, brid, bdc and BCOL tables get slots 0 to 1000 each;
        ' zero counts in SEL_SP(0), bid(0) and BB mark them empty.
        MAXsel = 1000
        ReDim SEL_SP(MAXsel)
        ReDim SEL_EP(MAXsel)
        ReDim SEL_SBP(MAXsel)
        ReDim SEL_EBP(MAXsel)

        MAXbb = 1000
        ReDim bid(MAXbb)
        ReDim MLINE(MAXbb)
        ReDim brid(MAXbb)
        ReDim bdc(MAXbb)
        ReDim BCOL(MAXbb)


        SEL_SP(0) = 0
        bid(0) = 0
        DRAG_FF_SW = 0
        DRAG_FF_ZSW = 0
        SEL_ORG_SW = 0
        BB = 0
        mx(0) = 0
        UCHI_FIND_SW = -1
        ' Prompt message 8 or 7, chosen by SEL_MODE_SW, is shown only when MENU_code is below 30.
        If MENU_code < 30 Then
            If SEL_MODE_SW = 1 Then
                ms = 8
                MSG_DISP(ms)
            Else
                ms = 7
                MSG_DISP(ms)

            End If
        End If
        SOU_EDIT_SW = 0
        SEL_DCD = 0
        ' SEL_FLG gets one flag per TF data record up to TF_IX(0).EP plus 100 spare entries.
        ReDim SEL_FLG(TF_IX(0).EP + 100)

        RP_TBL_MAX = 1000
        ReDim_UTILITY.DoReDim(RP_TBL, RP_TBL_MAX, False)
        ' A count of -1 marks RP_TBL as holding no entries.
        RP_TBL_CNT = -1
        'アフターも消さなきゃ！
        work_dw.Disp.AfterDraw.DelItem("L_ENKO_DISP")
        work_dw.Disp.AfterDraw.DelBlock(True)

    End Sub
    ''' <summary>
    ''' Reverse of MENU_LOCK_ON: clears MENU_lock_sw and re-enables a(0) to a(6), tbrButton, yoko
    ''' and ViewLayerPanel.
    ''' </summary>
    Public Sub MENU_LOCK_OFF()
        Dim i As Short

        MENU_lock_sw = 0

        For i = 0 To 6

            MIRACLE_1.a(i).Enabled = True

        Next

        MIRACLE_1.tbrButton.Enabled = True
        MIRACLE_1.yoko.Enabled = True
        MIRACLE_1.ViewLayerPanel.Enabled = True

    End Sub
    ''' <summary>
    ''' Broader unlock: besides clearing MENU_lock_sw it enables a(0), a(1) and a(3) to a(6),
    ''' leaving a(2) as it is, plus four a2 entries and the named menu items; tbrButton, yoko and
    ''' ViewLayerPanel are left unchanged.
    ''' </summary>
    Public Sub MENU_LOCK_OFF2()

        MENU_lock_sw = 0
        With MIRACLE_1
            .a(0).Enabled = True
            .a(1).Enabled = True
            .a(3).Enabled = True
            .a(4).Enabled = True
            .a(5).Enabled = True
            .a(6).Enabled = True

            .a2(6).Enabled = True
            .a2(7).Enabled = True
            .a2(11).Enabled = True
            .a2(16).Enabled = True


            .Open.Enabled = True
            .Print.Enabled = True
            .Save.Enabled = True
            ._3D.Enabled = True
            ._3D_PARTS.Enabled = True
            .Conduction.Enabled = True
            ._Property.Enabled = True

            .Net.Enabled = True
            .NetLST.Enabled = True
            .Rats.Enabled = True
            .PartNet.Enabled = True
            .SigNet.Enabled = True
            .VGDisp.Enabled = True
            .Parts.Enabled = True


            .Find.Enabled = True
            .FindParts.Enabled = True
            .Aperture.Enabled = True
            .Measure.Enabled = True
            .Edit.Enabled = True
            .SurfaceChange.Enabled = True
            .DefColChange.Enabled = True
            .Capture.Enabled = True
            .SIMYU.Enabled = True
            .FRDisp.Enabled = True
            .HoleOnOff.Enabled = True
            .Comparison.Enabled = True
            .Plist.Enabled = True
        End With

    End Sub

    ''' <summary>
    ''' Sets MENU_lock_sw to 1 and disables a(0) to a(6), tbrButton, yoko and ViewLayerPanel, the
    ''' exact set MENU_LOCK_OFF turns back on.
    ''' </summary>
    Public Sub MENU_LOCK_ON()
        Dim i As Short
        MENU_lock_sw = 1
        For i = 0 To 6
            MIRACLE_1.a(i).Enabled = False
        Next
        MIRACLE_1.tbrButton.Enabled = False
        MIRACLE_1.yoko.Enabled = False
        MIRACLE_1.ViewLayerPanel.Enabled = False
    End Sub


End Module
