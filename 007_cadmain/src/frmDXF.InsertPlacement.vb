' Expands one stored definition, the run of SunData rows from SunList(id).SunSP to SunEP, into
' output records. Each copy is placed at a point with a rotation, separate X and Y scales, and a
' rectangular grid of repeats. Each row's kind code in SunData(0, i) picks how its values are
' scaled, rotated and shifted into the shared TFDT buffer, which TFDT_set then stores using the
' caller's EP and CNT. Text rows are first packed through WW1 with PUTFIELD_TFDT. Rows of kind 7
' name another definition and recurse with the placements combined, so nested definitions are
' flattened, while the check boxes InChk0 to InChk3 decide which kinds are emitted.
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common.Declare_System
Imports Common.Declare_Nclstd
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Excel

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 once every copy is emitted, or -1 after any runtime error, including a failed
    ''' nested call. ang is in degrees, and SclX or SclY may be negative to mirror. XP by YP copies
    ''' are made, xi and yi apart. EP and CNT are only passed on to TFDT_set. df matters only for
    ''' text rows: when it is nonzero, their start point is left unrotated and unshifted.
    ''' </summary>
    Private Function DXF_IST_PUT(ByVal id As Single, ByVal X As Single, ByVal Y As Single, ByVal ang As Single, ByVal SclX As Single, ByVal SclY As Single, ByVal XP As Single, ByVal YP As Single, ByVal xi As Single, ByVal yi As Single, ByRef EP As Single, ByRef CNT As Short, Optional ByVal df As Integer = 0) As Integer
        ' Any runtime error jumps to label 1, so the caller only ever sees -1 rather than an
        ' exception.
        On Error GoTo 1

        Dim xx, yy, ang1, ang2, rad As Double
        Dim ang_rad As Double
        Dim lx As Long
        Dim i, j, k, m As Integer

        Dim sx, sy, cx As Double

        DXF_IST_PUT = 0
        sx = X
        sy = Y
        ' cx holds the cosine and ang_rad the sine of the placement angle. Every point below is
        ' turned with x' = x*cx - y*ang_rad, y' = x*ang_rad + y*cx and then shifted by sx, sy. For
        ' example, at 90 degrees the point (1, 0) becomes (0, 1) before the shift.
        cx = Math.Cos(ang * Math.PI / 180)
        ang_rad = Math.Sin(ang * Math.PI / 180)

        ' sx and sy walk the grid along the unrotated axes. With X=0, Y=0, XP=2, YP=3, xi=10, yi=5
        ' and scale 1, copies land at (0,0), (0,5), (0,10), (10,0), (10,5), (10,10). XP or YP of 0
        ' emits nothing and still returns 0.
        For j = 0 To XP - 1
            For k = 0 To YP - 1
                '******************* LOOP *********************
                For i = SunList(id).SunSP To SunList(id).SunEP
                    ' In this function RID is 1 for a record emitted alone and 2, 3 and 4 for the
                    ' first, middle and last records of a group.
                    Select Case SunData(0, i)
                        Case 0, 3
                            If InChk0.Checked Then
                                'ＴＥＸＴ
                                ZeroMemory(TFDT, Len(TFDT))
                                TFDT.flg = &H1S
                                TFDT.IID = 2
                                TFDT.L = CInt(LNoGai)
                                TFDT.RID = 1
                                TFDT.typ = 1
                                TFDT.POJ = 1
                                TFDT.SGN = 99
                                TFDT.DCD = CInt(DnoGai)
                                ' Even slots are X values and odd slots are Y values, so each of
                                ' the two points gets its own axis scale before both are rotated
                                ' and shifted.
                                For m = 0 To 3
                                    If m Mod 2 = 0 Then
                                        TFDT.R(m) = CDbl(SunData(m + 1, i) * SclX)
                                    Else
                                        TFDT.R(m) = CDbl(SunData(m + 1, i) * SclY)
                                    End If
                                Next m

                                xx = TFDT.R(0)
                                yy = TFDT.R(1)
                                TFDT.R(0) = xx * cx - yy * ang_rad + sx
                                TFDT.R(1) = xx * ang_rad + yy * cx + sy

                                xx = TFDT.R(2)
                                yy = TFDT.R(3)
                                TFDT.R(2) = xx * cx - yy * ang_rad + sx
                                TFDT.R(3) = xx * ang_rad + yy * cx + sy

                                Call TFDT_set(EP, CNT, 0)
                            End If
                        Case 1
                            If InChk2.Checked Then
                                'ｼﾝﾎﾞﾙ
                                ZeroMemory(TFDT, Len(TFDT))
                                TFDT.flg = &H1S
                                TFDT.IID = 2
                                TFDT.L = CInt(LNoGai)
                                TFDT.RID = 1
                                TFDT.typ = 3
                                TFDT.POJ = 1
                                TFDT.SGN = 99
                                TFDT.DCD = CInt(DnoGai)
                                ' The third value is a single size, so it takes one scale: |SclX|
                                ' when SclX > SclY as signed numbers, otherwise |SclY|. For
                                ' example, SclX=2 and SclY=-3 uses 2.
                                For lx = 0 To 2
                                    If lx = 0 Then
                                        TFDT.R(lx) = CDbl(SunData(lx + 1, i) * SclX)
                                    ElseIf lx = 1 Then
                                        TFDT.R(lx) = CDbl(SunData(lx + 1, i) * SclY)
                                    ElseIf SclX > SclY Then
                                        TFDT.R(lx) = CDbl(SunData(lx + 1, i) * Math.Abs(SclX))
                                    Else
                                        TFDT.R(lx) = CDbl(SunData(lx + 1, i) * Math.Abs(SclY))
                                    End If
                                Next lx

                                xx = TFDT.R(0)
                                yy = TFDT.R(1)

                                TFDT.R(0) = xx * cx - yy * ang_rad + sx
                                TFDT.R(1) = xx * ang_rad + yy * cx + sy

                                Call TFDT_set(EP, CNT, 0)
                            End If
                        Case 2
                            If InChk1.Checked Then
                                '｢
                                ZeroMemory(TFDT, Len(TFDT))
                                TFDT.flg = &H1S
                                TFDT.IID = 2
                                TFDT.L = CInt(LNoGai)
                                TFDT.RID = 2
                                TFDT.typ = 4
                                TFDT.POJ = 1
                                TFDT.SGN = 99
                                TFDT.DCD = CInt(DnoGai)

                                ' Slots 0 to 2 are a centre and a size scaled as in kind 1. Slots
                                ' 3 and 4 are two angles in degrees, which are not scaled but
                                ' mirrored according to the signs of the scales.
                                For m = 0 To 5 - 1
                                    If m < 3 Then
                                        If m = 0 Then
                                            TFDT.R(m) = CDbl(SunData(m + 1, i) * SclX)
                                        ElseIf m = 1 Then
                                            TFDT.R(m) = CDbl(SunData(m + 1, i) * SclY)
                                        ElseIf SclX > SclY Then
                                            TFDT.R(m) = CDbl(SunData(m + 1, i) * Math.Abs(SclX))
                                        Else
                                            TFDT.R(m) = CDbl(SunData(m + 1, i) * Math.Abs(SclY))
                                        End If
                                    Else
                                        If SclX > 0.0! And SclY > 0.0! Then
                                            TFDT.R(m) = CDbl(SunData(m + 1, i))
                                        ElseIf SclX > 0.0! And SclY < 0.0! Then
                                            ' Flipping Y maps angle a to 360-a, so 30 becomes 330.
                                            TFDT.R(m) = CDbl(360.0! - SunData(m + 1, i))
                                        ElseIf SclX < 0.0! And SclY > 0.0! Then
                                            ' Flipping X maps a to 180-a, with 360 added when a is
                                            ' 180 or more to stay positive: 30 gives 150, and 200
                                            ' gives 340.
                                            If SunData(m + 1, i) < 180.0! Then
                                                TFDT.R(m) = CDbl(180.0! - SunData(m + 1, i))
                                            Else
                                                TFDT.R(m) = CDbl(540.0! - SunData(m + 1, i))
                                            End If
                                        Else
                                            ' This branch also catches a zero scale. Both axes
                                            ' flipped equals a half turn, so 30 gives 210 and 200
                                            ' gives 20.
                                            If SunData(m + 1, i) < 180.0! Then
                                                TFDT.R(m) = CDbl(SunData(m + 1, i) + 180.0!)
                                            Else
                                                TFDT.R(m) = CDbl(SunData(m + 1, i) - 180.0!)
                                            End If
                                        End If
                                    End If
                                Next m

                                xx = TFDT.R(0)
                                yy = TFDT.R(1)
                                TFDT.R(0) = xx * cx - yy * ang_rad + sx
                                TFDT.R(1) = xx * ang_rad + yy * cx + sy

                                ' A single mirror reverses the sweep direction, so start and end
                                ' are swapped to keep the same span. Two mirrors cancel and need
                                ' no swap.
                                If SclX * SclY < 0.0! Then
                                    ang2 = TFDT.R(3)
                                    TFDT.R(3) = TFDT.R(4)
                                    TFDT.R(4) = ang2
                                End If

                                If Math.Abs(ang) > 0.01 Then
                                    TFDT.R(3) = TFDT.R(3) + ang
                                    TFDT.R(4) = TFDT.R(4) + ang
                                End If

                                ' Only one 360 is subtracted, and the stored angles are converted
                                ' to radians because the endpoint step below feeds them straight
                                ' into Cos and Sin.
                                If TFDT.R(3) > 360.0! Then TFDT.R(3) = TFDT.R(3) - 360.0!
                                If TFDT.R(4) > 360.0! Then TFDT.R(4) = TFDT.R(4) - 360.0!
                                TFDT.R(3) = TFDT.R(3) * Math.PI / 180.0!
                                TFDT.R(4) = TFDT.R(4) * Math.PI / 180.0!

                                Call TFDT_set(EP, CNT, 0)
                                '################################
                                ZeroMemory(TFDT, Len(TFDT))
                                TFDT.flg = &H1S
                                TFDT.IID = 2
                                TFDT.L = CInt(LNoGai)
                                TFDT.RID = 4
                                TFDT.typ = 5
                                TFDT.POJ = 1
                                TFDT.SGN = 99
                                TFDT.DCD = CInt(DnoGai)
                                ' A second record holds the two end points, found from the record
                                ' at TF_DT(EP_Save) as centre plus size times the cosine and sine
                                ' of each stored angle, with sx and sy added.
                                BTFDT = TF_DT(CInt(EP_Save))
                                TFDT.R(0) = BTFDT.R(0) + BTFDT.R(2) * Math.Cos(BTFDT.R(3)) + sx
                                TFDT.R(1) = BTFDT.R(1) + BTFDT.R(2) * Math.Sin(BTFDT.R(3)) + sy
                                TFDT.R(2) = BTFDT.R(0) + BTFDT.R(2) * Math.Cos(BTFDT.R(4)) + sx
                                TFDT.R(3) = BTFDT.R(1) + BTFDT.R(2) * Math.Sin(BTFDT.R(4)) + sy

                                Call TFDT_set(EP, CNT, 0)
                            End If
                        Case 4
                            If InChk3.Checked Then
                                ' A row whose string SunStr(SunData(4, i)) is empty emits nothing
                                ' at all.
                                If Len(SunStr(CInt(SunData(4, i)))) > 0 Then
                                    'TEXT
                                    ZeroMemory(TFDT, Len(TFDT))
                                    TFDT.flg = &H1S
                                    TFDT.IID = 2
                                    TFDT.L = CInt(LNoGai)
                                    TFDT.RID = 2
                                    TFDT.typ = 6
                                    TFDT.POJ = 1
                                    TFDT.SGN = 99
                                    TFDT.DCD = CInt(MDno)
                                    TextSet = SunStr(CInt(SunData(4, i)))
                                    ' DC_TBL(0).cd holds the entry count. The first entry whose cd
                                    ' equals MDno gives rad from its R(0). If none matches, rad
                                    ' keeps its earlier value in this call, starting at 0.
                                    For m = 1 To DC_TBL(0).cd
                                        If DC_TBL(m).cd = MDno Then
                                            rad = DC_TBL(m).R(0)
                                            Exit For
                                        End If
                                    Next m
                                    ' The row's own angle is used directly in Cos and Sin below,
                                    ' so it is already in radians. Only the placement angle needs
                                    ' converting.
                                    ang2 = SunData(3, i) + ang * Math.PI / 180.0!
                                    ' rad is taken off the height and width and added to the gap.
                                    MHeight = CSng(SunData(5, i) * SclY - rad)
                                    MWidth = CSng(SunData(6, i) * SclX - rad)
                                    MGap = CSng(SunData(7, i) * SclX + rad)

                                    ' The start point is set back so the text is centred on the
                                    ' row's point. The full length is n*(W+G)-G, and half of it is
                                    ' taken along the text angle; half the height is taken across
                                    ' it. For example, 3 characters with W=2, G=1, H=4 at angle 0
                                    ' give length 8 and a start point 4 left and 2 below.
                                    WW1(0).R(0) = SunData(1, i) * SclX - ((Len(TextSet) * (MWidth + MGap) - MGap) / 2.0!) * Math.Cos(SunData(3, i)) + (MHeight / 2.0!) * Math.Sin(SunData(3, i))
                                    WW1(0).R(1) = SunData(2, i) * SclY - (MHeight / 2.0!) * Math.Cos(SunData(3, i)) + ((Len(TextSet) * (MWidth + MGap) - MGap) / 2.0!) * Math.Sin(SunData(3, i))
                                    xx = WW1(0).R(0)
                                    yy = WW1(0).R(1)
                                    If df = 0 Then
                                        WW1(0).R(0) = xx * cx - yy * ang_rad + sx
                                        WW1(0).R(1) = xx * ang_rad + yy * cx + sy
                                    End If
                                    WW1(0).R(2) = ang2
                                    WW1(0).R(3) = MHeight
                                    WW1(0).R(4) = MWidth
                                    WW1(0).R(5) = MGap
                                    WW1(0).L(0) = 0
                                    WW1(0).L(1) = -1
                                    WW1(0).L(2) = 0
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))
                                    Call TFDT_set(EP, CNT, 0)
                                    '###############################
                                    TFDT.RID = 4
                                    TFDT.typ = 7
                                    m = Len(TextSet)
                                    ' At most 63 character codes are copied, and a 0 is written
                                    ' after the last one, so c needs at least 64 slots.
                                    If m > 63 Then m = 63
                                    For lx = 1 To m
                                        WW1(0).c(lx - 1) = Asc(Mid$(TextSet, lx, 1))
                                    Next lx
                                    WW1(0).c(m) = 0
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))
                                    Call TFDT_set(EP, CNT, 0)
                                End If
                            End If
                        Case 7
                            ' The nested insertion point is scaled and rotated by this placement.
                            ' The nested angle adds to ang, and the nested scales multiply by SclX
                            ' and SclY. df is not passed, so nested text is always rotated.
                            xx = SunData(2, i) * SclX
                            yy = SunData(3, i) * SclY
                            ang2 = xx * cx - yy * ang_rad
                            ang1 = xx * ang_rad + yy * cx

                            If DXF_IST_PUT(SunData(1, i), CSng(ang2 + sx), CSng(ang1 + sy), SunData(4, i) + ang, SunData(5, i) * SclX, SunData(6, i) * SclY, SunData(7, i), SunData(8, i), CSng(SunData(9, i)), CSng(SunData(10, i)), EP, CNT) < 0 Then GoTo 1
                        Case 6
                            If InChk0.Checked Then
                                ' The vertex flag in SunData(4, i) is 0 for the first vertex, 1
                                ' for a middle one and any other value for the last. Each segment
                                ' is one record from the previous vertex to this one. lx remembers
                                ' the index of the first vertex.
                                If SunData(4, i) = 0 Then
                                    lx = i
                                    ZeroMemory(TFDT, Len(TFDT))
                                    'Line Or Arc
                                    TFDT.flg = &H1S
                                    TFDT.IID = 2
                                    TFDT.L = CInt(LNoGai)
                                    TFDT.RID = 2
                                    TFDT.typ = 1
                                    TFDT.POJ = 1
                                    TFDT.SGN = 99
                                    TFDT.DCD = CInt(DnoGai)
                                    xx = SunData(1, i) * SclX
                                    yy = SunData(2, i) * SclY
                                    TFDT.R(0) = cx * xx - ang_rad * yy + sx
                                    TFDT.R(1) = ang_rad * xx + cx * yy + sy
                                ElseIf SunData(4, i) = 1 Then
                                    ' Mod binds tighter than minus, so this tests i - (lx Mod 2) >
                                    ' 0.
                                    If i - lx Mod 2 > 0 Then
                                        xx = SunData(1, i) * SclX
                                        yy = SunData(2, i) * SclY
                                        TFDT.R(2) = cx * xx - ang_rad * yy + sx
                                        TFDT.R(3) = ang_rad * xx + cx * yy + sy
                                        Call GETFIELD_TFDT(TFDT, WW1(0))
                                        ' A positive SunData(3, i) on the vertex that ends a
                                        ' segment is stored in R(6), with L(1) set to 1; otherwise
                                        ' L(1) is 0.
                                        If SunData(3, i) > 0! Then
                                            WW1(0).R(6) = CDbl(SunData(3, i))
                                            WW1(0).L(1) = 1
                                        Else
                                            WW1(0).L(1) = 0
                                        End If
                                        Call PUTFIELD_TFDT(TFDT, WW1(0))
                                        Call TFDT_set(EP, CNT, 0)
                                        xx = TFDT.R(2)
                                        yy = TFDT.R(3)
                                    End If
                                    ' The next segment is started with RID 3 at the end point just
                                    ' written. With vertices A, B, C, D this gives A-B as RID 2,
                                    ' B-C as RID 3 and C-D as RID 4.
                                    ZeroMemory(TFDT, Len(TFDT))
                                    TFDT.flg = &H1S
                                    TFDT.IID = 2
                                    TFDT.L = CInt(LNoGai)
                                    TFDT.RID = 3
                                    TFDT.typ = 1
                                    TFDT.POJ = 1
                                    TFDT.SGN = 99
                                    TFDT.DCD = CInt(DnoGai)
                                    TFDT.R(0) = xx
                                    TFDT.R(1) = yy
                                Else
                                    ' The last vertex overwrites RID with 4, so with only two
                                    ' vertices the single segment is RID 4, and with three
                                    ' vertices the second segment, started as RID 3, becomes RID
                                    ' 4.
                                    TFDT.RID = 4
                                    xx = SunData(1, i) * SclX
                                    yy = SunData(2, i) * SclY
                                    TFDT.R(2) = cx * xx - ang_rad * yy + sx
                                    TFDT.R(3) = ang_rad * xx + cx * yy + sy
                                    Call GETFIELD_TFDT(TFDT, WW1(0))
                                    If SunData(3, i) > 0! Then
                                        WW1(0).R(6) = CDbl(SunData(3, i))
                                        WW1(0).L(1) = 1
                                    Else
                                        WW1(0).L(1) = 0
                                    End If
                                    Call PUTFIELD_TFDT(TFDT, WW1(0))
                                    Call TFDT_set(EP, CNT, 0)
                                End If
                            End If
                    End Select
                Next i
                ' Each row step adds yi scaled by SclY, and each column step adds xi scaled by
                ' SclX while resetting sy to Y.
                sy = sy + CSng(yi) * SclY
            Next k
            sx = sx + CSng(xi) * SclX
            sy = Y
        Next j
        Exit Function
1:
        ' Reached only through On Error, and the -1 is checked by a recursive caller at the kind 7
        ' step.
        Return -1
    End Function

End Class
