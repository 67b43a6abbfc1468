' Converts the shared point table RinTbl (RinCnt rows) into TFDT records appended to
' ActiveBoardFile.Bfdt. In that table, row 0 holds a group id and row 1 a point kind: 0 is a plain
' vertex, a positive value marks an arc centre, and 1 selects the clockwise branch. Rows 2 and 3
' hold X and Y. PkgOutlinePut and SurfacePut cut the table into runs of rows by group id and hand
' each run to a per-run writer. PkgOutlineSPut writes either one circle record or a chain of line
' and arc records, splitting arcs wider than SANG into pieces. CNT and MAX pass ByRef through
' every call as the next free record index and the current capacity, while module-level EPS holds
' the index of the outline's first record so that record gets RID 2.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage
Imports Common.Declare_Nclstd
Imports Common.TFDATA_MODULE


Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form
    '-------------------------------------------------------------------
    ' Input Area
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------
    ' Define 
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------
    ' Function Name : PkgOutlineSPut
    ' 機  能: パッケージ <- パッケージ外形線
    ' Argument Explanation : Lno IN : Board File No 
    '                        CNT IN : Board File Index
    '
    ' Function Value : None
    ' Create Data 05/xx/xx
    '-------------------------------------------------------------------
    Private Sub PkgOutlineSPut(ByVal Lno As Integer, ByRef CNT As Integer, _
                               ByRef MAX As Integer, ByVal si As Integer, _
                               ByVal ei As Integer, ByVal flg As Integer, _
                               Optional ByVal eflg As Boolean = False)
        ' chg first means the run is one circle, and later means an arc's end angle has been
        ' reached. f is the seam flag used while splitting an arc into pieces.
        Dim chg As Boolean
        Dim f As Boolean
        ' ss is the arc radius in DLN units. sp is the row before ix, taken cyclically within the
        ' run.
        Dim ss As Integer, sp As Integer
        Dim dl As Double
        ' E is the row before sp, and s is the centre row found by the first pass. S1 and i
        ' receive the point that PSCarcthp returns, in DLN units.
        Dim E As Integer, i As Integer, s As Integer, S1 As Integer
        ' ss1 and cs are the arc's start and end angles. ss2, ss3 and ss4 are the angle and point
        ' where the current piece starts.
        Dim ss1 As Double, ss2 As Double, ss3 As Double, ss4 As Double, cs As Double
        ' P1, p2 and p3 are the angle and point where the current piece ends.
        Dim P1 As Double, p2 As Double, p3 As Double
        Dim ix As Integer, ix1 As Integer

        ' Any runtime error jumps to Err_ and leaves the sub quietly. Records already stored, and
        ' the CNT and MAX already advanced, stay as they are.
        On Error GoTo Err_

        ' The first pass decides whether the run si..ei is a single circle. s becomes the first
        ' row with kind > 0, and chg stays True unless a later centre lies more than 0.001 from it
        ' in X or Y, or two consecutive rows both have kind 0 (a straight edge). A negative kind
        ' takes that row as s and stops the scan. Example: kinds 0,1,0,1 with equal centres keep
        ' chg True, while kinds 0,0,1 clear it at the second row.
        s = -1
        chg = True
        For ix = si To ei
            If RinTbl(1, ix) > 0 Then
                If s < 0 Then
                    s = ix
                    chg = True
                ElseIf (Math.Abs(RinTbl(2, s) - RinTbl(2, ix)) > 0.001) Or (Math.Abs(RinTbl(3, s) - RinTbl(3, ix)) > 0.001) Then
                    chg = False
                    Exit For
                End If
            ElseIf RinTbl(1, ix) < 0 Then
                s = ix
                Exit For
            ElseIf ix > si Then
                If RinTbl(1, (ix - 1)) = 0 Then
                    chg = False
                    Exit For
                End If
            End If
        Next
        ' In the single-shape case, one circle record is written, centred on row s, with radius
        ' R(2) equal to the distance from s to the run's first row si. For example, centre (0,0)
        ' and first point (3,4) give R(2) = 5.
        If chg = True Then
            'すべて単一形状
            TFDT.Initialize()
            TFDT.flg = 1
            TFDT.DCD = PkgDcd
            TFDT.GNO = 0
            TFDT.HZOK = 0
            TFDT.IID = 2
            TFDT.L = Lno
            TFDT.Lzok = 0
            TFDT.POJ = 1
            TFDT.psg = 0
            TFDT.SGN = 99

            ' typ 3 with RID 1 is used only when this run starts at row 0 and is also the final
            ' run, so the whole table is one circle. Otherwise eflg marks the record last (4) or
            ' middle (3).
            If si = 0 And eflg = True Then
                TFDT.typ = 3
                TFDT.RID = 1
            Else
                TFDT.typ = 1          '直線・円弧
                If eflg = True Then
                    TFDT.RID = 4          '最後
                Else
                    TFDT.RID = 3          '途中
                End If
            End If
            TFDT.POJ = 1

            ' WW1(0) is reset, loaded from TFDT with GETFIELD_TFDT, given the shape values, then
            ' handed back with PUTFIELD_TFDT before the record is stored. L(0) is 1 for this
            ' circle and 0 for every line and arc record below.
            WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
            WW1(0).L(0) = 1 '①
            WW1(0).R(0) = RinTbl(2, s)
            WW1(0).R(1) = RinTbl(3, s)
            WW1(0).R(2) = Math.Sqrt((RinTbl(2, s) - RinTbl(2, si)) _
                        * (RinTbl(2, s) - RinTbl(2, si)) + (RinTbl(3, s) _
                        - RinTbl(3, si)) * (RinTbl(3, s) - RinTbl(3, si)))
            WW1(0).L(1) = CInt(RinTbl(0, s))
            PUTFIELD_TFDT(TFDT, WW1(0))
            ' Capacity grows by 1000 only once CNT has passed MAX, so index MAX itself is written
            ' without growing. Every append below repeats this check, then SetAt, then the CNT
            ' increment.
            If CNT > MAX Then
                MAX = MAX + 1000
                ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
            End If
            ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
            CNT = CNT + 1
        Else
            '複合形状
            For ix = si To ei
                If ix = si Then
                    sp = ei
                    E = ei - 1
                Else
                    sp = ix - 1
                    If sp <> si Then
                        E = sp - 1
                    Else
                        E = ei
                    End If
                End If
                ' Two plain vertices form a straight edge from sp to ix. An edge is skipped when
                ' both its X and Y differences are within 0.0001, so repeated points add no
                ' record.
                If RinTbl(1, sp) = 0 And RinTbl(1, ix) = 0 Then
                    If (Math.Abs(RinTbl(2, sp) - RinTbl(2, ix)) > 0.0001) Or (Math.Abs(RinTbl(3, sp) - RinTbl(3, ix)) > 0.0001) Then
                        '分割されていないため
                        TFDT.Initialize()
                        TFDT.flg = 1
                        TFDT.DCD = PkgDcd
                        TFDT.GNO = 0
                        TFDT.HZOK = 0
                        TFDT.IID = 2
                        TFDT.L = Lno
                        TFDT.Lzok = 0
                        TFDT.POJ = RinKind
                        TFDT.psg = 0
                        TFDT.SGN = 99
                        ' RID 2 marks the record at the outline's first index EPS. With flg 0
                        ' every other edge gets 3; in a run sent with flg 1, the edge ending on ei
                        ' gets 4.
                        If flg = 0 Then
                            If CNT = EPS Then
                                TFDT.RID = 2
                            Else
                                TFDT.RID = 3          '途中
                            End If
                        Else
                            If CNT = EPS Then
                                TFDT.RID = 2
                            Else
                                If ix = ei Then
                                    TFDT.RID = 4          '最後
                                Else
                                    TFDT.RID = 3          '途中
                                End If
                            End If
                        End If
                        TFDT.typ = 1          '直線・円弧
                        TFDT.POJ = 1

                        WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
                        ' In a line record, R(0) and R(1) are the start, R(2) and R(3) the end,
                        ' and L(1) is the group id of ix.
                        WW1(0).L(0) = 0 '①
                        WW1(0).R(0) = RinTbl(2, sp)
                        WW1(0).R(1) = RinTbl(3, sp)
                        WW1(0).R(2) = RinTbl(2, ix)
                        WW1(0).R(3) = RinTbl(3, ix)
                        WW1(0).L(2) = 0
                        WW1(0).R(4) = 0.0#
                        WW1(0).L(1) = CInt(RinTbl(0, ix))
                        PUTFIELD_TFDT(TFDT, WW1(0))
                        If CNT > MAX Then
                            MAX = MAX + 1000
                            ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                        End If
                        ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                        CNT = CNT + 1
                    End If
                ElseIf RinTbl(1, sp) > 0 And RinTbl(1, ix) = 0 Then
                    '円弧の場合
                    ss = CInt(Math.Sqrt((RinTbl(2, sp) - RinTbl(2, ix)) * _
                                         (RinTbl(2, sp) - RinTbl(2, ix)) _
                                         + (RinTbl(3, sp) - RinTbl(3, ix)) _
                                         * (RinTbl(3, sp) - RinTbl(3, ix))) _
                                         * DLN)
                    ss1 = PSCangle(RinTbl(2, sp), RinTbl(3, sp), RinTbl(2, E), RinTbl(3, E))
                    cs = PSCangle(RinTbl(2, sp), RinTbl(3, sp), RinTbl(2, ix), RinTbl(3, ix))
                    ' dl is the sweep from ss1 to cs: increasing angle for kind 1, decreasing
                    ' otherwise, wrapped by 2π when negative. Example with kind 1, ss1 = 5.5 and
                    ' cs = 1.0: 1.0 - 5.5 = -4.5, and adding 2π gives about 1.78.
                    If RinTbl(1, sp) = 1 Then
                        '時計
                        dl = cs - ss1
                    Else
                        '反時計
                        dl = ss1 - cs
                    End If
                    If dl < 0 Then
                        dl = dl + 6.28318530717958
                    End If
                    ' A sweep wider than SANG is written as pieces. f starts False when cs lies
                    ' across the 0/2π seam from ss1, and turns True once a piece crosses the seam;
                    ' only then may a piece end be compared with cs.
                    If dl > SANG Then
                        '２分割以上
                        f = True
                        chg = False
                        If RinTbl(1, sp) = 1 Then
                            '時計
                            If cs < ss1 Then
                                f = False
                            End If
                        Else
                            '反時計
                            If cs > ss1 Then
                                f = False
                            End If
                        End If
                        ' At most three pieces are made. Each starts where the previous one ended
                        ' and ends SANG further on at angle P1, whose point p2, p3 lies on the
                        ' circle of radius ss/DLN around sp. The first piece is never tested
                        ' against cs because dl exceeds SANG.
                        For ix1 = 0 To 2
                            Select Case ix1
                                Case 0 '最初
                                    ss2 = ss1
                                    ' The first piece starts at the arc start point E.
                                    ss3 = RinTbl(2, E)
                                    ss4 = RinTbl(3, E)
                                    If RinTbl(1, sp) = 1 Then
                                        P1 = ss1 + SANG
                                        If P1 > 6.283185307179586 Then
                                            P1 = P1 - 6.283185307179586
                                            f = True
                                        End If
                                    Else
                                        P1 = ss1 - SANG
                                        If P1 < 0 Then
                                            P1 = P1 + 6.283185307179586
                                            f = True
                                        End If
                                    End If
                                    p2 = RinTbl(2, sp) + (ss * Math.Cos(P1) / DLN)
                                    p3 = RinTbl(3, sp) + (ss * Math.Sin(P1) / DLN)
                                Case Else
                                    ss2 = P1
                                    ss3 = p2
                                    ss4 = p3
                                    '2分割以降
                                    If RinTbl(1, sp) = 1 Then
                                        P1 = ss2 + SANG
                                        If P1 > 6.283185307179586 Then
                                            P1 = P1 - 6.283185307179586
                                            f = True
                                        End If
                                        ' A piece end at or past cs, or within 0.0017453 rad of
                                        ' it, counts as reached once f is set, and the piece is
                                        ' then snapped to cs. Example with SANG = 1.0, ss1 = 5.5,
                                        ' cs = 1.0: the first piece ends at 6.5 - 2π ≈ 0.22 and
                                        ' sets f; the second would end at 1.22 ≥ cs, so it is
                                        ' clamped to 1.0 and chg ends the loop.
                                        If P1 > cs Or Math.Abs(P1 - cs) < 0.0017453292519943296 Then
                                            If f Then
                                                P1 = cs
                                                chg = True
                                            End If
                                        End If
                                    Else
                                        P1 = ss2 - SANG
                                        If P1 < 0 Then
                                            P1 = P1 + 6.283185307179586
                                            f = True
                                        End If
                                        If P1 < cs Or Math.Abs(P1 - cs) < 0.0017453292519943296 Then
                                            If f Then
                                                P1 = cs
                                                chg = True
                                            End If
                                        End If
                                    End If
                                    p2 = RinTbl(2, sp) + (ss * Math.Cos(P1) / DLN)
                                    p3 = RinTbl(3, sp) + (ss * Math.Sin(P1) / DLN)
                                    ' The third piece always sets chg, so the loop stops after it.
                                    If ix1 = 2 Then
                                        chg = True
                                    End If
                            End Select
                            ' PSCarcthp gets the centre in DLN units, the piece's two angles
                            ' ordered by direction, and the radius ss, and returns a point in S1,
                            ' i. Two records follow: the first runs from the piece start to that
                            ' point with L(1) = 1 and the radius in R(6); the second runs from
                            ' that point to p2, p3 with L(1) = 0.
                            If RinTbl(1, sp) = 1 Then
                                PSCarcthp(CInt(RinTbl(2, sp) * DLN), CInt(RinTbl(3, sp) * DLN), ss2, P1, ss, S1, i)
                            Else
                                PSCarcthp(CInt(RinTbl(2, sp) * DLN), CInt(RinTbl(3, sp) * DLN), P1, ss2, ss, S1, i)
                            End If

                            TFDT.Initialize()
                            TFDT.flg = 1
                            TFDT.DCD = PkgDcd
                            TFDT.GNO = 0
                            TFDT.HZOK = 0
                            TFDT.IID = 2
                            TFDT.L = Lno
                            TFDT.Lzok = 0
                            TFDT.psg = 0
                            TFDT.SGN = 99
                            If CNT = EPS Then
                                TFDT.RID = 2
                            Else
                                TFDT.RID = 3          '途中
                            End If
                            TFDT.typ = 1          '直線・円弧
                            TFDT.POJ = 1

                            WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
                            WW1(0).L(0) = 0     '①
                            WW1(0).R(0) = ss3   '②
                            WW1(0).R(1) = ss4
                            WW1(0).R(2) = S1 / DLN '③
                            WW1(0).R(3) = i / DLN
                            WW1(0).L(1) = 1        'CW
                            WW1(0).R(6) = ss / DLN
                            PUTFIELD_TFDT(TFDT, WW1(0))
                            If CNT > MAX Then
                                MAX = MAX + 1000
                                ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                            End If
                            ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                            CNT = CNT + 1
                            TFDT.Initialize()
                            TFDT.flg = 1
                            TFDT.DCD = PkgDcd
                            TFDT.GNO = 0
                            TFDT.HZOK = 0
                            TFDT.IID = 2
                            TFDT.L = Lno
                            TFDT.Lzok = 0
                            TFDT.psg = 0
                            TFDT.SGN = 99
                            TFDT.RID = 3          '途中
                            ' Only the closing piece of an arc ending on ei is marked RID 4, and
                            ' this test does not look at flg.
                            If chg = True And ix = ei Then
                                TFDT.RID = 4          '最後
                            End If
                            TFDT.typ = 1          '直線・円弧
                            TFDT.POJ = 1

                            WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
                            WW1(0).L(0) = 0       '①
                            WW1(0).R(0) = S1 / DLN    '②
                            WW1(0).R(1) = i / DLN
                            WW1(0).R(2) = p2    '③
                            WW1(0).R(3) = p3
                            WW1(0).L(1) = 0
                            WW1(0).R(6) = 0.0#
                            PUTFIELD_TFDT(TFDT, WW1(0))
                            If CNT > MAX Then
                                MAX = MAX + 1000
                                ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                            End If
                            ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                            CNT = CNT + 1
                            If True = chg Then
                                Exit For
                            End If
                        Next
                    Else
                        '１円弧で処理
                        If RinTbl(1, sp) = 1 Then
                            PSCarcthp(CInt(RinTbl(2, sp) * DLN), CInt(RinTbl(3, sp) * DLN), ss1, cs, ss, S1, i)
                        Else
                            PSCarcthp(CInt(RinTbl(2, sp) * DLN), CInt(RinTbl(3, sp) * DLN), cs, ss1, ss, S1, i)
                        End If
                        TFDT.Initialize()
                        TFDT.flg = 1
                        TFDT.DCD = PkgDcd
                        TFDT.GNO = 0
                        TFDT.HZOK = 0
                        TFDT.IID = 2
                        TFDT.L = Lno
                        TFDT.Lzok = 0
                        TFDT.psg = 0
                        TFDT.SGN = 99
                        If CNT = EPS Then
                            TFDT.RID = 2
                        Else
                            TFDT.RID = 3          '途中
                        End If
                        TFDT.typ = 1          '直線・円弧
                        TFDT.POJ = 1

                        WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
                        WW1(0).L(0) = 0 '①
                        WW1(0).R(0) = RinTbl(2, E) '②
                        WW1(0).R(1) = RinTbl(3, E)
                        WW1(0).R(2) = S1 / DLN '③
                        WW1(0).R(3) = i / DLN
                        WW1(0).L(1) = 1        'CW
                        WW1(0).R(6) = ss / DLN
                        PUTFIELD_TFDT(TFDT, WW1(0))
                        If CNT > MAX Then
                            MAX = MAX + 1000
                            ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                        End If
                        ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                        CNT = CNT + 1
                        ' If the PSCarcthp point misses vertex ix by more than 0.001 in X or Y, a
                        ' second record joins it to ix. That record is marked last when flg is set
                        ' and ix is ei. flg And (ix = ei) is a bitwise And of the Integer with
                        ' True (-1), so it holds for flg = 1 and fails for flg = 0.
                        If (Math.Abs(S1 / DLN - RinTbl(2, ix)) > 0.001) Or (Math.Abs(i / DLN - RinTbl(3, ix)) > 0.001) Then
                            '分割されていないため
                            TFDT.Initialize()
                            TFDT.flg = 1
                            TFDT.DCD = PkgDcd
                            TFDT.GNO = 0
                            TFDT.HZOK = 0
                            TFDT.IID = 2
                            TFDT.L = Lno
                            TFDT.Lzok = 0
                            TFDT.psg = 0
                            TFDT.SGN = 99
                            If flg And (ix = ei) Then
                                TFDT.RID = 4          '最後
                            Else
                                TFDT.RID = 3          '途中
                            End If
                            TFDT.typ = 1          '直線・円弧
                            TFDT.POJ = 1

                            WW1(0).Initialize() : GETFIELD_TFDT(TFDT, WW1(0))
                            WW1(0).L(0) = 0 '①
                            WW1(0).R(0) = S1 / DLN '②
                            WW1(0).R(1) = i / DLN
                            WW1(0).R(2) = RinTbl(2, ix)
                            WW1(0).R(3) = RinTbl(3, ix)
                            WW1(0).L(1) = 0
                            WW1(0).R(6) = 0.0#
                            PUTFIELD_TFDT(TFDT, WW1(0))
                            If CNT > MAX Then
                                MAX = MAX + 1000
                                ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                            End If
                            ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                            CNT = CNT + 1
                        ElseIf (TFDT.RID = 3) And (flg And (ix = ei)) Then
                            TFDT.RID = 4          '最後
                            CNT = CNT - 1
                            If CNT > MAX Then
                                MAX = MAX + 1000
                                ActiveBoardFile.Bfdt.ReDimDatas(True, MAX)
                            End If
                            ActiveBoardFile.Bfdt.SetAt(CNT, TFDT)
                            CNT = CNT + 1
                        End If
                    End If
                End If
            Next
        End If
        ' Exit Sub keeps the normal path from falling into Err_.
        Exit Sub

Err_:
    End Sub
    '-------------------------------------------------------------------
    ' Function Name : SurfacePut
    ' 機  能: パッケージ <- サーフェース
    ' Argument Explanation : Lno IN : Board File No 
    '                        EP  IN : SurfacePointStart
    '                        CNT IN : Board File Index
    '
    ' Function Value : None
    ' Create Data 05/xx/xx
    '-------------------------------------------------------------------
    Private Sub SurfacePut(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Short)

        Dim EN As Integer
        Dim s As Integer
        Dim BUF As Integer

        ' Nothing is written when the table is empty, Lno is below 1, or EP is negative.
        If RinCnt <= 0 Or Lno < 1 Or EP < 0 Then
            Exit Sub                                ' No Data then return
        End If
        ' A new run starts whenever row 0 differs from the previous id, which starts at 0, so a
        ' leading run with id 0 needs no boundary. EPS is loaded from EP here.
        EN = 0
        EPS = EP
        BUF = 0
        For s = 0 To RinCnt - 1
            If RinTbl(0, s) <> BUF Then
                If (s - EN) > 0 Then    ' i when Last Point
                    ' A run goes to SurfaceSPut with flg 1 and eflg True only when the row after
                    ' the boundary row s exists and has a positive id; EPS is then reloaded from
                    ' EP after the call. Otherwise the run goes with flg 0 and eflg False.
                    If s + 1 < RinCnt AndAlso RinTbl(0, (s + 1)) > 0 Then '2012.4.3
                        SurfaceSPut(Lno, EP, CNT, EN, s - 1, 1, True) '2012.4.3
                        EPS = EP
                    Else
                        SurfaceSPut(Lno, EP, CNT, EN, s - 1, 0, False) '2012.4.3
                    End If
                End If
                BUF = RinTbl(0, s)
                EN = s
            End If
        Next s
        ' After Next, s equals RinCnt and EN is at most RinCnt - 1, so the final run is always
        ' flushed here as the last one.
        If (s - EN) > 0 Then    ' i when Last Point
            SurfaceSPut(Lno, EP, CNT, EN, RinCnt - 1, 1, True) '2012.4.3
        End If
    End Sub
    '-------------------------------------------------------------------
    ' Function Name : PkgOutlinePut
    ' 機  能: パッケージ <- パッケージ外形線
    ' Argument Explanation : Lno IN : Board File No 
    '                        CNT IN : Board File Index
    '
    ' Function Value : None
    ' Create Data 05/xx/xx
    '-------------------------------------------------------------------
    Private Sub PkgOutlinePut(ByVal Lno As Integer, ByRef CNT As Integer, ByRef MAX As Integer)

        Dim EN As Integer
        Dim s As Integer
        Dim BUF As Integer

        ' Nothing is written for an empty table, an Lno below 1, or a negative CNT.
        If RinCnt <= 0 Or Lno < 1 Or CNT < 0 Then Exit Sub
        EN = 0
        ' EPS keeps the index of the outline's first record so PkgOutlineSPut can give that record
        ' RID 2.
        EPS = CNT
        ' Because BUF starts at -1, row 0 opens the first run. A new run starts only when the id
        ' rises above the current run's id; a row whose id is equal or lower stays in the current
        ' run. Example ids 1,1,2,2,1 give runs at rows 0-1 and rows 2-4.
        BUF = -1
        For s = 0 To RinCnt - 1
            If RinTbl(0, s) > BUF Then
                If (s - EN) > 0 Then    ' i when Last Point
                    ' Runs flushed inside the loop get flg 0 and eflg False. Only the final run,
                    ' sent after the loop, gets flg 1 and eflg True.
                    PkgOutlineSPut(Lno, CNT, MAX, EN, (s - 1), 0)
                End If
                BUF = RinTbl(0, s)
                EN = s
            End If
        Next s
        ' s is RinCnt after the loop, so the final run is always flushed.
        If (s - EN) > 0 Then    ' i when Last Point
            PkgOutlineSPut(Lno, CNT, MAX, EN, (RinCnt - 1), 1, True)
        End If
    End Sub

    '-------------------------------------------------------------------
End Class
