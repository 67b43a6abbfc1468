' Draws markers and overlays for the board views. It moves the KOKO control to a converted point,
' puts rings, squares and a point into the shared after-draw list, draws a cross and a radial dot
' grid directly onto pictures, shows a drag rectangle, and runs a full redraw through the command
' manager. Items in the after-draw list carry string tags ("Case139", "KTD", "MM"), so a tag's set
' can be removed with DelItem before it is rebuilt. Module state chooses the path:
' FileLyoutModule.MENU_code picks the menu-specific branches, and BRD_Mrr flips the X bounds when
' the board is mirrored. CROSC_Flg picks plain or wide lines and is set back to 0 afterwards.
' H_GRID calls HYOJI_OK_CHK once per candidate dot to decide whether to draw it.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Module Miracle1_Module

    'ｾｯﾄ実行
    Private Sub SetKOKO()
        Dim CD1(1), CD2(1) As PointF

        ' When the KOKO marker is hidden nothing is moved. Otherwise its position is recomputed
        ' from the point wx(20), wy(20) in the main view, and also in the zoom view when ZOOMSW is
        ' 1.
        If work_dw.KOKOVisible = False Then

        Else

            '19/11/08
            CD1(0) = New PointF(wx(20), wy(20))
            CD1(1) = New PointF(wx(20), wy(20))
            ' ToPixelsPoints converts the array in place. Both elements hold the same point, and
            ' only element 0 is read back to place the control.
            work_dw.P1Graphics.ToPixelsPoints(CD1)
            work_dw.KOKO.Location = New Point(CD1(0).X, CD1(0).Y)

            If ZOOMSW = 1 Then
                ' The zoom copy is made visible here because the zoom view has no visibility check
                ' of its own. It needs its own conversion because the zoom picture has a different
                ' scale.
                work_dw.ZOOM.KOKO.Visible = True

                '19/11/08
                CD2(0) = New PointF(wx(20), wy(20))
                CD2(1) = New PointF(wx(20), wy(20))

                work_dw.ZOOM.P1Graphics.ToPixelsPoints(CD2)
                work_dw.ZOOM.KOKO.Location = New Point(CD2(0).X, CD2(0).Y)
            End If
        End If
    End Sub

    'TF･ﾃﾞｰﾀ単独･画面のみ表示
    Public Sub DISP_TF_DT_CALL(ByRef mode As Short, Optional ByRef tp As Short = 0)
        ' mode and tp are not read. The call rebuilds the display and then refreshes picture 0.
        PostDispAll()
        work_dw.RefreshPicture(0, True)
    End Sub

    '穴抜き時の小ちゃい赤丸表示（COLORは固定）
    Public Sub UCHINUKI_EN_DISP(ByRef mode As Short)
        Dim i As Single
        Dim RGMS As Integer
        Dim COL As Integer

        ' Runs only when MX(0) is above zero and the current menu is 139. MX(0) is the upper index
        ' of the loop below, and my_Renamed(0) + 1 is its lower index.
        If MX(0) > 0 And FileLyoutModule.MENU_code = 139 Then
            If mode = 0 Then
                RGMS = 16777215
            Else
                RGMS = 0
                work_dw.Disp.AfterDraw.DelItem("Case139")
                Exit Sub
            End If
            COL = UpgradeUtility.PaletteRGB(RGMS)

            D_code = NX(0)
            DCODE_HABA_SET()
            work_dw.P1DrawWidth = 1
            work_dw.P1DrawMode = Vb6DrawMode.vbXorPen

            ' Each entry gets two circles with radii MR(i) minus and plus half of wx(16), which
            ' outline a ring wx(16) wide. For example, MR(i) = 1.0 and wx(16) = 0.2 give radii 0.9
            ' and 1.1.
            For i = my_Renamed(0) + 1 To MX(0)
                work_dw.Disp.AfterDraw.AddCircle("Case139", MX(i), my_Renamed(i), COL, MR(i) - (wx(16) / 2), 1, False)
                work_dw.Disp.AfterDraw.AddCircle("Case139", MX(i), my_Renamed(i), COL, MR(i) + (wx(16) / 2), 1, False)
            Next i
        End If
    End Sub

    Public Sub DISP_KARI_G(ByRef mode As Short)
        Dim col As Integer
        Dim CROSC_F As Byte
        Dim GX, GY As Double
        Dim cell_size As Double

        On Error GoTo L1
        Exit Sub

        If mode = 0 Then
            col = 0
        Else
            col = 12632256
        End If
        GX = BoadFileModule.TF_IX(0).KGX
        GY = BoadFileModule.TF_IX(0).KGY

        cell_size = DOT1_SIZE * 20

        work_dw.P1DrawMode = GMN_MODE
        work_dw.P1DrawWidth = 1

        '記載 20140224
        CROSC_F = CROSC_Flg
        CROSC_Flg = 1

        work_dw.DLine(GX, FileLyoutModule.MY1, GX, FileLyoutModule.MY2, col, 0)
        work_dw.DLine(FileLyoutModule.MX1, GY, FileLyoutModule.MX2, GY, col, 0)

        '記載 20140224
        CROSC_Flg = CROSC_F

        Exit Sub
L1:
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets RT to 0 and returns at once if (X, Y) lies strictly inside any checked area, and sets
    ''' RT to 1 only after every area has been passed. Points on an edge count as outside.
    ''' </summary>
    Private Sub HYOJI_OK_CHK(ByRef RT As Short, ByRef X As Double, ByRef Y As Double, ByRef j8 As Short)
        Dim ii As Short
        Dim HY1, HX1, HY2, HX2, WZU, C8 As Double
        Dim DX, DY As Double

        RT = 0

        For ii = 1 To 8
            ' Only the eight HGRD rows whose column 1 is 1 are checked. Rows with a zero in column
            ' 9 or 10 are skipped.
            If FileLyoutModule.HGRD(ii, 1) = 1 Then 'ON=0,OFF=1

                If (FileLyoutModule.HGRD(ii, 9) = 0) Or (FileLyoutModule.HGRD(ii, 10) = 0) Then
                    Continue For
                End If

                ' With BRD_Mrr set, column 6 is the low X bound and column 4 the high one. Without
                ' it they are the other way round. Y always runs from column 5 up to column 7.
                If BRD_Mrr <> 0 Then
                    If FileLyoutModule.HGRD(ii, 4) > X And FileLyoutModule.HGRD(ii, 6) < X Then
                        If FileLyoutModule.HGRD(ii, 7) > Y And FileLyoutModule.HGRD(ii, 5) < Y Then
                            Exit Sub       'Return
                        End If
                    End If
                Else
                    If FileLyoutModule.HGRD(ii, 6) > X And FileLyoutModule.HGRD(ii, 4) < X Then
                        If FileLyoutModule.HGRD(ii, 7) > Y And FileLyoutModule.HGRD(ii, 5) < Y Then
                            Exit Sub       'Return
                        End If
                    End If
                End If
            End If
        Next ii

        ' Each iGRD row is a box turned by the angle in column 10. Only rows 1 to j8 are looked
        ' at.
        For ii = 1 To j8
            If FileLyoutModule.iGRD(ii, 1) = 1 Then 'ON=0,OFF=1
                If (FileLyoutModule.iGRD(ii, 8) = 0) Or (FileLyoutModule.iGRD(ii, 9) = 0) Then
                    Continue For
                End If

                HY1 = FileLyoutModule.iGRD(ii, 4)
                HY2 = FileLyoutModule.iGRD(ii, 6)
                HX1 = FileLyoutModule.iGRD(ii, 5)
                HX2 = FileLyoutModule.iGRD(ii, 7)
                WZU = FileLyoutModule.iGRD(ii, 10)
                ' GRID_IH gets the corner values and the angle by reference before they are used.
                GRID_IH(HY1, HX1, HY2, HX2, WZU)

                If BRD_Mrr <> 0 Then
                    C8 = HY1
                    HY1 = HY2
                    HY2 = C8
                End If

Title50:
                ' Takes away 90 until the angle is 90 or less, so 200 becomes 110 and then 20. The
                ' result is then changed to negative radians.
                If WZU > 90 Then
                    WZU = WZU - 90
                    GoTo Title50
                End If
                WZU = -(WZU * Math.PI / 180)
                DX = HY1 - HY2
                DY = HX1 - HX2
                ' Turns the far corner about (HY1, HX1) by the angle, so the box can be tested as
                ' if its sides were on the axes.
                HY2 = HY1 - (DX * System.Math.Cos(WZU) - DY * System.Math.Sin(WZU))
                HX2 = HX1 - (DX * System.Math.Sin(WZU) + DY * System.Math.Cos(WZU))

                DX = HY1 - X
                DY = HX1 - Y
                ' Turns the test point by the same amount. C8 and WZU are reused to hold its new X
                ' and Y. The right side of the WZU line still reads the angle before it is
                ' overwritten.
                C8 = HY1 - (DX * System.Math.Cos(WZU) - DY * System.Math.Sin(WZU))
                WZU = HX1 - (DX * System.Math.Sin(WZU) + DY * System.Math.Cos(WZU))

                If (HY2 > C8 And HY1 < C8) Then
                    If (HX2 > WZU And HX1 < WZU) Then
                        Exit Sub       'Return
                    End If
                End If
            End If
        Next ii

        RT = 1

    End Sub

    ' 横格子
    Private Sub H_GRID(ByRef j As Short, ByRef j8 As Short, ByRef dot As Single, ByRef c As Integer, ByRef RT As Short)
        Dim ii, iii, FLG As Short
        Dim KYORI, RAD_PITCH, RAD_SYUKI, MIN_Renamed, MAX_Renamed As Single
        Dim X_STN, Y_STN, X_EDN, Y_EDN, KAKU As Double
        Dim wx(3) As Single
        Dim wy(3) As Single
        Dim RAD(3) As Single
        Dim WRAD, HRAD As Single

        X_STN = FileLyoutModule.HGRD(j, 2)
        Y_STN = FileLyoutModule.HGRD(j, 3)

        RAD_PITCH = FileLyoutModule.HGRD(j, 9) * Math.PI / 180

        If BRD_Mrr <> 0 Then
            ' When mirrored, the start angle a becomes 180 - a, kept between 0 and 360. For
            ' example, 30 becomes 150, and 200 becomes 540 - 200 = 340.
            If FileLyoutModule.HGRD(j, 8) <= 180 Then
                RAD_SYUKI = 180 - FileLyoutModule.HGRD(j, 8)
            Else
                RAD_SYUKI = 180 + 180 + 180 - FileLyoutModule.HGRD(j, 8)
            End If
            RAD_SYUKI = RAD_SYUKI * Math.PI / 180

            If X_STN >= FileLyoutModule.HGRD(j, 6) And X_STN <= FileLyoutModule.HGRD(j, 4) Then
                iii = 0
            Else
                iii = 4
            End If
        Else
            RAD_SYUKI = FileLyoutModule.HGRD(j, 8) * Math.PI / 180

            If X_STN >= FileLyoutModule.HGRD(j, 4) And X_STN <= FileLyoutModule.HGRD(j, 6) Then
                iii = 0
            Else
                iii = 4
            End If
        End If

        ' iii stays 0 only when the centre lies inside the box, edges included. In that case every
        ' ray around the full turn is walked from one step out until it leaves the box.
        If iii = 0 Then
            If Y_STN < FileLyoutModule.HGRD(j, 5) Or Y_STN > FileLyoutModule.HGRD(j, 7) Then
                iii = 4
            End If
        End If

        If iii = 0 Then
            For KAKU = RAD_SYUKI To RAD_SYUKI + 2 * Math.PI Step RAD_PITCH
                KYORI = FileLyoutModule.HGRD(j, 10)
                Do While True
                    X_EDN = X_STN + (KYORI * Math.Cos(KAKU))
                    Y_EDN = Y_STN + (KYORI * Math.Sin(KAKU))

                    If BRD_Mrr <> 0 Then
                        If X_EDN < FileLyoutModule.HGRD(j, 6) Or X_EDN > FileLyoutModule.HGRD(j, 4) Then
                            Exit Do
                        End If
                    Else
                        If X_EDN < FileLyoutModule.HGRD(j, 4) Or X_EDN > FileLyoutModule.HGRD(j, 6) Then
                            Exit Do
                        End If
                    End If

                    If Y_EDN < FileLyoutModule.HGRD(j, 5) Or Y_EDN > FileLyoutModule.HGRD(j, 7) Then
                        Exit Do
                    End If
                    ' In this inside-centre case the dots are drawn without the HYOJI_OK_CHK test.
                    waku.P1Graphics.Circle(X_EDN, Y_EDN, dot, UpgradeUtility.PaletteRGB(c))
                    KYORI = KYORI + FileLyoutModule.HGRD(j, 10)
                Loop
            Next KAKU

            Exit Sub
        End If

        If BRD_Mrr <> 0 Then
            wx(0) = FileLyoutModule.HGRD(j, 6)
            wy(0) = FileLyoutModule.HGRD(j, 5)
            wx(1) = FileLyoutModule.HGRD(j, 4)
            wy(1) = FileLyoutModule.HGRD(j, 5)
            wx(2) = FileLyoutModule.HGRD(j, 4)
            wy(2) = FileLyoutModule.HGRD(j, 7)
            wx(3) = FileLyoutModule.HGRD(j, 6)
            wy(3) = FileLyoutModule.HGRD(j, 7)
        Else
            wx(0) = FileLyoutModule.HGRD(j, 4)
            wy(0) = FileLyoutModule.HGRD(j, 5)
            wx(1) = FileLyoutModule.HGRD(j, 6)
            wy(1) = FileLyoutModule.HGRD(j, 5)
            wx(2) = FileLyoutModule.HGRD(j, 6)
            wy(2) = FileLyoutModule.HGRD(j, 7)
            wx(3) = FileLyoutModule.HGRD(j, 4)
            wy(3) = FileLyoutModule.HGRD(j, 7)
        End If

        ' Finds the angle from the centre to each corner in the range 0 to 2π. A corner straight
        ' above or below gets π/2 or 3π/2, because Atan cannot take a zero X difference.
        For ii = 0 To 3
            WRAD = wx(ii) - X_STN
            HRAD = wy(ii) - Y_STN
            If WRAD = 0 Then
                If wy(ii) > Y_STN Then
                    RAD(ii) = Math.PI / 2
                Else
                    RAD(ii) = 3 * Math.PI / 2
                End If
            Else
                RAD(ii) = System.Math.Atan(HRAD / System.Math.Abs(WRAD))
                If WRAD < 0 Then
                    RAD(ii) = Math.PI - RAD(ii)
                End If
                If RAD(ii) < 0 Then
                    RAD(ii) = 2 * Math.PI + RAD(ii)
                End If
            End If
        Next ii

        MIN_Renamed = 9999 : MAX_Renamed = -9999

        For ii = 0 To 3
            If RAD(ii) < MIN_Renamed Then
                MIN_Renamed = RAD(ii)
            End If
            If RAD(ii) > MAX_Renamed Then
                MAX_Renamed = RAD(ii)
            End If
        Next ii
        ' A span wider than π means the corners lie on both sides of angle 0. Adding 2π to the
        ' angles below the midpoint makes the range continuous. For example, 0.2 and 6.1 have
        ' midpoint 3.15, so 0.2 becomes 6.48 and the range is 6.1 to 6.48.
        If System.Math.Abs(MAX_Renamed - MIN_Renamed) > Math.PI Then
            For ii = 0 To 3
                If RAD(ii) < (MIN_Renamed + MAX_Renamed) / 2 Then
                    RAD(ii) = RAD(ii) + 2 * Math.PI
                End If
            Next ii
            MIN_Renamed = 9999 : MAX_Renamed = -9999
            For ii = 0 To 3
                If RAD(ii) < MIN_Renamed Then
                    MIN_Renamed = RAD(ii)
                End If
                If RAD(ii) > MAX_Renamed Then
                    MAX_Renamed = RAD(ii)
                End If
            Next ii
        End If

        ' Moves the range ends onto the ray angles counted from RAD_SYUKI. With start 0 and pitch
        ' 0.5, a minimum of 1.2 gives Fix(2.9) = 2, so 1.0. A maximum of 2.6 gives Fix(4.7) = 4,
        ' so 2.0.
        MIN_Renamed = Fix((MIN_Renamed - RAD_SYUKI + (RAD_PITCH / 2)) / RAD_PITCH) * RAD_PITCH + RAD_SYUKI
        MAX_Renamed = Fix((MAX_Renamed - RAD_SYUKI - (RAD_PITCH / 2)) / RAD_PITCH) * RAD_PITCH + RAD_SYUKI

        ' The extra 0.001 keeps the last ray angle in the loop when Single rounding would
        ' otherwise push it just past the end.
        For KAKU = MIN_Renamed To MAX_Renamed + 0.001 Step RAD_PITCH
            KYORI = 0
            FLG = 0
            ' Walks out from the centre. Until FLG is set, points outside the box are passed over,
            ' so the walk can reach a box that is further out. After the first point inside,
            ' leaving the box ends the ray. A walk longer than X_MAX - X_MIN also ends the ray.
            Do While True
                If KYORI > (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) Then
                    FLG = 1
                    GoTo title110
                End If
                X_EDN = X_STN + (KYORI * Math.Cos(KAKU))
                Y_EDN = Y_STN + (KYORI * Math.Sin(KAKU))

                If BRD_Mrr <> 0 Then
                    If X_EDN < FileLyoutModule.HGRD(j, 6) Or X_EDN > FileLyoutModule.HGRD(j, 4) Then
                        GoTo title110
                    End If
                Else
                    If X_EDN < FileLyoutModule.HGRD(j, 4) Or X_EDN > FileLyoutModule.HGRD(j, 6) Then
                        GoTo title110
                    End If
                End If

                If Y_EDN < FileLyoutModule.HGRD(j, 5) Or Y_EDN > FileLyoutModule.HGRD(j, 7) Then
                    GoTo title110
                End If
                HYOJI_OK_CHK(RT, X_EDN, Y_EDN, j8)
                ' A dot is drawn only when HYOJI_OK_CHK returns 0. RT is a reference parameter, so
                ' the caller receives the value from the last check.
                If RT = 0 Then
                    waku.P1Graphics.Circle(X_EDN, Y_EDN, dot, UpgradeUtility.PaletteRGB(c))
                End If
                KYORI = KYORI + FileLyoutModule.HGRD(j, 10)
                FLG = 1
                Continue Do

title110:
                If FLG <> 0 Then
                    Exit Do
                End If
                KYORI = KYORI + FileLyoutModule.HGRD(j, 10)
            Loop
        Next KAKU
    End Sub


    Public Sub DISP_GRID0(ByRef ii As Short) '正方形格子

    End Sub

    '----------------------------------------------------------------------------
    '   KYUSYU_TEN_DISP
    '       機能    :急所情報の表示
    '----------------------------------------------------------------------------
    Public Sub KYUSYU_TEN_DISP()
        Dim i As Single
        Dim KTD_TENX, KTD_TENY, KTD_D As Single

        ' Clears the earlier "KTD" squares first, so calling again replaces them instead of adding
        ' to them. When KYUSYU_P_NO is 0 the old squares are still removed.
        work_dw.Disp.AfterDraw.DelItem("KTD")

        ' Half-size of each square. For example, DOT1_SIZE 0.1 gives 0.3, which is a 0.6 square
        ' around each point.
        KTD_D = DOT1_SIZE * 3

        For i = 1 To KYUSYU_P_NO
            KTD_TENX = KYUSYU_P_X(i)
            KTD_TENY = KYUSYU_P_Y(i)
            work_dw.Disp.AfterDraw.AddRect("KTD", KTD_TENX - KTD_D, KTD_TENY - KTD_D, KTD_TENX + KTD_D, KTD_TENY + KTD_D, 16777215, 1, False)
        Next i

    End Sub

    ''' <summary>
    ''' Adds one point with the given colour to the after-draw list. md is not used.
    ''' </summary>
    Public Sub DISP_Kijyun(ByRef X As Double, ByRef Y As Double, ByRef col As Integer, Optional ByRef md As Short = 0)
        work_dw.Disp.AfterDraw.AddPoint(X, Y, col)
    End Sub

    ' 画面再描画
    Public Sub REDRAW_WIN()

        ' InStr searches for the product name inside "MIRACLE1", so the check passes when the name
        ' is part of that text. In that case the redraw is skipped while MIRACLE_1.a1(2) is
        ' disabled.
        If InStr("MIRACLE1", Application.ProductName) > 0 Then
            If MIRACLE_1.a1(2).Enabled = False Then
                Exit Sub
            End If
        End If

        work_dw.RP_SourceReDraw = True

        ' Runs the commands already waiting before the redraw command is queued, so the redraw
        ' includes them. The command is then sent through ExecuteCppSend and run by the last
        ' Execute.
        DataSetLibrary.DataSet.Instance.CommandManager.Execute()
        DataSetLibrary.DataSet.Instance.CommandManager.Add(New RedrawCommand)
        DataSetLibrary.DataSet.Instance.CommandManager.ExecuteCppSend()
        DataSetLibrary.DataSet.Instance.CommandManager.Execute()

    End Sub

    Public Sub DISP_X_BUHIN_SRC()


        Dim Pls(1) As Point
        Dim W_D, X, Y As Double

        ' Colour mode 0 is set for the full display drawn into X_BUHIN_SRC and the TCN numbers,
        ' and then set back with -1 before the cross is drawn.
        Call Disp_Color_Call(0)

        WW(0) = PUBcreater.CreateForDisplayAll(1, 0, 0, 0, 0)
        Call Display.DisplayAll(X_BUHIN_SRC.P1Graphics, Nothing, WW)

        Call DISP_TCN_NO(1)
        Call Disp_Color_Call(-1)

        X_BUHIN_SRC.p1.ForeColor = ColorTranslator.FromOle(16777215)
        X = BoadFileModule.TF_IX(0).KGX
        Y = BoadFileModule.TF_IX(0).KGY

        ' The cross at the KGX, KGY origin has arms DOT1_SIZE_ZM * 10 long in each direction. Pls
        ' holds integer Points, so fractional coordinates are rounded when they are assigned.
        W_D = ZOOM_Module.DOT1_SIZE_ZM * 10
        Pls(0).X = X : Pls(0).Y = Y + W_D : Pls(1).X = X : Pls(1).Y = Y - W_D
        X_BUHIN_SRC.P1Graphics.Polyline(Pls, 2)
        Pls(0).X = X - W_D : Pls(0).Y = Y : Pls(1).X = X + W_D : Pls(1).Y = Y
        X_BUHIN_SRC.P1Graphics.Polyline(Pls, 2)

    End Sub

    ''' <summary>
    ''' DispTemp2関数
    ''' </summary>
    ''' <param name="dt">TEMP枠データ</param>
    ''' <param name="SP">開始番号</param>
    ''' <param name="EP">終了番号</param>
    ''' <param name="md">表示単位</param>
    ''' <param name="PS">PCS</param>
    ''' <param name="dw">面</param>
    ''' <remarks></remarks>
    Public Sub DispTemp2(ByRef dt() As Common.TFDATA_MODULE.TFDATA, ByVal SP As Single, ByVal EP As Single, _
                         ByRef md As Short, Optional ByRef PS As Short = 0, _
                         Optional ByRef dw As Short = -1, _
                         Optional ByVal id As Integer = 0)

        Dim dps As Common.DspData
        Dim IX(0) As Common.TRecTbl

        ' An empty range (SP above EP) draws nothing and does not refresh. SP equal to EP shows a
        ' single entry.
        If SP > EP Then
            Exit Sub
        End If

        dps = GetDspData(1, md, PS, dw)
        IX(0).SP = SP
        IX(0).EP = EP

        ' The SP to EP range is passed as a one-row table together with the id, so AddTemp shows
        ' only that part of dt. The picture is then refreshed.
        work_dw.Disp.AfterDraw.AddTemp(id, dt, 1, md, PS, dw, IX)
        work_dw.RefreshPicture()
    End Sub

    '---------------------------------------------------------------------
    '   機能：ドラッグ時点線四角表示処理(格子用）
    '   　IN CX1,CY1 : 始点座標(格子座標）
    '       ：CX2,CY2 : 終点座標(格子座標）
    '       ：MODE    : D\Ｏ区分
    '   備考：FRM TO PG
    Public Sub DISP_HAKO_7(ByRef mode As Short, ByRef CX1 As Double, ByRef CY1 As Double, ByRef X As Double, ByRef Y As Double)
        Dim col As Integer

        ' Menu 84 is handed to the grid version and nothing else here runs.
        If FileLyoutModule.MENU_code = 84 Then
            Call DISP_HAKO_7_GRID(mode, CX1, CY1, X, Y)
            Exit Sub
        End If

        If mode > 1 And Not Draw_XY.flg Then
            Exit Sub
        End If
        If (FileLyoutModule.MENU_code <> 46) And (FileLyoutModule.MENU_code <> 176) Then
            CROSC_Flg = 1
        End If

        ' CROSC_Flg is cleared before the mode 0 exit, so leaving here does not leave it set.
        CROSC_Flg = 0
        If mode = 0 Then Exit Sub

        If REDRAW_DRAG_OFF_SW = 1 Then Exit Sub
        ' Menus 46 and 176 keep CROSC_Flg at 0 and so reach the wide-line path. Every other menu
        ' gets 1 and draws plain lines.
        If (FileLyoutModule.MENU_code <> 46) And (FileLyoutModule.MENU_code <> 176) Then
            CROSC_Flg = 1
        End If
        ' Mode 1 draws in XOR with 16777215, so drawing the same rectangle again removes it. Other
        ' modes copy-draw in the line colour of ACTNO_DPOS, but modes 3 and 4 replace that colour
        ' with 16777215 and 0.
        If mode = 1 Then
            work_dw.P1DrawMode = Vb6DrawMode.vbXorPen
            col = 16777215
        Else
            work_dw.P1DrawMode = Vb6DrawMode.vbCopyPen
            col = FileLyoutModule.SOU_L_COL(ACTNO_DPOS)
        End If

        If mode = 3 Then col = 16777215
        If mode = 4 Then col = 0


        Dim RLng1, RLng2, RLklng As Double

        If FileLyoutModule.MENU_code = 46 Then

            ' Menu 46 sends the four edges to HASEN_LONG in the order (CX1,CY1), (CX1,Y), (X,Y),
            ' (X,CY1). The first edge returns into locals and the other three into the shared
            ' LElng1, LElng2 and LEKlng, where the last call's values remain.
            Hdt(0) = CX1
            Hdt(1) = CY1
            Hdt(2) = CX1
            Hdt(3) = Y
            Call HASEN_LONG(1, Linez_SW, D_code, Hdt, RLng1, RLng2, RLklng, 1, col)

            Hdt(0) = CX1
            Hdt(1) = Y
            Hdt(2) = X
            Hdt(3) = Y
            Call HASEN_LONG(1, Linez_SW, D_code, Hdt, LElng1, LElng2, LEKlng, 1, col)

            Hdt(0) = X
            Hdt(1) = Y
            Hdt(2) = X
            Hdt(3) = CY1
            Call HASEN_LONG(1, Linez_SW, D_code, Hdt, LElng1, LElng2, LEKlng, 1, col)

            Hdt(0) = X
            Hdt(1) = CY1
            Hdt(2) = CX1
            Hdt(3) = CY1
            Call HASEN_LONG(1, Linez_SW, D_code, Hdt, LElng1, LElng2, LEKlng, 1, col)

            ' If the last edge left all three values at zero, the first edge's values are used
            ' instead, as long as they are not all zero too. Menu 46 then returns without adding
            ' "MM" lines.
            If LElng1 = 0 And LElng2 = 0 And LEKlng = 0 Then
                If Not (RLng1 = 0 And RLng2 = 0 And RLklng = 0) Then
                    LElng1 = RLng1 : LElng2 = RLng2 : LEKlng = RLklng
                End If
            End If

            Exit Sub

        End If

        If CROSC_Flg = 1 Then

            work_dw.Disp.AfterDraw.AddLine("MM", CX1, CY1, CX1, Y, col, 1)
            work_dw.Disp.AfterDraw.AddLine("MM", CX1, Y, X, Y, col, 1)
            work_dw.Disp.AfterDraw.AddLine("MM", X, Y, X, CY1, col, 1)
            work_dw.Disp.AfterDraw.AddLine("MM", X, CY1, CX1, CY1, col, 1)

        Else
            ' Wide lines use wx(16) as their width, while the plain lines above use width 1.
            work_dw.Disp.AfterDraw.AddLines("MM", CX1, CY1, CX1, Y, col, wx(16))
            work_dw.Disp.AfterDraw.AddLines("MM", CX1, Y, X, Y, col, wx(16))
            work_dw.Disp.AfterDraw.AddLines("MM", X, Y, X, CY1, col, wx(16))
            work_dw.Disp.AfterDraw.AddLines("MM", X, CY1, CX1, CY1, col, wx(16))

        End If

        ' Cleared so the flag set above does not carry over into other drawing.
        CROSC_Flg = 0

    End Sub

End Module
