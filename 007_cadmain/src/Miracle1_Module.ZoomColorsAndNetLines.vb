' Module-level routines that change the view magnification and re-center the view, cycle the
' line-width display, and build the per-signal color tables passed to the display layer. They also
' collect the records of selected signals, build per-net polylines that weave a cursor-following
' group of points in among a fixed group, and convert between a width and an impedance value. The
' routines share module and global state rather than parameters: BAI holds the current
' magnification, SigTbl the signal selection and colors, NN and ZZ the point groups of each net,
' and NePPX/NeZPX the polylines being built. DISP_NET_LINE must run once with mode 0 to allocate
' its buffers and count points before any other mode, and TEN_SET appends into those buffers.
' IpToWidth inverts the WidthToIp formula by numeric search.
Option Strict Off
Option Explicit On


Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Common.Utility
Imports Common.UpgradeUtility
Imports Common.StringUtility
Imports Common.PublicKeys
Imports Common.ClassFile
Imports Common.IOUtility


Imports CreateCAM.ComLib
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary
Imports DataSetLibrary.ApplicationSettings
Imports DataSetLibrary.FilePackage
Imports CreateCAM.MakeDxfAPITools
Imports CreateCAM.MakeHpglAPITools
Imports Common.Vb6Enum_MODULE
Imports GGEOMETRY_MODULE
Imports LinePrimitiveData_MODULE
Imports Common.SigInf_MODULE
Imports Common.RPrvInf_MODULE
Imports Common.SigRPTbl_MODULE
Imports Common.ClsHeader_MODULE
Imports Common.ClsData_MODULE
Imports Common.MIRACLE_SigTBl_MODULE
Imports Common.RP0_TBL_MODULE
Imports Common.MDL_NCOM_MODULE
Imports Common.ReDim_UTILITY
Imports Common.Declare_Nclstd
Imports Common.PP_MEIN_MODULE
Imports Common.PP_TPinTbl_MODULE
Partial Module Miracle1_Module
    Public Sub ZOOM_Proc(ByVal NewBai As Single, Optional ByVal MOUSE As Boolean = False)
        Dim ZoomMode As Short

        ' ZoomMode is 0 when the requested factor is larger than the current BAI and 1 otherwise,
        ' equal included; it only selects which journal message is written below.
        ZoomMode = IIf(NewBai > BAI, 0, 1)
        SDflg = 1

        ' Rounded to three decimals before any check, so the clamps compare the rounded value;
        ' e.g. 2.34567 becomes 2.346.
        BAI = System.Math.Round(NewBai, 3)

        If BAI <= 1.0! Then
            mini.Close()
        End If

        ' Out-of-range requests are clamped and the routine returns at once: BAI keeps the clamped
        ' value, but no re-centering, redraw or journal entry happens. Returning before
        ' REDRAW_LOCK_SW is set keeps the lock from being left at 1.
        If BAI < 0.1 Then
            BAI = 0.1
            Exit Sub
        End If

        If BAI > MIRACLE_1.BORDER_MAGNIFICATION Then
            BAI = MIRACLE_1.BORDER_MAGNIFICATION
            Exit Sub

        End If

        ' From here on redraw is held by REDRAW_LOCK_SW = 1 until the last statement resets it to
        ' 0, so any early exit added below this point would leave it set.
        work_dw.RP_SourceReDraw = True
        REDRAW_LOCK_SW = 1

        '154.10.05
        Call WIN_MODE_BACK(0)

        If ZoomMode = 0 Then
            Call JOURNAL_PUT(ResourcesGetString(4694), -1, -1)
        Else
            Call JOURNAL_PUT(ResourcesGetString(5664), -1, -1)
        End If

        If ZOOMSW = -1 Then
            work_dw.ZOOM.X_J.Visible = False
            work_dw.ZOOM.Y_J.Visible = False
        End If

        MIRACLE_1.bai_txt.Text = " " & BAI

        ' BAI is written to the text box and read back with Val, so the value used from here on
        ' equals what the box shows; Val ignores the leading space.
        BAI = Val(MIRACLE_1.bai_txt.Text)

        ' At exactly 1 the view is centered on the midpoint of X_MIN..X_MAX and Y_MIN..Y_MAX; e.g.
        ' X 0..200 and Y 0..100 give (100, 50).
        If BAI = 1.0! Then

            ViewPoint = New PointF((X_MAX + X_MIN) / 2, (Y_MAX + Y_MIN) / 2)

            ViewPoint_Center(ViewPoint.X, ViewPoint.Y, BAI)
        Else

            ' 99999 in ViewPoint.X marks that no view point is stored, so the midpoint of MX1..MX2
            ' and MY1..MY2 is used. Otherwise ViewPoint_Keep runs only for mouse-driven zooms with
            ' CenterZoom 0, and every other case centers.
            If ViewPoint.X = 99999.0! Then

                ViewPoint = New PointF((MX1 + MX2) / 2, (MY1 + MY2) / 2)

                ViewPoint_Center(ViewPoint.X, ViewPoint.Y, BAI)
            ElseIf SubFileLyoutModule.Config.Custom.CenterZoom = 0 And MOUSE = True Then
                ViewPoint_Keep(ViewPoint.X, ViewPoint.Y, BAI)
            Else
                ViewPoint_Center(ViewPoint.X, ViewPoint.Y, BAI)
            End If
        End If

        waku = work_dw
        ' DCODE_HABA_SET runs while zoom updates are stopped here, and again after
        ' WIN_MODE_BACK(1) below.
        work_dw.StopUpdateZooms()

        Call DCODE_HABA_SET()

        work_dw.ReStartUpdateZooms()

        ''2015.02.14
        work_dw.P1DrawWidth = 1

        If ZOOMSW = -1 Then
            Call ZOOM_WAKU(0)
        End If

        ' The mini window is shown only above factor 1 with DispMiniWindow on; if it is already
        ' shown, its timer is restarted instead.
        If BAI > 1.0! And SubFileLyoutModule.Config.SysVal.DispMiniWindow Then
            If mini_win_ON(13) = ShowStatus.Hide Then
                GLOBAL_Renamed.WindowShow(mini, MIRACLE_1)
            Else
                mini.Timer1.Enabled = True
            End If
        End If

        Call WIN_MODE_BACK(1)

        '160.09.08
        Call work_dw.P1ClearCString()

        Call DCODE_HABA_SET()

        ' MENU_code 40 forces the draw width back to 1 after DCODE_HABA_SET has run.
        If MENU_code = 40 Then
            work_dw.P1DrawWidth = 1
        End If

        If ParaFlg = True Then Call Dsp_WKArea(2, 0)

        Call CROSS_CUR_MOVE(CursorType.VCURS_LWDIR, ViewPoint.X, ViewPoint.Y)

        REDRAW_LOCK_SW = 0

    End Sub

    Public Sub ZOOM_in_prc()

        ' The new factor is BAI divided by Zooms_Key; e.g. BAI 4 with Zooms_Key 2 requests 2,
        ' which ZOOM_Proc then clamps to 0.1..BORDER_MAGNIFICATION.
        Call ZOOM_Proc(BAI / Zooms_Key, False)

    End Sub

    Public Sub ZOOM_out_prc()

        ' The new factor is BAI multiplied by Zooms_Key; e.g. 4 with Zooms_Key 2 requests 8.
        Call ZOOM_Proc(BAI * Zooms_Key, False)

    End Sub
    '
    '	海幅切り換え
    '2013.02.14
    Public Sub Change_LineWidth()
        ' haba_sw cycles 0, 1, 2, 0; the menu check mark is on for 1 and 2 and off for 0.
        haba_sw = haba_sw + 1
        If haba_sw = 3 Then
            haba_sw = 0
        End If
        If haba_sw >= 1 Then
            MIRACLE_1.a2.Item(4).Checked = True
        Else
            MIRACLE_1.a2.Item(4).Checked = False
        End If
        ' Redraw is flagged before DCODE_HABA_SET recomputes widths for the new setting.
        work_dw.RP_SourceReDraw = True
        Call DCODE_HABA_SET()
    End Sub
    Public Function QuickDraw() As Boolean
        QuickDraw = DispAllways
    End Function
    'Device Contectのカラー設定
    'dev    I     P1Wnd.HDC = primary window,         P1MemDc 転換

    Public Sub Disp_Color_Call(Optional ByRef dis As Short = -1)
        Dim c1 As Integer

        On Error Resume Next
        ' With the default -1, dis is built as bit flags: the low bits come from DSigCol only
        ' under a viewer license (0 otherwise), then DLndCol at bit 8, DLinEdg at bit 9, DHolDis
        ' at bit 10 and DThrDis at bit 12. E.g. with DLndCol and DHolDis at 1 and the rest at 0 on
        ' a non-viewer, dis = 256 + 1024 = 1280. Because dis is ByRef, a passed variable receives
        ' this value, and On Error Resume Next skips any failing statement.
        If dis = -1 Then dis = IIf(FilePackage.FileLyoutModule.License.IsViewer, DSigCol, 0) Or _
                                (DLndCol * 256) Or _
                                (DLinEdg * 512) Or _
                                (DHolDis * 1024) Or _
                                (DThrDis * 4096) '/* 060927 */

        '-- カラーテーブル設定 --
        Dim b As Integer
        Dim a As Short
        Dim sgi As RecTbl()
        ' SigCol has one slot per signal plus slot 0, which holds the signal count SigTbl(0).col
        ' and is passed to SSET_COLOR as that slot's value.
        SigCol = New Integer(SigTbl(0).col) {}
        SigCol(0) = SigTbl(0).col
        SSET_COLOR(0, SigCol(0), 0, Nothing) '/*M6 151215*/

        For a = 1 To SigTbl(0).col

            If SigValid Then
                ' When SigValid is set, the signal's record table from the active board file is
                ' the default source.
                sgi = CType(DataSetLibrary.DataSet.ActiveBoardFile.PsgPck.GetPRctb(SigTbl(a).SIG).Clone, RecTbl())
            Else
                sgi = Nothing
            End If

            ' Bit 0 of SEL marks a selected signal, which gets its own color, and its own rpt
            ' records replace the board-file table. Unselected signals get &H1000000, just above
            ' the 24-bit RGB range, and keep the board-file records if there are any.
            If (SigTbl(a).SEL And 1) Then
                SigCol(a) = SigTbl(a).col
                sgi = CType(SigTbl(a).rpt.Clone, RecTbl())
            Else
                SigCol(a) = &H1000000
            End If

            ' A table is passed with its count and as a further clone; without a table, count 0
            ' and Nothing are passed.
            If (Not sgi Is Nothing) Then
                SSET_COLOR(a, SigCol(a), sgi.Count, sgi.Clone)   '/*M6 1512151*/
            Else
                SSET_COLOR(a, SigCol(a), 0, Nothing)             '/*M6 1512151*/
            End If

        Next a

        '//////////ピン設定
        If DPinFlg <> 0 Then
            ' Pin size is passed as 0 whenever DPinFlg is 0.
            c1 = DPinSiz
        Else
            c1 = 0
        End If

        '2010.01.21
        Dim ahs As Short
        If ((HoleSizeOnOff) = True) Then
            ahs = 1
        Else
            ahs = 0
        End If


        DISP_COLOR(dis, CShort(c1), ahs)
    End Sub
    Public Sub SigColBlink()

        ' Rebuilds SigRPTbl from scratch: the counts and array are reset, then the rpt records of
        ' every selected signal (SEL bit 0) are appended in signal order.
        sSigRPTbl = 0
        cSigRPTbl = 0
        ReDim_UTILITY.DoReDim(SigRPTbl, 0, False)

        For b As Short = 1 To SigTbl(0).col

            If SigTbl(b).SEL And 1 Then

                ' Grown to the current count plus this signal's CNT; e.g. selected signals with
                ' CNT 3 and 2 fill entries 0..2 and 3..4, leaving cSigRPTbl at 5.
                ReDim_UTILITY.DoReDim(True, SigRPTbl, cSigRPTbl + SigTbl(b).CNT)

                For c As Short = 0 To SigTbl(b).CNT - 1
                    SigRPTbl(cSigRPTbl + c).p(0) = SigTbl(b).rpt(c).fid
                    SigRPTbl(cSigRPTbl + c).p(1) = SigTbl(b).rpt(c).bsr
                    SigRPTbl(cSigRPTbl + c).p(2) = SigTbl(b).rpt(c).ber
                    SigRPTbl(cSigRPTbl + c).p(3) = SigTbl(b).rpt(c).psr
                    SigRPTbl(cSigRPTbl + c).p(4) = SigTbl(b).rpt(c).PER
                Next c

                cSigRPTbl = cSigRPTbl + SigTbl(b).CNT
            End If

        Next b

    End Sub

    ''' <summary>
    ''' Appends one point to net N's polyline at index NePNO(N), and to NeZPX(N) as well when ZOOMSW
    ''' is -1. With md 0 the point is j shifted by (dx, dy); with md 1 it is i unshifted. A point is
    ''' skipped when its net reference ZZ(·,2,N) is above -1 and that NETS entry has flg 0. Buffers
    ''' hold 10001 points per net, as allocated by DISP_NET_LINE mode 0.
    ''' </summary>
    Private Sub TEN_SET(ByRef N As Short, ByRef i As Short, ByRef j As Short, ByRef md As Short, ByRef dx As Double, ByRef dy As Double)
        Dim XX, YY As Double

        '/*************************************************/

        If md = 0 And ZZ(j, 2, N) > -1 Then
            '2012.04.24
            If FilePackage.BoadFileModule.NETS(ZZ(j, 2, N)).flg = 0 Then Exit Sub
        End If

        '/*************************************************/

        If md = 1 And ZZ(i, 2, N) > -1 Then
            '2012.04.24
            If FilePackage.BoadFileModule.NETS(ZZ(i, 2, N)).flg = 0 Then Exit Sub
        End If

        '/*************************************************/

        If md = 0 Then
            XX = ZZ(j, 0, N) + dx
            YY = ZZ(j, 1, N) + dy
        Else
            XX = ZZ(i, 0, N)
            YY = ZZ(i, 1, N)
        End If

        '/*************************************************/

        NePPX(N)(NePNO(N)).X = XX
        NePPX(N)(NePNO(N)).Y = YY
        NePNO(N) = NePNO(N) + 1
        If ZOOMSW = -1 Then
            NeZPX(N)(NeZNO(N)).X = XX
            NeZPX(N)(NeZNO(N)).Y = YY
            NeZNO(N) = NeZNO(N) + 1
        End If

        '/*************************************************/

    End Sub
    'ネットライン表示
    Public Sub DISP_NET_LINE(ByRef mode As Short, ByRef XX As Double, ByRef YY As Double)
        '/*************************************************/
        Dim rad1, rad2 As Double
        Dim dx, dy, dx1, dy1, cd, cdw As Double
        Dim seg1, N, j, k, M, ie, i As Short
        Dim b, C As Integer
        '/*************************************************/

        If mode = 0 Then
            ' DNLCnt totals the points of every net; it later chooses between nearest-point
            ' placement (500 or fewer) and x-order placement (above 500).
            DNLCnt = 0
            ReDim NePPX(NN_P + 1)
            ReDim NeZPX(NN_P + 1)
            For b = 1 To NN_P
                ReDim NePPX(b)(10000)
                ReDim NeZPX(b)(10000)
                DNLCnt = DNLCnt + (NN(b).p1 + NN(b).P2)
            Next b

            ReDim NePNO(NN_P + 1)
            ReDim NeZNO(NN_P + 1)

            work_dw.P1ForeColor = &HFFFFFF
            work_dw.P1DrawMode = 7
            work_dw.P1DrawWidth = 1
            Exit Sub
        End If

        '/*************************************************/

        For N = 1 To NN_P

            ' Mode 2 skips all work for every net, so nothing is built or queued.
            If mode = 2 Then
                GoTo LOOP121
            End If

            ' seg1..ie are net N's fixed points and 1..p1 its moving points. i is where the scan
            ' of moving points starts and advances once for each moving point appended.
            seg1 = NN(N).p1 + 1
            ie = NN(N).p1 + NN(N).P2
            i = 1
            NePNO(N) = 0
            NeZNO(N) = 0

            '/*************************************************/

            dx = XX - x0
            dy = YY - y0

            '/*************************************************/

            For k = seg1 To ie

                For j = i To NN(N).p1

                    '/*************************************************/

                    If DNLCnt <= 500 Then

                        GoTo LOOP118
                    End If

                    '/*************************************************/

                    If ZZ(j, 0, N) + dx >= ZZ(k, 0, N) Then

                        GoTo LOOP119
                    End If

                    M = 0
                    Call TEN_SET(N, k, j, M, dx, dy)
                    i = i + 1
                    GoTo LOOP119
                    '/*************************************************/
LOOP118:
                    '/*************************************************/
                    dx1 = ZZ(j, 0, N) + dx - ZZ(k, 0, N)
                    dy1 = ZZ(j, 1, N) + dy - ZZ(k, 1, N)
                    cdw = Sqrt(dx1 * dx1 + dy1 * dy1)


                    For C = k + 1 To ie

                        dx1 = ZZ(j, 0, N) + dx - ZZ(C, 0, N)
                        dy1 = ZZ(j, 1, N) + dy - ZZ(C, 1, N)
                        cd = Sqrt(dx1 * dx1 + dy1 * dy1)
                        If cd <= cdw And k <> C Then
                            Exit For
                        End If
                    Next
                    If C <= ie Then GoTo LOOP119
                    ' First fixed point: with only one fixed point, j is placed directly.
                    ' Otherwise j goes before k only when the PSCangll value for k, k+1 and
                    ' shifted j exceeds pi/2; else nothing is appended and i does not advance.
                    If k = seg1 Then

                        If k + 1 > ie _
                            Then
                            M = 0
                            Call TEN_SET(N, k, j, M, dx, dy)
                            i = i + 1
                            GoTo LOOP119
                        End If
                        rad2 = _
                            PSCangll(ZZ(k, 0, N), ZZ(k, 1, N), _
                                                  ZZ(k + 1, 0, N), ZZ(k + 1, 1, N), ZZ(k, 0, N), ZZ(k, _
                                                                                                        1, N), ZZ(j, 0, N) + _
                                                                                                        dx, _
                                                                                                        ZZ _
                                                                                                        (j, 1, N) + _
                                                                                                        dy)
                        If (rad2 > PI / 2#) Then
                            M = 0
                            Call TEN_SET(N, k, j, M, dx, dy)
                            i = i + 1
                            GoTo LOOP119
                        End If
                    ElseIf k < ie Then

                        ' Middle fixed point: rad1 uses neighbour k-1 and rad2 uses k+1. If rad1
                        ' is below pi/2 and smaller than rad2, j goes before k; if instead rad2
                        ' exceeds pi/2, k is appended, then j, and k again after the j loop,
                        ' giving a spur k→j→k.
                        rad1 = _
                            PSCangll(ZZ(k, 0, N), ZZ(k, 1, N), _
                                                  ZZ(k - 1, 0, N), ZZ(k - 1, 1, N), ZZ(k, 0, N), ZZ(k, _
                                                                                                1, N), ZZ(j, 0, N) + _
                                                                                                        dx, _
                                                                                                        ZZ(j, _
                                                                                                        1, N) + _
                                                                                                        dy)

                        rad2 = _
                            PSCangll(ZZ(k, 0, N), ZZ(k, 1, N), _
                                                  ZZ(k + 1, 0, N), ZZ(k + 1, 1, N), ZZ(k, 0, N), ZZ(k, _
                                                                                                1, N), ZZ(j, 0, N) + _
                                                                                                        dx, _
                                                                                                        ZZ(j, _
                                                                                                        1, N) + _
                                                                                                        dy)
                        If (rad1 < PI / 2 And rad1 < rad2) Then

                            M = 0
                            Call TEN_SET(N, k, j, M, dx, dy)
                            i = i + 1
                        ElseIf (rad2 > PI / 2) Then

                            M = 1
                            Call TEN_SET(N, k, j, M, dx, dy)
                            M = 0
                            Call TEN_SET(N, k, j, M, dx, dy)
                            i = i + 1
                        End If
                    Else
                        ' Last fixed point: j goes before k only when rad1 is below pi/2.
                        rad1 = PSCangll(ZZ(k, 0, N), ZZ(k, 1, N), _
                            ZZ(k - 1, 0, N), ZZ(k - 1, 1, N), ZZ(k, 0, N), ZZ(k, 1, N), ZZ(j, 0, N) + dx, ZZ(j, 1, N) + dy)
                        If (rad1 < PI / 2#) Then
                            M = 0
                            Call TEN_SET(N, k, j, M, dx, dy)
                            i = i + 1
                        End If
                    End If

LOOP119:
                Next j

                ' After the scan, fixed point k itself is appended unshifted.
                M = 1
                Call TEN_SET(N, k, j, M, dx, dy)
            Next k

            ' Moving points from i onward go after the last fixed point; k is ie + 1 here, but md
            ' 0 does not read it.
            For j = i To NN(N).p1
                M = 0
                Call TEN_SET(N, k, j, M, dx, dy)
            Next j


            ' Queued under key MM with the count of points actually appended, which can be fewer
            ' than the net's points when TEN_SET skips some.
            work_dw.Disp.AfterDraw.AddLines("MM", NePPX(N), NePNO(N))

LOOP121:
        Next N

        '/*************************************************/

    End Sub
    '
    '	海幅ＩＰに変換
    '
    Public Function WidthToIp(ByRef wl As Double, ByRef IP As Double) As String
        ' Computes IP = 87/sqrt(IPer + 1.41) · ln(5.98·IPH / (0.8·x + IPt/1000)) with x = wl -
        ' IPFACT. The value is stored in the ByRef IP and returned with one or two decimals; e.g.
        ' 50.456 gives "50.46" and 50 gives "50.0".
        Dim ph As Double
        Dim f0 As Double
        Dim x As Double
        Dim y0 As Double
        '
        On Error Resume Next
        ph = IPt / 1000.0#
        f0 = 87.0# / Sqrt(IPer + 1.41#)
        x = wl - IPFACT
        y0 = Log((5.98# * IPH) / (0.8 * x + ph))
        IP = f0 * y0

        WidthToIp = Trim(Compatibility.VB6.Format(IP, "0.0#"))

    End Function
    '
    '	ICインピーダンスより海幅に変換
    '
    Public Function IpToWidth(ByRef IP As Double, ByRef wl As Double) As String
        ' Searches for the width, since the computed value falls as x grows. A coarse pass steps x
        ' from 0.01 by 0.002 until the value no longer exceeds IP. If x passes 20, an empty string
        ' is returned and wl is left unchanged.
        Dim bw As Double
        Dim diff As Double
        Dim x As Double
        Dim ph, f0 As Double
        Dim y0, y1 As Double
        '
        On Error GoTo err_ex
        ph = IPt / 1000.0#
        f0 = 87.0# / Sqrt(IPer + 1.41#)
        x = 0.01
        Do
            y0 = Log((5.98# * IPH) / (0.8 * x + ph))
            y1 = f0 * y0
            diff = y1 - IP
            If diff > 0.0# Then
                bw = x
            Else
                Exit Do
            End If
            x = x + 0.002
        Loop Until x > 20.0#
        If (x > 20.0#) Then
            IpToWidth = ""
            Exit Function
        End If
        '
        Dim mi As Double
        ' Fine pass: x runs from 0.01 below to 0.01 above the coarse stop in steps of 0.001,
        ' keeping the x with the smallest difference in wl. The bounds are fixed when the loop
        ' starts; e.g. a coarse stop at 0.25 scans 0.24 to 0.26.
        mi = 999.0#
        For x = x - 0.01 To x + 0.01 Step 0.001
            y0 = Log((5.98# * IPH) / (0.8 * x + ph))
            y1 = f0 * y0
            If Abs(y1 - IP) < mi Then
                mi = Abs(y1 - IP)
                wl = x

            End If
        Next x

        ' IPFACT is added back to match the subtraction in WidthToIp, negatives become 0, and GDS
        ' formats the result.
        wl = wl + IPFACT
        wl = IIf(wl < 0, 0, wl)
        IpToWidth = GDS(wl)
        Exit Function

err_ex:
        ' Shows the error number and text, then Resume Next continues at the statement after the
        ' one that failed.
        Call MsgBox(ResourcesGetString(1587) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(6068))
        Resume Next
        IpToWidth = ""
        wl = 0
        Exit Function
    End Function

End Module
