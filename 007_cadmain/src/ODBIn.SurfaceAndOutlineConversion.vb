' Converts contour geometry, streamed in one call per step, into plot records. SurfaceCnv and
' PkgOutlineCnv are driven by a kind code that selects initialise, contour start, line point, arc
' centre, contour end or plot. They fill the shared table RinTbl, sized by RinMax and filled up to
' RinCnt: row 0 is the contour ID, row 1 the entry kind and rows 2–3 the X and Y. So a kind 0 call
' must come first and the plot call last, and the plot call erases the table. At plot time
' SurfaceCnv can regroup holes behind their outer contours before handing off to SurfacePut or to
' SymbolPut; SymbolPut splits rows by ID and SymbolSPut writes each group through CapReg as a
' circle or a sampled polygon.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic.Compatibility
Imports Common

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "plot作成"

    ''' <summary>
    ''' Writes the RinTbl rows si..ei as one CapReg record: a circle record when the range is one
    ''' plain circle, otherwise a polygon in which each arc is replaced by sampled points.
    ''' </summary>
    Private Sub SymbolSPut(ByVal si As Integer, ByVal ei As Integer, ByVal flg As Integer)
        On Error GoTo ERR_
        ''# 単純な円はそのまま作成 
        Dim i, j, ii, s, pf As Integer
        Dim a1 As Double
        Dim v As Boolean
        ' v stays True only if every arc centre in the range coincides with the first one and no
        ' two plain points are adjacent.
        v = True
        pf = -1
        For s = si To ei
            ''# 線分は未対応
            If RinTbl(1, s) > 0 Then		''# 輪郭始点
                If pf < 0 Then pf = s
                ' A second arc whose centre differs from the first one by more than 0.0001 in X or
                ' Y means the range is not a single circle.
                If Math.Abs(RinTbl(2, pf) - RinTbl(2, s)) > 0.0001 Or Math.Abs(RinTbl(3, pf) - RinTbl(3, s)) > 0.0001 Then
                    v = False
                    Exit For
                End If
            ElseIf RinTbl(1, s) < 0 Then	''# 終端
                ' A negative kind is the full-circle marker that SurfaceCnv kind 4 sets on the
                ' arc-centre row, so pf moves there and its centre is used.
                pf = s
                Exit For
            Else					''# 輪郭
                ''# 前点が輪郭始点の場合違う
                If s > si Then
                    ' Two plain points in a row form a straight segment, which a circle record
                    ' cannot hold.
                    If RinTbl(1, s - 1) = 0 Then
                        v = False
                        Exit For
                    End If
                End If
            End If
        Next s
        ''# 単純円なら
        If v = True Then
            Call CapReg(1, 2)
            If RinKind = 1 Then
                Call CapReg(1, 0)
            Else
                Call CapReg(0, 0)
            End If
            ' Diameter is twice the distance from the centre to the first point; for example,
            ' start (10,0) and centre (0,0) give 20.
            Call CapReg(Math.Sqrt((RinTbl(2, pf) - RinTbl(2, si)) * (RinTbl(2, pf) - RinTbl(2, si)) + (RinTbl(3, pf) - RinTbl(3, si)) * (RinTbl(3, pf) - RinTbl(3, si))) * 2, 0)
            Call CapReg(RinTbl(2, pf), 0)
            Call CapReg(RinTbl(3, pf), 0)
            Call CapReg(0, 1)
            Exit Sub
        End If

        ''# 輪郭が直線の場合
        ii = 0
        ' db holds the polygon vertices and grows by 100 columns whenever i reaches the capacity
        ' j; i starts at 0 as a fresh Integer.
        j = 100
        Dim db(,) As Double
        ReDim db(1, j)
        For s = si To ei
            If RinTbl(1, s) > 0 Then
                ' a1 is the chord between the arc's start point (previous row) and end point (next
                ' row).
                a1 = Math.Sqrt((RinTbl(2, s - 1) - RinTbl(2, s + 1)) * (RinTbl(2, s - 1) - RinTbl(2, s + 1)) +
                                (RinTbl(3, s - 1) - RinTbl(3, s + 1)) * (RinTbl(3, s - 1) - RinTbl(3, s + 1)))
                Dim aa As Double
                ' aa is the radius, taken from the centre to the end point.
                aa = Math.Sqrt((RinTbl(2, s) - RinTbl(2, s + 1)) * (RinTbl(2, s) - RinTbl(2, s + 1)) +
                                (RinTbl(3, s) - RinTbl(3, s + 1)) * (RinTbl(3, s) - RinTbl(3, s + 1)))
                Dim si1, ei1, da As Double
                ' si1 and ei1 are used as start and end angles in radians, since they feed Cos/Sin
                ' and wrap by 2π below.
                si1 = Declare_Nclstd.PSCangle(RinTbl(2, s), RinTbl(3, s), RinTbl(2, s - 1), RinTbl(3, s - 1))
                ei1 = Declare_Nclstd.PSCangle(RinTbl(2, s), RinTbl(3, s), RinTbl(2, s + 1), RinTbl(3, s + 1))
                If RinTbl(1, s) = 1 Then da = ei1 - si1
                If RinTbl(1, s) = 2 Then da = si1 - ei1
                ' Kind 1 sweeps from the start angle to the end angle and kind 2 the other way; a
                ' negative sweep is wrapped into 0..2π.
                If da < 0 Then da += 6.28318530717958
                ' Arcs with a radius of 0.01 or less, or a chord of at most a twentieth of the
                ' radius, get no interior points. A full circle has a zero chord, so it gets none
                ' either.
                If aa > 0.01 And (a1 > aa / 20) Then
                    a1 *= da
                    ' Example: radius 10, chord 10, sweep about 1.047 gives a1 ≈ 10.47, so pf =
                    ' 10.47·20/10 ≈ 20.9, rounded to 21 steps.
                    pf = a1 * 20 / aa
                    da /= pf

                    ' Only the pf−1 interior points are added, because the arc's end point is the
                    ' next plain row and is copied on the next pass.
                    For ii = 1 To pf - 1
                        If RinTbl(1, s) = 1 Then
                            db(0, i) = Math.Cos(si1 + da * ii) * aa + RinTbl(2, s)
                            db(1, i) = Math.Sin(si1 + da * ii) * aa + RinTbl(3, s)
                        Else
                            db(0, i) = Math.Cos(si1 - da * ii) * aa + RinTbl(2, s)
                            db(1, i) = Math.Sin(si1 - da * ii) * aa + RinTbl(3, s)
                        End If
                        i += 1
                        If i >= j Then
                            j = j + 100
                            ReDim Preserve db(1, j)
                        End If
                    Next ii
                End If
            Else
                ' Plain points, including arc start and end points, are copied as vertices.
                db(0, i) = RinTbl(2, s)
                db(1, i) = RinTbl(3, s)
                i = i + 1
                If i >= j Then
                    j = j + 100
                    ReDim Preserve db(1, j)
                End If
            End If
        Next s

        ii = ei - si
        pf = 0
        ' Polygon record: type 4, the RinKind flag, i−1, then i X/Y pairs and a closing 0.
        Call CapReg(4, 2)
        If RinKind = 1 Then
            Call CapReg(1, 0)
        Else
            Call CapReg(0, 0)
        End If
        Call CapReg(i - 1, 0)
        For s = 0 To i - 1
            Call CapReg(db(0, s), 0)
            Call CapReg(db(1, s), 0)
        Next
        Call CapReg(0, 0)
        Call CapReg(0, 1)
        Erase db
        Exit Sub

' Any runtime error resumes at the following statement, so the routine carries on instead of
' aborting.
ERR_:
        Resume Next
    End Sub

    ''' <summary>
    ''' Splits the table into groups and writes each one with SymbolSPut. A new group starts only
    ''' when the ID exceeds every ID seen so far, so hole rows (negative IDs) stay with the outer
    ''' contour before them.
    ''' </summary>
    Private Sub SymbolPut()
        If RinCnt <= 0 Then Exit Sub
        Dim fid As Integer
        Dim i, si As Integer
        fid = -1
        si = 0
        For i = 0 To RinCnt - 1
            ' Example: IDs 1,1,1,−1,−1,2,2 give groups 0..4 and 5..6.
            If RinTbl(0, i) > fid Then
                If i - si > 0 Then Call SymbolSPut(si, i - 1, 0)
                fid = RinTbl(0, i)
                si = i
            End If
        Next i
        ' The last group is written after the loop with flag 1; earlier groups pass 0.
        If i - si > 0 Then Call SymbolSPut(si, RinCnt - 1, 1)
    End Sub

    ''' <summary>
    ''' Builds RinTbl for surfaces and holes, one step per call. Only kind Mod 6 picks the branch,
    ''' so 5 and 11 both reach the plot branch, and kind itself then decides the output. flg carries
    ''' the contour type in and, for some plot kinds, a result out.
    ''' </summary>
    Private Sub SurfaceCnv(ByVal kind As Integer, ByRef flg As Short, Optional ByVal x As Double = 0, Optional ByVal y As Double = 0, Optional ByVal Lno As Integer = 0, Optional ByRef EP As Single = 0, Optional ByRef CNT As Short = 0)
        On Error GoTo ERR_
        ''#   KIND    0=ID START / 1=CONTOUR(X,Y) / 2=LINE(X,Y) / 3=ARC(X,Y) /4=ID END /5=PLOT

        Dim i, ni As Integer
        Select Case (kind Mod 6)
            Case 0
                RinKind = flg
                RinMax = 50
                RinCnt = 0
                ' Start of a new shape: reset the table, the contour-start index RinIdx, and the
                ' outer (RinID, counting up) and hole (RinHID, counting down) ID counters.
                ReDim RinTbl(3, RinMax)
                RinIdxCnt = 0
                RinIdxMax = 100
                ReDim RinIdx(RinIdxMax)
                RinID = 0
                RinHID = 0
            Case 1
                If RinCnt >= RinMax Then
                    RinMax = RinMax + 50
                    ReDim Preserve RinTbl(3, RinMax)
                End If
                ' flg 0 starts an outer contour with a positive ID; any other value starts a hole
                ' with a negative ID.
                If flg = 0 Then
                    RinID = RinID + 1
                    RinTbl(0, RinCnt) = RinID
                Else
                    RinHID = RinHID - 1
                    RinTbl(0, RinCnt) = RinHID
                End If
                RinTbl(1, RinCnt) = 0
                RinTbl(2, RinCnt) = x
                RinTbl(3, RinCnt) = y
                If RinIdxMax <= RinIdxCnt Then
                    RinIdxMax = RinIdxMax + 100
                    ReDim Preserve RinIdx(RinIdxMax)
                End If
                ' RinIdx records the row where each contour begins, which the plot step uses for
                ' regrouping.
                RinIdx(RinIdxCnt) = RinCnt
                RinCnt = RinCnt + 1
                RinIdxCnt = RinIdxCnt + 1
            Case 2
                ' A line point is skipped when it repeats the previous plain point of the current
                ' contour or hole within 0.001 in both axes; otherwise it takes the previous row's
                ' ID.
                If (RinTbl(0, RinCnt - 1) <> RinID And RinTbl(0, RinCnt - 1) <> RinHID) Or _
                    (RinTbl(1, RinCnt - 1) <> 0) Or _
                    (Math.Abs(RinTbl(2, RinCnt - 1) - x) > 0.001) Or _
                    (Math.Abs(RinTbl(3, RinCnt - 1) - y) > 0.001) Then
                    If RinCnt >= RinMax Then
                        RinMax = RinMax + 50
                        ReDim Preserve RinTbl(3, RinMax)
                    End If
                    RinTbl(0, RinCnt) = RinTbl(0, RinCnt - 1)
                    RinTbl(1, RinCnt) = 0
                    RinTbl(2, RinCnt) = x
                    RinTbl(3, RinCnt) = y
                    RinCnt = RinCnt + 1
                End If
            Case 3
                If RinCnt >= RinMax Then
                    RinMax = RinMax + 50
                    ReDim Preserve RinTbl(3, RinMax)
                End If
                ' Arc centres inherit the previous row's ID; flg 0 is stored as kind 1 and any
                ' other value as kind 2, which SymbolSPut reads as the two sweep directions.
                RinTbl(0, RinCnt) = RinTbl(0, RinCnt - 1)
                If flg = 0 Then
                    RinTbl(1, RinCnt) = 1
                Else
                    RinTbl(1, RinCnt) = 2
                End If
                RinTbl(2, RinCnt) = x
                RinTbl(3, RinCnt) = y
                RinCnt = RinCnt + 1
            Case 4
                ' Scans back to the row just before the current contour; i = −1 covers a contour
                ' that starts at row 0.
                For i = RinCnt - 1 To -1 Step -1
                    If i < 0 OrElse RinTbl(0, i) >= 0 Then
                        If i < 0 OrElse RinTbl(0, i) <> RinTbl(0, RinCnt - 1) Then
                            If (RinCnt - i - 1) = 3 AndAlso ((Math.Abs(RinTbl(2, RinCnt - 3) - RinTbl(2, RinCnt - 1)) < 0.001) And _
                                        (Math.Abs(RinTbl(3, RinCnt - 3) - RinTbl(3, RinCnt - 1)) < 0.001) And _
                                        (RinTbl(1, RinCnt - 2) = 1 Or RinTbl(1, RinCnt - 2) = 2)) Then
                                ' Example: start (10,0), centre (0,0) kind 1, end (10,0) gives
                                ' exactly three rows with matching ends, so the centre is marked
                                ' −999 as a full circle.
                                RinTbl(1, RinCnt - 2) = -999
                                Exit For
                            End If
                        End If
                    Else
                        '' HOLE
                        If RinTbl(0, i) <> RinTbl(0, RinCnt - 1) Then
                            If (RinCnt - i - 1) = 3 AndAlso ((Math.Abs(RinTbl(2, RinCnt - 3) - RinTbl(2, RinCnt - 1)) < 0.001) And _
                                        (Math.Abs(RinTbl(3, RinCnt - 3) - RinTbl(3, RinCnt - 1)) < 0.001) And _
                                        (RinTbl(1, RinCnt - 2) = 1 Or RinTbl(1, RinCnt - 2) = 2)) Then
                                RinTbl(1, RinCnt - 2) = -999
                                Exit For
                            End If
                        End If
                    End If
                Next i
            Case Else
                Dim ii, j, k, mm, io As Integer
                Dim idb(,), idl(,) As Double
                Dim idr(,) As Integer
                Dim fg As Boolean
                fg = False
                ' Holes are regrouped only when there are more than two contours and at least one
                ' hole exists.
                If RinIdxCnt > 2 And RinHID < 0 Then
                    j = 0
                    ReDim idl(2, 1)
                    For i = 0 To RinIdxCnt - 1
                        If RinTbl(0, RinIdx(i)) > 0 Then
                            ' For each outer contour, idb stores its contour index and the
                            ' bounding box of its plain points (min X, min Y, max X, max Y).
                            ReDim Preserve idb(4, k) '5,k
                            idb(1, k) = 999999
                            idb(2, k) = 999999
                            idb(3, k) = -999999
                            idb(4, k) = -999999
                            If i < RinIdxCnt - 1 Then
                                ni = RinIdx(i + 1)
                            Else
                                ni = RinCnt
                            End If
                            For ii = RinIdx(i) To ni - 1
                                If RinTbl(1, ii) = 0 Then
                                    idb(0, k) = i
                                    If idb(1, k) > RinTbl(2, ii) Then idb(1, k) = RinTbl(2, ii)
                                    If idb(2, k) > RinTbl(3, ii) Then idb(2, k) = RinTbl(3, ii)
                                    If idb(3, k) < RinTbl(2, ii) Then idb(3, k) = RinTbl(2, ii)
                                    If idb(4, k) < RinTbl(3, ii) Then idb(4, k) = RinTbl(3, ii)
                                End If
                            Next ii
                            k = k + 1
                        Else        '# HOLE
                            ' For each hole, idl stores its contour index and its first point.
                            ReDim Preserve idl(2, j)    '3,j
                            idl(0, j) = i
                            idl(1, j) = RinTbl(2, RinIdx(i))
                            idl(2, j) = RinTbl(3, RinIdx(i))
                            j = j + 1
                        End If
                    Next i
                    ' Reordering needs at least two outer contours; with one, rows stay in input
                    ' order.
                    If k > 1 Then
                        ReDim idr(1, k + j)
                        ni = 0
                        For i = 0 To k - 1
                            idr(0, ni) = 0
                            idr(1, ni) = idb(0, i)
                            ni = ni + 1
                            mm = 1
                            For ii = 0 To j - 1
                                ' A hole goes after every outer contour whose box strictly
                                ' contains the hole's first point.
                                If (idb(1, i) < idl(1, ii)) And _
                                    (idb(2, i) < idl(2, ii)) And _
                                    (idb(3, i) > idl(1, ii)) And _
                                    (idb(4, i) > idl(2, ii)) Then
                                    idr(0, ni) = mm
                                    idr(1, ni) = idl(0, ii)
                                    ni = ni + 1
                                    mm = mm + 1
                                End If
                            Next ii
                        Next i
                        Dim db1(,) As Double
                        ' The rows are copied first because RinTbl is rewritten in place in the
                        ' new order.
                        ReDim db1(3, RinCnt - 1)
                        For i = 0 To RinCnt - 1
                            For ii = 0 To 3
                                db1(ii, i) = RinTbl(ii, i)
                            Next ii
                        Next i
                        io = 0
                        For i = 0 To ni - 1
                            If idr(1, i) = RinIdxCnt - 1 Then
                                mm = RinCnt
                            Else
                                mm = RinIdx(idr(1, i) + 1)
                            End If
                            ' Every row of a copied contour takes the ID of that contour's first
                            ' row, keeping the group together for SymbolPut.
                            For ii = RinIdx(idr(1, i)) To mm - 1
                                For j = 0 To 3
                                    RinTbl(j, io) = db1(j, ii)
                                Next j
                                RinTbl(0, io) = db1(0, RinIdx(idr(1, i)))
                                io = io + 1
                            Next ii
                        Next i
                    End If
                End If

                ' Kind 5 hands the table to SurfacePut and 11 to SymbolPut; any other kind
                ' reaching here stores SymbolCtm's result in flg.
                If kind = 5 Then		''plot
                    SurfacePut(Lno, EP, CNT)
                Else
                    If kind = 11 Then		''# SYMBOL ( PLOT ONLY )
                        Call SymbolPut()
                    Else
                        flg = SymbolCtm()
                    End If
                End If

                ' The table is released after output, so a new kind 0 call is needed before
                ' further points.
                Erase RinTbl
        End Select

' Errors jump here and end the call, skipping the remaining steps and the Erase.
ERR_:

    End Sub

    ''' <summary>
    ''' Always returns 10.
    ''' </summary>
    Private Function SymbolCtm() As Short
        Dim la(5) As Single
        Return 10
    End Function

    ''' <summary>
    ''' Same step protocol as SurfaceCnv for package outlines, with one rising ID and no holes; flg
    ''' selects the contour kind and arc direction. Outlines are written in batches by
    ''' PkgOutlinePut.
    ''' </summary>
    Private Sub PkgOutlineCnv(ByVal kind As Integer, ByRef flg As Byte, Optional ByVal x As Double = 0, Optional ByVal y As Double = 0, Optional ByVal Lno As Integer = 0, Optional ByRef CNT As Integer = 0, Optional ByRef MAX As Integer = 0)

        On Error GoTo ERR_
        ''#   KIND    0=ID START / 1=CONTOUR(X,Y) / 2=LINE(X,Y) / 3=ARC(X,Y) /4=ID END /5=PLOT

        Dim i As Integer
        Select Case (kind Mod 6)
            Case 0
                RinKind = flg						'' hed_flg
                RinMax = 50
                RinCnt = 0
                ReDim RinTbl(3, RinMax)
                RinID = 0
            Case 1
                ' A contour start with flg 0, once earlier contours exist, first writes the
                ' collected rows through PkgOutlinePut and empties the table; nonzero flg keeps
                ' adding to the same batch.
                If RinID > 0 And flg = 0 Then
                    Call PkgOutlinePut(Lno, CNT, MAX)
                    RinCnt = 0
                    RinID = 0
                End If
                If RinCnt >= RinMax Then
                    RinMax = RinMax + 50
                    ReDim Preserve RinTbl(3, RinMax)
                End If
                RinTbl(0, RinCnt) = RinID
                RinTbl(1, RinCnt) = 0
                RinTbl(2, RinCnt) = x
                RinTbl(3, RinCnt) = y
                RinCnt = RinCnt + 1
            Case 2
                ' A line point is dropped only if it repeats the previous plain point of the same
                ' ID within 0.001 in both axes.
                If RinCnt <= 0 OrElse Not (RinTbl(0, RinCnt - 1) = RinID And RinTbl(1, RinCnt - 1) = 0 AndAlso
                        (Math.Abs(RinTbl(2, RinCnt - 1) - x) < 0.001 And Math.Abs(RinTbl(3, RinCnt - 1) - y) < 0.001)) Then
                    If RinCnt >= RinMax Then
                        RinMax = RinMax + 50
                        ReDim Preserve RinTbl(3, RinMax)
                    End If
                    RinTbl(0, RinCnt) = RinID
                    RinTbl(1, RinCnt) = 0
                    RinTbl(2, RinCnt) = x
                    RinTbl(3, RinCnt) = y
                    RinCnt = RinCnt + 1
                End If
            Case 3
                If RinCnt >= RinMax Then
                    RinMax = RinMax + 50
                    ReDim Preserve RinTbl(3, RinMax)
                End If
                RinTbl(0, RinCnt) = RinID
                If flg = 0 Then
                    RinTbl(1, RinCnt) = 1
                Else
                    RinTbl(1, RinCnt) = 2
                End If
                RinTbl(2, RinCnt) = x
                RinTbl(3, RinCnt) = y
                RinCnt = RinCnt + 1
            Case 4
                ' A contour of exactly three rows whose middle is an arc centre gets its middle
                ' marked −1; unlike SurfaceCnv, no check that the ends meet is made.
                For i = RinCnt - 1 To 0 Step -1
                    If RinTbl(0, i) <> RinID Then
                        If (RinCnt - i - 1) = 3 AndAlso (RinTbl(1, RinCnt - 2) = 1 Or RinTbl(1, RinCnt - 2) = 2) Then
                            RinTbl(1, RinCnt - 2) = -1
                            Exit For
                        End If
                    End If
                Next i
                ' Every contour end advances RinID, so the next contour's rows carry a new ID.
                RinID = RinID + 1
            Case Else
                ' Only kind 5 (not 11) writes the remaining rows before the table is erased.
                If kind = 5 Then
                    Call PkgOutlinePut(Lno, CNT, MAX)
                End If    '' plot
                Erase RinTbl
        End Select

ERR_:

    End Sub
#End Region 'Plot作成

End Class
