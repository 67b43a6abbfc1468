Imports System.Windows
''' <summary>
''' クリップパス
''' </summary>
''' <remarks></remarks>
Public Class ClipperData
    ''' <summary>
    ''' Path keeps every added point list end to end, while GP holds their union. GetData returns
    ''' the raw points, not the merged outline.
    ''' </summary>
    Private Path As New List(Of Pnt)
    Private GP As New Clipper

    Public Function GetData() As List(Of Pnt)
        Return Path
    End Function
    Public Sub Add(ByVal pts As List(Of Pnt))
        Path.AddRange(pts)

        GP.AddPoints(pts, GCM.Union)
    End Sub

    ''' <summary>
    ''' 外接する矩形を取得します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBounds() As System.Windows.Rect
        Return GP.GetBounds
    End Function

    ''' <summary>
    ''' 内包する
    ''' =隣接する場合, Trueとなる
    ''' </summary>
    ''' <param name="pts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsVisible(ByVal pts As List(Of Pnt)) As Boolean
        For Each p As Pnt In pts
            If GP.IsVisible(p.X, p.Y) = False Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' 内包する
    ''' =隣接する場合, Trueとなる
    ''' </summary>
    ''' <param name="pt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsVisible(ByVal pt As ClipperData) As Boolean
        ' The bounds check is a quick rejection: if this outline's bounds do not hold pt's bounds,
        ' pt cannot lie inside.
        If Not GP.GetBounds.Contains(pt.GP.GetBounds) Then
            Return False
        End If
        Return GP.IsVisible(pt.GP)
    End Function
    ''' <summary>
    ''' 内包される
    ''' =隣接する場合, Trueとなる
    ''' </summary>
    ''' <param name="pts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsInside(ByVal pts As List(Of Pnt)) As Boolean
        ' This local GP hides the field. It builds a geometry from pts alone and asks whether that
        ' geometry contains this outline.
        Dim GP As New Clipper(pts)
        Return GP.IsVisible(Me.GP)
    End Function

    ''' <summary>
    ''' 重複するか取得します
    ''' </summary>
    ''' <param name="pt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsCross(ByVal pt As ClipperData) As Boolean
        ' If the bounds do not meet, the outlines cannot overlap, so the geometry test is skipped.
        If Not pt.GP.GetBounds.IntersectsWith(Me.GP.GetBounds) Then Return False
        Return GP.IsCross(pt.GP)
    End Function
End Class
