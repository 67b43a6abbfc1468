''' <summary>
''' Holds one ClipperData path together with integers for its position, a preceding entry, a
''' category, a group and a child count; CountUp and the Set methods are its only logic.
''' </summary>
Public Class SurfaceList

    '順番
    Public Index As Integer

    '前
    Public Prev As Integer

    '分類
    Public Cate As Integer

    'ハッチパターン
    Public Group As Integer

    '子要素数
    Public ChildCount As Integer


    'データ格納
    Public Data As ClipperData

    Public Sub New()

        Data = New ClipperData
        Cate = 0
        ChildCount = 0
        Group = 0

    End Sub

    Public Sub CountUp()
        ChildCount += 1
    End Sub

    Public Sub SetCategory(ByVal Value As Integer)
        Cate = Value
    End Sub

    Public Sub SetGroup(ByVal Value As Integer)
        Group = Value
    End Sub

    Public Sub SetPrev(ByVal Value As Integer)
        Prev = Value
    End Sub

    Public Sub New(ByVal pts As System.Collections.Generic.List(Of Structures_MODULE.Pnt), ByVal I As Integer, ByVal P As Integer)
        ' Me.New() runs first so that Data exists when the points are added; a Nothing list leaves
        ' Data empty but still sets Index and Prev.
        Me.New()

        'データを追加
        If Not pts Is Nothing Then
            Me.Data.Add(pts)
        End If
        Index = I
        Prev = P
    End Sub

End Class
