' Draws board graphics with GDI+: hole markers, aperture pads, arcs, circles, filled surfaces and
' tap-size squares. Model coordinates are turned into pixels through a PanelGraphics mapping. The
' path builders at the top return pixel-space GraphicsPaths, which DispHole and DispApt wrap in
' Regions, combine with Exclude or Intersect, and fill with a solid brush. The SubD flag selects
' the zoom view's mapping, so it must match the Graphics being drawn on. The DispArc and
' DispCircle overloads without a Graphics argument draw on the main buffer, and draw again on the
' sub buffer when ZOOMSW is nonzero.
Imports System.Drawing.Drawing2D
Imports Common

Partial Public Class DBDisplay

#Region "パス"

    ''' <summary>
    ''' Builds a pixel-space band around segment (x1,y1)-(x2,y2) whose thickness comes from w.
    ''' DispApt uses it to cut spokes out of pads and to clip oblong pads.
    ''' </summary>
    Private Function CreateLinePath(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal w As Double, Optional SubD As Boolean = False) As GraphicsPath

        Dim pts() As PointF = {New PointF(x1, y1), New PointF(x2, y2)}
        Dim r As Double
        If Not SubD Then
            ' ToPixelsPoints rewrites the array in place, which is why pts is read back
            ' afterwards. ToPixelsRadius only scales a length; here it gives the full band width,
            ' and half of it is passed on below.
            work_dw.P1Graphics.ToPixelsPoints(pts)
            r = work_dw.P1Graphics.ToPixelsRadius(w)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsPoints(pts)
            r = work_dw.ZOOM.P1Graphics.ToPixelsRadius(w)
        End If

        ' The segment is copied twice so that each copy can be handed to PSCmvline separately,
        ' once with +1 and once with -1, both with half the pixel width.
        Dim pts2(3) As PointF
        pts2(0).X = pts(0).X : pts2(0).Y = pts(0).Y
        pts2(1).X = pts(1).X : pts2(1).Y = pts(1).Y
        pts2(2).X = pts(0).X : pts2(2).Y = pts(0).Y
        pts2(3).X = pts(1).X : pts2(3).Y = pts(1).Y

        Declare_Nclstd.PSCmvline(pts2(0).X, pts2(0).Y, pts2(1).X, pts2(1).Y, r / 2, 1)
        Declare_Nclstd.PSCmvline(pts2(2).X, pts2(2).Y, pts2(3).X, pts2(3).Y, r / 2, -1)

        ' Swapping the second copy's points makes the polygon run 0→1 and then back from the
        ' second copy's end to its start. With two parallel copies this gives a quadrilateral
        ' whose edges do not cross.
        Dim tmp As PointF = pts2(2) : pts2(2) = pts2(3) : pts2(3) = tmp
        Dim path As New GraphicsPath
        path.AddPolygon(pts2)

        Return path

    End Function

    ''' <summary> 矩形パスを作成する </summary>
    Public Function CreateRectPath(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, Optional SubD As Boolean = False) As GraphicsPath

        Dim pts() As PointF = {New PointF(x1, y1)}
        Dim opt As Double
        Dim opt2 As Double
        If Not SubD Then
            work_dw.P1Graphics.ToPixelsPoints(pts)
            opt = work_dw.P1Graphics.ToPixelsRadius(x2)
            opt2 = work_dw.P1Graphics.ToPixelsRadius(y2)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsPoints(pts)
            opt = work_dw.ZOOM.P1Graphics.ToPixelsRadius(x2)
            opt2 = work_dw.ZOOM.P1Graphics.ToPixelsRadius(y2)
        End If

        Dim path As New GraphicsPath
        path.AddRectangle(New RectangleF(pts(0).X - opt / 2, pts(0).Y - opt2 / 2, opt, opt2))

        Return path

    End Function

    ''' <summary> 矩形パスを作成する </summary>
    Public Function CreateRectPathA(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal ang As Double, Optional SubD As Boolean = False) As GraphicsPath

        Dim pts() As PointF = {New PointF(x1, y1)}
        Dim opt As Double
        Dim opt2 As Double
        Dim pol_x(3) As Double
        Dim pol_y(3) As Double
        If Not SubD Then
            work_dw.P1Graphics.ToPixelsPoints(pts)
            opt = work_dw.P1Graphics.ToPixelsRadius(x2)
            opt2 = work_dw.P1Graphics.ToPixelsRadius(y2)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsPoints(pts)
            opt = work_dw.ZOOM.P1Graphics.ToPixelsRadius(x2)
            opt2 = work_dw.ZOOM.P1Graphics.ToPixelsRadius(y2)
        End If
        pol_x(0) = pts(0).X - opt / 2 : pol_y(0) = pts(0).Y - opt2 / 2
        pol_x(1) = pts(0).X - opt / 2 : pol_y(1) = pts(0).Y + opt2 / 2
        pol_x(2) = pts(0).X + opt / 2 : pol_y(2) = pts(0).Y + opt2 / 2
        pol_x(3) = pts(0).X + opt / 2 : pol_y(3) = pts(0).Y - opt2 / 2

        Dim list As New List(Of PointF)
        Dim i As Integer
        For i = 0 To 3
            ' opt and opt2 are reused here as the negated corner offset. Computing centre −
            ' R(−offset) equals centre + R(offset), which is a standard rotation of the corner
            ' about the centre.
            opt = pts(0).X - pol_x(i)
            opt2 = pts(0).Y - pol_y(i)
            list.Add(New PointF(pts(0).X - (opt * Math.Cos(ang) - opt2 * Math.Sin(ang)), pts(0).Y - (opt * Math.Sin(ang) + opt2 * Math.Cos(ang))))
        Next i

        Dim path As New GraphicsPath
        path.AddPolygon(list.ToArray)

        Return path

    End Function

    ''' <summary>
    ''' Regular n-gon whose vertices lie on a circle of radius r (in model units) about (cx,cy). The
    ''' first vertex sits at angle ang radians, and the angle advances by 2π/n per vertex.
    ''' </summary>
    Public Function CreatePolygonPath(ByVal cx As Double, ByVal cy As Double, ByVal r As Double, ByVal n As Integer, ByVal ang As Double, Optional SubD As Boolean = False) As GraphicsPath

        Dim pts() As PointF = {New PointF(cx, cy)}
        If Not SubD Then
            work_dw.P1Graphics.ToPixelsPoints(pts)
            r = work_dw.P1Graphics.ToPixelsRadius(r)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsPoints(pts)
            r = work_dw.ZOOM.P1Graphics.ToPixelsRadius(r)
        End If

        Dim list As New List(Of PointF)

        Dim d As Double = 2 * Math.PI / n
        Dim i As Integer
        ' The loop runs to n inclusive, so n+1 points are produced and the last one lands on the
        ' first. AddLines therefore draws a closed outline. For n=4 and ang=0, the points fall at
        ' 0°, 90°, 180°, 270° and 360°.
        For i = 0 To n
            list.Add(New PointF(pts(0).X + r * Math.Cos((d * i) + ang), pts(0).Y + r * Math.Sin((d * i) + ang)))
        Next i

        Dim path As New GraphicsPath
        path.AddLines(list.ToArray)

        Return path

    End Function


#End Region

#Region "穴描画"

    'Graphicsに描画する
    Private Sub DispHole(ByVal Graphics As System.Drawing.Graphics, ByVal cx As Single, ByVal cy As Single, ByVal a As Single, ByVal c As Color, ByVal d As Short, Optional SubD As Boolean = False)

        ' If d is none of 0–4, this default Region is the one that gets filled.
        Dim rgn As New Region()
        ' SubD draws on the zoom view.
        Dim PG As PanelGraphics = If(SubD, work_dw.ZOOM.P1Graphics, work_dw.P1Graphics)

        ' d selects the marker shape; 0 is a circle from CreateCirclePath. In cases 1–4, ps2 is
        ' half the pixel size of a, and screen Y grows downward, so "Y − ps2" is the top.
        Select Case d
            Case 0
                rgn = New Region(CreateCirclePath(cx, cy, a, SubD))
            Case 1
                '正三角形
                Dim path As New GraphicsPath
                Dim tmpPts() As PointF = {New PointF(cx, cy)}
                PG.ToPixelsPoints(tmpPts)
                Dim ps2 As Double = PG.ToPixelsRadius(a) / 2
                path.StartFigure()
                ' The base sits ps2/2 below the centre and the apex ps2 above it. For a 20 px
                ' size, ps2=10: the base runs from (cx−10, cy+5) to (cx+10, cy+5) and the apex is
                ' at (cx, cy−10).
                path.AddLine(New PointF(tmpPts(0).X - ps2, tmpPts(0).Y + ps2 / 2), New PointF(tmpPts(0).X + ps2, tmpPts(0).Y + ps2 / 2))
                path.AddLine(New PointF(tmpPts(0).X + ps2, tmpPts(0).Y + ps2 / 2), New PointF(tmpPts(0).X, tmpPts(0).Y - ps2))
                path.AddLine(New PointF(tmpPts(0).X, tmpPts(0).Y - ps2), New PointF(tmpPts(0).X - ps2, tmpPts(0).Y + ps2 / 2))
                path.CloseFigure()
                rgn = New Region(path)
            Case 2
                '逆三角形
                Dim path As New GraphicsPath
                Dim tmpPts() As PointF = {New PointF(cx, cy)}
                PG.ToPixelsPoints(tmpPts)
                Dim ps2 As Double = PG.ToPixelsRadius(a) / 2
                path.StartFigure()
                ' Mirror image of case 1: the base is ps2/2 above the centre and the apex ps2
                ' below it.
                path.AddLine(New PointF(tmpPts(0).X - ps2, tmpPts(0).Y - ps2 / 2), New PointF(tmpPts(0).X + ps2, tmpPts(0).Y - ps2 / 2))
                path.AddLine(New PointF(tmpPts(0).X + ps2, tmpPts(0).Y - ps2 / 2), New PointF(tmpPts(0).X, tmpPts(0).Y + ps2))
                path.AddLine(New PointF(tmpPts(0).X, tmpPts(0).Y + ps2), New PointF(tmpPts(0).X - ps2, tmpPts(0).Y - ps2 / 2))
                path.CloseFigure()
                rgn = New Region(path)
            Case 3
                '正方形
                Dim path As New GraphicsPath
                Dim tmpPts() As PointF = {New PointF(cx, cy)}
                PG.ToPixelsPoints(tmpPts)
                Dim ps2 As Double = PG.ToPixelsRadius(a) / 2
                path.StartFigure()
                path.AddLine(New PointF(tmpPts(0).X - ps2, tmpPts(0).Y - ps2), New PointF(tmpPts(0).X + ps2, tmpPts(0).Y - ps2))
                path.AddLine(New PointF(tmpPts(0).X + ps2, tmpPts(0).Y - ps2), New PointF(tmpPts(0).X + ps2, tmpPts(0).Y + ps2))
                path.AddLine(New PointF(tmpPts(0).X + ps2, tmpPts(0).Y + ps2), New PointF(tmpPts(0).X - ps2, tmpPts(0).Y + ps2))
                path.AddLine(New PointF(tmpPts(0).X - ps2, tmpPts(0).Y + ps2), New PointF(tmpPts(0).X - ps2, tmpPts(0).Y - ps2))
                path.CloseFigure()
                rgn = New Region(path)
            Case 4
                'ひし形
                Dim path As New GraphicsPath
                Dim tmpPts() As PointF = {New PointF(cx, cy)}
                PG.ToPixelsPoints(tmpPts)
                Dim ps2 As Double = PG.ToPixelsRadius(a) / 2
                path.StartFigure()
                ' The diamond's vertices are ps2 away from the centre on each axis, so its
                ' diagonals are as long as the square's sides in case 3.
                path.AddLine(New PointF(tmpPts(0).X, tmpPts(0).Y - ps2), New PointF(tmpPts(0).X + ps2, tmpPts(0).Y))
                path.AddLine(New PointF(tmpPts(0).X + ps2, tmpPts(0).Y), New PointF(tmpPts(0).X, tmpPts(0).Y + ps2))
                path.AddLine(New PointF(tmpPts(0).X, tmpPts(0).Y + ps2), New PointF(tmpPts(0).X - ps2, tmpPts(0).Y))
                path.AddLine(New PointF(tmpPts(0).X - ps2, tmpPts(0).Y), New PointF(tmpPts(0).X, tmpPts(0).Y - ps2))
                path.CloseFigure()
                rgn = New Region(path)
        End Select

        Using br As New SolidBrush(c)
            Graphics.FillRegion(br, rgn)
        End Using
        ' The brush is released by Using, but the Region needs an explicit Dispose.
        rgn.Dispose()

    End Sub

#End Region

#Region "あぱーと描画"
    'Graphicsに描画する
    Private Sub DispApt(ByVal Graphics As System.Drawing.Graphics, ByVal cx As Single, ByVal cy As Single, ByVal a As Single, ByVal c As Color, ByVal d As Short, Optional SubD As Boolean = False)

        Dim apt As DCAPT
        Dim vTyp As Integer
        Dim sTyp As Integer
        ' d is the aperture key into the active board file's aperture table. When the key is
        ' missing, the shape is taken from PData(0) instead.
        Dim bGetApt As Boolean = DataSetLibrary.DataSet.ActiveBoardFile.Apt.TryGetValue(d, apt)

        Dim rgn As New Region()
        Dim path As New System.Drawing.Drawing2D.GraphicsPath

        Dim x1, x2, y1, y2 As Double
        Dim sx, sy As Double
        If bGetApt = False Then
            With PData(0)
                Select Case .TYP
                    Case DataType.TYPE_HOLE 'PDATA
                        apt.typ = 0
                        ' For hole data the fallback is a plain circle (typ 0), with its size read
                        ' from the wx table.
                        apt.R0 = wx(&H10)
                    Case Else
                        apt.typ = .APTYP
                        ' APR and APR2 are doubled here, so R0 and R1 are on the same size scale
                        ' as table apertures.
                        apt.R0 = .APR * 2
                        apt.R1 = .APR2 * 2
                End Select
            End With
        End If

        ' The low four bits of typ choose the outer shape, and the remaining bits choose the
        ' centre cut-out applied after it. For example, typ 18 gives vTyp 2 and sTyp 1.
        vTyp = apt.typ Mod 16
        sTyp = apt.typ \ 16

        Select Case vTyp

            Case 0
                rgn = New Region(CreateCirclePath(cx, cy, apt.R0, SubD))

            Case 1
                rgn = New Region(CreateRectPathA(cx, cy, apt.R0, apt.R1, -a, SubD))

            ' Rotated square of side R0 with a round hole of R1. Two bands of width R2 are then
            ' removed: one along angle a and one perpendicular to it, each R0 long and centred on
            ' the pad.
            Case 2
                rgn = New Region(CreateRectPathA(cx, cy, apt.R0, apt.R0, -a, SubD))
                rgn.Exclude(New Region(CreateCirclePath(cx, cy, apt.R1, SubD)))
                x1 = cx - ((apt.R0 / 2) * Math.Cos(a))
                y1 = cy - ((apt.R0 / 2) * Math.Sin(a))
                x2 = cx - (-(apt.R0 / 2) * Math.Cos(a))
                y2 = cy - (-(apt.R0 / 2) * Math.Sin(a))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))
                ' Endpoints at offset ±R0/2 along (−sin a, cos a), which is the direction
                ' perpendicular to the first band.
                x1 = cx - (-(apt.R0 / 2) * Math.Sin(a))
                y1 = cy - ((apt.R0 / 2) * Math.Cos(a))
                x2 = cx - ((apt.R0 / 2) * Math.Sin(a))
                y2 = cy - (-(apt.R0 / 2) * Math.Cos(a))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))

            Case 3
                ' This is the CreateCirclePath overload that takes two sizes, R0 and R1.
                rgn = New Region(CreateCirclePath(cx, cy, apt.R0, apt.R1, SubD))

            Case 4
                ' A circle sized by the larger dimension is intersected with a band whose width is
                ' the smaller one. The band runs along X when R0 is larger and along Y otherwise.
                ' Because the circle bounds the length, the band's 2×R0 or 2×R1 extent never
                ' limits the result.
                Dim r As Double = Math.Max(apt.R0, apt.R1)
                rgn = New Region(CreateCirclePath(cx, cy, r, SubD))
                If apt.R0 > apt.R1 Then
                    rgn.Intersect(New Region(CreateLinePath(cx - apt.R0, cy, (cx + apt.R0), cy, apt.R1, SubD)))
                Else
                    rgn.Intersect(New Region(CreateLinePath(cx, cy - apt.R1, cx, (cy + apt.R1), apt.R0, SubD)))
                End If

            ' Same cuts as case 2, except the outer shape is a circle of R0 instead of a rotated
            ' square.
            Case 5
                rgn = New Region(CreateCirclePath(cx, cy, apt.R0, SubD))
                rgn.Exclude(New Region(CreateCirclePath(cx, cy, apt.R1, SubD)))
                x1 = cx - ((apt.R0 / 2) * Math.Cos(a))
                y1 = cy - ((apt.R0 / 2) * Math.Sin(a))
                x2 = cx - (-(apt.R0 / 2) * Math.Cos(a))
                y2 = cy - (-(apt.R0 / 2) * Math.Sin(a))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))
                x1 = cx - (-(apt.R0 / 2) * Math.Sin(a))
                y1 = cy - ((apt.R0 / 2) * Math.Cos(a))
                x2 = cx - ((apt.R0 / 2) * Math.Sin(a))
                y2 = cy - (-(apt.R0 / 2) * Math.Cos(a))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))

            Case 6
                rgn = New Region(CreateCirclePath(cx, cy, apt.R0, SubD))
                rgn.Exclude(New Region(CreateCirclePath(cx, cy, apt.R1, SubD)))
                ' The endpoints are the offset (R0/2, R0/2) rotated by a, and its negation. The
                ' spokes therefore lie 45° off the case 5 directions. Their half-length is
                ' R0/2·√2, so they extend past the outer circle.
                x1 = cx - ((apt.R0 / 2 * Math.Cos(a)) - (apt.R0 / 2 * Math.Sin(a)))
                y1 = cy - ((apt.R0 / 2 * Math.Sin(a)) + (apt.R0 / 2 * Math.Cos(a)))
                x2 = cx - ((-apt.R0 / 2 * Math.Cos(a)) - (-apt.R0 / 2 * Math.Sin(a)))
                y2 = cy - ((-apt.R0 / 2 * Math.Sin(a)) + (-apt.R0 / 2 * Math.Cos(a)))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))
                x1 = cx - ((apt.R0 / 2 * Math.Cos(a)) - (-apt.R0 / 2 * Math.Sin(a)))
                y1 = cy - ((apt.R0 / 2 * Math.Sin(a)) + (-apt.R0 / 2 * Math.Cos(a)))
                x2 = cx - ((-apt.R0 / 2 * Math.Cos(a)) - (apt.R0 / 2 * Math.Sin(a)))
                y2 = cy - ((-apt.R0 / 2 * Math.Sin(a)) + (apt.R0 / 2 * Math.Cos(a)))
                rgn.Exclude(New Region(CreateLinePath(x1, y1, x2, y2, apt.R2, SubD)))

            Case 8
                ' R0/2 becomes the circumradius, R1 is truncated to the side count, and R2 is used
                ' directly as the starting angle in radians.
                rgn = New Region(CreatePolygonPath(cx, cy, apt.R0 / 2, CInt(apt.R1), apt.R2, SubD))

            Case Else
                ' For shape codes not listed above, COM_GETCASIZE fills sy and sx from the integer
                ' part of R0, and a circle sized by the smaller of the two is drawn.
                Declare_Nclstd.COM_GETCASIZE(CLng(apt.R0), sy, sx)
                rgn = New Region(CreateCirclePath(cx, cy, Math.Min(sx, sy), SubD))

        End Select

        '中心処抜き処理
        Select Case sTyp
            ' The centre cut-out is applied after every outer shape. sTyp 1 removes a circle of
            ' R3; sTyp 2 removes an R3×R4 rectangle, rotated like case 1. Other sTyp values leave
            ' the shape whole.
            Case 1
                rgn.Exclude(New Region(CreateCirclePath(cx, cy, apt.R3, SubD)))
            Case 2
                rgn.Exclude(New Region(CreateRectPathA(cx, cy, apt.R3, apt.R4, -a, SubD)))
        End Select

        Using br As New SolidBrush(c)
            Graphics.FillRegion(br, rgn)
        End Using
        rgn.Dispose()
        path.Dispose()

    End Sub

#End Region

#Region "円弧描画"
    ''' <param name="x1">１点目のXの値</param>
    ''' <param name="y1">１点目のYの値</param>
    ''' <param name="x2">２点目のＸの値</param>
    ''' <param name="y2">２点目のＹの値</param>
    Private Sub DispArc(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Pen As Pen, ByRef t1 As Single, ByRef t2 As Single, ByVal fill As Boolean)
        ' The same arc is drawn on the main buffer and, while zoom is active, also on the sub
        ' buffer using the zoom mapping.
        DispArc(MainGraphics.BufferGraphics, x1, y1, x2, y2, t1, t2, Pen, fill)
        If ZOOM_Module.ZOOMSW <> 0 Then
            DispArc(SubGraphics.BufferGraphics, x1, y1, x2, y2, t1, t2, Pen, fill, True)
        End If
    End Sub

    ''' <summary>
    ''' (x1,y1) and (x2,y2) are the bounding box corners. t1 and t2 are passed to DrawArc as the
    ''' start angle and sweep in degrees.
    ''' </summary>
    Private Sub DispArc(ByVal Graphics As System.Drawing.Graphics, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal t1 As Single, ByVal t2 As Single, ByVal pen As Pen, ByVal fill As Boolean, Optional SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim Rect As Rectangle
        Dim PF() As PointF = {New PointF(x1, y1), New PointF(x2, y2)}
        If Not SubD Then
            ' ToPixelsRectangle converts both corners in place; they are read back from PF
            ' afterwards.
            work_dw.P1Graphics.ToPixelsRectangle(PF)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsRectangle(PF)
        End If
        x1 = PF(0).X
        y1 = PF(0).Y
        x2 = PF(1).X
        y2 = PF(1).Y
        ' Rect is an integer Rectangle, so the pixel corners are rounded here.
        Rect.X = x1
        Rect.Y = y1
        Rect.Width = CInt(x2 - x1)
        ' Width and height are clamped to at least 1 px, so tiny or inverted boxes still draw as a
        ' point-sized shape.
        If Rect.Width < 1 Then Rect.Width = 1
        Rect.Height = CInt(y2 - y1)
        If Rect.Height < 1 Then Rect.Height = 1
        ' Equal values, including 0 and 0, are taken as a full circle rather than an empty sweep.
        ' Only that case honours fill, which uses the pen's brush.
        If t1 <> t2 Then
            Graphics.DrawArc(pen, Rect, t1, t2)
        Else
            Graphics.DrawEllipse(pen, Rect)
            If fill Then Graphics.FillEllipse(pen.Brush, Rect)
        End If

    End Sub

#End Region

#Region "円描画"

    ''' <param name="cx">円中心のX座標</param>
    ''' <param name="cy">円中心のy座標</param>
    ''' <param name="r">Ｒ値</param>
    ''' <param name="pen">Pen</param>
    Private Sub DispCircle(ByVal cx As Single, ByVal cy As Single, ByVal r As Single, ByVal pen As Pen)
        ' Mirrors the DispArc wrapper: main buffer always, sub buffer only while ZOOMSW is
        ' nonzero.
        DispCircle(MainGraphics.BufferGraphics, cx, cy, r, pen)
        If ZOOM_Module.ZOOMSW <> 0 Then
            DispCircle(SubGraphics.BufferGraphics, cx, cy, r, pen, True)
        End If
    End Sub

    ''' <param name="pts">４点のPointF配列</param>
    ''' <param name="pen">Pen</param>
    Private Sub DispSurface(ByVal pts() As PointF, ByVal pen As Pen)
        ' Unlike the arc and circle wrappers, the surface is drawn on the main buffer only.
        DispSurface(MainGraphics.BufferGraphics, pts, pen)
    End Sub

    ''' <summary>
    ''' サーフェスを表示
    ''' </summary>
    ''' <param name="Graphics">描画対象</param>
    ''' <param name="pts">４点のPointF配列</param>
    ''' <param name="pen">Pen</param>
    Private Sub DispSurface(ByVal Graphics As System.Drawing.Graphics, ByVal pts() As PointF, ByVal pen As Pen)
        ' The points are cloned because ToPixelsPoints converts in place; without the clone, the
        ' caller's model coordinates would be overwritten with pixels. The fill uses the pen's
        ' colour, and the pen itself is not used to stroke an outline.
        Dim PF() As PointF = DirectCast(pts.Clone, PointF())
        work_dw.P1Graphics.ToPixelsPoints(PF)
        Using br As New SolidBrush(pen.Color)
            Graphics.FillPolygon(br, PF)
        End Using
    End Sub


    ''' <summary>
    ''' Graphicsに描画する
    ''' </summary>
    ''' <param name="Graphics">描画対象</param>
    ''' <param name="cx">円中心のX座標</param>
    ''' <param name="cy">円中心のy座標</param>
    ''' <param name="r">Ｒ値</param>
    ''' <param name="pen">Pen</param>
    Private Sub DispCircle(ByVal Graphics As System.Drawing.Graphics, ByVal cx As Single, ByVal cy As Single, ByVal r As Single, ByVal pen As Pen, Optional SubD As Boolean = False)

        If Graphics Is Nothing Then Return

        Dim Rect As RectangleF
        Dim pr As Single
        Dim px As Single = cx
        Dim py As Single = cy
        Dim PF() As PointF = {New PointF(px, py)}
        If Not SubD Then
            work_dw.P1Graphics.ToPixelsPoints(PF)
            ' pr is treated as the diameter: the ellipse box is pr wide and centred on the pixel
            ' point. The circle is filled with the pen's brush and no outline is drawn.
            pr = work_dw.P1Graphics.ToPixelsRadius(r)
        Else
            work_dw.ZOOM.P1Graphics.ToPixelsPoints(PF)
            pr = work_dw.ZOOM.P1Graphics.ToPixelsRadius(r)
        End If
        px = PF(0).X
        py = PF(0).Y
        Rect.X = px - pr / 2
        Rect.Y = py - pr / 2
        Rect.Width = pr
        Rect.Height = pr
        Graphics.FillEllipse(pen.Brush, Rect)

    End Sub

#End Region

#Region "タップサイズ"

    ''' <summary>
    ''' Redraws the tap-size squares as overlay rectangles. It does nothing while PTN_SubCmd is 14
    ''' or 15.
    ''' </summary>
    Public Sub TP_DISP_SQUARE()

        If PTN_SubCmd = 14 Or PTN_SubCmd = 15 Then Exit Sub

        Dim col As Integer = RGB(255, 255, 0)
        ' All earlier "TPSQ" items are removed before new ones are added, so repeated calls
        ' replace the squares instead of stacking duplicates.
        AfterDraw.DelItem("TPSQ")
        Dim i As Integer
        ' One yellow rectangle is added per entry, from index 0 to ctpsqr−1, using each entry's
        ' pt1 and pt2 as corners. When ctpsqr is 0, nothing is added.
        For i = 0 To ctpsqr - 1
            work_dw.Disp.AfterDraw.AddRect("TPSQ", tpsqr(i).pt1.X, tpsqr(i).pt1.Y, tpsqr(i).pt2.X, tpsqr(i).pt2.Y, col, 1, False)
        Next i

    End Sub

#End Region

End Class
