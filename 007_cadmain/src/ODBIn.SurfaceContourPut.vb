' Turns one closed contour of a surface material, held in RinTbl as straight vertices and arc
' centres, into machining-path records. SurfaceSPut first checks whether the contour is a single
' circle. If it is, it writes one circle record whose radius is reduced by RinW. Otherwise it
' builds line and arc segments in RinTbl1, offsets them by RinW through PSCplygof, rebuilds them
' with ConstRLine, and writes each segment through PUTFIELD_TFDT and TFDT_set, closing the path
' back to its first point. Coordinates are multiplied by DLN for the PSC routines and divided by
' DLN when written, and the shared counter eo is stamped into every record.
Option Strict Off
Option Explicit On
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class ODBIn
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept across calls: reset to 0 when the first point's column 0 is positive, otherwise
    ''' incremented, and written into L(1) of each record as the threshold.
    ''' </summary>
    Dim eo As Short

    '
    '面素材展開
    '
    Private Sub SurfaceSPut(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Integer, ByVal si As Integer, ByVal ei As Integer, ByVal flg As Integer, Optional ByVal eflg As Boolean = False)
        ' si..ei index one contour in RinTbl. Column 1 is 0 for a straight vertex, positive for an
        ' arc centre and negative to stop the scan. Columns 2 and 3 hold X and Y.
        Dim Angle0 As Double, Angle1 As Double
        Dim i As Integer, s As Integer
        Dim buf As Double
        Dim rc As Short
        Dim old_X As Double, old_Y As Double
        Dim sx As Double, sy As Double
        Dim PL As Integer, LL As Integer
        Dim MAXP As Double

        ' Any runtime error jumps to ER and leaves the method, keeping only the records already
        ' written.
        On Error GoTo ER

        '連続加工
        Dim c_flg As Boolean
        c_flg = True

        PL = -1
        If RinTbl(0, si) > 0 Then
            eo = 0
        Else
            eo += 1
        End If

        ' c_flg stays True only while every arc centre matches the first one within 0.001 and no
        ' two straight vertices are adjacent, meaning the contour is one full circle.
        For i = si To ei
            If (RinTbl(1, i) > 0) Then
                If (PL < 0) Then
                    PL = i
                Else
                    If (System.Math.Abs(RinTbl(2, PL) - RinTbl(2, i)) > 0.001 Or System.Math.Abs(RinTbl(3, PL) - RinTbl(3, i)) > 0.001) Then
                        c_flg = False
                        Exit For
                    End If
                End If

            ElseIf (RinTbl(1, i) < 0) Then
                PL = i
                Exit For
            Else
                ' Two straight vertices in a row form a straight edge, so the contour cannot be a
                ' pure circle.
                If i > si Then
                    If (RinTbl(1, i - 1) = 0) Then
                        c_flg = False
                        Exit For
                    End If
                End If
            End If
        Next i

        If c_flg = True Then '連続加工
            '最終工程情報作成
            TFDT.Initialize()
            TFDT.flg = 1
            TFDT.DCD = RinCode
            TFDT.GNO = 0
            TFDT.HZOK = 0
            TFDT.IID = 2
            TFDT.L = Lno
            TFDT.Lzok = 0
            TFDT.POJ = RinKind
            TFDT.psg = 0
            TFDT.SGN = 99


            'スタート点か？
            If si = 0 And eflg = True Then
                TFDT.typ = 10
                TFDT.RID = 1
            Else
                TFDT.typ = 9
                If eflg Then
                    ' EP_Save indexes the previously stored record. If that record is not a start
                    ' (1) or end (4), this circle closes the sequence with RID 4; otherwise it
                    ' becomes a new start with type 10.
                    If BoadFileModule.TF_DT(EP_Save).RID <> 1 And BoadFileModule.TF_DT(EP_Save).RID <> 4 Then
                        TFDT.RID = 4
                    Else
                        '作業開始点は最終点を指さない！
                        TFDT.typ = 10
                        TFDT.RID = 1
                    End If
                Else
                    If BoadFileModule.TF_DT(EP_Save).RID = 1 Or BoadFileModule.TF_DT(EP_Save).RID = 4 Then
                        TFDT.RID = 2
                    Else
                        TFDT.RID = 3
                    End If
                End If
            End If

            TFDT.POJ = RinKind
            WW1(0).Initialize()
            GETFIELD_TFDT(TFDT, WW1(0))
            WW1(0).L(0) = 1 '割付なし
            WW1(0).R(0) = RinTbl(2, PL)
            WW1(0).R(1) = RinTbl(3, PL)
            ' The radius is the distance from the shared centre PL to the first point si. For
            ' example, centre (0,0) and first point (3,4) give 5, from which RinW is then
            ' subtracted.
            WW1(0).R(2) = System.Math.Sqrt((RinTbl(2, PL) - RinTbl(2, si)) * (RinTbl(2, PL) - RinTbl(2, si)) + (RinTbl(3, PL) - RinTbl(3, si)) * (RinTbl(3, PL) - RinTbl(3, si)))
            WW1(0).R(2) -= RinW '2004/03/29
            WW1(0).L(1) = eo '閾値
            PUTFIELD_TFDT(TFDT, WW1(0))
            TFDT_set(EP, CNT, Lno)
            Exit Sub
        End If

        ReDimRinTbl1(False, ei - si + 1, 7)
        RinLen = 0
        LL = 0
        For i = si To ei
            ' PL is the previous point and s the one before it, wrapping so the contour is cyclic.
            ' With si=0 and ei=5, i=0 gives PL=5 and s=4, and i=1 gives PL=0 and s=5.
            If (i = si) Then
                PL = ei
                s = ei - 1
            Else
                PL = i - 1
                If PL <> si Then
                    s = PL - 1
                Else
                    s = ei
                End If
            End If
            ' LL takes the first nonzero column-0 value and later decides the offset side.
            If (LL = 0) Then LL = RinTbl(0, i)
            ' Two consecutive straight vertices give a line segment (type 0), skipped when the
            ' points coincide within 0.0001.
            If (RinTbl(1, PL) = 0 And RinTbl(1, i) = 0) Then
                If (System.Math.Abs(RinTbl(2, PL) - RinTbl(2, i)) > 0.0001 Or System.Math.Abs(RinTbl(3, PL) - RinTbl(3, i)) > 0.0001) Then
                    RinTbl1(RinLen, 0) = 0
                    RinTbl1(RinLen, 1) = RinTbl(2, PL) * DLN
                    RinTbl1(RinLen, 2) = RinTbl(3, PL) * DLN
                    RinTbl1(RinLen, 3) = RinTbl(2, i) * DLN
                    RinTbl1(RinLen, 4) = RinTbl(3, i) * DLN
                    RinLen = RinLen + 1
                End If
            ElseIf (RinTbl(1, PL) > 0 And RinTbl(1, i) = 0) Then
                ' The radius runs from the centre to the arc's end vertex i. The start angle runs
                ' from the centre to s, the vertex before the centre.
                old_X = System.Math.Sqrt((RinTbl(2, PL) - RinTbl(2, i)) * (RinTbl(2, PL) - RinTbl(2, i)) + (RinTbl(3, PL) - RinTbl(3, i)) * (RinTbl(3, PL) - RinTbl(3, i))) * DLN
                Angle0 = PSCangle(RinTbl(2, PL), RinTbl(3, PL), RinTbl(2, s), RinTbl(3, s))
                buf = PSCangle(RinTbl(2, PL), RinTbl(3, PL), RinTbl(2, i), RinTbl(3, i))
                RinTbl1(RinLen, 0) = 1
                RinTbl1(RinLen, 1) = RinTbl(2, PL) * DLN
                RinTbl1(RinLen, 2) = RinTbl(3, PL) * DLN
                RinTbl1(RinLen, 3) = old_X
                ' Angles are stored in hundredths of a degree, so π/2 radians becomes 9000.
                RinTbl1(RinLen, 4) = Angle0 / System.Math.PI * 18000
                RinTbl1(RinLen, 5) = buf / System.Math.PI * 18000
                If (RinTbl(1, PL) = 1) Then
                    RinTbl1(RinLen, 6) = 0
                Else
                    RinTbl1(RinLen, 6) = 1
                End If
                RinLen = RinLen + 1
            End If
        Next i
        ' The -1 row terminates the segment list before PSCplygof offsets it by RinW in scaled
        ' units.
        If (RinLen > 0) Then
            RinTbl1(RinLen, 0) = -1
            RinMax = RinLen + 1
            ReDimRinTbl0(False, RinMax, 7)
            MAXP = RinW * DLN
            If LL > 0 Then MAXP = -MAXP
            Call PSCplygof(MAXP, _RinTbl1, _RinTbl0)
            ' RinLen becomes the index of the last offset segment, the row before the -1
            ' terminator.
            For i = 0 To RinMax
                If RinTbl0(i, 0) = -1 Then
                    RinLen = i - 1
                    Exit For
                End If
            Next i
            If RinLen <= 0 Then Exit Sub
            RinMax = (RinLen + 1) * 7
            ReDimRinTbl1(False, RinMax, 7)
            Call ConstRLine(_RinTbl0, _RinTbl1)
            rc = 0
            ' Angle0 and Angle1 hold the remembered start X and Y of the path, not angles.
            Angle0 = 0 : Angle1 = old_Y

            For i = 0 To RinMax
                If RinTbl1(i, 0) = -1 Then Exit For
                TFDT.Initialize()
                TFDT.flg = 1
                TFDT.DCD = RinCode
                TFDT.GNO = 0
                TFDT.HZOK = 0
                TFDT.IID = 2
                TFDT.L = Lno
                TFDT.Lzok = 0
                TFDT.POJ = RinKind
                TFDT.psg = 0
                TFDT.SGN = 99


                ' EP equal to EPS marks the first record as a start. Only when flg is nonzero can
                ' the last segment get end RID 4.
                If flg = 0 Then
                    If EP = EPS Then
                        TFDT.RID = 2 '始点
                    Else
                        TFDT.RID = 3 '通過点
                    End If
                Else
                    If EP = EPS Then
                        TFDT.RID = 2 '始点
                    Else
                        If RinTbl1(i + 1, 0) = -1 Then
                            TFDT.RID = 4 '終点
                        Else
                            TFDT.RID = 3 '通過点
                        End If
                    End If
                End If

                TFDT.typ = 9
                ' old_X and old_Y keep the first segment's start in scaled units, used to close
                ' the path.
                If i = 0 Then
                    old_X = RinTbl1(i, 1)
                    old_Y = RinTbl1(i, 2)
                End If
                WW1(0).Initialize()
                GETFIELD_TFDT(TFDT, WW1(0))
                WW1(0).L(0) = 0 '点移動
                WW1(0).R(0) = RinTbl1(i, 1) / DLN
                WW1(0).R(1) = RinTbl1(i, 2) / DLN
                ' Each segment after the first is forced to begin at the end point stored for the
                ' previous one, keeping the chain continuous.
                If i <> 0 Then
                    If WW1(0).R(0) <> sx Or WW1(0).R(1) <> sy Then
                        WW1(0).R(0) = sx
                        WW1(0).R(1) = sy
                    End If
                End If
                WW1(0).R(2) = RinTbl1(i, 3) / DLN
                WW1(0).R(3) = RinTbl1(i, 4) / DLN
                If RinTbl1(i, 5) = 0 Then
                    WW1(0).L(2) = 0 '直線
                    WW1(0).R(4) = 0
                Else
                    WW1(0).L(2) = 1 '円弧
                    WW1(0).R(4) = RinTbl1(i, 5) / DLN
                End If
                WW1(0).L(1) = eo '閾値
                PUTFIELD_TFDT(TFDT, WW1(0))
                sx = TFDT.R2 : sy = TFDT.R3
                ' On the last segment, an arc ending within 0.01 of the first start is already
                ' closed. An arc, or a gap over 10 scaled units, moves the real RID into rc and
                ' writes this segment as a pass point, so a straight closing segment can follow.
                If TFDT.RID = 4 Or RinTbl1(i + 1, 0) = -1 Then
                    If WW1(0).L(2) = 1 Then
                        If System.Math.Abs(RinTbl1(i, 3) - old_X) < 0.01 And System.Math.Abs(RinTbl1(i, 4) - old_Y) < 0.01 Then GoTo SHR1
                    End If
                    If WW1(0).L(2) = 1 Or RinTbl1(i, 3) <> old_X Or RinTbl1(i, 4) <> old_Y Then
                        If WW1(0).L(2) = 1 Or System.Math.Abs(RinTbl1(i, 3) - old_X) > 10 Or System.Math.Abs(RinTbl1(i, 4) - old_Y) > 10 Then
                            rc = TFDT.RID
                            TFDT.RID = 3
                        Else
                            RinTbl1(i, 3) = old_X
                            RinTbl1(i, 4) = old_Y
                        End If
                    End If
                End If
SHR1:
                ' The start point of the path is remembered from the record with RID 2, or from
                ' the first row.
                If TFDT.RID = 2 Or i = 0 Then
                    Angle0 = TFDT.R0
                    Angle1 = TFDT.R1
                End If
                ' An end record that does not finish on the remembered start is first written as a
                ' pass point. It is then rewritten as a straight line from its end back to the
                ' start, with R4 to R7 cleared.
                If (TFDT.RID = 4) Then
                    If TFDT.R2 <> Angle0 Or TFDT.R3 <> Angle1 Then
                        TFDT.RID = 3
                        TFDT_set(EP, CNT, Lno)
                        TFDT.RID = 4
                        TFDT.R0 = TFDT.R2
                        TFDT.R1 = TFDT.R3
                        TFDT.R2 = Angle0
                        TFDT.R3 = Angle1
                        TFDT.R4 = 0
                        TFDT.R5 = 0
                        TFDT.R6 = 0
                        TFDT.R7 = 0
                    End If
                End If
                TFDT_set(EP, CNT, Lno)
                If (TFDT.RID = 4) Then
                    Exit For
                Else
                    ' The deferred RID goes on an extra straight segment from this row's end back
                    ' to the first start, which ends the loop.
                    If (rc > 0) Then
                        WW1(0).Initialize()
                        GETFIELD_TFDT(TFDT, WW1(0))
                        WW1(0).L(0) = 0 '点移動
                        WW1(0).R(0) = RinTbl1(i, 3) / DLN
                        WW1(0).R(1) = RinTbl1(i, 4) / DLN
                        WW1(0).R(2) = old_X / DLN
                        WW1(0).R(3) = old_Y / DLN
                        WW1(0).L(2) = 0 '直線
                        WW1(0).R(4) = 0
                        PUTFIELD_TFDT(TFDT, WW1(0))
                        TFDT.RID = rc
                        TFDT_set(EP, CNT, Lno)
                        Exit For
                    End If
                End If
            Next i
        End If
        Exit Sub
ER:
    End Sub

End Class
