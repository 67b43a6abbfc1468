' Arranges polygon outlines into a containment tree and assigns them depth numbers and overlap
' groups. Surfaces holds every outline behind a placeholder at index 0, and each entry's Prev is
' the index of the outline that contains it, with 0 meaning the top level. Add places new outlines
' by searching down from the root. CategorySet walks the tree to number depths and count children,
' while CategoryPair, GroupSet and GetSort_SL work on the resulting tree.
Imports System.Windows
Public Class SurfaceManager
    Private Surfaces As List(Of SurfaceList)
    Public TotalGroup As Integer

    Public Function Count() As Integer
        Return Surfaces.Count
    End Function

    Sub New()
        Surfaces = New List(Of SurfaceList)
        ' The placeholder has no data and Prev -1. The queries start at 1 so it is never tested,
        ' but Count includes it.
        Surfaces.Add(New SurfaceList(Nothing, 0, -1))
    End Sub

    ''' <summary>
    ''' Searches the children of Base for one that holds every point of pts. On a hit it stores that
    ''' child in Prev and recurses into it, so Prev ends at the deepest containing outline. Children
    ''' checked before the hit that lie inside pts are moved under Index, the slot the new outline
    ''' will take.
    ''' </summary>
    Public Function Search(ByVal Base As Integer, ByVal pts As List(Of Pnt), ByRef Prev As Integer, ByVal Index As Integer) As Integer
        For i As Integer = 1 To Surfaces.Count - 1
            If Surfaces(i).Prev = Base Then
                If Surfaces(i).Data.IsVisible(pts) = True Then
                    Prev = i
                    Search(i, pts, Prev, Index)
                    Return 1
                ElseIf Surfaces(i).Data.IsInside(pts) = True Then
                    Surfaces(i).SetPrev(Index)
                End If
            End If
        Next
        Return 0
    End Function
    Public Sub Add(ByVal pts As List(Of Pnt))
        Dim Prev As Integer = 0
        Search(0, pts, Prev, Surfaces.Count)
        Surfaces.Add(New SurfaceList(pts, Surfaces.Count, Prev))
    End Sub
    Public Sub Add(ByVal Manage As SurfaceManager)
        Dim lst As List(Of List(Of Pnt)) = Manage.GetLists(-1)
        If lst.Count = 0 Then Exit Sub
        If lst.Count = 1 Then
            ' A single outline is added straight under the root without searching.
            Surfaces.Add(New SurfaceList(lst(0), Surfaces.Count, 0))
        Else
            Dim Prev As Integer = 0
            Search(0, lst(0), Prev, Surfaces.Count)
            Surfaces.Add(New SurfaceList(lst(0), Surfaces.Count, Prev))
            lst.RemoveAt(0)

            ' Later outlines start from the first one's parent and keep it unless Search finds a
            ' container for them.
            Prev = Surfaces.Last.Prev
            For Each v As List(Of Pnt) In lst
                Dim Pre As Integer = Prev
                Search(0, v, Pre, Surfaces.Count)
                Surfaces.Add(New SurfaceList(v, Surfaces.Count, Pre))
            Next
        End If
    End Sub
    Public Function GetLists(ByVal Prev As Integer) As List(Of List(Of Pnt))
        Dim ret As New List(Of List(Of Pnt))
        For i As Integer = 1 To Surfaces.Count - 1
            ' -1 selects every outline; any other value selects the direct children of that index.
            If Prev = -1 OrElse Surfaces(i).Prev = Prev Then
                ret.Add(Surfaces(i).Data.GetData)
            End If
        Next
        Return ret
    End Function


    Private Structure SortData
        Public index As Integer
        Public Max As Integer
        Public Sub New(ByVal i As Integer, ByVal m As Integer)
            index = i
            Max = m
        End Sub
    End Structure
    Public Function GetSort_SL() As List(Of SurfaceList)
        Dim ret As New List(Of SurfaceList)
        GetSort_SL_ADD(0, ret)
        Return ret
    End Function
    Public Sub GetSort_SL_ADD(ByVal Prev As Integer, ByRef sl As List(Of SurfaceList))
        Dim lstRot As New List(Of SortData)
        For Each v As SurfaceList In GetSList(Prev)
            Dim Pushed As Boolean = False
            For i As Integer = 0 To lstRot.Count - 1
                ' Inserts before the first entry with a smaller child count, so siblings end in
                ' descending order and ties keep arrival order. For example, counts 2, 5, 5, 1
                ' become 5, 5, 2, 1.
                If v.ChildCount > lstRot(i).Max Then
                    lstRot.Insert(i, New SortData(v.Index, v.ChildCount))
                    Pushed = True
                    Exit For
                End If
            Next
            If Not Pushed Then lstRot.Add(New SortData(v.Index, v.ChildCount))
        Next
        ' Each outline is followed at once by its own sorted subtree, giving a depth-first order.
        For i As Integer = 0 To lstRot.Count - 1
            sl.Add(Surfaces(lstRot(i).index))
            GetSort_SL_ADD(lstRot(i).index, sl)
        Next
    End Sub


    Public Function GetSList(ByVal Prev As Integer) As List(Of SurfaceList)
        Dim ret As New List(Of SurfaceList)
        For i As Integer = 1 To Surfaces.Count - 1
            If Prev = -1 OrElse Surfaces(i).Prev = Prev Then
                ret.Add(Surfaces(i))
            End If
        Next
        Return ret
    End Function
    Public Function GetGList(ByVal Group As Integer) As List(Of SurfaceList)
        Dim ret As New List(Of SurfaceList)
        For i As Integer = 1 To Surfaces.Count - 1
            If Group = -1 OrElse Surfaces(i).Group = Group Then
                ret.Add(Surfaces(i))
            End If
        Next
        ret.Sort(New compG)
        Return ret
    End Function
    Private Class compG
        Implements System.Collections.Generic.IComparer(Of SurfaceList)

        Public Function Compare(ByVal x As SurfaceList,
           ByVal y As SurfaceList) As Integer _
           Implements IComparer(Of SurfaceList).Compare

            Dim ret As System.Windows.Rect = y.Data.GetBounds
            ' Positive when y reaches further right, so the list runs from largest right edge to
            ' smallest. The Double difference is rounded to Integer, so edges less than half a
            ' unit apart compare equal.
            Return ret.Right - x.Data.GetBounds.Right
        End Function
    End Class

    Public Sub CategoryPair()
        For i As Integer = 0 To Surfaces.Count - 1
            ' Every entry with an even Cate, the placeholder included, gets the root as its
            ' parent.
            If Surfaces(i).Cate Mod 2 = 0 Then
                Surfaces(i).SetPrev(0)
            End If
        Next
    End Sub
    Public Sub GroupSet()
        TotalGroup = 0
        For Each v As SurfaceList In GetSList(0)
            For Each k As SurfaceList In GetSList(0)
                ' Two different top-level outlines that overlap join one group, unless a direct
                ' child of v wholly contains k.
                If v.Index <> k.Index AndAlso v.Data.IsCross(k.Data) Then

                    Dim Zen As Boolean = False
                    For Each Zenki As SurfaceList In GetSList(v.Index)
                        If Zenki.Data.IsVisible(k.Data) Then
                            Zen = True
                            Exit For
                        End If
                    Next
                    If Zen Then Continue For

                    If v.Group <> 0 Then
                        If k.Group <> 0 Then
                            ' Both already grouped: every member of k's group is relabelled to v's
                            ' group, merging the two.
                            For Each y As SurfaceList In GetGList(k.Group)
                                y.SetGroup(v.Group)
                            Next
                        End If
                        k.SetGroup(v.Group)
                    Else
                        ' v has no group yet, so it opens a new one, and k joins it together with
                        ' any group k had.
                        TotalGroup += 1
                        v.SetGroup(TotalGroup)
                        If k.Group <> 0 Then
                            For Each y As SurfaceList In GetGList(k.Group)
                                y.SetGroup(v.Group)
                            Next
                        End If
                        k.SetGroup(v.Group)
                    End If

                End If
            Next
            If v.Group = 0 Then
                TotalGroup += 1
                v.SetGroup(TotalGroup)
            End If
        Next

        ' Renumbers the groups in use to run from 1 without gaps. For example, groups 1 and 3
        ' become 1 and 2, and TotalGroup ends at 3, one above the last group.
        Dim gust As Integer = 1
        For i As Integer = 1 To TotalGroup
            Dim cnt As Boolean = False
            For Each SL As SurfaceList In GetGList(i)
                cnt = True
                SL.SetGroup(gust)
            Next
            If cnt Then
                gust += 1
            End If
        Next
        TotalGroup = gust
    End Sub
    Public Sub CategorySet()
        Category(0, -1)
    End Sub
    Public Sub Category(ByVal Prev As Integer, ByVal Indent As Integer)
        ' CategorySet passes -1, so the top level gets 0 and each level below gets one more.
        Indent += 1
        For Each SL As SurfaceList In GetSList(Prev)
            SL.SetCategory(Indent)
            ' Each child counts once on its parent; for top-level outlines that parent is the
            ' placeholder.
            Surfaces(Prev).CountUp()
            Category(SL.Index, Indent)
        Next
        Indent -= 1
    End Sub

    Public Sub DebugStringALL()
        For Each SL As SurfaceList In GetSList(-1)
        Next
    End Sub

    Public Sub DebugString()
        DebugString_SUB(0)
    End Sub
    Public Sub DebugString_SUB(ByVal Prev As Integer)
        For Each SL As SurfaceList In GetSList(Prev)
            DebugString_SUB(SL.Index)
        Next
    End Sub
End Class
