' Draws display data for the class in two ways. The public DisplayBlock, DisplayBlock2,
' DisplayTemp and DispDrc members hand a device-context handle and the display tables to native
' routines, reached through DataSet.Instance().CppFacade or Common.Declare_Nclstd. Where a panel
' is passed in, they borrow that handle from the panel's Vb6Graphics and give it back afterwards.
' The DisplayBlock overloads reshape their inputs (PUB to DspData, RP0_TBL to RecTbl, one record
' to an array) and funnel into a single array form. The private Disp and Create*Path helpers draw
' with GDI+ onto buffered graphics, converting world coordinates to pixels through work_dw's
' converter, or through work_dw.ZOOM's when SubD is True. Their short wrapper forms draw to
' MainGraphics.BufferGraphics and repeat on SubGraphics only while ZOOM_Module.ZOOMSW is nonzero.
Option Strict Off
Option Explicit On

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Public Class DBDisplay
	
    '-------------------------------------------------------------------------------
    '	全データ表示
    '	
    '-------------------------------------------------------------------------------
    Public Sub DisplayBlock(ByRef mg As Common.PanelGraphics, _
                            ByRef sg As Common.PanelGraphics, _
                            ByRef wkTFIndex() As Common.TFIndex, _
                            ByRef wkTFDATA() As Common.TFDATA_MODULE.TFDATA, _
                            ByRef wkBFIndex() As Common.BFIndex_MODULE.BFIndex, _
                            ByRef wkBTFDATA() As Common.TFDATA_MODULE.TFDATA, _
                            ByRef wkPub() As Common.PUB, _
                            ByRef rp() As Common.RP0_TBL_MODULE.RP0_TBL, _
                            ByVal x As Double, _
                            ByVal y As Double)

        ' A handle of 0 stands for "no surface" and is what the native call receives when a panel
        ' is Nothing. The release lines at the end test for 0, so only handles actually taken are
        ' given back. The cast assumes the panel is a Vb6Graphics; any other object throws
        ' InvalidCastException here, before the Try is entered.
        Dim MMG As IntPtr = 0
        If mg IsNot Nothing Then MMG = CType(mg, Common.Vb6Graphics).MyGraphics.GetHdc
        Dim MSG As IntPtr = 0
        If sg IsNot Nothing Then MSG = CType(sg, Common.Vb6Graphics).MyGraphics.GetHdc

        Dim DspPrm As Common.DspData
        wkPub(0).toDspData(DspPrm)

        ' While a GDI+ HDC is held, the owning Graphics cannot be used, so every handle taken
        ' above must be released. Because the Catch absorbs any exception from the native drawing,
        ' control always falls through to the release lines below.
        Try
            'CppFacadeの呼出し
            DataSetLibrary.DataSet.Instance().CppFacade.CppDispBlock(MMG, MSG, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, wkPub, rp, x, y)

        Catch ex As Exception


        End Try


        ' Each handle is released on the same Graphics it came from, main first and then sub,
        ' pairing with the two GetHdc calls above.
        If MMG <> 0 Then CType(mg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(MMG)
        If MSG <> 0 Then CType(sg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(MSG)

    End Sub

    '-------------------------------------------------------------------------------
    '	全データ表示
    '	
    '-------------------------------------------------------------------------------
    Public Sub DisplayBlock(ByRef mg As Common.PanelGraphics, _
                            ByRef sg As Common.PanelGraphics, _
                            ByRef prm As Common.DspData, _
                            ByRef rp As Common.RecTbl, _
                            ByVal x As Double, _
                            ByVal y As Double)

        ' Wraps the single record in a one-element array so that it can reach the overload taking
        ' a RecTbl array.
        Dim rpx(0) As Common.RecTbl
        rpx(0) = rp   'ユーザー定義を可変にする
        DisplayBlock(mg, sg, prm, rpx, x, y)

    End Sub

    '-------------------------------------------------------------------------------
    '	全データ表示 RP0_TBL->RecTbl
    '	
    '-------------------------------------------------------------------------------
    Public Sub DisplayBlock(ByRef mg As Common.PanelGraphics, _
                            ByRef sg As Common.PanelGraphics, _
                            ByRef wkPub() As Common.PUB, _
                            ByRef rp() As Common.RP0_TBL_MODULE.RP0_TBL, _
                            ByVal x As Double, _
                            ByVal y As Double)

        ' Only the first PUB element is used for the display parameters; any further elements are
        ' ignored by this overload.
        Dim DspPrm As Common.DspData
        wkPub(0).toDspData(DspPrm)

        ' Builds a RecTbl array parallel to rp, with the same length and index-for-index
        ' conversion. An empty rp gives GetLength(0) = 0, so this declares rpx(-1), a zero-length
        ' array, and the loop body never runs.
        Dim rpx(rp.GetLength(0) - 1) As Common.RecTbl

        Dim i As Integer
        For i = 0 To rp.GetLength(0) - 1
            rp(i).toRecTbl(rpx(i))
        Next i

        ' Passes the converted parameters and records on; this overload itself touches no device
        ' context.
        DisplayBlock(mg, sg, DspPrm, rpx, x, y)

    End Sub

    '-------------------------------------------------------------------------------
    '	全データ表示
    '	
    '-------------------------------------------------------------------------------
    Public Sub DisplayBlock(ByRef mg As Common.PanelGraphics, _
                            ByRef sg As Common.PanelGraphics, _
                            ByRef wkPub() As Common.PUB, _
                            ByRef rec() As Common.RecTbl, _
                            ByVal x As Double, _
                            ByVal y As Double)

        ' Like the RP0_TBL overload, but the records are already RecTbl, so only the first PUB
        ' element needs converting before forwarding.
        Dim prm As Common.DspData
        wkPub(0).toDspData(prm)

        DisplayBlock(mg, sg, prm, rec, x, y)
    End Sub

    ''' <summary>
    ''' Single-record variant that calls CppDispBlock2 directly instead of going through the array
    ''' overloads. It uses the same take-HDC, call, swallow-exception, release pattern as the first
    ''' DisplayBlock.
    ''' </summary>
    Public Sub DisplayBlock2(ByRef mg As Common.PanelGraphics, _
                            ByRef sg As Common.PanelGraphics, _
                            ByRef prm As Common.DspData, _
                            ByRef rec As Common.RecTbl, _
                            ByVal x As Double, _
                            ByVal y As Double)


        Dim MMG As IntPtr = 0
        If mg IsNot Nothing Then MMG = CType(mg, Common.Vb6Graphics).MyGraphics.GetHdc
        Dim MSG As IntPtr = 0
        If sg IsNot Nothing Then MSG = CType(sg, Common.Vb6Graphics).MyGraphics.GetHdc

        Try

            'CppFacadeの呼出し
            DataSetLibrary.DataSet.Instance().CppFacade.CppDispBlock2(MMG, MSG, prm, rec, x, y)

        Catch ex As Exception


        End Try

        If MMG <> 0 Then CType(mg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(MMG)
        If MSG <> 0 Then CType(sg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(MSG)


    End Sub

    '-------------------------------------------------------------------------------
    '	全データ描画（Temp pline / ptn / arc 表示） 
    '-------------------------------------------------------------------------------
    Public Sub DisplayTemp(ByRef lmainHdc As IntPtr, _
                           ByRef lsubHdc As IntPtr, _
                               ByRef wkdata() As Common.TFDATA_MODULE.TFDATA, _
                               ByRef prm As Common.DspData, _
                            ByRef rec() As Common.TRecTbl)
        ' Unlike the DisplayBlock members, the handles here arrive ready-made from the caller, who
        ' therefore owns acquiring and releasing them.
        Try
            'CppFacadeの呼出し
            DataSetLibrary.DataSet.Instance().CppFacade.CppDispTemp(lmainHdc, lsubHdc, wkdata, prm, rec)
        Catch ex As Exception


        End Try

    End Sub

    '*******************************************************************************
    '	データ表示 
    '	
    '*******************************************************************************
    Public Sub DisplayCharacter(ByVal SW As Single, ByVal CHR_DATA() As Common.CHRD, ByRef prm As Common.PUB2, ByRef SETXY As Common.Structures_MODULE.XY00)

        ' SetHdc and ReleaseHdc bracket the whole routine, so every exit path, including the early
        ' return below, must call ReleaseHdc.
        SetHdc()

        ' Nothing is drawn when the first character record's D array is empty, but the handle is
        ' still released before returning.
        If CHR_DATA(0).D.Length = 0 Then
            ReleaseHdc()
            Return
        End If

        ' When SW is 1 the native routine is given 0 instead of the main handle, and that call is
        ' not wrapped in Try. Any other SW value draws on mainHdc() with exceptions absorbed.
        If SW = 1 Then
            Common.Declare_Nclstd.DISP_CHR(0, SW, CHR_DATA, ww2, SETXY)
        Else
            Try
                Common.Declare_Nclstd.DISP_CHR(mainHdc(), SW, CHR_DATA, ww2, SETXY)
            Catch ex As Exception

            End Try
        End If

        ReleaseHdc()
    End Sub

    Public Function DispDrcTemp(ByVal mg As Common.PanelGraphics, ByRef prm As Common.Structures_MODULE.DspDrc, ByVal TF_DT2() As Common.TFDATA_MODULE.TFDATA, ByVal CNT As Integer, ByVal rec() As Common.TRecTbl, ByVal tp As Integer) As Integer
        ' The result is whatever CppDrcDspTemp returns. If it throws, the Catch leaves DispDrcTemp
        ' at its default of 0, and the handle is still released afterwards.
        Dim hdc As IntPtr = 0
        If mg IsNot Nothing Then hdc = CType(mg, Common.Vb6Graphics).MyGraphics.GetHdc

        Try
            'CppFacadeの呼出し
            DispDrcTemp = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcDspTemp(hdc, prm, TF_DT2, CNT, rec, tp)
        Catch ex As Exception
        End Try

        If hdc <> 0 Then CType(mg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(hdc)
    End Function


    Public Function DispDrcLine(ByVal mg As Common.PanelGraphics, _
                               ByRef prm As Common.Structures_MODULE.DspDrc, _
                               ByVal LNO As Short, _
                               ByVal SX As Double, _
                               ByVal SY As Double, _
                               ByVal EX As Double, _
                               ByVal EY As Double, _
                               ByVal DCD As Short) As Integer

        ' Same handle pattern as DispDrcTemp. The return value comes from DRCDSP_LINE and falls
        ' back to 0 when the call throws.
        Dim hdc As IntPtr = 0
        If mg IsNot Nothing Then hdc = CType(mg, Common.Vb6Graphics).MyGraphics.GetHdc

        Try
            DispDrcLine = Common.Declare_Nclstd.DRCDSP_LINE(hdc, prm, LNO, SX, SY, EX, EY, DCD)
        Catch exc As Exception
        End Try
        If hdc <> 0 Then CType(mg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(hdc)
    End Function

    Public Function DispDrcLines(ByVal mg As Common.PanelGraphics, _
                                ByRef prm As Common.Structures_MODULE.DspDrc, _
                                ByVal LNO As Short, _
                                ByRef vec As Common.Structures_MODULE.VecTblN, _
                                ByVal CNT As Integer, _
                                ByVal DCD As Short) As Integer

        ' Polyline form of DispDrcLine: CNT and the VecTblN table go to DRCDSP_LINES unchanged,
        ' and the function returns 0 if the call throws.
        Dim hdc As IntPtr = 0
        If mg IsNot Nothing Then hdc = CType(mg, Common.Vb6Graphics).MyGraphics.GetHdc

        Try
            DispDrcLines = Common.Declare_Nclstd.DRCDSP_LINES(hdc, prm, LNO, vec, CNT, DCD)
        Catch ex As Exception
        End Try

        If hdc <> 0 Then CType(mg, Common.Vb6Graphics).MyGraphics.ReleaseHdc(hdc)
    End Function

    '-------------------------------------------------------------------------------
    '	フローティング選択表示
    '-------------------------------------------------------------------------------
    Public Sub DispPck(ByVal col As Integer)


        ' The parameter block is filled entirely from class-level state: the view extents
        ' MX1..MY2, the centre POL_XC/POL_YC and the one-dot size DOT1_SIZE. Only the colour comes
        ' from the caller.
        Dim prm As Common.Structures_MODULE.DspDrc2

        prm.xmin = MX1
        prm.ymin = MY1
        prm.xmax = MX2
        prm.ymax = MY2
        prm.XC = POL_XC
        prm.YC = POL_YC
        prm.dot1 = DOT1_SIZE
        prm.draw_mode = 13

        prm.col = col
        ' haba_sw equal to 2 selects draw_type 1; every other haba_sw value selects 0.
        If haba_sw = 2 Then
            prm.draw_type = 1 '幅データなし
        Else
            prm.draw_type = 0 '幅データあり
        End If


        ' -1 sets every bit of both mask words.
        prm.mask.hv = -1
        prm.mask.lv = -1

        ' The third argument is fixed at 2 here, whereas DispMap passes its DC value.
        PICK_DSP(mainHdc, prm, 2)

    End Sub

    '-------------------------------------------------------------------------------
    '	フローティング地図表示
    '-------------------------------------------------------------------------------
    Public Sub DispMap(ByRef col As Integer, Optional ByRef DC As Short = 0, Optional ByRef tp As Short = 0, Optional ByRef dr As Short = 13)

        Dim prm As Common.Structures_MODULE.DspDrc2

        ' DispMapPrm builds the whole parameter block from the colour and DC. DC is then passed
        ' again to PICK_DSP as its third argument.
        prm = DispMapPrm(col, DC)

        PICK_DSP(mainHdc, prm, DC)

    End Sub

    '----------------------------------------------------------------------------
    '	仮想画面に子円を割り込む
    '----------------------------------------------------------------------------
    Private Sub DispEllipse(ByVal Graphics As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal pen As System.Drawing.Pen, Optional ByVal SubD As Boolean = False)

        ' Draws a circle outline centred on (x, y), with w given in world units divided by p_twip
        ' before being converted to a pixel radius.
        If Graphics Is Nothing Then Return

        Dim r As Rectangle
        Dim p() As PointF
        Dim radius As Single


        p = New PointF() {New PointF(x, y)}
        w = w / p_twip
        If SubD = False Then
            radius = CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(w)
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        Else
            radius = CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(w)
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        End If
        ' The box origin is computed from the unclamped radius, and only the size is clamped. For
        ' example, a radius of 0.4 at pixel x 100.0 gives r.X = CInt(99.6) = 100 and a width of 2,
        ' so tiny circles still show as a 2-pixel ring.
        r.X = CInt(p(0).X - radius)
        r.Y = CInt(p(0).Y - radius)
        If radius < 1 Then radius = 1
        r.Width = CInt(radius * 2)
        r.Height = CInt(radius * 2)

        Graphics.DrawEllipse(pen, r)

    End Sub

    ''' <summary>
    ''' points is converted to pixels in place, so the caller's array is changed. For that reason
    ''' the wrapper DispPath passes a fresh clone for each target.
    ''' </summary>
    Private Sub DispPath(ByVal Graphics As System.Drawing.Graphics, ByVal points() As PointF, ByVal pen As System.Drawing.Pen, ByVal wid As Double, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        If points.Length = 0 Then Return
        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(points)
            ' The pen width is set from wid converted to pixels by the same converter as the
            ' points, so line thickness follows the zoom of the chosen view.
            pen.Width = CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(wid))
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(points)
            pen.Width = CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(wid))
        End If
        Call Graphics.DrawLines(pen, points)

    End Sub

    '----------------------------------------------------------------------------
    '	仮想画面に線を、子線をこちらに割り込む
    '----------------------------------------------------------------------------
    Private Sub DispLine(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim p() As PointF
        Dim Err1 As Exception

        p = New PointF() {New PointF(x1, y1), New PointF(x2, y2)}
        ' Conversion and drawing sit in one Try, so a failure in either skips this segment
        ' silently rather than aborting the caller's drawing loop.
        Try
            If SubD = False Then
                Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            Else
                Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            End If
            Call Graphics.DrawLine(pen, p(0), p(1))
        Catch Err1
        End Try

    End Sub

    Private Sub DispLines(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen)

        ' The main buffer is always drawn; the zoom buffer is drawn only while ZOOMSW is nonzero,
        ' using the zoom converter.
        Call DispLines(MainGraphics.BufferGraphics, x1, y1, x2, y2, pen, False)
        If ZOOM_Module.ZOOMSW <> 0 Then
            Call DispLines(SubGraphics.BufferGraphics, x1, y1, x2, y2, pen, True)
        End If

    End Sub
    '線を輪郭パスにして仮想画面に描画
    Private Sub DispLines(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen, Optional ByVal SubD As Boolean = False)

        ' Draws the segment as the outline of a band with rounded ends, rather than as a thick
        ' stroked line.
        If Graphics Is Nothing Then Return

        Dim Path As System.Drawing.Drawing2D.GraphicsPath
        Dim p() As PointF
        Dim wid As Single = pen.Width
        Dim radius As Single

        p = New PointF() {New PointF(x1, y1), New PointF(x2, y2)}

        ' A pen width of 0 is treated as one dot. In the main view the band width is pen.Width /
        ' DOT1_SIZE pixels, so a zero pen gives a 1-pixel band, and a pen of 3 * DOT1_SIZE gives a
        ' band 3 pixels wide.
        If pen.Width = 0 Then pen.Width = DOT1_SIZE

        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radius = pen.Width / DOT1_SIZE
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radius = pen.Width / DOT1_SIZE_ZM
        End If
        ' The outline is stroked with a 1-pixel pen. The caller's width, saved in wid, is put back
        ' afterwards because the same Pen object is shared with the caller.
        pen.Width = 1
        Path = CreateOutLinePath(p(0).X, p(0).Y, p(1).X, p(1).Y, radius)
        Graphics.DrawPath(pen, Path)
        pen.Width = wid

    End Sub

    Private Sub DispString(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal str As String, ByVal Col As Color, ByVal fnt As Font, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim p() As PointF

        ' A second point (0, 0) is converted along with the anchor, but only p(0) is used as the
        ' text position.
        p = New PointF() {New PointF(x1, y1), New PointF(0, 0)}
        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        End If
        Call Graphics.DrawString(str, fnt, New SolidBrush(Col), p(0).X, p(0).Y)

    End Sub
    '文字列にに背景色をつけて表示 （黒に白枠）
    Private Sub DispStringBG(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal str As String, ByVal Col As Color, ByVal fnt As Font, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim x, y As Single
        Dim p() As PointF

        p = New PointF() {New PointF(x1, y1), New PointF(0, 0)}
        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
        End If
        ' The text size in pixels is measured with the target Graphics, so the backdrop fits the
        ' text as it will be rendered on that surface.
        x = Graphics.MeasureString(str, fnt).Width
        y = Graphics.MeasureString(str, fnt).Height
        Using bgBrush As New SolidBrush(Color.Black), framePen As New Pen(Color.White), textBrush As New SolidBrush(Col)
            ' The black fill starts one pixel up and left and is one pixel larger. For 40 x 12
            ' text at (100, 50) it covers 99..140 by 49..62, while the white frame runs from
            ' 100..140 by 50..62, and the text is drawn over both.
            Call Graphics.FillRectangle(bgBrush, p(0).X - 1, p(0).Y - 1, x + 1, y + 1)
            Call Graphics.DrawRectangle(framePen, p(0).X, p(0).Y, x, y)
            Call Graphics.DrawString(str, fnt, textBrush, p(0).X, p(0).Y)
        End Using

    End Sub

    '----------------------------------------------------------------------------
    '	アパーチャを作る（BufferGraphicsに描く）
    '----------------------------------------------------------------------------

    Private Function CreateOutLinePath(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Wdt As Single) As System.Drawing.Drawing2D.GraphicsPath

        ' Builds a closed band of width Wdt around the segment (x1,y1)-(x2,y2), made of two offset
        ' copies of the segment joined by half-circle arcs.
        Dim ss, es As Single
        Dim xs, xe, ys, ye As Single
        Dim Path As System.Drawing.Drawing2D.GraphicsPath
        Dim p(3) As PointF

        ' Two copies of the segment are made so that PSCmvline can move each one by Wdt/2, one
        ' with side flag 1 and the other with -1, giving the two long edges.
        p(0).X = x1 : p(0).Y = y1
        p(1).X = x2 : p(1).Y = y2
        p(2).X = x1 : p(2).Y = y1
        p(3).X = x2 : p(3).Y = y2
        Call Common.Declare_Nclstd.PSCmvline(p(0).X, p(0).Y, p(1).X, p(1).Y, Wdt / 2, 1)
        Call Common.Declare_Nclstd.PSCmvline(p(2).X, p(2).Y, p(3).X, p(3).Y, Wdt / 2, -1)

        ' Each arc's bounding box is a Wdt x Wdt square centred on one endpoint. For Wdt = 6 at
        ' (10, 10) the box starts at (7, 7).
        xs = x1 - Wdt / 2 : ys = y1 - Wdt / 2
        xe = x2 - Wdt / 2 : ye = y2 - Wdt / 2
        ' PSCangle's radian result is turned into degrees for AddArc, so pi/2 becomes 90. Each arc
        ' then sweeps 180 degrees from that start angle.
        ss = 180 * Common.Declare_Nclstd.PSCangle(x1, y1, p(0).X, p(0).Y) / Math.PI
        es = 180 * Common.Declare_Nclstd.PSCangle(x1, y1, p(2).X, p(2).Y) / Math.PI

        Path = New System.Drawing.Drawing2D.GraphicsPath
        ' Order: first edge p0 to p1, an arc, the second edge reversed p3 to p2, a second arc,
        ' then CloseFigure joins the last point back to p0.
        Path.StartFigure()
        Path.AddLine(p(0), p(1))
        Path.AddArc(xs, ys, Wdt, Wdt, ss, 180)
        Path.AddLine(p(3), p(2))
        Path.AddArc(xe, ye, Wdt, Wdt, es, 180)
        Path.CloseFigure()

        Return Path

    End Function

    '----------------------------------------------------------------------------
    '	仮想画面に矩形描画（子矩形描画をこちらに割り込む）
    '----------------------------------------------------------------------------
    Private Sub DispRectangle(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen)

        ' Lists the corners in order and repeats the first at the end, so the consecutive pairs
        ' give exactly four sides.
        Call DispRectangle(New PointF() {New PointF(x1, y1), New PointF(x1, y2), New PointF(x2, y2), New PointF(x2, y1), New PointF(x1, y1)}, pen)

    End Sub

    Private Sub DispRectangle(ByVal points() As PointF, ByVal pen As System.Drawing.Pen)

        Dim i As Integer

        ' Draws only on the main buffer with the main converter; this form never draws to the zoom
        ' buffer.
        For i = 1 To points.Length - 1
            Call DispLine(MainGraphics.BufferGraphics, points(i - 1).X, points(i - 1).Y, points(i).X, points(i).Y, pen, False)
        Next i

    End Sub

    Private Sub DispRectangle(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim p() As PointF
        Dim i As Integer

        ' Same closed five-point outline as above, but each side goes to the given Graphics and
        ' converter through DispLine, so an exception on one side skips only that side.
        p = New PointF() {New PointF(x1, y1), New PointF(x1, y2), New PointF(x2, y2), New PointF(x2, y1), New PointF(x1, y1)}
        For i = 1 To p.Length - 1
            Call DispLine(Graphics, p(i - 1).X, p(i - 1).Y, p(i).X, p(i).Y, pen, SubD)
        Next i

    End Sub

    Private Sub DrawTarget(ByVal Graphics As System.Drawing.Graphics, ByVal cx As Double, ByVal cy As Double, ByVal c As System.Drawing.Color, Optional ByVal SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim id As Color
        Dim Path As System.Drawing.Drawing2D.GraphicsPath
        Dim rg As System.Drawing.Region = New System.Drawing.Region()
        Path = New System.Drawing.Drawing2D.GraphicsPath()
        ' Base sizes in dots: outer square 20, inner square 15, axis gap 10, and crosshair
        ' thickness 2.5. They are scaled by the class-level prm dot size for the chosen view, so
        ' with dot1 = 2 they become 40, 30, 20 and 5.
        Dim os As Double = 20
        Dim im As Double = 15
        Dim lu As Double = 10
        Dim lm As Double = 2.5

        If SubD = False Then
            os *= prm.dot1
            im *= prm.dot1
            lu *= prm.dot1
            lm *= prm.dot1
        Else
            os *= prm.dot1_zm
            im *= prm.dot1_zm
            lu *= prm.dot1_zm
            lm *= prm.dot1_zm
        End If

        ' The filled region is the outer square minus the inner square, which leaves a frame,
        ' minus two bands lu wide along the horizontal and vertical axes through the centre. This
        ' leaves only the corner pieces of the frame.
        rg = New System.Drawing.Region(CreateRectPath(cx, cy, os, os, SubD))
        rg.Exclude(New System.Drawing.Region(CreateRectPath(cx, cy, im, im, SubD)))
        rg.Exclude(New System.Drawing.Region(CreateLinePath(cx - os / 2, cy, cx + os / 2, cy, lu, SubD)))
        rg.Exclude(New System.Drawing.Region(CreateLinePath(cx, cy + os / 2, cx, cy - os / 2, lu, SubD)))
        Call Graphics.FillRegion(New System.Drawing.SolidBrush(c), rg)

        ' The crosshair colour rotates the channels: new red takes the old blue, green takes the
        ' old red, and blue takes the old green. For example, pure red (255,0,0) becomes pure
        ' green (0,255,0).
        id = System.Drawing.Color.FromArgb(255, CInt(c.B), CInt(c.R), CInt(c.G))
        ' Two bars of length lu and thickness lm cross at the centre, drawn in the rotated colour
        ' inside the gap left in the frame.
        rg = New System.Drawing.Region(CreateLinePath(cx - lu / 2, cy, cx + lu / 2, cy, lm, SubD))
        Call Graphics.FillRegion(New System.Drawing.SolidBrush(id), rg)
        rg = New System.Drawing.Region(CreateLinePath(cx, cy - lu / 2, cx, cy + lu / 2, lm, SubD))
        Call Graphics.FillRegion(New System.Drawing.SolidBrush(id), rg)

    End Sub

    '----------------------------------------------------------------------------
    '	仮想画面に描画（子描画をこちらに割り込む）
    '----------------------------------------------------------------------------
    Private Sub DispPath(ByVal path() As PointF, ByVal pen As System.Drawing.Pen, ByVal w As Double)

        ' Each target gets its own clone because DispPath converts its array in place. Without the
        ' clones, the zoom pass would convert points that had already been turned into main-view
        ' pixels, and the caller's array would no longer hold world units.
        Call DispPath(MainGraphics.BufferGraphics(), CType(path.Clone, System.Drawing.PointF()), pen, w, False)

        If ZOOM_Module.ZOOMSW <> 0 Then Call DispPath(SubGraphics.BufferGraphics(), CType(path.Clone, System.Drawing.PointF()), pen, w, True)

    End Sub

    Private Sub DispLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal pen As System.Drawing.Pen)

        ' Draws the line on the main buffer, and again on the zoom buffer with the zoom converter
        ' only while ZOOMSW is nonzero.
        Call DispLine(MainGraphics.BufferGraphics(), x1, y1, x2, y2, pen, False)

        If ZOOM_Module.ZOOMSW <> 0 Then Call DispLine(SubGraphics.BufferGraphics(), x1, y1, x2, y2, pen, True)

    End Sub

    Private Sub DispString(ByVal x As Single, ByVal y As Single, ByVal Str As String, ByVal c As System.Drawing.Color, ByVal f As System.Drawing.Font)
        ' Goes to the version with a black backdrop and white frame, and only onto the main
        ' buffer; text is not repeated on the zoom buffer.
        Call DispStringBG(MainGraphics.BufferGraphics, x, y, Str, c, f, False)
    End Sub

    Private Sub DispApt(ByVal x As Single, ByVal y As Single, ByVal a As Single, ByVal c As System.Drawing.Color, ByVal d As Short)

        ' Passes the same arguments to the Graphics form, on the main buffer and then on the zoom
        ' buffer only while ZOOMSW is nonzero.
        Call DispApt(MainGraphics.BufferGraphics, x, y, a, c, d, False)
        If ZOOM_Module.ZOOMSW <> 0 Then Call DispApt(SubGraphics.BufferGraphics, x, y, a, c, d, True)

    End Sub

    Private Sub DispHole(ByVal x As Single, ByVal y As Single, ByVal a As Single, ByVal c As System.Drawing.Color, ByVal d As Short)

        ' Unlike DispApt, this draws only onto the main buffer, whatever the value of ZOOMSW.
        Call DispHole(MainGraphics.BufferGraphics, x, y, a, c, d, False)

    End Sub

    '----------------------------------------------------------------------------
    '	仮想画面に円を描いて、子円をこちらに割り込む
    '----------------------------------------------------------------------------
    Private Function CreateCirclePath(ByVal cx As Double, ByVal cy As Double, ByVal r As Double, Optional ByVal SubD As Boolean = False) As System.Drawing.Drawing2D.GraphicsPath

        Dim r1 As System.Drawing.RectangleF
        Dim Path As System.Drawing.Drawing2D.GraphicsPath
        Dim p() As PointF
        Dim radius As Double

        Dim x As Double = cx
        Dim y As Double = cy

        ' The converted radius is used as the full side of the bounding square, offset by half of
        ' it. For example, a converted value of 10 at pixel (100, 50) gives an ellipse from (95,
        ' 45) of size 10 x 10.
        p = New PointF() {New PointF(x, y)}
        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radius = CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(r))
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radius = CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(r))
        End If
        x = p(0).X
        y = p(0).Y

        r1.X = x - radius / 2
        r1.Y = y - radius / 2
        r1.Width = radius
        r1.Height = radius

        Path = New System.Drawing.Drawing2D.GraphicsPath()
        Call Path.AddEllipse(r1)

        Return Path

    End Function

    Private Function CreateCirclePath(ByVal cx As Double, ByVal cy As Double, ByVal rx As Double, ByVal ry As Double, Optional ByVal SubD As Boolean = False) As System.Drawing.Drawing2D.GraphicsPath

        ' Builds an oval as a band with rounded ends, using the smaller of the two converted sizes
        ' as the band width and the larger one, less that width, as the straight part.
        Dim radiusX, radiusY As Double
        Dim rmin As Double
        Dim x1 As Double, x2 As Double
        Dim y1 As Double, y2 As Double
        Dim p() As PointF
        Dim w As Double

        p = New PointF() {New PointF(cx, cy)}
        If SubD = False Then
            Call CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radiusX = CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(rx))
            radiusY = CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(ry))
        Else
            Call CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsPoints(p)
            radiusX = CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(rx))
            radiusY = CType(CType(work_dw.ZOOM, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).ToPixelsRadius(CSng(ry))
        End If

        ' If half of radiusX exceeds half of radiusY the band runs horizontally. For radiusX 30
        ' and radiusY 10 the segment runs from X-10 to X+10 with width 10, giving a total length
        ' of 30. Equal sizes take the vertical branch with a zero-length segment, which produces a
        ' circle.
        rmin = radiusX / 2
        If rmin > radiusY / 2 Then

            x1 = p(0).X - rmin + radiusY / 2
            y1 = p(0).Y
            x2 = p(0).X + rmin - radiusY / 2
            y2 = p(0).Y
            w = radiusY

        Else

            ' Vertical case: for radiusX 10 and radiusY 30, rmin is 5, so the segment runs from
            ' Y-10 to Y+10 with width 10, giving a total height of 30.
            x1 = p(0).X
            y1 = p(0).Y - radiusY / 2 + rmin
            x2 = p(0).X
            y2 = p(0).Y + radiusY / 2 - rmin
            w = rmin * 2

        End If

        Return CreateOutLinePath(CSng(x1), CSng(y1), CSng(x2), CSng(y2), CSng(w))

    End Function

End Class
