''' <summary>
''' Approximates cubic Bezier curves by circular arcs. Each public BezierToArcs overload loads the
''' curve into a GDI+ GraphicsPath and flattens it into a polyline. It then hands the points to
''' PointsToArc, which fits the longest runs of points it can to circles built by
''' CreateArcWithThreePoints. GetAngle and GetOneLine supply the angle and distance measurements for
''' that fitting. GetSweep measures the span between two whole-degree angles.
''' </summary>
Public Module BezierConvert
    Public Function BezierToArcs(ByVal pt1 As PointF, ByVal pt2 As PointF, ByVal pt3 As PointF, ByVal pt4 As PointF) As List(Of ArcData)
        Dim tbl As New List(Of ArcData)

        Dim tempPath = New System.Drawing.Drawing2D.GraphicsPath()
        tempPath.AddBezier(pt1, pt2, pt3, pt4)

        ' A flatness of 100 lets each straight piece of the polyline stray up to 100 units from
        ' the true curve.
        tempPath.Flatten(Nothing, 100)

        Dim tmp As New List(Of PointF)

        tmp.AddRange(tempPath.PathPoints)
        tempPath.Dispose()
        Return PointsToArc(tmp)

    End Function
    ''' <summary>
    ''' Holds the center (cx, cy), the radius cr, and the start and end angles in degrees, with ea
    ''' lifted above sa when the arc crosses 0. cw is 0 when the arc turns from sa toward increasing
    ''' angle through its middle point, and 1 otherwise.
    ''' </summary>
    Public Structure ArcData
        Dim cx As Single
        Dim cy As Single
        Dim cr As Single
        Dim sa As Single
        Dim ea As Single
        Dim cw As Integer
    End Structure

    Public Function BezierToArcs(ByVal pts As Point()) As List(Of ArcData)
        Dim tbl As New List(Of ArcData)

        Dim tempPath = New System.Drawing.Drawing2D.GraphicsPath()
        ' AddBeziers needs the first point plus three points per segment (two controls and an
        ' end), so pts must hold 3n+1 points.
        tempPath.AddBeziers(pts)

        tempPath.Flatten(Nothing, 100)

        Dim tmp As New List(Of PointF)

        tmp.AddRange(tempPath.PathPoints)
        tempPath.Dispose()
        Return PointsToArc(tmp)
    End Function
    Public Function BezierToArcs(ByVal pts As PointF()) As List(Of ArcData)
        Dim tbl As New List(Of ArcData)

        Dim tempPath = New System.Drawing.Drawing2D.GraphicsPath()
        tempPath.AddBeziers(pts)

        tempPath.Flatten(Nothing, 100)

        Dim tmp As New List(Of PointF)

        tmp.AddRange(tempPath.PathPoints)
        tempPath.Dispose()
        Return PointsToArc(tmp)
    End Function
    ''' <summary>
    ''' Grows each run from point i one point at a time and fits a circle through points i, mid and
    ''' j. While every point in the run stays within 100 units of the radius, that fit is kept as
    ''' pending. On the first miss the pending arc is emitted and the next run starts at the last
    ''' fitted end, so neighbouring arcs share an endpoint. An all-zero ArcData means nothing is
    ''' pending.
    ''' </summary>
    Private Function PointsToArc(ByVal lst As List(Of PointF)) As List(Of ArcData)
        Dim tbl As New List(Of ArcData)
        Dim end_loop As Boolean = False
        Dim tmp As New ArcData
        For i As Integer = 0 To lst.Count - 1
            For j As Integer = i + 2 To lst.Count - 1
                Dim Rdt As New ArcData
                ' Int floors the halfway index, so i = 0 and j = 5 give mid 2.
                Dim mid As Integer = Int(i + (j - i) / 2)
                CreateArcWithThreePoints(lst(i).X, lst(i).Y, lst(j).X, lst(j).Y, lst(mid).X, lst(mid).Y, Rdt)

                Dim is_ok = True
                For k As Integer = i To j
                    Dim l2 As Double = GetOneLine(Rdt.cx, Rdt.cy, lst(k).X, lst(k).Y)
                    If Not (Math.Abs(Rdt.cr - l2) <= 100) Then
                        is_ok = False
                    End If
                Next
                If (is_ok) Then
                    tmp = Rdt
                Else
                    If Not (tmp.sa = 0 And tmp.ea = 0) Then
                        tbl.Add(tmp)
                    End If
                    tmp = New ArcData
                    ' The outer Next then raises i to j - 1, so the next run starts at point j - 1.
                    i = j - 2
                    Exit For
                End If
                If j = lst.Count - 1 Then
                    end_loop = True
                    Exit For
                End If
            Next
            If (end_loop) Then
                Exit For
            End If
        Next
        ' If no arc is pending (for example, fewer than three points, or the last arc was already
        ' added), tmp is all zero and nothing more is added. An arc with both angles exactly 0 is also dropped.
        If (tmp.sa = 0 And tmp.ea = 0) Then
            Return tbl

        End If
        tbl.Add(tmp)
        Return tbl


    End Function
    ''' <summary>
    ''' Subtracts 360 once from either angle above 360, lifts the end past the start when needed,
    ''' and returns the span. For example, sa 350 and ea 10 give 370 - 350 = 20, and equal angles
    ''' give 0.
    ''' </summary>
    Public Function GetSweep(ByVal sa As Integer, ByVal ea As Integer) As Integer
        If (sa > 360) Then
            sa = sa - 360
        End If
        If (ea > 360) Then
            ea = ea - 360
        End If
        If (sa > ea) Then
            ea = ea + 360
        End If
        Dim sweep As Integer = ea - sa
        If (sweep > 360) Then
            sweep = sweep - 360
        End If
        Return sweep
    End Function
    Private Function CreateArcWithThreePoints(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByRef Rdt As ArcData)
        Dim cx As Double, cy As Double, r As Double
        Dim sa As Double, ea As Double, mid As Integer
        Dim a As Double = x1 * x1 + y1 * y1
        Dim b As Double = x2 * x2 + y2 * y2
        Dim c As Double = x3 * x3 + y3 * y3

        ' The divisor is twice the signed area of the triangle, so collinear points make it zero
        ' and leave no finite center.
        Dim det As Double = 0.5 / (x1 * y2 - x2 * y1 + x2 * y3 - x3 * y2 + x3 * y1 - x1 * y3)
        cx = det * (a * y2 - b * y1 + b * y3 - c * y2 + c * y1 - a * y3)
        cy = det * (x1 * b - x2 * a + x2 * c - x3 * b + x3 * a - x1 * c)
        r = Math.Sqrt((cx - x1) * (cx - x1) + (cy - y1) * (cy - y1))
        Rdt.cx = cx
        Rdt.cy = cy
        Rdt.cr = r

        sa = GetAngle(x1 - Rdt.cx, y1 - Rdt.cy)
        ea = GetAngle(x2 - Rdt.cx, y2 - Rdt.cy)
        mid = GetAngle(x3 - Rdt.cx, y3 - Rdt.cy) * 180.0 / Math.PI
        Rdt.sa = sa * 180.0 / Math.PI
        Rdt.ea = ea * 180.0 / Math.PI
        ' Example: sa 300, ea 60 and mid 10 become ea 420 and mid 370; since 300 < 370 < 420, cw
        ' is set to 0.
        If (Rdt.ea < Rdt.sa) Then
            If (mid < Rdt.sa) Then
                mid += 360
            End If
            Rdt.ea = Rdt.ea + 360
        End If
        Rdt.cw = 1
        If (Rdt.sa < mid And mid < Rdt.ea) Then
            Rdt.cw = 0
        End If

        Return True
    End Function
    ''' <summary>
    ''' Returns the direction of (dx, dy) in radians from 0 to 2π. Atan2 against |dx| covers the
    ''' right half-plane and is mirrored for negative dx, so (-1, 1) gives 3π/4 and (1, -1) gives
    ''' 7π/4. A zero vector gives 3π/2.
    ''' </summary>
    Private Function GetAngle(ByVal dx As Double, ByVal dy As Double) As Double
        If (dx = 0) Then
            If (dy > 0) Then
                Return Math.PI / 2.0
            Else
                Return 3 * Math.PI / 2.0
            End If
        End If
        Dim s As Double = Math.Atan2(dy, Math.Abs(dx))
        If (dx < 0) Then
            s = Math.PI - s
        End If
        If (s < 0) Then
            s = 2.0 * Math.PI + s
        End If
        Return s
    End Function
    Private Function GetOneLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim dx As Double = Math.Abs(x1 - x2)
        Dim dy As Double = Math.Abs(y1 - y2)
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function
End Module
