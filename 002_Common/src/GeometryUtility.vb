' Computes boolean combinations of closed outlines stored as TFDATA records and writes the result
' back as records. GU_CalPolygon builds one geometry per RecTbl range with CreateGeometry, folds
' them together with the GU_PathGeometry operators, and passes the result to CreateTFDT.
' CreateTable flattens each figure into seven-value Integer rows: kind 0 for a line, 1 for an arc,
' and -1 to end a figure. TableToVect and VectToTFDT then turn each figure's rows into records
' based on a template record. BezierConvert reduces curves to arcs along the way.
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Public Module GeometryUtility
    ''' <summary>
    ''' Only the low two bits of op count, so 6 acts as 2. A value of 1 intersects each later shape
    ''' with the running result, 2 unites it, and 3 subtracts it; with 0 only the first shape
    ''' survives.
    ''' </summary>
    Public Function GU_CalPolygon(ByVal op As Byte, ByVal rctb() As RecTbl, ByVal ct As Integer, ByVal dt() As TFDATA) As TFDATA()
        op = op And &H3
        Dim PG1 As New GU_PathGeometry
        For i As Integer = 0 To ct - 1
            If (i = 0) Then
                PG1 = PG1 Or CreateGeometry(rctb(i), dt)
                Continue For
            End If
            Select Case op
                Case 1
                    PG1 = PG1 And CreateGeometry(rctb(i), dt)
                Case 2
                    PG1 = PG1 Or CreateGeometry(rctb(i), dt)
                Case 3
                    PG1 = PG1 - CreateGeometry(rctb(i), dt)
                Case Else
            End Select
        Next
        Dim th As Integer
        ' The output records start from the record at rctb(0).bsr, so rctb needs at least one
        ' entry even when ct is 0.
        th = rctb(0).bsr
        Return CreateTFDT(PG1, dt(th))
    End Function
    ''' <summary>
    ''' Walks the range with RecTbl_Utility, reading each record before moving on. Type 9 records
    ''' with L(0) = 0 give start R(0), R(1) and end R(2), R(3), plus radius R(4) when L(2) = 1.
    ''' Other type 9 records give a point R(0), R(1) and a radius R(2). A type 10 record ends the
    ''' walk at once and returns a circle.
    ''' </summary>
    Public Function CreateGeometry(ByVal rctb As RecTbl, ByRef dt() As TFDATA) As GU_PathGeometry
        Dim tbl As New RecTbl_Utility(rctb)
        Dim RD1 As PUB1 = New PUB1
        Dim lst As New List(Of Vectbltag)
        Do
            Dim RT1 As TFDATA = tbl.GetData(dt) : GETFIELD_TFDT(RT1, RD1)
            Select Case RT1.typ
                Case 9
                    Dim cv As New Vectbltag : cv.Initialize()
                    If (RD1.L(0) = 0) Then
                        cv.stxy(0) = RD1.R(0)
                        cv.stxy(1) = RD1.R(1)
                        cv.endxy(0) = RD1.R(2)
                        cv.endxy(1) = RD1.R(3)
                        If (RD1.L(2) = 1) Then cv.R = RD1.R(4) Else cv.R = 0
                        cv.fw(0) = 0
                    Else
                        cv.stxy(0) = RD1.R(0)
                        cv.stxy(1) = RD1.R(1)
                        cv.R = RD1.R(2)
                        cv.fw(0) = 1
                    End If
                    cv.id = RD1.L(1)
                    lst.Add(cv)
                Case 10
                    RD1.R(2) = RD1.R(2)
                    Dim p As New Windows.Point(RD1.R(0), RD1.R(1))
                    ' The transform scales the circle about the origin by 100000, the same factor
                    ' TableToVect divides by when it reads coordinates back.
                    Return New GU_PathGeometry(New EllipseGeometry(p, RD1.R(2), RD1.R(2), New ScaleTransform(100000.0, 100000.0)))
            End Select
        Loop While (tbl.NextRecord(dt))

        ' An upper bound of Count * 14 leaves room for two seven-value rows per vector. The return
        ' value of PGetRLine2 is used as the row count.
        Dim A() As Integer = New Integer(lst.Count * 2 * 7) {}
        Dim ct As Integer = PGetRLine2(lst.Count, lst.ToArray(), A)
        Return CreateGeometry(A, ct)
    End Function
    ''' <summary>
    ''' Builds one figure from ct seven-value rows. A line row holds 0, start x, y and end x, y; the
    ''' figure's start point is taken from it only when it is the first segment. An arc row holds 1,
    ''' center x, y, radius, start and end angles in hundredths of a degree, and a direction where 0
    ''' means clockwise.
    ''' </summary>
    Public Function CreateGeometry(ByVal tbl() As Integer, ByVal ct As Integer) As GU_PathGeometry
        Dim PG1 As New PathGeometry
        Dim PF1 As New PathFigure
        Dim PF1s As PathFigureCollection
        Dim PC1 As New PathSegmentCollection
        Dim LS1 As LineSegment
        Dim LR1 As ArcSegment
        For i As Integer = 0 To ct - 1
            If (tbl(i * 7) = 0) Then
                LS1 = New LineSegment()
                LS1.Point = New Windows.Point(tbl(i * 7 + 3), tbl(i * 7 + 4))
                If (PC1.Count = 0) Then PF1.StartPoint = New Windows.Point(tbl(i * 7 + 1), tbl(i * 7 + 2))
                PC1.Add(LS1)
            Else
                LR1 = New ArcSegment
                ' Dividing by 18000 and multiplying by π converts hundredths of a degree to
                ' radians; for example, 9000 becomes π/2.
                Dim st As Double = tbl(i * 7 + 4) / 18000.0 * Math.PI
                Dim ed As Double = tbl(i * 7 + 5) / 18000.0 * Math.PI
                If (tbl(i * 7 + 6) = 0) Then
                    LR1.SweepDirection = SweepDirection.Clockwise
                Else
                    LR1.SweepDirection = SweepDirection.Counterclockwise
                End If
                Dim x As Double, y As Double, ex As Double, ey As Double
                PSCarclin(tbl(i * 7 + 1), tbl(i * 7 + 2), tbl(i * 7 + 3), st, ed, x, y, ex, ey)
                LR1.Point = New Windows.Point(ex, ey)
                LR1.Size = New Size(tbl(i * 7 + 3), tbl(i * 7 + 3))
                ' The sweep in the arc's direction, wrapped into 0 to 2π, sets the large-arc flag.
                ' For example, start 0 and end 27000 drawn clockwise give 3π/2, so IsLargeArc is
                ' true.
                Dim sw As Double = ed - st
                If (tbl(i * 7 + 6) <> 0) Then sw = -sw
                sw = sw Mod (2 * Math.PI)
                If (sw < 0) Then sw += 2 * Math.PI
                LR1.IsLargeArc = (sw > Math.PI)
                PC1.Add(LR1)
            End If
        Next
        PF1.Segments = PC1
        PF1s = New PathFigureCollection
        PF1s.Add(PF1)
        PG1.Figures = PF1s
        PG1.FillRule = FillRule.Nonzero
        Return New GU_PathGeometry(PG1)
    End Function
    ''' <summary>
    ''' Splits the table into figures by reading seven values at a time until a row that starts with
    ''' -1, and keeps that terminator row with its figure. Two line rows plus the terminator give 21
    ''' values; i is then stepped back to 20 so the loop's own increment lands on 21. A figure that
    ''' starts with -1 stops the whole split.
    ''' </summary>
    Public Function CreateTFDT(ByVal Path As GU_PathGeometry, ByVal base As TFDATA) As TFDATA()
        Dim RT() As Integer = CreateTable(Path)
        Dim RDs As New List(Of TFDATA)
        For i As Integer = 0 To RT.Count - 1
            Dim mid As New List(Of Integer)
            If (RT(i) = -1) Then Exit For
            Do While (RT(i) <> -1) ' Read Rect data
                For j As Integer = 0 To 6
                    mid.Add(RT(i))
                    i += 1
                Next
            Loop
            For j As Integer = 0 To 6
                mid.Add(RT(i))
                i += 1
            Next
            RDs.AddRange(VectToTFDT(TableToVect(mid.ToArray), base))
            i -= 1
        Next
        Return RDs.ToArray

    End Function
    ' Sub for create a NC Table from Pah Geometry data
    ' Return Integer() Array
    Public Function CreateTable(ByVal Path As GU_PathGeometry) As Integer()
        ' Matches line, polyline, poly-Bezier and Bezier segments by exact type and tracks the
        ' current point in st. Other segment types add no rows and leave st unchanged. The list
        ' holds Integers, so coordinates are rounded, and arc angles are stored multiplied by 100,
        ' in hundredths of a degree.
        Dim RT As New List(Of Integer)
        Dim PF1s As PathFigureCollection = Path.PathItem.Figures
        For j As Integer = 0 To PF1s.Count - 1
            Dim PF1 As PathFigure = PF1s(j)
            Dim st As Windows.Point = PF1.StartPoint
            For i As Integer = 0 To PF1.Segments.Count - 1
                If (PF1.Segments(i).GetType = New LineSegment().GetType) Then
                    Dim LS1 As LineSegment = PF1.Segments(i)

                    RT.Add(0)
                    RT.Add(st.X)
                    RT.Add(st.Y)
                    RT.Add(LS1.Point.X)
                    RT.Add(LS1.Point.Y)
                    RT.Add(0)
                    RT.Add(0)
                    st = LS1.Point
                End If
                If (PF1.Segments(i).GetType = New PolyLineSegment().GetType) Then
                    Dim LS1 As PolyLineSegment = PF1.Segments(i)
                    For p1 As Integer = 0 To LS1.Points.Count - 1
                        If (p1 = 0) Then
                            RT.Add(0)
                            RT.Add(st.X)
                            RT.Add(st.Y)
                            RT.Add(LS1.Points(p1).X)
                            RT.Add(LS1.Points(p1).Y)
                            RT.Add(0)
                            RT.Add(0)
                        Else
                            RT.Add(0)
                            RT.Add(LS1.Points(p1 - 1).X)
                            RT.Add(LS1.Points(p1 - 1).Y)
                            RT.Add(LS1.Points(p1).X)
                            RT.Add(LS1.Points(p1).Y)
                            RT.Add(0)
                            RT.Add(0)
                        End If
                        st = LS1.Points(p1)
                    Next
                End If
                If (PF1.Segments(i).GetType = New PolyBezierSegment().GetType) Then
                    Dim LS1 As PolyBezierSegment = PF1.Segments(i)
                    ' System.Drawing.Point holds integers, so the current point and the control
                    ' points are rounded before BezierToArcs sees them.
                    Dim tmp As New List(Of System.Drawing.Point)
                    tmp.Add(New System.Drawing.Point(st.X, st.Y))
                    For p1 As Integer = 0 To LS1.Points.Count - 1
                        tmp.Add(New System.Drawing.Point(LS1.Points(p1).X, LS1.Points(p1).Y))
                    Next
                    For Each a As BezierConvert.ArcData In BezierToArcs(tmp.ToArray)
                        RT.Add(1)
                        RT.Add(a.cx)
                        RT.Add(a.cy)
                        RT.Add(a.cr)
                        RT.Add(a.sa * 100.0)
                        RT.Add(a.ea * 100.0)
                        RT.Add(a.cw)

                    Next
                    st = LS1.Points(LS1.Points.Count - 1)
                End If
                If (PF1.Segments(i).GetType = New BezierSegment().GetType) Then
                    Dim LS1 As BezierSegment = PF1.Segments(i)
                    For Each a As BezierConvert.ArcData In BezierToArcs(New PointF(st.X, st.Y), New PointF(LS1.Point1.X, LS1.Point1.Y), New PointF(LS1.Point2.X, LS1.Point2.Y), New PointF(LS1.Point3.X, LS1.Point3.Y))
                        RT.Add(1)
                        RT.Add(a.cx)
                        RT.Add(a.cy)
                        RT.Add(a.cr)
                        RT.Add(a.sa * 100.0)
                        RT.Add(a.ea * 100.0)
                        RT.Add(a.cw)
                    Next
                    st = LS1.Point3
                End If
            Next
            RT.Add(-1)
            RT.Add(0)
            RT.Add(0)
            RT.Add(0)
            RT.Add(0)
            RT.Add(0)
            RT.Add(0)
        Next
        Return RT.ToArray
    End Function
    'Sub to trans a NC table to vector data
    Public Function TableToVect(ByVal tbl() As Integer) As Vectbltag()
        ' pt1 is sized from the input length. It is read until a row starts with -1, coordinates
        ' are divided by 100000, and a zero in the sixth slot leaves R at 0.
        Dim vec As New List(Of Vectbltag)
        Dim i As Integer
        Dim pt1(tbl.Count * 6) As Integer
        ConstRLine(tbl, pt1)
        i = 0
        Do While (pt1(i * 7) <> -1)
            Dim a As New Vectbltag : a.Initialize()

            a.stxy(0) = pt1(i * 7 + 1) / 100000.0
            a.stxy(1) = pt1(i * 7 + 2) / 100000.0
            a.endxy(0) = pt1(i * 7 + 3) / 100000.0
            a.endxy(1) = pt1(i * 7 + 4) / 100000.0
            If (pt1(i * 7 + 5) <> 0) Then a.R = pt1(i * 7 + 5) / 100000.0 Else a.R = 0
            vec.Add(a)
            i += 1
        Loop
        Return vec.ToArray
    End Function
    'Sub to trans NC Vector to NC Data
    Public Function VectToTFDT(ByVal vec() As Vectbltag, ByVal base As TFDATA) As TFDATA()
        ' Each vector starts from base, is reset to type 9 and has R cleared. RID is set to 2 for
        ' the first record, 4 for the last and 3 for the rest; a single vector gets 4 because the
        ' last test wins. RID 4 is one of the values at which RecTbl_Utility.NextRecord stops in
        ' an open-ended range.
        Dim rt As New List(Of TFDATA)
        For i As Integer = 0 To vec.Count - 1
            Dim vt As New TFDATA
            vt = base
            vt.Lzok = 0
            For j As Integer = 0 To 7
                vt.R(j) = 0
            Next
            vt.typ = 9
            vt.RID = 3
            If i = 0 Then vt.RID = 2
            If (i = vec.Count - 1) Then vt.RID = 4
            vt.R0 = vec(i).stxy(0)
            vt.R1 = vec(i).stxy(1)
            vt.R2 = vec(i).endxy(0)
            vt.R3 = vec(i).endxy(1)
            Dim R1 As New PUB1
            GETFIELD_TFDT(vt, R1)
            ' A nonzero radius converts to True, so only arcs get L(2) = 1 and radius R(4), the
            ' same fields that CreateGeometry reads.
            If (vec(i).R) Then
                R1.L(2) = 1
                R1.R(4) = vec(i).R
            End If
            PUTFIELD_TFDT(vt, R1)
            rt.Add(vt)
        Next
        Return rt.ToArray
    End Function
End Module
