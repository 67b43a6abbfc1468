' Holds a polygonal area as a WPF PathGeometry and answers point, containment and overlap queries
' against it. Point lists are copied into WPF Points, closed by repeating the first point, and
' built into a single-figure geometry by CreateGeometry. AddPoints merges further polygons into
' the stored geometry through Geometry.Combine, so later queries see the combined area. Every
' query reads the one ClipPath field, and GetPoints turns its figures back into point lists.
Imports System.Windows
Imports System.Windows.Media
''' <summary>
''' クリッピング 領域外だったら描画しない
''' </summary>
''' <remarks></remarks>
Public Class Clipper
    Private ClipPath As PathGeometry = New PathGeometry()
    Public Sub New()
        ' The field initializer has already created an empty geometry, so after this constructor
        ' ClipPath has no figures.
        ClipPath.Clear()
        ClipPath = New PathGeometry()
    End Sub
    ''' <summary>
    ''' 外接する矩形を取得します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBounds() As System.Windows.Rect
        Return ClipPath.Bounds
    End Function
    Public Sub New(ByVal Points As List(Of Pnt))
        '点を転送
        Dim lst As New List(Of Point)
        For Each p As Pnt In Points
            lst.Add(New Point(p.X, p.Y))
        Next
        ' Closes the ring by exact coordinate comparison. For (0,0),(1,0),(1,1),(0,1) the first
        ' point is appended, giving five points and four line segments; an empty list fails at
        ' lst(0).
        If lst(0) <> lst.Last Then
            lst.Add(lst(0))
        End If
        ClipPath = CreateGeometry(lst)
    End Sub
    ''' <summary>
    ''' 内包されているか取得
    ''' </summary>
    ''' <param name="cp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsVisible(ByVal cp As Clipper) As Boolean
        ' FillContains with a geometry is True only when the other area lies wholly within this
        ' one's fill.
        Return ClipPath.FillContains(cp.ClipPath)
    End Function
    ''' <summary>
    ''' 重複してるか取得
    ''' </summary>
    ''' <param name="cp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsCross(ByVal cp As Clipper) As Boolean
        Dim i As IntersectionDetail = ClipPath.FillContainsWithDetail(cp.ClipPath)
        ' Empty means the fills share no area; partial overlap, or either shape containing the
        ' other, counts as crossing.
        If i = IntersectionDetail.Empty Then Return False

        Return True
    End Function

    ''' <summary>
    ''' 点が領域内か
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsVisible(ByVal x As Double, ByVal y As Double) As Boolean
        Return ClipPath.FillContains(New Point(x, y))
    End Function

    ''' <summary>
    ''' 点座標群を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPoints() As List(Of List(Of Pnt))
        ' Each PolyLineSegment becomes one list; a figure's LineSegments together become one list.
        ' A figure's StartPoint is not included.
        Dim ret As New List(Of List(Of Pnt))
        For Each fig As PathFigure In ClipPath.Figures
            Dim lineLs As New List(Of Pnt)
            For Each seg As PathSegment In fig.Segments
                ' Each PolyLineSegment's list goes into ret as soon as it is met, so it comes
                ' before the figure's gathered LineSegment list; segments of any other kind are
                ' skipped.
                Dim sg As PolyLineSegment = TryCast(seg, PolyLineSegment)
                If sg IsNot Nothing Then
                    Dim ls As New List(Of Pnt)
                    For Each pt As Point In sg.Points
                        ls.Add(New Pnt(pt.X, pt.Y))
                    Next
                    ret.Add(ls)
                ElseIf TypeOf seg Is LineSegment Then
                    Dim lp As Point = DirectCast(seg, LineSegment).Point
                    lineLs.Add(New Pnt(lp.X, lp.Y))
                End If
            Next
            If lineLs.Count > 0 Then
                ret.Add(lineLs)
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' 点情報を追加します（Highとして）
    ''' </summary>
    ''' <param name="Points"></param>
    ''' <remarks></remarks>
    Public Sub AddPoints(ByVal Points As List(Of Pnt), ByVal Mode As GCM)
        Dim lst As New List(Of Point)
        For Each p As Pnt In Points
            lst.Add(New Point(p.X, p.Y))
        Next
        If lst(0) <> lst.Last Then
            lst.Add(lst(0))
        End If

        ' Mode is passed as the Geometry.Combine mode, and ClipperData passes Union so the area
        ' grows. The combined result replaces ClipPath.
        ClipPath = Geometry.Combine(ClipPath, CreateGeometry(lst), Mode, Nothing)
    End Sub
    Private Function CreateGeometry(ByVal Points As List(Of Point)) As PathGeometry
        Dim ret As New PathGeometry()
        Dim figure As PathFigure = New PathFigure()
        figure.StartPoint = Points(0)
        Dim sgCol As PathSegmentCollection = New PathSegmentCollection()
        For i As Integer = 1 To Points.Count - 1
            Dim lSegment As LineSegment = New LineSegment()
            lSegment.Point = Points(i)
            sgCol.Add(lSegment)
        Next
        figure.Segments = sgCol
        Dim figureCollection As PathFigureCollection = New PathFigureCollection()
        figureCollection.Add(figure)
        ret.Figures = figureCollection
        ret.FillRule = FillRule.Nonzero

        Return ret
    End Function

End Class
