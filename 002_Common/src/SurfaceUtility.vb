''' <summary>
''' Collects polygons, each given as a chain of Vectbltag segments, into a Clipper object with
''' coordinates multiplied by CALCVAL, and reads them back as closed segment lists divided by the
''' same factor. GetManager and the GetSurface and GetNega2 readers pass Clipper's point lists
''' through a SurfaceManager and use its GetLists(0). GetNega_Vectbltag instead filters the raw
''' lists with ClockWise. Clear starts a new Clipper and resets Used.
''' </summary>
Public Class SurfaceUtility
    Private Path As Clipper = New Clipper
    ''' <summary>
    ''' Scale factor between segment coordinates and Pnt values; e.g. 1.5 goes in as 150000 and
    ''' comes back as 1.5.
    ''' </summary>
    Private Const CALCVAL As Integer = 100000

    Public Property Used() As Boolean

    Public Sub Add(ByVal Vect As Vectbltag(), ByVal Mode As Integer)
        Dim vec As New List(Of Pnt)()

        ' An empty array adds nothing and leaves Used as it was.
        If Vect.Count = 0 Then Return
        ' The path is the first segment's start followed by the end of every segment, so 3 chained
        ' segments give 4 points.
        vec.Add(New Pnt(Vect(0).stxy(0) * CALCVAL, Vect(0).stxy(1) * CALCVAL))
        For i As Integer = 0 To Vect.Count - 1
            vec.Add(New Pnt(Vect(i).endxy(0) * CALCVAL, Vect(i).endxy(1) * CALCVAL))
        Next
        Path.AddPoints(vec, Mode)
        Used = True
    End Sub

    Public Function GetManager() As SurfaceManager
        Dim Area As New SurfaceManager

        For Each pol As List(Of Pnt) In Path.GetPoints()
            Area.Add(pol)
        Next
        Return Area
    End Function

    Public Function GetSurface_Vectbltag() As List(Of Vectbltag)
        Dim Area As New SurfaceManager

        For Each pol As List(Of Pnt) In Path.GetPoints()
            Area.Add(pol)
        Next
        ' Only the first list is converted, because the Return inside the loop ends the method
        ' after it; when there is no list, an empty list is returned.
        For Each polgen As List(Of Pnt) In Area.GetLists(0)
            Dim GetVectList As New List(Of Vectbltag)

            For idx As Integer = 0 To polgen.Count - 2
                GetVectList.Add(New Vectbltag(polgen(idx).X / CALCVAL, polgen(idx).Y / CALCVAL, polgen(idx + 1).X / CALCVAL, polgen(idx + 1).Y / CALCVAL))
            Next
            ' Adds the closing segment from the last point back to the first, so n points give n
            ' segments.
            GetVectList.Add(New Vectbltag(polgen.Last.X / CALCVAL, polgen.Last.Y / CALCVAL, polgen.First.X / CALCVAL, polgen.First.Y / CALCVAL))
            Return GetVectList
        Next
        Return New List(Of Vectbltag)
    End Function


    Public Function GetNega_Vectbltag2() As List(Of List(Of Vectbltag))
        Dim GetVectListL As New List(Of List(Of Vectbltag))
        Dim Area As New SurfaceManager

        For Each pol As List(Of Pnt) In Path.GetPoints()
            Area.Add(pol)
        Next
        For Each polgen As List(Of Pnt) In Area.GetLists(0)
            Dim GetVectList As New List(Of Vectbltag)

            For idx As Integer = 0 To polgen.Count - 2
                GetVectList.Add(New Vectbltag(polgen(idx).X / CALCVAL, polgen(idx).Y / CALCVAL, polgen(idx + 1).X / CALCVAL, polgen(idx + 1).Y / CALCVAL))
            Next
            GetVectList.Add(New Vectbltag(polgen.Last.X / CALCVAL, polgen.Last.Y / CALCVAL, polgen.First.X / CALCVAL, polgen.First.Y / CALCVAL))
            GetVectListL.Add(GetVectList)
        Next
        Return GetVectListL
    End Function
    Public Function GetNega_Vectbltag() As List(Of List(Of Vectbltag))
        Dim GetVectListL As New List(Of List(Of Vectbltag))

        For Each pol As List(Of Pnt) In Path.GetPoints()
            ' Keeps only the lists for which ClockWise returns 1.
            If ClockWise(pol.ToArray) = 1 Then
                Dim GetVectList As New List(Of Vectbltag)

                For idx As Integer = 0 To pol.Count - 2
                    GetVectList.Add(New Vectbltag(pol(idx).X / CALCVAL, pol(idx).Y / CALCVAL, pol(idx + 1).X / CALCVAL, pol(idx + 1).Y / CALCVAL))
                Next
                GetVectList.Add(New Vectbltag(pol.Last.X / CALCVAL, pol.Last.Y / CALCVAL, pol.First.X / CALCVAL, pol.First.Y / CALCVAL))
                GetVectListL.Add(GetVectList)
            End If
        Next
        If GetVectListL.Count = 0 Then
            ' When no list qualifies, the first list is used whole, so Path must hold at least one
            ' list because First is called.
            Dim pol As List(Of Pnt) = Path.GetPoints.First

            Dim GetVectList As New List(Of Vectbltag)

            For idx As Integer = 0 To pol.Count - 2
                GetVectList.Add(New Vectbltag(pol(idx).X / CALCVAL, pol(idx).Y / CALCVAL, pol(idx + 1).X / CALCVAL, pol(idx + 1).Y / CALCVAL))
            Next
            GetVectList.Add(New Vectbltag(pol.Last.X / CALCVAL, pol.Last.Y / CALCVAL, pol.First.X / CALCVAL, pol.First.Y / CALCVAL))
            GetVectListL.Add(GetVectList)
        End If

        Return GetVectListL
    End Function

    Public Sub New()
        Path = New Clipper
        Used = False
    End Sub
    Public Sub Clear()
        Path = New Clipper
        Used = False

    End Sub
#Region "ClockWise"
    Public Function ClockWise(ByVal Path As Pnt()) As Integer
        Dim Direction As Integer = 0
        ' Fewer than three points have no direction, so the function returns 0.
        If Path.Count < 3 Then Return 0

        ' Each vertex triple votes by the sign of its cross product, and zero counts as positive;
        ' e.g. (0,0),(1,0),(1,1),(0,1) gives +1 at all four triples, so Direction is 4 and the
        ' result is -1, while a tied vote gives 0.
        For idx As Integer = 0 To Path.Count - 1
            Dim idn As Integer = (idx + 1) Mod Path.Count
            Dim idnn As Integer = (idx + 2) Mod Path.Count
            Dim crossProduct As Double =
                        (Path(idn).X - Path(idx).X) * (Path(idnn).Y - Path(idn).Y)
            crossProduct -= (Path(idn).Y - Path(idx).Y) * (Path(idnn).X - Path(idn).X)
            If crossProduct < 0 Then
                Direction -= 1
            Else
                Direction += 1
            End If
        Next
        If Direction > 0 Then
            Return -1
        ElseIf Direction < 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region

End Class
