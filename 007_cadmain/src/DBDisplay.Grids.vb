' Draws the grid overlays for the main drawing view and the zoom view into their off-screen buffer
' graphics. Each routine runs the same sequence between WIN_MODE_BACK(0) and WIN_MODE_BACK(1): a
' point grid at pitch GX/GY snapped to the origin in TF_IX(0), then up to eight reference
' plot-mark lattices from iGRD, then up to eight symbol grids from HGRD handed to H_GRID. Each
' lattice is skipped when its on-screen pitch is not above SYS_PARA(3), and each candidate point
' goes through HYOJI_OK_CHK with a mask index before it is drawn. World coordinates become pixels
' by subtracting the window's left edge and scaling, with Y measured down from the window's top
' edge.
Imports Common.MODULE_1
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Devices
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Math
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class DBDisplay

#Region "Variable"
#End Region
    ''' <summary>
    ''' Renders the grid layers for the main view over window MX1..MX2 by MY1..MY2 with pixel
    ''' factors POL_XC/POL_YC; it creates its own pen and disposes it on both exits, and draws
    ''' nothing when GRID_D_SW is 0.
    ''' </summary>
    Public Sub DISP_MAINGRID()
        Dim OKFLG As Short
        Dim RADKIK As Double
        Dim cx, cy As Double
        Dim ESIZE As Single
        Dim P2x, P2y As Double
        Dim GRD_D_FLG As Short
        Dim buff_Graphics As Graphics
        Dim DX, DY As Single
        Dim IX As Short
        Dim I0 As Short
        Dim MASK_GRD_type As Short
        Dim IPEN1 As New Pen(Color.White, 1)
        Dim XP, YP As Integer
        Dim P1x, P1y As Double
        Dim PP1x, PP1y As Double
        Dim XL1 As Double
        Dim XB1 As Double
        Dim PP3x, PP2x, PP4x As Double
        Dim TMPXY1(3) As Single
        Dim XL21 As Single
        Dim YL1, YL12, PP3y, PP2y, PP4y As Double
        Dim TMPXY2(3) As Single
        Dim YB1 As Single
        Dim TMPXY(3) As Single

        'POINTグリットの表示
        If GRID_D_SW = 0 Then IPEN1.Dispose() : Exit Sub

        ' Paired with WIN_MODE_BACK(1) at the end; any early exit added between them must also
        ' make that closing call.
        Call WIN_MODE_BACK(0)

        buff_Graphics = MainGraphics.BufferGraphics()

        ' A zero pitch would make the Step loops below never end, so the point grid is skipped but
        ' plot marks and symbols still draw.
        If GX = 0 Or GY = 0 Then GoTo GRID_ONSEN

        GRD_D_FLG = 0
        I0 = 8
        MASK_GRD_type = 8

        ' The pitch is converted to screen units; below SYS_PARA(3) the points would crowd
        ' together, so the pass is skipped.
        XL1 = GX / twip_to_sX / p_twip
        ' Int floors, so the start is the last grid line at or left of the window edge, counted
        ' from origin KGX; e.g. MX1=10.3, KGX=0.5, GX=1 gives Int(9.8)=9, so P1x=9.5.
        P1x = Int((MX1 - TF_IX(0).KGX) / GX) * GX + TF_IX(0).KGX
        P1y = Int((MY1 - TF_IX(0).KGY) / GY) * GY + TF_IX(0).KGY
        P2x = MX2
        P2y = MY2

        If XL1 < SYS_PARA(3) Then GoTo GRID_ONSEN

        For XL1 = P1x To P2x Step GX
            For YL1 = P1y To P2y Step GY
                Call HYOJI_OK_CHK(OKFLG, XL1, YL1, I0)
                If OKFLG = 1 Then
                    ' Y is flipped: pixel rows count down from MY2, the window's top.
                    XP = CInt(POL_XC * (XL1 - MX1))
                    YP = CInt(POL_YC * (MY2 - YL1))
                    ' A 0.1-pixel rectangle renders as a single dot.
                    buff_Graphics.DrawRectangle(IPEN1, XP, YP, 0.1F, 0.1F)
                End If
            Next YL1
        Next XL1

        ''''''小点の表示
        DX = GRD(0, 1)
        DY = GRD(1, 1)

        ' Crosses are drawn only when the cross pitch GRD(0,1)/GRD(1,1) is coarser than the point
        ' pitch.
        If GX >= DX Or GY >= DY Then GoTo GRID_ONSEN

        ' Mod on floating values leaves small remainders, so a 0.0001 tolerance on each side
        ' decides whether DX and DY are whole multiples of GX and GY; e.g. GX=0.5, DX=2.0 leaves 0
        ' and passes, DX=1.7 leaves 0.2 and skips.
        If ((DX Mod GX) > 0.0001 And (DX Mod GX) < GX - 0.0001) Or ((DY Mod GY) > 0.0001 And (DY Mod GY) < GY - 0.0001) Then GoTo GRID_ONSEN

        ' Crosses also require a square point grid or GX exactly 0.15875.
        If GX <> 0.15875 And GX <> GY Then GoTo GRID_ONSEN

        XL1 = DX / twip_to_sX / p_twip
        P1x = Int((MX1 - TF_IX(0).KGX) / DX) * DX + TF_IX(0).KGX
        P1y = Int((MY1 - TF_IX(0).KGY) / DY) * DY + TF_IX(0).KGY
        P2x = MX2
        P2y = MY2
        If XL1 < SYS_PARA(3) Then GoTo GRID_ONSEN
        For XL1 = P1x To P2x Step DX
            For YL1 = P1y To P2y Step DY
                Call HYOJI_OK_CHK(OKFLG, XL1, YL1, I0)

                If OKFLG = 1 Then
                    XP = CInt(POL_XC * (XL1 - MX1))
                    YP = CInt(POL_YC * (MY2 - YL1))
                    ' Crosses at pixel column 0 or row 0, or beyond the left or top edge, are
                    ' suppressed.
                    If (XP > 0) And (YP > 0) Then
                        ' Two thin 6-pixel bars centred on the point form a plus sign.
                        buff_Graphics.DrawRectangle(IPEN1, XP - 3, YP, 6, 0.1F)
                        buff_Graphics.DrawRectangle(IPEN1, XP, YP - 3, 0.1F, 6)
                    End If
                End If
            Next YL1
        Next XL1

GRID_ONSEN:
        ' Every skip above lands here, so the plot-mark and symbol passes always run; the scale
        ' maps the window with MY2 at the top.
        work_dw.P1Graphics.Scale(CSng(MX1), CSng(MY2), CSng(MX2), CSng(MY1), Vb6ScaleMode.vbUser)

        GRD_D_FLG = 1
        MASK_GRD_type = 8
        ESIZE = 3

        ''''基準ＰＬＯＴマーク
        For IX = 1 To 8
            ' Column 1 enables an entry; columns 4 to 7 hold the area corners, column 10 its angle
            ' in degrees, columns 2 and 3 are subtracted as the lattice origin, and columns 8 and
            ' 9 are the X and Y pitch.
            If iGRD(IX, 1) = 1 Then
                XB1 = iGRD(IX, 4)
                XL21 = iGRD(IX, 6)
                YL12 = iGRD(IX, 5)
                YB1 = iGRD(IX, 7)
                RADKIK = iGRD(IX, 10)
                Call GRID_IH(XB1, YL12, XL21, YB1, RADKIK)

                ' With a mirrored board XB1 and XL21 swap, so the rotation below pivots on the
                ' other X corner.
                If BRD_Mrr <> 0 Then
                    PP3x = XB1
                    XB1 = XL21
                    XL21 = CSng(PP3x)
                End If

                ' Folds the angle into (0, 90]; e.g. 135 becomes 45 and 180 becomes 90, while
                ' values at or below 90, negatives included, pass unchanged.
                Do While RADKIK > 90
                    RADKIK = RADKIK - 90
                Loop

                RADKIK = RADKIK * PI / 180
                ' PP2 becomes the opposite corner in the area's unrotated frame about (XB1, YL12);
                ' PP1 then holds the unrotated width and height.
                PP1x = XB1 - XL21
                PP1y = YL12 - YB1
                '左下のｵﾌｾｯﾄ座標値を与える
                PP2x = XB1 - (PP1x * Cos(-RADKIK) - PP1y * Sin(-RADKIK))
                PP2y = YL12 - (PP1x * Sin(-RADKIK) + PP1y * Cos(-RADKIK))
                '基点からの原点座標の距離
                PP1x = XB1 - PP2x
                PP1y = YL12 - PP2y

                ' PP3 and PP4 are the two remaining corners rotated back, so the four points bound
                ' the rotated area.
                PP3x = XB1 - (PP1x * Cos(RADKIK) - 0 * Sin(RADKIK))
                PP3y = YL12 - (PP1x * Sin(RADKIK) + 0 * Cos(RADKIK))
                PP4x = XB1 - (0 * Cos(RADKIK) - PP1y * Sin(RADKIK))
                PP4y = YL12 - (0 * Sin(RADKIK) + PP1y * Cos(RADKIK))

                '４点座標から左下座標と右上座標を求める
                cx = XB1
                ' cx/cy collect the minimum and PP1x/PP1y the maximum of the four corners, a box
                ' used only for the window test.
                cy = YL12
                PP1x = XB1
                PP1y = YL12
                If cx > XL21 Then cx = XL21
                If cx > PP3x Then cx = PP3x
                If cx > PP4x Then cx = PP4x
                If cy > YB1 Then cy = YB1
                If cy > PP3y Then cy = PP3y
                If cy > PP4y Then cy = PP4y
                If PP1x < XL21 Then PP1x = XL21
                If PP1x < PP3x Then PP1x = PP3x
                If PP1x < PP4x Then PP1x = PP4x
                If PP1y < YB1 Then PP1y = YB1
                If PP1y < PP3y Then PP1y = PP3y
                If PP1y < PP4y Then PP1y = PP4y

                ' Zero pitches would stall the Step loops and divide by zero in the snapping
                ' below.
                If iGRD(IX, 8) = 0 Or iGRD(IX, 9) = 0 Then GoTo Nextzu0
                If PP1x < MX1 Or cx > MX2 Then GoTo Nextzu0
                If PP1y < MY1 Or cy > MY2 Then GoTo Nextzu0

                If iGRD(IX, 8) / twip_to_sX / p_twip > SYS_PARA(3) Then
                    PP1x = XB1 - iGRD(IX, 2)
                    PP1y = YL12 - iGRD(IX, 3)
                    '左下のｵﾌｾｯﾄ座標値を与える
                    cx = XB1 - (PP1x * Cos(-RADKIK) - PP1y * Sin(-RADKIK))
                    cy = YL12 - (PP1x * Sin(-RADKIK) + PP1y * Cos(-RADKIK))
                    '基点からの原点座標の距離
                    XL21 = CSng(XB1 - cx)
                    YB1 = CSng(YL12 - cy)
                    ' Adding a signed half pitch before Fix rounds to the nearest pitch multiple,
                    ' half away from zero; the If below moves it up one pitch when it lands below
                    ' XB1. E.g. offset 4.9, pitch 2, origin 0: Fix(5.9/2)=2 gives 4, below 4.9, so
                    ' P1x=6.
                    P1x = Fix((XL21 + Sign(XL21) * iGRD(IX, 8) / 2) / iGRD(IX, 8)) * iGRD(IX, 8) + cx
                    P1y = Fix((YB1 + Sign(YB1) * iGRD(IX, 9) / 2) / iGRD(IX, 9)) * iGRD(IX, 9) + cy
                    If P1x < XB1 Then P1x = P1x + iGRD(IX, 8)
                    If P1y < YL12 Then P1y = P1y + iGRD(IX, 9)

                    XL21 = CSng(PP2x - cx)
                    YB1 = CSng(PP2y - cy)
                    ' The end is snapped the same way but moved down so the last point stays at or
                    ' inside PP2.
                    P2x = Fix((XL21 + Sign(XL21) * iGRD(IX, 8) / 2) / iGRD(IX, 8)) * iGRD(IX, 8) + cx
                    P2y = Fix((YB1 + Sign(YB1) * iGRD(IX, 9) / 2) / iGRD(IX, 9)) * iGRD(IX, 9) + cy
                    If P2x > PP2x Then P2x = P2x - iGRD(IX, 8)
                    If P2y > PP2y Then P2y = P2y - iGRD(IX, 9)

                    ' Only the upper ends are clamped to the window; the start is not.
                    If P2x > MX2 Then P2x = MX2
                    If P2y > MY2 Then P2y = MY2

                    ' The mask index for HYOJI_OK_CHK is the entry number minus one, 0 to 7,
                    ' whereas the point grid used 8.
                    I0 = CShort(IX - 1)
                    For XL1 = P1x To P2x Step iGRD(IX, 8)
                        For YL1 = P1y To P2y Step iGRD(IX, 9)
                            PP1x = XB1 - XL1
                            PP1y = YL12 - YL1
                            ' Each unrotated lattice point is rotated by the angle about (XB1,
                            ' YL12) to get its drawn position.
                            cx = XB1 - (PP1x * Cos(RADKIK) - PP1y * Sin(RADKIK))
                            cy = YL12 - (PP1x * Sin(RADKIK) + PP1y * Cos(RADKIK))
                            Call HYOJI_OK_CHK(OKFLG, cx, cy, I0)
                            If OKFLG = 1 Then
                                XP = CInt(POL_XC * (cx - MX1))
                                YP = CInt(POL_YC * (MY2 - cy))
                                ' A 3-pixel box offset by one pixel puts a small square around the
                                ' point.
                                buff_Graphics.DrawRectangle(IPEN1, XP - 1, YP - 1, ESIZE, ESIZE)
                            End If
                        Next YL1
                    Next XL1
                End If
            End If
Nextzu0:
        Next IX

        GRD_D_FLG = 2
        I0 = 0
        For IX = 1 To 8
            If HGRD(IX, 1) = 1 Then
                'ｼﾝﾎﾞﾙのひょうじ
                If HGRD(IX, 9) = 0 Or HGRD(IX, 10) = 0 Then GoTo Nextzu1

                ' Mirroring reverses which of columns 4 and 6 is the left edge, so the window test
                ' swaps them.
                If BRD_Mrr <> 0 Then

                    If HGRD(IX, 4) < MX1 Or HGRD(IX, 6) > MX2 Then GoTo Nextzu1

                Else

                    If HGRD(IX, 6) < MX1 Or HGRD(IX, 4) > MX2 Then GoTo Nextzu1

                End If

                If HGRD(IX, 7) < MY1 Or HGRD(IX, 5) > MY2 Then GoTo Nextzu1

                If HGRD(IX, 10) / twip_to_sX / p_twip > SYS_PARA(3) Then
                    ' Drawing is left to H_GRID with mask index 0 and this routine's pen, mark
                    ' size and buffer.
                    Call H_GRID(IX, I0, ESIZE, IPEN1, OKFLG, buff_Graphics)
                End If
            End If
Nextzu1:
        Next IX

        ' Restores the mode set at the start and frees the pen; both run on every path past the
        ' GRID_D_SW test.
        Call WIN_MODE_BACK(1)
        IPEN1.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the same layers as DISP_MAINGRID for the zoom window zx1..zx2 by zy1..zy2, using
    ''' twip_to_sX_ZM and POL_ZXC/POL_ZYC, and steps the plot-mark lattices without rotation.
    ''' </summary>
    Public Sub DISP_SUBGRID()
        Dim OKFLG As Short
        Dim ESIZE As Single
        Dim P2x, P2y As Double
        Dim GRD_D_FLG As Short
        Dim buff_Graphics As Graphics
        Dim DX, DY As Single
        Dim IX, I0, MASK_GRD_type As Short
        Dim IPEN1 As New Pen(Color.White, 1)
        Dim XP, YP As Integer
        Dim P1x, P1y As Double
        Dim XL1, XB1, XL21 As Double
        Dim TMPXY1(3) As Single
        Dim OTX As Single
        Dim YL1, YL12, YB1 As Double
        Dim TMPXY2(3) As Single
        Dim TMPXY(3) As Single
        Dim OTY As Single

        ' The buffer is fetched before the GRID_D_SW test, unlike in the main view.
        buff_Graphics = SubGraphics.BufferGraphics()

        'POINTグリットの表示
        If GRID_D_SW = 0 Then IPEN1.Dispose() : Exit Sub

        Call WIN_MODE_BACK(0)

        If GX = 0 Or GY = 0 Then GoTo GRID_ONSEN

        GRD_D_FLG = 0
        I0 = 8
        MASK_GRD_type = 8

        XL1 = GX / twip_to_sX_ZM / p_twip
        P1x = Int((zx1 - TF_IX(0).KGX) / GX) * GX + TF_IX(0).KGX
        P1y = Int((zy1 - TF_IX(0).KGY) / GY) * GY + TF_IX(0).KGY
        P2x = zx2
        P2y = zy2
        ' Same floor snapping and density test as the main view, against the zoom scale.
        If XL1 < SYS_PARA(3) Then GoTo GRID_ONSEN
        For XL1 = P1x To P2x Step GX
            For YL1 = P1y To P2y Step GY
                Call HYOJI_OK_CHK(OKFLG, XL1, YL1, I0)
                If OKFLG = 1 Then
                    XP = CInt(POL_ZXC * (XL1 - zx1))
                    YP = CInt(POL_ZYC * (zy2 - YL1))
                    buff_Graphics.DrawRectangle(IPEN1, XP, YP, 0.1F, 0.1F)
                End If
            Next YL1
        Next XL1

        ''''''小点の表示
        DX = GRD(0, 1)
        DY = GRD(1, 1)

        If GX >= DX Or GY >= DY Then GoTo GRID_ONSEN

        IX = CShort(GX / 0.0635)

GRID_ONSEN:
        ' Both paths reach here, so plot marks and symbols draw even when the point grid is
        ' skipped.
        work_dw.ZOOM.P1Graphics.Scale(CSng(zx1), CSng(zy2), CSng(zx2), CSng(zy1), Vb6ScaleMode.vbUser)

        GRD_D_FLG = 1
        MASK_GRD_type = 8
        ESIZE = 3

        ''''基準ＰＬＯＴマーク
        For IX = 1 To 8
            If iGRD(IX, 1) = 1 Then
                XB1 = iGRD(IX, 4)
                XL21 = iGRD(IX, 6)
                YL12 = iGRD(IX, 5)
                YB1 = iGRD(IX, 7)
                ' The angle goes straight from column 10 to GRID_IH and is not used again here;
                ' the lattice is stepped axis-aligned.
                Call GRID_IH(XB1, YL12, XL21, YB1, iGRD(IX, 10))

                If iGRD(IX, 8) = 0 Or iGRD(IX, 9) = 0 Then GoTo Nextzu0

                ' Lower-left sits in columns 4 and 5, upper-right in 6 and 7; mirroring swaps the
                ' X roles, so the overlap test and the start and end X corners below choose
                ' accordingly.
                If BRD_Mrr <> 0 Then
                    If XB1 < zx1 Or XL21 > zx2 Then GoTo Nextzu0
                Else
                    If XL21 < zx1 Or XB1 > zx2 Then GoTo Nextzu0
                End If

                If YB1 < zy1 Or YL12 > zy2 Then GoTo Nextzu0

                If iGRD(IX, 8) / twip_to_sX_ZM / p_twip > SYS_PARA(3) Then
                    If BRD_Mrr <> 0 Then
                        OTX = CSng(XL21 - iGRD(IX, 2))
                        OTY = CSng(YL12 - iGRD(IX, 3))
                    Else
                        OTX = CSng(XB1 - iGRD(IX, 2))
                        OTY = CSng(YL12 - iGRD(IX, 3))
                    End If
                    ' The offset from origin column 2 is rounded to the nearest pitch and re-based
                    ' on the origin; e.g. origin 0, pitch 2, left edge 4.9 gives Fix(5.9/2)*2=4,
                    ' bumped to 6 because it lies left of the edge.
                    P1x = Fix((OTX + Sign(OTX) * iGRD(IX, 8) / 2) / iGRD(IX, 8)) * iGRD(IX, 8) + iGRD(IX, 2)
                    P1y = Fix((OTY + Sign(OTY) * iGRD(IX, 9) / 2) / iGRD(IX, 9)) * iGRD(IX, 9) + iGRD(IX, 3)
                    If BRD_Mrr <> 0 Then
                        If P1x < XL21 Then P1x = P1x + iGRD(IX, 8)
                    ElseIf P1x < XB1 Then
                        P1x = P1x + iGRD(IX, 8)
                    End If
                    If P1y < YL12 Then P1y = P1y + iGRD(IX, 9)

                    If BRD_Mrr <> 0 Then
                        OTX = CSng(XB1 - iGRD(IX, 2))
                        OTY = CSng(YB1 - iGRD(IX, 3))
                    Else
                        OTX = CSng(XL21 - iGRD(IX, 2))
                        OTY = CSng(YB1 - iGRD(IX, 3))
                    End If
                    ' The far corner is snapped the same way and pulled back one pitch when it
                    ' overshoots, keeping every point inside the area; no clamp to the zoom window
                    ' is applied.
                    P2x = Fix((OTX + Sign(OTX) * iGRD(IX, 8) / 2) / iGRD(IX, 8)) * iGRD(IX, 8) + iGRD(IX, 2)
                    P2y = Fix((OTY + Sign(OTY) * iGRD(IX, 9) / 2) / iGRD(IX, 9)) * iGRD(IX, 9) + iGRD(IX, 3)
                    If BRD_Mrr <> 0 Then
                        If P2x > XB1 Then P2x = P2x - iGRD(IX, 8)
                    ElseIf P2x > XL21 Then
                        P2x = P2x - iGRD(IX, 8)
                    End If
                    If P2y > YB1 Then P2y = P2y - iGRD(IX, 9)

                    I0 = CShort(IX - 1)
                    For XL1 = P1x To P2x Step iGRD(IX, 8)
                        For YL1 = P1y To P2y Step iGRD(IX, 9)
                            Call HYOJI_OK_CHK(OKFLG, XL1, YL1, I0)
                            If OKFLG = 1 Then
                                XP = CInt(POL_ZXC * (XL1 - zx1))
                                YP = CInt(POL_ZYC * (zy2 - YL1))
                                buff_Graphics.DrawRectangle(IPEN1, XP - 1, YP - 1, ESIZE, ESIZE)
                            End If
                        Next YL1
                    Next XL1
                End If
            End If
Nextzu0:
        Next IX

        ' Symbols in the zoom view use a 4-pixel mark instead of 3.
        ESIZE = 4
        GRD_D_FLG = 2
        I0 = 0
        For IX = 1 To 8
            If HGRD(IX, 1) = 1 Then
                'ｼﾝﾎﾞﾙのひょうじ
                If HGRD(IX, 9) = 0 Or HGRD(IX, 10) = 0 Then GoTo Nextzu1

                If BRD_Mrr <> 0 Then

                    If HGRD(IX, 4) < zx1 Or HGRD(IX, 6) > zx2 Then GoTo Nextzu1

                Else

                    If HGRD(IX, 6) < zx1 Or HGRD(IX, 4) > zx2 Then GoTo Nextzu1

                End If

                If HGRD(IX, 7) < zy1 Or HGRD(IX, 5) > zy2 Then GoTo Nextzu1

                If HGRD(IX, 10) / twip_to_sX_ZM / p_twip > SYS_PARA(3) Then
                    Call H_GRID(IX, I0, ESIZE, IPEN1, OKFLG, buff_Graphics)
                End If
            End If
Nextzu1:
        Next IX

        ' Restores the mode set at the start and frees the pen on every path past the GRID_D_SW
        ' test.
        Call WIN_MODE_BACK(1)
        IPEN1.Dispose()

    End Sub


End Class
