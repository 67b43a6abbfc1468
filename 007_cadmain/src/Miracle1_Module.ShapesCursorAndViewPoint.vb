' Draws drag boxes, arcs, rectangles and table-driven pad symbols on the work_dw picture, moves
' the cross cursor, and sets the visible window from a view point and a zoom. World coordinates
' become pixels through POL_XC, POL_YC, MX1 and MY2, with Y measured down from MY2 so that larger
' Y is higher on screen. Some shapes go straight to GDI calls, while others are queued on
' work_dw.Disp.AfterDraw in world units. DISP_RAND looks a code up in DC_TBL and builds its symbol
' from DISP_ARC, DISP_KUKEI and line calls, which read the pen and fill state it sets first. The
' two ViewPoint routines set ViewPoint and BAI, then pass the new window to InitP1Scales and
' redraw.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage
Imports Common.Language
Imports Common
Partial Module Miracle1_Module
    ''' <summary>
    ''' Queues the four sides of a drag box whose diagonal runs from (CX1,CY1) to (X,Y), rotated
    ''' when ZH(8) holds a positive angle and tab 1 is selected. Modes above 1 return at once, and
    ''' mode 0 only clears Draw_XY.flg. Mode 1 draws in white with XorPen, and a negative mode draws
    ''' in the layer color with CopyPen. CX1 to Y pass through Draw_XY.SetRect and are written back
    ''' by GetRect, so the caller's values can change.
    ''' </summary>
    Sub DISP_HAKO_7_GRID(ByRef mode As Short, ByRef CX1 As Double, ByRef CY1 As Double, ByRef X As Double, ByRef Y As Double)
        Dim img_col As Integer
        Dim DD As Double
        Dim Kaku, kaku1, dx, dy As Double
        Dim KX1, KY1, KX2, KY2, KX3, KY3, KX4, KY4 As Double

        If mode > 1 Then
            Exit Sub
        End If

        CROSC_Flg = 1           '//クロスカーソル画面外⇒表示スル

        ' Cleared before the mode 0 exit, so a mode 0 call only drops the cursor flag and sets
        ' CROSC_Flg.
        Draw_XY.flg = False 'カーソル表示ONならカーソルOFF
        If mode = 0 Then Exit Sub
        ' No box is queued during a redraw while REDRAW_DRAG_OFF_SW is 1, and CROSC_Flg is left at
        ' 1 on that exit.
        If REDRAW_DRAG_OFF_SW = 1 Then
            Exit Sub
        End If             '//再表示の時カーソルしない

        CROSC_Flg = 1           '//クロスカーソル画面外⇒表示スル

        If mode = 1 Then
            work_dw.P1DrawMode = Vb6Enum_MODULE.Vb6DrawMode.XorPen '//描画モード  "R7" 対象の色反転
            img_col = RGB(255, 255, 255)
        Else
            work_dw.P1DrawMode = Vb6Enum_MODULE.Vb6DrawMode.CopyPen '//描画モード
            img_col = SOU_L_COL(ACTNO_DPOS)
        End If

        If mode = 3 Then
            img_col = RGB(255, 255, 255) '//白線を縮小画面に表示
        End If

        If mode = 4 Then
            img_col = 0 '//白消し
        End If

        Draw_XY.SetRect(CX1, CY1, X, Y)

        ' The corners are visited in the order K1, K3, K2, K4. K1 and K2 are the dragged diagonal
        ' ends, and K3 and K4 are the other two corners of the upright box.
        KX1 = CX1 : KY1 = CY1
        KX2 = X : KY2 = Y
        KX3 = KX1 : KY3 = KY2
        KX4 = KX2 : KY4 = KY1
        '回転した四角の表示

        If Val(GAMEN_SET.ZH(8).Text) > 0 And GAMEN_SET.TAB1.SelectedIndex = 1 Then
            ' The angle is brought into (0, 90] by whole steps of 90, so 135 becomes 45 and 180
            ' becomes 90, and is then turned into radians.
            Kaku = Val(GAMEN_SET.ZH(8).Text)
            Do Until Kaku <= 90
                Kaku = Kaku - 90
            Loop
            Kaku = Kaku * 3.141592653589793 / 180
            kaku1 = -Kaku

            dx = KX1 - KX2
            dy = KY1 - KY2
            DD = Math.Sqrt(dx * dx + dy * dy)

            ' The diagonal K1-K2 is rotated by minus the angle, and the new dx, dy give its parts
            ' along the rotated axes. K2 is then put back to the real (X,Y), so the diagonal stays
            ' where it was dragged.
            KX2 = KX1 - (dx * Math.Cos(kaku1) - dy * Math.Sin(kaku1))
            KY2 = KY1 - (dx * Math.Sin(kaku1) + dy * Math.Cos(kaku1))

            dx = KX1 - KX2
            dy = KY1 - KY2

            KX2 = X
            KY2 = Y

            ' K3 and K4 step from K1 along each rotated axis. For K1 (0,0), K2 (10,0) and 45
            ' degrees, dx is -7.071 and dy is 7.071, giving K3 (5,5) and K4 (5,-5): a square on
            ' its corner with K1-K2 as its diagonal. At 90 degrees, K3 lands on K1 and K4 on K2,
            ' so the box shrinks to the diagonal line.
            KX3 = KX1 - (dx * Math.Cos(Kaku) - 0 * Math.Sin(Kaku))
            KY3 = KY1 - (dx * Math.Sin(Kaku) + 0 * Math.Cos(Kaku))

            KX4 = KX1 - (0 * Math.Cos(Kaku) - dy * Math.Sin(Kaku))
            KY4 = KY1 - (0 * Math.Sin(Kaku) + dy * Math.Cos(Kaku))

        End If
        ' The sides are queued under the tag MM in world units with width 1, not drawn at once.
        Call work_dw.Disp.AfterDraw.AddLine("MM", KX1, KY1, KX3, KY3, img_col, 1)
        Call work_dw.Disp.AfterDraw.AddLine("MM", KX3, KY3, KX2, KY2, img_col, 1)
        Call work_dw.Disp.AfterDraw.AddLine("MM", KX2, KY2, KX4, KY4, img_col, 1)
        Call work_dw.Disp.AfterDraw.AddLine("MM", KX4, KY4, KX1, KY1, img_col, 1)
        ' DRAG_FF_SW records whether a visible frame now exists, and a color of 0 counts as none.
        If img_col = 0 Then
            Draw_XY.flg = False
            DRAG_FF_SW = 0
        Else
            DRAG_FF_SW = 1
        End If
        Draw_XY.GetRect(CX1, CY1, X, Y)

        CROSC_Flg = 0   '//クロスカーソル画面外⇒表示ノーチェック

    End Sub

    ''' <summary>
    ''' Turns a dragged box into two extreme points, using the same rotation as DISP_HAKO_7_GRID,
    ''' but with ang passed in and the far corner read from Draw_XY.x2, y2. Without rotation, the
    ''' ends are sorted so that CX1 &lt;= X and CY1 &lt;= Y. With rotation, CX1, CY1 get the corner
    ''' with the lowest Y and X, Y the corner with the highest Y, each X taken from that same
    ''' corner.
    ''' </summary>
    Sub GRID_IH(ByRef CX1 As Double, ByRef CY1 As Double, ByRef X As Double, ByRef Y As Double, ByRef ang As Double)
        Dim DD As Double
        Dim Kaku, kaku1, dx, dy As Double
        Dim KX1, KY1, KX2, KY2, KX3, KY3, KX4, KY4 As Double
        KX1 = CX1 : KY1 = CY1
        KX2 = X : KY2 = Y
        KX3 = KX1 : KY3 = KY2
        KX4 = KX2 : KY4 = KY1

        '回転した四角の表示
        If ang > 0 Then

            Kaku = ang
            Do Until Kaku <= 90
                Kaku = Kaku - 90
            Loop
            Kaku = Kaku * 3.141592653589793 / 180
            kaku1 = -Kaku

            dx = KX1 - KX2
            dy = KY1 - KY2
            DD = Math.Sqrt(dx * dx + dy * dy)

            KX2 = KX1 - (dx * Math.Cos(kaku1) - dy * Math.Sin(kaku1))
            KY2 = KY1 - (dx * Math.Sin(kaku1) + dy * Math.Cos(kaku1))

            dx = KX1 - KX2
            dy = KY1 - KY2

            KX2 = Draw_XY.x2
            KY2 = Draw_XY.y2

            KX3 = KX1 - (dx * Math.Cos(Kaku) - 0 * Math.Sin(Kaku))
            KY3 = KY1 - (dx * Math.Sin(Kaku) + 0 * Math.Cos(Kaku))

            KX4 = KX1 - (0 * Math.Cos(Kaku) - dy * Math.Sin(Kaku))
            KY4 = KY1 - (0 * Math.Sin(Kaku) + dy * Math.Cos(Kaku))

            ' Strict comparisons keep the earlier corner on ties, and the maximum starts from the
            ' incoming Y, so a Y above every corner is kept. For the 45 degree square (0,0),
            ' (5,5), (10,0), (5,-5), with Draw_XY at (10,0), the result is (5,-5) and (5,5).
            If KY1 < CY1 Then CY1 = KY1 : CX1 = KX1              '//最小変換
            If KY3 < CY1 Then CY1 = KY3 : CX1 = KX3
            If KY2 < CY1 Then CY1 = KY2 : CX1 = KX2
            If KY4 < CY1 Then CY1 = KY4 : CX1 = KX4
            If KY1 > Y Then Y = KY1 : X = KX1               '//最大変換
            If KY3 > Y Then Y = KY3 : X = KX3
            If KY2 > Y Then Y = KY2 : X = KX2
            If KY4 > Y Then Y = KY4 : X = KX4
        Else
            '四角の表示
            If KX1 < KX2 Then
                CX1 = KX1 : X = KX2   '//最小変換
            Else
                CX1 = KX2 : X = KX1   '//最小変換
            End If
            If KY1 < KY2 Then
                CY1 = KY1 : Y = KY2   '//最小変換
            Else
                CY1 = KY2 : Y = KY1   '//最小変換
            End If
        End If

        ' Clears the frame flag that DISP_HAKO_7_GRID sets to 1.
        DRAG_FF_SW = 0   '//フレーム⇒フラグ"ON"値飛ばし

    End Sub

    ''' <summary>
    ''' Draws a circle (typ 3 or 10) or an arc (typ 4, counter-clockwise from T1 to T2 in radians)
    ''' centred at (x0,y0) with radius R0. Pixel sizes decide whether the shape is drawn as a single
    ''' GDI pixel. Otherwise it is queued on AfterDraw under DLWD in world coordinates.
    ''' </summary>
    Sub DISP_ARC(ByVal fm As Short, ByVal typ As Byte, ByVal x0 As Double, ByVal y0 As Double, ByVal R0 As Double, ByVal T1 As Double, ByVal T2 As Double, ByVal col As Integer, Optional ByVal stl As Short = 0)
        Dim AX, AY, BX, BY As Integer
        Dim CXx, CYy, DXx, DYy As Integer
        Dim acx As Double
        Dim R01 As Double        'R0を変換して設定

        work_dw.P1ForeColor = UpgradeUtility.PaletteRGB(col)

        ' When MENU_code is -99, the radius is scaled by DOT1_SIZE before any use.
        If MENU_code = -99 Then
            R01 = DOT1_SIZE * R0
        Else
            R01 = R0
        End If

        ' Bounding box corners in pixels: X is offset by MX1 and scaled by POL_XC, and Y is
        ' measured down from MY2.
        AX = CInt(POL_XC * (x0 - R01 - MX1) + 0.5)
        AY = CInt(POL_YC * (MY2 - y0 - R01) + 0.5)
        BX = CInt(POL_XC * (x0 + R01 - MX1) + 0.5)
        BY = CInt(POL_YC * (MY2 - y0 + R01) + 0.5)

        '円弧の場合
        If typ = 4 And Not (T1 = T2) Then
            acx = x0 + R01 * System.Math.Cos(T1)
            CXx = CInt(POL_XC * (acx - MX1) + 0.5)
            acx = y0 + R01 * System.Math.Sin(T1)
            CYy = CInt(POL_YC * (MY2 - acx) + 0.5)
            acx = x0 + R01 * System.Math.Cos(T2)
            DXx = CInt(POL_XC * (acx - MX1) + 0.5)
            acx = y0 + R01 * System.Math.Sin(T2)
            DYy = CInt(POL_YC * (MY2 - acx) + 0.5)
        Else
            ' An arc whose start and end angles are equal is drawn as a full circle.
            If typ = 4 Then
                typ = 3
            End If
            CXx = CInt(POL_XC * (x0 + R01 - MX1) + 0.5)
            DXx = CXx
            CYy = CInt(POL_YC * (MY2 - y0) + 0.5)
            DYy = CYy
        End If

        '半径の大きさで、ラインか円を描きわける
        '細い円
        If System.Math.Abs(AX - BX) < 4 Then
            Call work_dw.GdiSetPixelV(AX, AY, col)
        ElseIf typ = 4 And System.Math.Abs(CXx - DXx) < 4 And System.Math.Abs(CYy - DYy) < 4 Then        '円弧
            Call work_dw.GdiSetPixelV(CXx, CYy, col)

        Else

            '実線・点線・一点鎖線とも
            If typ = 10 Then

                Call work_dw.Disp.AfterDraw.AddArc("DLWD", _
                                                 x0 - R01, y0 - R01, x0 + R01, y0 + R01, _
                                                 col, 1, 0, 0, True)

                Exit Sub
            End If

            '円弧の場合
            Dim StartAngle As Single
            Dim EndAngle As Single
            Dim SweepAngle As Single

            ' The sweep runs counter-clockwise from T1 to T2, and a difference of zero or less
            ' wraps by 360, so T1 = T2 gives a full turn. Type 3 forces 360.
            StartAngle = CSng(UnitUtility.ToDegree(T1))
            EndAngle = CSng(UnitUtility.ToDegree(T2))
            SweepAngle = EndAngle - StartAngle
            If SweepAngle <= 0 Then SweepAngle = SweepAngle + 360
            If typ = 3 Then SweepAngle = 360

            ' Mirrors the start about the x axis for the downward screen Y. For T1 0 and T2 90
            ' degrees, the sweep is 90 and the start is 360 - 0 - 90 = 270.
            StartAngle = 360 - StartAngle - SweepAngle

            Call work_dw.Disp.AfterDraw.AddArc("DLWD", _
                                             x0 - R01, y0 - R01, x0 + R01, y0 + R01, _
                                             col, 1, StartAngle, SweepAngle, False)

        End If


    End Sub

    ''' <summary>
    ''' Draws a GDI rectangle between two world corners, but only when FM0 is 0 or 2. mode is
    ''' written to P1FillStyle for this one call, and the fill style is set back to Transparent
    ''' afterwards. The corners use the DISP_ARC transform but are rounded by CInt alone, without
    ''' the 0.5 offset.
    ''' </summary>
    Sub DISP_KUKEI(ByRef FM0 As Short, ByRef mode As Short, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)

        If FM0 = 0 Or FM0 = 2 Then
            Dim P1X, P1Y, P2X, P2Y As Double

            work_dw.P1FillStyle = mode

            P1X = POL_XC * (x1 - MX1)             '//２点間の座標変換(黒オリジナル)(RFX1--X1)
            P1Y = POL_YC * (MY2 - y1)           '//２点間の座標変換(黒オリジナル)(RFY1--Y1)
            P2X = POL_XC * (x2 - MX1)            '//２点間の座標変換(黒オリジナル)(RFX2--X2)
            P2Y = POL_YC * (MY2 - y2)           '//２点間の座標変換(黒オリジナル)(RFY2--Y2)

            Call work_dw.GdiRectangle(CInt(P1X), CInt(P1Y), CInt(P2X), CInt(P2Y))
            work_dw.P1FillStyle = Vb6Enum_MODULE.Vb6FillStyle.Transparent

        End If

    End Sub

    ''' <summary>
    ''' Draws the symbol for code DCODE at (X,Y), using its shape type and up to three sizes R(0..2)
    ''' from DC_TBL. lay chooses the color: 0 is black, 999 is white and keeps the current draw
    ''' mode, and any other value takes a layer color from SOU_F_COL.
    ''' </summary>
    Sub DISP_RAND(ByRef FM0 As Short, ByRef DCODE As Short, ByRef X As Double, ByRef Y As Double, ByRef lay As Short)
        Dim cnt, TTD As Short
        Dim dev_st As Short
        Dim LG As Short
        Dim K_col As Integer
        Dim R(2) As Double
        Dim dx1, dy1, dx2, dy2 As Double
        Dim x0, r1, r2 As Double
        Dim haba As Short

        If lay <> 999 Then '//属性図面以外は描画モードを変更する
            work_dw.P1DrawMode = GMN_MODE '//描画モード  "R13" マージ
        End If
        ' The first matching row wins. If no row matches, R stays zero and LG stays 0, so a
        ' zero-radius circle is drawn, which DISP_ARC turns into one pixel.
        For cnt = 1 To DC_TBL_MAX()
            If DC_TBL(cnt).cd = DCODE Then
                For TTD = 0 To 2
                    R(TTD) = DC_TBL(cnt).R(TTD)
                Next TTD
                LG = DC_TBL(cnt).typ
                wy(11) = R(0) '/// 2001.08.10 追加
                Exit For
            End If
        Next cnt

        work_dw.P1FillStyle = Vb6Enum_MODULE.Vb6FillStyle.Solid
        work_dw.P1DrawWidth = 1

        Select Case lay
            Case 0
                work_dw.P1FillColor = RGB(0, 0, 0) '//塗り潰し色　黒
                work_dw.P1ForeColor = RGB(0, 0, 0) '//黒線

            Case 999 '属性記号時
                work_dw.P1FillColor = RGB(255, 255, 255) '//塗り潰し色　白
                work_dw.P1ForeColor = RGB(255, 255, 255) '//白線

            Case Else
                Call ACT_NO_DISP_POS_SET(lay, dev_st)
                work_dw.P1FillColor = UpgradeUtility.PaletteRGB(SOU_F_COL(dev_st))
                work_dw.P1ForeColor = UpgradeUtility.PaletteRGB(SOU_F_COL(dev_st))
        End Select

        ' Keeps only the low 24 bits, the RGB part, for the calls below that take an explicit
        ' color.
        K_col = CInt(work_dw.P1ForeColor) And 16777215

        Select Case LG
            ' A round pad of diameter R(0), where haba_sw chooses typ 3 or typ 10 in DISP_ARC.
            Case 0 '//丸

                If haba_sw = 0 Then
                    '旧運営からコピー
                    Call DISP_ARC(FM0, 3, X, Y, R(0) / 2, 0, 0, K_col)
                Else
                    Call DISP_ARC(FM0, 10, X, Y, R(0) / 2, 0, 0, K_col)
                End If
            ' A rectangle R(0) wide and R(1) high centred on the point, where haba_sw chooses fill
            ' style 1 or 0.
            Case 1
                dx1 = X - R(0) / 2
                dy1 = Y - R(1) / 2
                dx2 = X + R(0) / 2
                dy2 = Y + R(1) / 2
                If haba_sw = 0 Then
                    '旧運営からコピー
                    Call DISP_KUKEI(FM0, 1, dx1, dy1, dx2, dy2)
                Else
                    Call DISP_KUKEI(FM0, 0, dx1, dy1, dx2, dy2)
                End If

            ' A square of side R(0), a circle of diameter R(1) with color 0, and, when R(2) is
            ' positive, a plus across the square. The pen width of the plus is R(2) divided by
            ' DOT1_SIZE, truncated and at least 1.
            Case 2 '/// 2001.08.10 追加 ///
                x0 = R(0) / 2
                Call DISP_KUKEI(FM0, 0, X - x0, Y - x0, X + x0, Y + x0)

                ' Black is set only for FM0 0 or 2, the same cases in which DISP_KUKEI and the
                ' lines below draw.
                If FM0 = 0 Or FM0 = 2 Then
                    work_dw.P1FillColor = RGB(0, 0, 0) '//塗り潰し色　黒
                    work_dw.P1ForeColor = RGB(0, 0, 0) '//黒中心線
                End If
                Call DISP_ARC(FM0, 10, X, Y, R(1) / 2, 0, 0, 0, 0)
                haba = Int(R(2) / DOT1_SIZE)             '//線幅(0.5mm)

                If haba = 0 Then haba = 1
                If R(2) > 0 Then
                    If FM0 = 0 Or FM0 = 2 Then
                        work_dw.P1DrawWidth = haba
                        Call work_dw.DLine(X - x0, Y, X + x0, Y, 0, 0)

                        Call work_dw.DLine(X, Y - x0, X, Y + x0, 0, 0)
                    End If
                End If

            ' An oblong drawn as one thick line along its longer side. The pen width spans the
            ' short side, and each end is pulled in by half the short side. For R(0) 10 and R(1)
            ' 4, the line runs from X-3 to X+3 at width Int(4 / DOT1_SIZE).
            Case 3 '維持管概略設計四角
                r1 = R(0) / 2
                r2 = R(1) / 2
                If R(0) > R(1) Then
                    If FM0 = 0 Or FM0 = 2 Then
                        haba = Int(R(1) / DOT1_SIZE)             '//線幅(0.5mm)

                        If haba = 0 Then haba = 1
                        work_dw.P1DrawWidth = haba
                        Call work_dw.DLine(X - r1 + r2, Y, X + r1 - r2, Y, K_col, 0)

                    End If
                Else
                    If FM0 = 0 Or FM0 = 2 Then
                        haba = Int(R(0) / DOT1_SIZE)             '//幅(0.5mm)
                        If haba = 0 Then haba = 1
                        work_dw.P1DrawWidth = haba
                        Call work_dw.DLine(X, Y - r2 + r1, X, Y + r2 - r1, K_col, 0)

                    End If
                End If

            ' A circle of the larger diameter with two black rectangles over it, each reaching
            ' from half the smaller size out to 1.05 times the radius. This leaves a band through
            ' the centre. For R(0) 10 and R(1) 4, the radius is 5 and the rectangles span Y-5.25
            ' to Y-2 and Y+2 to Y+5.25.
            Case 4 '維持管概略設計円

                If R(0) > R(1) Then
                    r1 = R(0) / 2
                    r2 = R(1) / 2
                    DISP_ARC(FM0, 10, X, Y, r1, 0, 0, K_col, 0)
                    work_dw.P1FillColor = RGB(0, 0, 0) '//塗り潰し色　黒
                    work_dw.P1ForeColor = RGB(0, 0, 0) '//黒中心線

                    DISP_KUKEI(FM0, 0, X - r1, Y - r1 * 1.05, X + r1, Y - r2)
                    DISP_KUKEI(FM0, 0, X - r1, Y + r2, X + r1, Y + r1 * 1.05)
                Else
                    r1 = R(1) / 2
                    r2 = R(0) / 2
                    DISP_ARC(FM0, 10, X, Y, r1, 0, 0, K_col, 0)
                    work_dw.P1FillColor = RGB(0, 0, 0) '//塗り潰し色　黒
                    work_dw.P1ForeColor = RGB(0, 0, 0) '//黒中心線
                    DISP_KUKEI(FM0, 0, X - r1 * 1.05, Y - r1, X - r2, Y + r1)
                    DISP_KUKEI(FM0, 0, X + r2, Y - r1, X + r1 * 1.05, Y + r1)
                End If

            ' A circle of diameter R(0). When R(2) is positive, type 5 adds a plus drawn directly,
            ' and type 6 adds an X queued on AfterDraw with width haba.
            Case 5, 6
                r1 = R(0) / 2
                DISP_ARC(FM0, 10, X, Y, r1, 0, 0, K_col, 0)
                work_dw.P1FillColor = RGB(0, 0, 0) '//塗り潰し色　黒
                work_dw.P1ForeColor = RGB(0, 0, 0) '//黒中心線
                haba = Int(R(2) / DOT1_SIZE)             '//幅(0.5mm)
                If haba = 0 Then haba = 1

                ' P1DrawWidth keeps haba after return, and this routine sets it back to 1 only at
                ' its start.
                If R(2) > 0 Then
                    work_dw.P1DrawWidth = haba
                    If LG = 5 Then

                        If FM0 = 0 Or FM0 = 2 Then

                            Call work_dw.DLine(X - r1, Y, X + r1, Y, 0, 0)

                            Call work_dw.DLine(X, Y - r1, X, Y + r1, 0, 0)

                        End If

                    Else
                        If FM0 = 0 Or FM0 = 2 Then
                            Call work_dw.Disp.AfterDraw.AddLine("TEST", X - r1, Y - r1, X + r1, Y + r1, 0, haba)
                            Call work_dw.Disp.AfterDraw.AddLine("TEST", X - r1, Y + r1, X + r1, Y - r1, 0, haba)

                        End If
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Clears the cursor string when CursorFree is asked for, then shows the cross cursor at (X,Y)
    ''' only while DMPoint is 0.
    ''' </summary>
    Sub CROSS_CUR_MOVE(ByRef mode As Vb6Enum_MODULE.CursorType, ByRef X As Double, ByRef Y As Double)
        '*************************************************************************
        '       クロスカーソル移動
        '
        '       名称           Subroutine  CROSS_CUR_MOVE
        '       再作成         平成14年07月21日
        '
        '       引数
        '                                  mode
        '                                  X
        '                                  Y
        '
        '       機能           カーソルを再表示
        '
        '*************************************************************************

        'カーソルタイプに元に戻す
        If mode = Vb6Enum_MODULE.CursorType.CursorFree Then
            Call work_dw.P1CursorString("")
        End If

        If DMPoint = 0 Then
            'クロスカーソルを表示
            Call work_dw.DisplayCursor(mode, X, Y)
        End If

    End Sub

    Sub SCRL_MDown(ByRef Index As Short, ByRef flg As Short)
        Call MIRACLE_1.KeyDownScroll(Index, flg)
    End Sub


    ''' <summary>
    ''' Zooms by Z about (X,Y) while keeping that point at the same fraction of the window as
    ''' before. ViewWidth is the larger of the two units-per-pixel ratios needed to fit X_MIN..X_MAX
    ''' and Y_MIN..Y_MAX, so at Z = 1 the full extents fit. ViewPoint is a PointF, so X and Y are
    ''' held at single precision.
    ''' </summary>
    Sub ViewPoint_Keep(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)

        Dim ViewWidth As Double
        Dim rX As Double
        Dim rY As Double
        Dim minPx, maxPx, minPy, maxPy As Double
        Dim MINX, MAXX, MINY, MAXY As Double
        Dim RAT_X, RAT_Y As Double

        ViewPoint = New System.Drawing.PointF(X, Y)

        ' These fractions come from the current window before InitP1Scales replaces it. With a
        ' window of 0 to 100 and X at 25, the fraction is 0.25, and a new width of 40 gives 15 to
        ' 45, still a quarter of the way in.
        RAT_X = (ViewPoint.X - MX1) / (MX2 - MX1)
        RAT_Y = (ViewPoint.Y - MY1) / (MY2 - MY1)

        BAI = Z

        ''表示領域の決定
        ''引数にて表示範囲と中心位置を開始点と終了点に置き換える

        ViewWidth = System.Math.Max((X_MAX - X_MIN) / 2 / (w_width / p_twip / 2), _
                                    (Y_MAX - Y_MIN) / 2 / (w_height / p_twip / 2))
        ' Each span equals the pixel size times ViewWidth. Extents of 200 by 100 in a 400 by 300
        ' area give ratios 0.5 and 0.333, so ViewWidth is 0.5 and the spans are 200 by 150.
        minPx = ViewPoint.X - (w_width / p_twip / 2) * ViewWidth
        maxPx = ViewPoint.X + (w_width / p_twip / 2) * ViewWidth

        minPy = ViewPoint.Y - (w_height / p_twip / 2) * ViewWidth
        maxPy = ViewPoint.Y + (w_height / p_twip / 2) * ViewWidth


        ' Dividing by BAI shrinks both spans, so BAI 2 shows half the width and half the height.
        rX = (maxPx - minPx) / BAI
        rY = (maxPy - minPy) / BAI

        MINX = ViewPoint.X - rX * RAT_X
        MAXX = ViewPoint.X + rX * (1 - RAT_X)
        MINY = ViewPoint.Y - rY * RAT_Y
        MAXY = ViewPoint.Y + rY * (1 - RAT_Y)

        '表示関数コール
        Call work_dw.InitP1Scales(MINX, MINY, MAXX, MAXY, p_twip)
        ' The scales are set before the refresh so that the redraw uses the new window.
        Call work_dw.RefreshPicture(0, True)


    End Sub

    ''' <summary>
    ''' Zooms the same way as ViewPoint_Keep, but centres the window on (X,Y) instead of keeping its
    ''' old relative position.
    ''' </summary>
    Sub ViewPoint_Center(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)

        Dim ViewWidth As Double
        Dim rX As Double
        Dim rY As Double
        Dim minPx, maxPx, minPy, maxPy As Double
        Dim MINX, MAXX, MINY, MAXY As Double

        ViewPoint = New System.Drawing.PointF(X, Y)

        BAI = Z

        ''表示領域の決定
        ''引数にて表示範囲と中心位置を開始点と終了点に置き換える


        ViewWidth = System.Math.Max((X_MAX - X_MIN) / 2 / (w_width / p_twip / 2), _
              (Y_MAX - Y_MIN) / 2 / (w_height / p_twip / 2))
        minPx = ViewPoint.X - (w_width / p_twip / 2) * ViewWidth
        maxPx = ViewPoint.X + (w_width / p_twip / 2) * ViewWidth

        minPy = ViewPoint.Y - (w_height / p_twip / 2) * ViewWidth
        maxPy = ViewPoint.Y + (w_height / p_twip / 2) * ViewWidth


        rX = (maxPx - minPx) / BAI
        rY = (maxPy - minPy) / BAI

        ' Half of each span lies on either side of the point, so a span of 40 around X 25 gives a
        ' window of 5 to 45.
        MINX = ViewPoint.X - rX / 2
        MAXX = ViewPoint.X + rX / 2
        MINY = ViewPoint.Y - rY / 2
        MAXY = ViewPoint.Y + rY / 2

        '表示関数コール
        Call work_dw.InitP1Scales(MINX, MINY, MAXX, MAXY, p_twip)
        Call work_dw.RefreshPicture(0, True)


    End Sub
End Module
