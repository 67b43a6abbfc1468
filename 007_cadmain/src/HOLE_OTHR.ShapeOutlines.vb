' Converts one punch or figure record into outline segments in the OutData array. Each segment is
' a straight line or point (TYP 0), an arc (TYP 1) or a full circle (TYP 2). GetOutLineCnt returns
' how many OutData entries GetOutLine will write for the same dtyp and atyp, so callers can size
' the array first. Coordinates are scaled by 100000 to integers for the PSCwd* helpers, angles are
' passed in hundredths of a degree, and both are scaled back on output. TPSet finds the record
' line nearest a stored pick point by walking records through DTSet, which keeps its cursor in the
' shared bq field and loads each record into TFDT.
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports Common.Declare_Nclstd
Imports Common.Structures_MODULE
Imports Common.TFDATA_MODULE
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Class HOLE_OTHR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills OutData from index 0 upward; OutData must already hold at least GetOutLineCnt entries.
    ''' w and h are sizes, a is a start angle in degrees (polygon only), and CNT is used only by
    ''' shape 15. For arcs, R(0..1) is the centre, R(2) the radius and R(3..4) the start and end
    ''' angles in radians; for lines, R(0..3) are the end points.
    ''' </summary>
    Private Sub GetOutLine(ByVal atyp As Short, ByVal w As Single, ByVal h As Single, ByVal a As Single, _
                                                                    ByVal dtyp As Short, ByVal FGData As CalcType, ByVal OutData() As CalcType, ByVal CNT As Short)
        Dim j As Integer
        Dim vReal() As Integer
        ' Receives four segments from the PSCwd* helpers. A line row holds start and end in
        ' columns 0–3. An arc row holds the centre in columns 0–1, the angles in hundredths of a
        ' degree in columns 2–3 and the radius in column 4.
        Dim m(3, 4) As Integer
        Dim PCd As Integer
        Dim x1, y1, x2, y2, PCd1, PCd2 As Long
        Dim lc As VecTblN
        Dim pp As Double
        Dim ang As Single
        Dim TSP As Integer
        Select Case dtyp
            Case 0              ' 四角パンチ
                Select Case atyp
                    ' Round punch: one circle at the figure position with radius w/2, so w=10
                    ' gives radius 5.
                    Case 0      ' 円　m(0,**)には使わない
                        OutData(0).TYP = 2
                        OutData(0).R(0) = FGData.R(0)
                        OutData(0).R(1) = FGData.R(1)
                        OutData(0).R(2) = w / 2
                    Case 1      ' 楕円
                        x1 = FGData.R(0) * 100000#
                        y1 = FGData.R(1) * 100000#
                        PCd1 = w * 100000
                        PCd2 = h * 100000
                        ' The figure rotation FGData.R(2) is in radians and becomes hundredths of
                        ' a degree, so π/2 becomes 9000. All four returned rows are read as
                        ' straight segments.
                        PSCwdkld(x1, y1, PCd1, PCd2, 0, CLng(FGData.R(2) * 18000 / 3.141592653589793), m)
                        For j = 0 To 3
                            OutData(j).TYP = 0
                            OutData(j).R(0) = m(j, 0) / 100000#
                            OutData(j).R(1) = m(j, 1) / 100000#
                            OutData(j).R(2) = m(j, 2) / 100000#
                            OutData(j).R(3) = m(j, 3) / 100000#
                        Next
                    Case 3      ' 左長円
                        x1 = FGData.R(0) * 100000#
                        y1 = FGData.R(1) * 100000#
                        ' The shorter side always goes in PCd1. When the shape is wider than tall,
                        ' the sides swap and the rotation gains 9000 (90°). For example, w=20,
                        ' h=10 gives PCd1=1000000, PCd2=2000000 and TSP=rotation+9000.
                        If h >= w Then
                            PCd1 = w * 100000
                            PCd2 = h * 100000
                            TSP = CLng(FGData.R(2) * 18000 / 3.141592653589793)
                        Else
                            PCd1 = h * 100000
                            PCd2 = w * 100000
                            TSP = CLng(FGData.R(2) * 18000 / 3.141592653589793) + 9000
                        End If
                        PSCwdlld(x1, y1, PCd1, PCd2, 0, TSP, m)
                        For j = 0 To 3
                            ' Rows 1 and 3 are straight sides and rows 0 and 2 are the rounded
                            ' ends.
                            If j Mod 2 = 1 Then
                                OutData(j).TYP = 0
                                OutData(j).R(0) = m(j, 0) / 100000#
                                OutData(j).R(1) = m(j, 1) / 100000#
                                OutData(j).R(2) = m(j, 2) / 100000#
                                OutData(j).R(3) = m(j, 3) / 100000#
                            Else
                                OutData(j).TYP = 1
                                OutData(j).R(0) = m(j, 0) / 100000#
                                OutData(j).R(1) = m(j, 1) / 100000#
                                OutData(j).R(2) = m(j, 4) / 100000#
                                OutData(j).R(3) = m(j, 2) * 3.141592653589793 / 18000
                                OutData(j).R(4) = m(j, 3) * 3.141592653589793 / 18000
                                ' The angles are ordered so that R(3) ≤ R(4). Each is then shifted
                                ' by at most one full turn toward the 0..2π range.
                                If OutData(j).R(3) > OutData(j).R(4) Then
                                    pp = OutData(j).R(3)
                                    OutData(j).R(3) = OutData(j).R(4)
                                    OutData(j).R(4) = pp
                                End If
                                If (OutData(j).R(3) < 0) Then
                                    OutData(j).R(3) = OutData(j).R(3) + 2 * 3.141592653589793
                                End If
                                If (OutData(j).R(3) > 2 * 3.141592653589793) Then
                                    OutData(j).R(3) = OutData(j).R(3) - 2 * 3.141592653589793
                                End If
                                If (OutData(j).R(4) < 0) Then
                                    OutData(j).R(4) = OutData(j).R(4) + 2 * 3.141592653589793
                                End If
                                If (OutData(j).R(4) > 2 * 3.141592653589793) Then
                                    OutData(j).R(4) = OutData(j).R(4) - 2 * 3.141592653589793
                                End If
                            End If
                        Next
                    Case 4      ' かまぼこ
                        x1 = FGData.R(0) * 100000#
                        y1 = FGData.R(1) * 100000#
                        If h >= w Then
                            PCd1 = w * 100000
                            PCd2 = h * 100000
                            TSP = CLng(FGData.R(2) * 18000 / 3.141592653589793)
                        Else
                            PCd1 = h * 100000
                            PCd2 = w * 100000
                            TSP = CLng(FGData.R(2) * 18000 / 3.141592653589793) + 9000
                        End If
                        PSCwdcld(x1, y1, PCd1, PCd2, 0, TSP, m)
                        For j = 0 To 3
                            If j Mod 2 = 1 Then
                                OutData(j).TYP = 0
                                OutData(j).R(0) = m(j, 0) / 100000#
                                OutData(j).R(1) = (m(j, 1)) / 100000#
                                OutData(j).R(2) = m(j, 2) / 100000#
                                OutData(j).R(3) = m(j, 3) / 100000#
                            Else
                                OutData(j).TYP = 1
                                OutData(j).R(0) = m(j, 0) / 100000#
                                OutData(j).R(1) = m(j, 1) / 100000#
                                OutData(j).R(2) = m(j, 4) / 100000#
                                OutData(j).R(3) = m(j, 2) * 3.141592653589793 / 18000
                                OutData(j).R(4) = m(j, 3) * 3.141592653589793 / 18000
                                ' Unlike the oblong case, the arc angles keep the order PSCwdcld
                                ' returned them in. Only the one-turn wrap into 0..2π is applied.
                                If OutData(j).R(3) > 2 * 3.141592653589793 Then
                                    OutData(j).R(3) = OutData(j).R(3) - 2 * 3.141592653589793
                                End If
                                If (OutData(j).R(3) < 0) Then
                                    OutData(j).R(3) = OutData(j).R(3) + 2 * 3.141592653589793
                                End If
                                If OutData(j).R(4) > 2 * 3.141592653589793 Then
                                    OutData(j).R(4) = OutData(j).R(4) - 2 * 3.141592653589793
                                End If
                                If (OutData(j).R(4) < 0) Then
                                    OutData(j).R(4) = OutData(j).R(4) + 2 * 3.141592653589793
                                End If
                            End If
                        Next
                    ' Regular polygon: h is the number of sides, w the diameter of the
                    ' circumscribed circle and a the angle of the first vertex. For example, h=4,
                    ' a=0, w=10 puts the vertices at (+5,0), (0,+5), (-5,0) and (0,-5) from the
                    ' centre.
                    Case 8      ' 多角形
                        x1 = FGData.R(0) * 100000#
                        y1 = FGData.R(1) * 100000#
                        ' Radius scaled to integer units: w=10 gives 500000.
                        TSP = CLng(w / 2 * 100000)
                        ang = a
                        For j = 0 To h - 1
                            OutData(j).TYP = 0
                            If j = 0 Then
                                OutData(j).R(0) = (x1 + Cos(ang * 3.141592653589793 / 180) * TSP) / 100000#
                                OutData(j).R(1) = (y1 + Sin(ang * 3.141592653589793 / 180) * TSP) / 100000#
                            Else
                                ' Each side starts exactly where the previous one ended, so the
                                ' chain has no gaps.
                                OutData(j).R(0) = OutData(j - 1).R(2)
                                OutData(j).R(1) = OutData(j - 1).R(3)
                            End If
                            ang = ang + (360 / h)
                            ' The last side ends on the stored first vertex, not on a recomputed
                            ' one, so the outline closes exactly. If h is 0, the loop does not
                            ' run.
                            If j <> h - 1 Then
                                OutData(j).R(2) = (x1 + Cos(ang * 3.141592653589793 / 180) * TSP) / 100000#
                                OutData(j).R(3) = (y1 + Sin(ang * 3.141592653589793 / 180) * TSP) / 100000#
                            Else
                                OutData(j).R(2) = OutData(0).R(0)
                                OutData(j).R(3) = OutData(0).R(1)
                            End If
                        Next
                    ' COM_GetCapdt fills vReal with CNT records of seven integers each: a type
                    ' followed by six values. Each record becomes one OutData entry. Records of a
                    ' type other than 0 or 1 only get their TYP set.
                    Case 15
                        ReDim vReal(CNT * 7 - 1)
                        COM_GetCapdt(vReal(0))
                        Dim k As Integer = -1
                        Dim id As Integer = 0
                        For j = 0 To CNT * 7 - 1
                            If j Mod 7 = 0 Then
                                k += 1
                                OutData(k).TYP = vReal(j)
                                id = vReal(j)
                                ' PCd is the index of the value within the current seven-integer
                                ' record, counted from 0 after the type.
                                PCd = 0             ' PCdは再利用
                            Else
                                If id = 0 Then      ' 点
                                    OutData(k).R(PCd) = vReal(j) / 100000#
                                ElseIf id = 1 Then  ' 線
                                    ' The sixth value of a type-1 record is a direction flag, not
                                    ' a coordinate. A value of 1 swaps the already-stored start
                                    ' and end angles.
                                    If PCd = 5 Then
                                        If vReal(j) = 1 Then    '時計回り
                                            pp = OutData(k).R(3)
                                            OutData(k).R(3) = OutData(k).R(4)
                                            OutData(k).R(4) = pp
                                        End If
                                    ElseIf PCd <> 3 And PCd <> 4 Then
                                        OutData(k).R(PCd) = vReal(j) / 100000#
                                    Else
                                        ' Angle values are degrees times 10000: 900000 × 10 /
                                        ' 100000 gives 90°, which becomes π/2.
                                        OutData(k).R(PCd) = vReal(j) * 10 / 100000# * 3.141592653589793 / 180
                                    End If
                                End If
                                PCd += 1
                            End If
                        Next
                End Select
            ' Straight figure line thickened by w into a four-edge outline.
            Case 1 ' 直線NONE
                If atyp = 1 Then    '右勝手←左勝手変換
                    lc.x1 = FGData.R(0)
                    lc.y1 = FGData.R(1)
                    lc.x2 = FGData.R(2)
                    lc.y2 = FGData.R(3)
                    ' The line is first adjusted by COM_LINECV with h/2 for both arguments before
                    ' widening.
                    COM_LINECV(lc, h / 2, h / 2)
                    x1 = lc.x1 * 100000#
                    y1 = lc.y1 * 100000#
                    x2 = lc.x2 * 100000#
                    y2 = lc.y2 * 100000#
                    PSCwdlin(x1, y1, x2, y2, CLng(w * 100000), 0, 0, m)         ' 第一象限
                    ' Only the straight edges are used here, chained m(3,2-3) → m(1,0-1) →
                    ' m(1,2-3) → m(3,0-1) → back to m(3,2-3), which closes a quadrilateral. Rows 0
                    ' and 2 of m are not read.
                    OutData(0).TYP = 0
                    OutData(0).R(0) = m(3, 2) / 100000#
                    OutData(0).R(1) = m(3, 3) / 100000#
                    OutData(0).R(2) = m(1, 0) / 100000#
                    OutData(0).R(3) = m(1, 1) / 100000#
                    OutData(1).TYP = 0
                    OutData(1).R(0) = m(1, 0) / 100000#
                    OutData(1).R(1) = m(1, 1) / 100000#
                    OutData(1).R(2) = m(1, 2) / 100000#
                    OutData(1).R(3) = m(1, 3) / 100000#
                    OutData(2).TYP = 0
                    OutData(2).R(0) = m(1, 2) / 100000#
                    OutData(2).R(1) = m(1, 3) / 100000#
                    OutData(2).R(2) = m(3, 0) / 100000#
                    OutData(2).R(3) = m(3, 1) / 100000#
                    OutData(3).TYP = 0
                    OutData(3).R(0) = m(3, 0) / 100000#
                    OutData(3).R(1) = m(3, 1) / 100000#
                    OutData(3).R(2) = m(3, 2) / 100000#
                    OutData(3).R(3) = m(3, 3) / 100000#
                Else
                    x1 = FGData.R(0) * 100000#
                    y1 = FGData.R(1) * 100000#
                    x2 = FGData.R(2) * 100000#
                    y2 = FGData.R(3) * 100000#
                    PSCwdlin(x1, y1, x2, y2, CLng(w * 100000), 0, 0, m)         ' 第一象限
                    ' Without conversion, the outline keeps the arc rows 0 and 2 from PSCwdlin as
                    ' rounded ends, between the straight sides in rows 1 and 3.
                    OutData(0).TYP = 1
                    OutData(0).R(0) = m(0, 0) / 100000#
                    OutData(0).R(1) = m(0, 1) / 100000#
                    OutData(0).R(2) = m(0, 4) / 100000#
                    OutData(0).R(3) = m(0, 2) * 3.141592653589793 / 18000
                    OutData(0).R(4) = m(0, 3) * 3.141592653589793 / 18000
                    OutData(1).TYP = 0
                    OutData(1).R(0) = m(1, 0) / 100000#
                    OutData(1).R(1) = m(1, 1) / 100000#
                    OutData(1).R(2) = m(1, 2) / 100000#
                    OutData(1).R(3) = m(1, 3) / 100000#
                    OutData(2).TYP = 1
                    OutData(2).R(0) = m(2, 0) / 100000#
                    OutData(2).R(1) = m(2, 1) / 100000#
                    OutData(2).R(2) = m(2, 4) / 100000#
                    OutData(2).R(3) = m(2, 2) * 3.141592653589793 / 18000
                    OutData(2).R(4) = m(2, 3) * 3.141592653589793 / 18000
                    OutData(3).TYP = 0
                    OutData(3).R(0) = m(3, 0) / 100000#
                    OutData(3).R(1) = m(3, 1) / 100000#
                    OutData(3).R(2) = m(3, 2) / 100000#
                    OutData(3).R(3) = m(3, 3) / 100000#
                End If
            ' Circle figure: the outline circle is the figure radius plus half the width, so
            ' R(2)=10 and w=2 give radius 11.
            Case 3 ' 円
                OutData(0).TYP = 2
                OutData(0).R(0) = FGData.R(0)
                OutData(0).R(1) = FGData.R(1)
                OutData(0).R(2) = FGData.R(2) + w / 2
            Case 2 ' 円弧
                ' x2 and y2 are reused here to hold the arc start and end angles in hundredths of
                ' a degree, not coordinates.
                x1 = FGData.R(0) * 100000#
                y1 = FGData.R(1) * 100000#
                x2 = FGData.R(3) * 18000 / 3.141592653589793
                y2 = FGData.R(4) * 18000 / 3.141592653589793
                PSCwdarc(x1, y1, x2, y2, CLng(FGData.R(2) * 100000#), CLng(w * 100000), 0, m)     ' 第一象限
                OutData(0).TYP = 1
                OutData(0).R(0) = m(0, 0) / 100000#
                OutData(0).R(1) = m(0, 1) / 100000#
                OutData(0).R(2) = m(0, 4) / 100000#
                ' Row 0 writes its two angles into R(4) and R(3), the reverse of the slots used
                ' for rows 1–3. No wrap into 0..2π is applied to any row.
                OutData(0).R(4) = m(0, 2) * 3.141592653589793 / 18000
                OutData(0).R(3) = m(0, 3) * 3.141592653589793 / 18000
                OutData(1).TYP = 1
                OutData(1).R(0) = m(1, 0) / 100000#
                OutData(1).R(1) = m(1, 1) / 100000#
                OutData(1).R(2) = m(1, 4) / 100000#
                OutData(1).R(3) = m(1, 2) * 3.141592653589793 / 18000
                OutData(1).R(4) = m(1, 3) * 3.141592653589793 / 18000
                OutData(2).TYP = 1
                OutData(2).R(0) = m(2, 0) / 100000#
                OutData(2).R(1) = m(2, 1) / 100000#
                OutData(2).R(2) = m(2, 4) / 100000#
                OutData(2).R(3) = m(2, 2) * 3.141592653589793 / 18000
                OutData(2).R(4) = m(2, 3) * 3.141592653589793 / 18000
                OutData(3).TYP = 1
                OutData(3).R(0) = m(3, 0) / 100000#
                OutData(3).R(1) = m(3, 1) / 100000#
                OutData(3).R(2) = m(3, 4) / 100000#
                OutData(3).R(3) = m(3, 2) * 3.141592653589793 / 18000
                OutData(3).R(4) = m(3, 3) * 3.141592653589793 / 18000
        End Select
    End Sub

    ''' <summary>
    ''' Returns 0 after setting LN, and -1 is only the initial value. j selects the reference point:
    ''' Fpx/Fpy when j=0, otherwise Spx/Spy. Kind picks TF_DT (0) or BTF_DT (1), and Kind 1 records
    ''' are moved by px, py and Pang through TransformData.
    ''' </summary>
    Private Function TPSet(ByVal j As Integer, ByVal Kind As Integer, ByVal id As Double, ByVal px As Double, ByVal py As Double, ByVal Pang As Double, ByRef LN As VecTblN) As Integer
        Dim tf() As TFDATA
        Dim wc As Integer
        Dim No As Integer
        Dim i As Integer
        Dim pd As Pnt
        Dim oid As Double
        Dim dmin, lmin As Double
        Dim ln1 As VecTblN
        Dim ln2 As VecTblN
        Dim DMN As Double
        Dim dcnt As Integer
        Dim dtfd() As TFDATA

        TPSet = -1
        If j = 0 Then
            pd.X = Fpx
            pd.Y = Fpy
        Else
            pd.X = Spx
            pd.Y = Spy
        End If
        oid = -1
        ' With ba=0 and id ≥ 0, DTSet moves the cursor bq directly to id and loads that record
        ' into TFDT.
        Call DTSet(Kind, id, 0)

        ln1.x1 = TFDT.R(0)
        ln1.y1 = TFDT.R(1)
        ln1.x2 = TFDT.R(2)
        ln1.y2 = TFDT.R(3)
        ' The distance from the reference point to the record's own line is the starting minimum
        ' for the corrected-data search below.
        dmin = COM_MinPtoL(pd, ln1, LN)

        ' A record with RID 1 stands alone and is collected on its own.
        If TFDT.RID = 1 Then    '終了レコード
            If Kind = 1 Then
                Call TransformData(TFDT, px, py, Pang, Cos(Pang), Sin(Pang))
            End If
            ReDim tf(0)
            tf(0) = TFDT
            GoTo L100
        End If
        ' Walks backward from the record to its group's RID 2 record. oid stays -1, so each DTSet
        ' call steps the cursor instead of jumping. The walk stops only when a record with RID 2
        ' is found.
        Do
            If TFDT.RID = 2 Then    '開始レコード
                Exit Do
            End If

            Call DTSet(Kind, oid, -1)
        Loop

        ' Collects the group forward from the RID 2 record up to and including the RID 4 record,
        ' growing tf one entry at a time. TFDT is left holding the RID 4 record.
        Do
            If Kind = 1 Then
                Call TransformData(TFDT, px, py, Pang, Cos(Pang), Sin(Pang))
            End If

            ReDim Preserve tf(wc)
            tf(wc) = TFDT

            wc = wc + 1

            If TFDT.RID = 4 Then    '終了レコード
                Exit Do
            End If
            Call DTSet(Kind, oid, +1)

        Loop

L100:
        '補正画面用---------------------------------------

        dcnt = DataSetLibrary.DataSet.Instance().CppFacade.CppComTprRec2(0)
        ' When corrected data exists, each corrected line is measured against the same point. A
        ' corrected line replaces the current best only when strictly closer, so on a tie the
        ' record's own line is kept.
        If dcnt > 0 Then
            ReDim dtfd(dcnt - 1)
            Call COM_EXPGET(dtfd)   '補正後データの作成
            For No = 0 To dcnt - 1
                ' TFDT is overwritten here, so after the loop it holds the last corrected record,
                ' not the one found earlier.
                TFDT = dtfd(No)
                ln2.x1 = TFDT.R(0)
                ln2.y1 = TFDT.R(1)
                ln2.x2 = TFDT.R(2)
                ln2.y2 = TFDT.R(3)
                DMN = COM_MinPtoL(pd, ln2, LN)
                If DMN < dmin Then
                    ln1.x1 = ln2.x1
                    ln1.y1 = ln2.y1
                    ln1.x2 = ln2.x2
                    ln1.y2 = ln2.y2
                    dmin = DMN
                End If
            Next No
            LN.x1 = ln1.x1
            LN.y1 = ln1.y1
            LN.x2 = ln1.x2
            LN.y2 = ln1.y2
        Else
            ' Without corrected data, LN is the line of the current TFDT, which is the RID 1
            ' record or the group's RID 4 record.
            LN.x1 = TFDT.R(0)
            LN.y1 = TFDT.R(1)
            LN.x2 = TFDT.R(2)
            LN.y2 = TFDT.R(3)
        End If
        '------------------------------------------------
        TPSet = 0
        Exit Function
    End Function
    ''' <summary>
    ''' Moves the shared cursor bq and loads that record into TFDT from TF_DT (Kind 0) or BTF_DT
    ''' (Kind 1). With ba=0 and dID ≥ 0 it jumps to dID. Otherwise it steps by one in the direction
    ''' of ba's sign. The On Error handler continues with the statement after any one that fails.
    ''' </summary>
    Private Sub DTSet(ByVal Kind As Integer, ByVal dID As Double, ByVal ba As Integer)

        ''' 20070808 ---
        On Error GoTo SKIP_NEXT
        If dID >= 0 And ba = 0 Then
            bq = dID
            If Kind = 0 Then
                TFDT = TF_DT(bq)
            Else
                TFDT = BTF_DT(bq)
            End If

            Exit Sub
        End If

        ' When the cursor is negative, or ba is 0 with a negative dID, nothing is loaded and TFDT
        ' keeps its previous record.
        If bq < 0 Or ba = 0 Then
            Exit Sub
        End If

Loop_del:
        If ba > 0 Then
            bq += 1
        Else
            bq -= 1
        End If

Loop_chk:
        If Kind = 0 Then
            TFDT = TF_DT(bq)
        Else
            TFDT = BTF_DT(bq)
        End If
        ' Records with flg 0 are skipped, and the step repeats in the same direction.
        If TFDT.flg = 0 Then
            GoTo Loop_del            ''' 次のレコードへ
        End If

        ''' 連番レコード途中の場合
        If TFDT.IID = 9 Or TFDT.IID = 10 Then
            bq = TFDT.R(0)
            GoTo Loop_chk
        End If
        dID = bq
        Exit Sub

SKIP_NEXT:
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns the number of OutData entries GetOutLine writes for the same shape: 1 for circles, 4
    ''' for the oblong, ellipse, half-round, line and arc shapes, and N2 for the polygon (the h
    ''' passed to GetOutLine). Shape 15 gets its count from COM_Capct using the figure fields. Note
    ''' that dtyp comes before atyp here, the reverse of GetOutLine.
    ''' </summary>
    Private Function GetOutLineCnt(ByVal dtyp As Short, ByVal atyp As Short, ByVal N1 As Single, ByVal N2 As Single, ByVal FGData As CalcType) As Short
        Dim CAOUT As Short

        CAOUT = 0
        Select Case dtyp
            Case 0 ' 四角パンチ
                Select Case atyp
                    Case 0
                        CAOUT = 1
                    Case 1, 3, 4
                        CAOUT = 4
                    Case 8
                        CAOUT = N2
                    Case 15
                        CAOUT = COM_Capct(FGData.R(0), FGData.R(1), CSng(FGData.R(2)), CLng(FGData.R(3)), 0)
                End Select
            Case 1 ' 直線NONE
                CAOUT = 4
            Case 3 ' 円
                CAOUT = 1
            Case 2 ' 円弧
                CAOUT = 4
        End Select
        GetOutLineCnt = CAOUT
        ' A zero count, from COM_Capct or from an unhandled dtyp or atyp, shows a message box and
        ' still returns 0.
        If CAOUT = 0 Then
            MsgBox("COM_Capct Error", , "GetOutLineCnt")
        End If
        GetOutLineCnt = CAOUT
    End Function
End Class
