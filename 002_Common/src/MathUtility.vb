' Supplies plane-geometry helpers for angles in radians, lengths, tolerance comparisons, and for
' offsetting, shortening and dividing segments into bent point lists, plus two route searches
' built on external hit checks. MagnetRoot_Manager wraps a single MagnetRoot, which keeps the
' input points whose preceding segment passes DRCCHK_LINE. SemiAutoRoot_Manager keeps a shared
' list of SemiAutoRoot candidates, and executing an incomplete candidate finds its first segment
' that DRCSAR_LINE reports as hitting. That candidate is then replaced by two branches that detour
' toward opposite ends of the hit segments and are appended to the same list. The manager
' repeatedly drops flagged candidates, sorts the rest and expands one until all are complete, so
' it must be constructed, then initialized, then executed.
Imports System.Math
Imports System.Linq

Public Module MathUtility
    ''' <summary>
    ''' Angular tolerance in radians that CheckParallel uses to compare the Atan2 direction angles
    ''' of the two lines.
    ''' </summary>
    Private Const REPS As Double = 0.001745
    ''' <summary>
    ''' One full turn in radians, used by CheckParallel for wrap-around and by ShortenArc to scale
    ''' angles to 3600000 integer units per turn.
    ''' </summary>
    Private Const PI2 As Double = 6.283185307179586

    ''' <summary>2平行線判定</summary>
    ''' <param name="l1x1">始点X</param>
    ''' <param name="l1y1">始点Y</param>
    ''' <param name="l1x2">終点X</param>
    ''' <param name="l1y2">終点Y</param>
    ''' <param name="l2x1">始点X</param>
    ''' <param name="l2y1">始点Y</param>
    ''' <param name="l2x2">終点X</param>
    ''' <param name="l2y2">終点Y</param>
    ''' <returns>（VB）True=平行,False=平行でない 
    ''' （NCL)        1=平行、0=平行でない     </returns>
    Public Function CheckParallel(ByVal l1x1 As Double, ByVal l1y1 As Double, ByVal l1x2 As Double, ByVal l1y2 As Double, _
                                      ByVal l2x1 As Double, ByVal l2y1 As Double, ByVal l2x2 As Double, ByVal l2y2 As Double)
        ' Works out each line's direction angle with Atan2, which falls in (-π, π], and treats
        ' lines as parallel when the angles differ by about 0, π or 2π, so opposite directions
        ' also count as parallel. No return type is declared, so the Boolean result comes back as
        ' Object.
        Dim ax1x2, ay1y2, bx1x2, by1y2, d, a1, a2 As Double
        ax1x2 = l1x2 - l1x1
        ay1y2 = l1y2 - l1y1
        bx1x2 = l2x2 - l2x1
        by1y2 = l2y2 - l2y1

        If ax1x2 = 0 And ay1y2 = 0 Or bx1x2 = 0 And by1y2 = 0 Then
            CheckParallel = True
            Exit Function
        End If

        a1 = Atan2(ay1y2, ax1x2)
        a2 = Atan2(by1y2, bx1x2)
        ' d lies in [0, 2π]. Example: (0,0)-(1,0) gives a1 = 0 and (1,1)-(0,1) gives a2 = π, so d
        ' = π and the π test below returns True.
        d = Abs(a1 - a2)
        If d < REPS Then
            CheckParallel = True
            Exit Function
        End If

        ' Covers directions on either side of the ±π seam, such as a1 just under π and a2 just
        ' over -π, where d comes out near 2π rather than near 0.
        If Abs(d - PI2) < REPS Then
            CheckParallel = True
            Exit Function
        End If

        If Abs(d - PI) < REPS Then
            CheckParallel = True
            Exit Function
        End If

        CheckParallel = False
    End Function
    ''' <summary>
    ''' Cuts off digits beyond iDigits decimal places by truncating toward zero. Example: 1.2345
    ''' with 2 becomes Floor(123.45)/100 = 1.23, and -1.2345 becomes Ceiling(-123.45)/100 = -1.23. A
    ''' negative iDigits truncates to tens or hundreds instead.
    ''' </summary>
    Public Function ToRoundDown(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        Dim dCoef As Double = Math.Pow(10, iDigits)

        Return If(dValue > 0, Math.Floor(dValue * dCoef) / dCoef, _
                              Math.Ceiling(dValue * dCoef) / dCoef)

    End Function
    ''' <summary>
    ''' Returns the direction from start to end in radians, normalized to [0, 2π), or the marker
    ''' -999 when both points coincide. Example: (0,0)-(-1,-1) gives Atan2 = -3π/4, which becomes
    ''' 5π/4 after the negative case is shifted up.
    ''' </summary>
    Public Function GetLineAngle(ByVal xs As Double, ByVal ys As Double, ByVal xe As Double, ByVal ye As Double) As Double
        Dim dx, dy, td As Double

        dx = xe - xs
        dy = ye - ys

        If (dx = 0 And dy = 0) Then
            td = -999
        Else
            If dx = 0 Then
                ' A vertical line is resolved without Atan2: downward gives 3π/2 and upward gives
                ' π/2.
                td = IIf(dy < 0, (270 / 360 * 2 * PI), (90 / 360 * 2 * PI))
            Else
                td = Math.Atan2(dy, dx)
            End If

            td = td Mod (2 * PI)        '180°を越す角度を求める
            ' Values within about 1.7e-6 radian of zero are snapped to exactly 0, so nearly
            ' horizontal rightward lines do not come out just under 2π after the shift below.
            If Math.Abs(td) < 0.0000017453 Then
                td = 0.0#
            End If
            If td < 0 Then          '負を回避
                td += 2 * PI
            End If
        End If

        GetLineAngle = td
    End Function
    ''' <summary>
    ''' Passes the circle (cx, cy, len) and the line to PSCcrscl, then derives the start angle from
    ''' its yy output and the end angle from its xx output, each subtracted from
    ''' UnitUtility.ToRadian(360).
    ''' </summary>
    Public Sub GetArcAngle(cx As Double, cy As Double, len As Double, lx1 As Double, ly1 As Double, lx2 As Double, ly2 As Double, ByRef sa As Double, ByRef ea As Double)
        Dim xx, yy As Double
        Dim sx, sy, ex, ey As Double
        Dim HitCount As Integer = PSCcrscl(cx, cy, len, lx1, ly1, lx2, ly2, 1, sx, ex, sy, ey, xx, yy)
        sa = UnitUtility.ToRadian(360) - yy
        ea = UnitUtility.ToRadian(360) - xx
    End Sub
    ''' <summary>
    ''' Straight-line distance between the two points.
    ''' </summary>
    Public Function GetOneLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim X, Y As Double

        X = Abs(x1 - x2)
        Y = Abs(y1 - y2)

        Return Sqrt(X * X + Y * Y)
    End Function
    ''' <summary>
    ''' Arc length for a sweep from sa to ea with increasing angle, adding a full turn to ea when
    ''' the sweep crosses zero. Example: cr = 10, sa = 3π/2, ea = π/2 gives ea = 5π/2, a sweep of π
    ''' and a length of 10π. Equal angles give 0, not a full circle.
    ''' </summary>
    Public Function GetOneArc(ByVal cr As Double, ByVal sa As Double, ByVal ea As Double) As Double
        Dim s_Diff As Double

        If sa > ea Then ea = ea + Math.PI * 2

        s_Diff = ea - sa
        Return cr * s_Diff

    End Function

    Public Function hypot(ByVal a As Double, ByVal b As Double) As Double
        Return Sqrt((a ^ 2) + (b ^ 2))
    End Function
    ''' <summary>
    ''' Csmale is True when a is at least b - 0.00005, and Clarge is True when a is at most b +
    ''' 0.00005.
    ''' </summary>
    Public Function Csmale(ByVal a As Double, ByVal b As Double) As Boolean
        Return (a + 0.00005 >= b)
    End Function
    Public Function Clarge(ByVal a As Double, ByVal b As Double) As Boolean
        Return (a - 0.00005 <= b)
    End Function
    ''' <summary>
    ''' True when a and b differ by no more than 0.00005. Example: Ceq(1.00004, 1) passes both
    ''' one-sided tests.
    ''' </summary>
    Public Function Ceq(ByVal a As Double, ByVal b As Double) As Boolean
        Return Clarge(a, b) And Csmale(a, b)
    End Function
    Public Sub Swap(Of val)(ByRef a As val, ByRef b As val)
        Dim c As val = a
        a = b
        b = c
    End Sub
    ''' <summary>
    ''' Moves both endpoints by the same perpendicular distance dd, so the segment keeps its length
    ''' and direction. With Vec = 0 the shift is along (dy, -dx)/d, the right-hand side when walking
    ''' from start to end. Any other Vec shifts to the left, and a negative dd flips the side.
    ''' </summary>
    Public Sub MoveLine(ByRef sx As Double, ByRef sy As Double, _
                        ByRef ex As Double, ByRef ey As Double, ByVal dd As Double, ByVal Vec As Byte)
        Dim dx As Double = ex - sx
        Dim dy As Double = ey - sy
        Dim d As Double = hypot(dx, dy)
        Dim x As Double
        Dim y As Double

        ' A segment shorter than the Ceq tolerance has no defined direction, so it is left
        ' unchanged.
        If Ceq(d, 0.0#) Then Exit Sub

        ' Example: (0,0)-(10,0) with dd = 2 and Vec = 0 gives x = 0 and y = 2, so the line moves
        ' to y = -2.
        x = dd * dy / d
        y = dd * dx / d

        If Vec = 0 Then
            sx = sx + x
            ex = ex + x
            sy = sy - y
            ey = ey - y
        Else
            sx = sx - x
            ex = ex - x
            sy = sy + y
            ey = ey + y
        End If

    End Sub
    ''' <summary>
    ''' Overload for a LineData value: hands its four coordinates and the offset to PSCmvline.
    ''' </summary>
    Public Sub MoveLine(ByRef xy As LineData, ByVal dl As Double, ByVal dir As Integer)
        PSCmvline(xy.x1, xy.y1, xy.x2, xy.y2, dl, dir)
    End Sub
    ''' <summary>
    ''' Pulls the end point back toward the start by dd along the segment, and the start point never
    ''' moves. Example: (0,0)-(10,0) with dd = 3 ends at (7,0). A negative dd extends the segment
    ''' past its end instead.
    ''' </summary>
    Public Sub ShortenLine(ByRef sx As Double, ByRef sy As Double, _
                           ByRef ex As Double, ByRef ey As Double, ByVal dd As Double)
        Dim dx As Double
        Dim dy As Double
        Dim d As Double
        Dim hx As Double
        Dim hy As Double

        dx = (ex - sx) * (ex - sx)
        dy = (ey - sy) * (ey - sy)
        d = Math.Sqrt(dx + dy)

        If d = 0.0# Then Exit Sub

        ' Clamping dd to the length means the end can at most reach the start and never passes it.
        ' Example: dd = 15 on a length-10 segment ends at the start point.
        If d < dd Then dd = d

        hx = (ex - sx) * dd / d
        hy = (ey - sy) * dd / d

        ex = ex - hx
        ey = ey - hy

    End Sub
    ' 始点or終点 削る量 削る角の方向
    Public Sub ShortenArc(ByVal tp As Integer, ByVal cr As Double, ByRef sa As Double, ByVal ea As Double, ByVal dr As Integer, _
                            ByVal dd As Double)
        ' Trims an arc by the arc length dd, measured on radius cr, at the end chosen by tp, in
        ' the sweep direction dr (0 or 1). Only sa is written back to the caller because ea is
        ' taken by value. Example: cr = 10 and dd = 1 move sa by 0.1 radian, unless the sweep is
        ' shorter than that.
        Dim ang1 As Integer
        Dim ang2 As Integer
        Dim dang As Double
        Dim hang As Double

        If tp = 0 Then

            ' Scales radians to integer units of 3600000 per turn. Assigning to Integer rounds to
            ' the nearest unit, so angles closer than one unit count as equal below.
            ang1 = sa / PI2 * 3600000
            ang2 = ea / PI2 * 3600000

        Else

            ang1 = ea / PI2 * 3600000
            ang2 = sa / PI2 * 3600000

        End If

        If ang1 = ang2 Then Exit Sub

        ' Normalizes the pair so that the sweep in direction dr runs from ang1 to ang2; after
        ' this, the absolute difference is the arc's angular span.
        SCstdang2(ang1, ang2, dr)

        dang = Math.Abs(ang1 - ang2) / 3600000 * PI2
        ' Converts the trim length to an angle, since arc length equals radius times angle.
        hang = dd / cr

        If dang < hang Then
            hang = dang
        End If

        ' The sign depends on both tp and dr: tp = 0 adds hang for dr = 0 and subtracts it for dr
        ' = 1, and the other tp reverses both signs.
        If tp = 0 Then
            If dr = 0 Then
                sa = sa + hang
            Else
                sa = sa - hang
            End If
        Else
            If dr = 0 Then
                sa = sa - hang
            Else
                sa = sa + hang
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adjusts two angles given in 3600000-unit turns so that cd = 0 leaves bang &lt; eang and cd =
    ''' 1 leaves bang &gt; eang. Any cd other than 0 or 1 returns -1 with nothing changed, and
    ''' success returns 0. Example: cd = 0 with 3000000 and 600000 becomes 3000000 and 4200000, a
    ''' span of one third of a turn.
    ''' </summary>
    Private Function SCstdang2(ByRef bang As Integer, ByRef eang As Integer, ByVal cd As Integer)
        Dim tmp1 As Integer
        Dim tmp2 As Integer

        If cd <> 0 And cd <> 1 Then Return -1

        tmp1 = bang
        tmp2 = eang

        ' Mod keeps the sign, so any value strictly between -3600000 and 3600000 gets one full
        ' turn added, which lifts 0 to 3600000 and negative angles above zero.
        If tmp1 = tmp1 Mod 3600000 Then
            tmp1 = tmp1 + 3600000
        End If
        If tmp2 = tmp2 Mod 3600000 Then
            tmp2 = tmp2 + 3600000
        End If

        If tmp1 = 0 And cd = 1 Then
            tmp1 = 3600000
        End If

        If tmp2 = 0 And cd = 0 Then
            tmp2 = 3600000
        End If

        ' Direction 1 needs bang above eang, so eang drops by a turn when the pair is not already
        ' in that order.
        If cd = 1 And tmp1 <= tmp2 Then
            tmp2 = tmp2 - 3600000
        End If

        ' Direction 0 needs bang below eang, so bang drops by a turn when needed, and an equal
        ' pair ends up a full turn apart.
        If cd = 0 And tmp1 >= tmp2 Then
            tmp1 = tmp1 - 3600000
        End If

        bang = tmp1
        eang = tmp2

        Return 0

    End Function
    ''' <summary>
    ''' Divides A→B into steps of length S and returns A, the intermediate step points and then B,
    ''' so the last piece absorbs the remainder. Example: (0,0)-(10,0) with S = 3 gives 10/3 rounded
    ''' to 3 pieces and points (0,0), (3,0), (6,0), (10,0). A zero length or a piece count of zero
    ''' returns just A and B.
    ''' </summary>
    Public Function LineCutter(ByVal Ax As Double, ByVal Ay As Double, _
                               ByVal Bx As Double, ByVal By As Double, ByRef S As Double, ByVal Ang As Short) As List(Of Pnt)
        Dim OnePiece As Integer
        Dim OneLen As Double
        Dim TotLen As Double
        Dim RenP As List(Of Pnt)
        Dim HendP As Pnt

        Dim xx As Double = Bx, yy As Double = By

        TotLen = GetOneLine(Ax, Ay, xx, yy)

        ' Ang 1 treats S as a step in Y and Ang 2 treats it as a step in X, rescaling S along the
        ' line and writing it back through ByRef. Example: (0,0)-(3,4) with S = 2 and Ang 1 gives
        ' S = 5/(4/2) = 2.5 and points (0,0), (1.5,2), (3,4).
        Select Case Ang
            Case 0
            Case 1
                Dim tmp As Double
                tmp = GetOneLine(0, Ay, 0, yy)
                tmp = tmp / S
                S = TotLen / tmp
            Case 2
                Dim tmp2 As Double
                tmp2 = GetOneLine(Ax, 0, xx, 0)
                tmp2 = tmp2 / S
                S = TotLen / tmp2
        End Select
        ' Assignment to Integer rounds the piece count, so it can round up. Example: length 10
        ' with S = 3.8 gives 3 pieces and OneLen = 11.4, and ShortenLine then receives -1.4 and
        ' extends the temporary end to 11.4.
        OnePiece = TotLen / S
        OneLen = OnePiece * S

        If TotLen = 0 Or OnePiece <= 0 Or OneLen <= 0 Then
            OnePiece = 0
        Else
            ' Only the working end (xx, yy) is moved, so that dividing A→(xx, yy) into OnePiece
            ' parts lands every inner point exactly S apart. The original B is still appended
            ' last.
            ShortenLine(Ax, Ay, xx, yy, TotLen - OneLen)
        End If
        RenP = New List(Of Pnt)
        HendP = New Pnt
        HendP.X = Ax : HendP.Y = Ay
        RenP.Add(HendP)
        For i As Integer = 1 To OnePiece - 1
            HendP.X = Ax + i * (xx - Ax) / OnePiece
            HendP.Y = Ay + i * (yy - Ay) / OnePiece
            RenP.Add(HendP)
        Next
        HendP.X = Bx : HendP.Y = By
        RenP.Add(HendP)
        Return RenP
    End Function
    ''' <summary>
    ''' Returns four points S, Nd, Ta, E, which replace the straight line with a bent path whose
    ''' middle leg Nd→Ta is displaced by dd. Vec chooses the side.
    ''' </summary>
    Public Function LineToMiterLine(ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, _
                  ByVal dd As Double, ByVal Vec As Double, ByVal ang As Short) As List(Of Pnt)
        Dim ret As New List(Of Pnt)
        Dim xx, yy, r As Double
        Dim NdPosX As Double
        Dim NdPosY As Double
        Dim TaPosX As Double
        Dim TaPosY As Double

        ' Vec = 0 keeps dd positive and anything else negates it, and both the shifts and MoveLine
        ' below follow that sign.
        r = IIf(Vec = 0, dd, -dd)

        '角度がないなら
        NdPosX = SX : NdPosY = SY
        TaPosX = EX : TaPosY = EY

        '角度がないなら（平行移動）
        '角度がないなら
        Select Case ang
            Case 0 '角度なし
                ' Case 0 offsets the whole line sideways, using the right-hand side for a positive
                ' r as in MoveLine.
                MoveLine(NdPosX, NdPosY, TaPosX, TaPosY, r, 0)
            Case 1 'X方向
                ' Case 1 sets both middle points to x = SX + r, keeping SY and EY, and case 2 sets
                ' both to y = SY + r, keeping SX and EX.
                NdPosX = SX + r
                TaPosX = SX + r
            Case 2 'Y方向
                NdPosY = SY + r
                TaPosY = SY + r
            Case 3 '斜め
                Dim Angle As Double = GetLineAngle(SX, SY, EX, EY)
                Dim dAngle As Double = ToDegree(Angle)
                ' (CInt(dAngle) \ 90) Mod 2 is odd for lines in the second or fourth quadrant,
                ' which pick N = ToRadian(45), while the others pick ToRadian(135). Nd is stepped
                ' off S along N, and Ta is reached from Nd along N turned by 90° the other way, so
                ' for a line at angle 0 the legs run at 135° and then 45°. SL scales the second
                ' leg from the line length and angle.
                Dim N As Double = IIf(CInt(dAngle) \ 90 Mod 2 <> 0, ToRadian(45), ToRadian(135))
                Dim SL As Double
                NdPosX = SX + r * Cos(N)
                NdPosY = SY + r * Sin(N)
                SL = GetOneLine(SX, SY, EX, EY)
                If CInt(dAngle) \ 90 Mod 2 <> 0 Then
                    SL = -(SL * Sin(ToRadian(dAngle + 135)))
                Else
                    SL = SL * Sin(ToRadian(dAngle + 45))
                End If
                N += IIf(CInt(dAngle) \ 90 Mod 2 <> 0, ToRadian(90), -ToRadian(90))
                TaPosX = NdPosX + SL * Cos(N)
                TaPosY = NdPosY + SL * Sin(N)

        End Select
        ret.Add(New Pnt(SX, SY))
        ret.Add(New Pnt(NdPosX, NdPosY))
        ret.Add(New Pnt(TaPosX, TaPosY))
        ret.Add(New Pnt(EX, EY))
        Return ret
    End Function
    ''' <summary>
    ''' Returns six points S, Nd, E_Nd, E_Ta, Ta, E, forming a chamfered detour. The inner legs are
    ''' offset by o = r ∓ a third of the relevant length, and the outer leg is offset by the full r
    ''' and trimmed by that third at each end.
    ''' </summary>
    Public Function LineToMiterELine(ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, _
                  ByVal dd As Double, ByVal Vec As Double, ByVal ang As Short) As List(Of Pnt)
        Dim ret As New List(Of Pnt)
        Dim xx, yy, r, o As Double
        Dim NdPosX As Double
        Dim NdPosY As Double
        Dim TaPosX As Double
        Dim TaPosY As Double
        Dim E_NdPosX As Double
        Dim E_NdPosY As Double
        Dim E_TaPosX As Double
        Dim E_TaPosY As Double
        Dim E_1P As Double

        r = IIf(Vec = 0, dd, -dd)

        '角度がないなら
        NdPosX = SX : NdPosY = SY
        TaPosX = EX : TaPosY = EY
        E_NdPosX = SX : E_NdPosY = SY
        E_TaPosX = EX : E_TaPosY = EY

        '角度がないなら（平行移動）
        '角度がないなら
        Select Case ang
            Case 0 '角度なし
                ' E_1P is one third of the line length for cases 0 and 3, of the Y span for case 1
                ' and of the X span for case 2, and it carries the sign of r so that o lies
                ' between 0 and r.
                E_1P = GetOneLine(SX, SY, EX, EY) / 3
                o = r - IIf(Vec = 0, E_1P, -E_1P)
                MoveLine(NdPosX, NdPosY, TaPosX, TaPosY, o, 0)
                MoveLine(E_NdPosX, E_NdPosY, E_TaPosX, E_TaPosY, r, 0)
            Case 1 'X方向
                E_1P = GetOneLine(0, SY, 0, EY) / 3
                o = r - IIf(Vec = 0, E_1P, -E_1P)
                NdPosX = SX + o
                TaPosX = SX + o
                E_NdPosX = SX + r
                E_TaPosX = SX + r
            Case 2 'Y方向
                E_1P = GetOneLine(SX, 0, EX, 0) / 3
                o = r - IIf(Vec = 0, E_1P, -E_1P)
                NdPosY = SY + o
                TaPosY = SY + o
                E_NdPosY = SY + r
                E_TaPosY = SY + r
            Case 3 '斜め
                Dim Angle As Double = GetLineAngle(SX, SY, EX, EY)
                Dim dAngle As Double = ToDegree(Angle)
                Dim N As Double = IIf(CInt(dAngle) \ 90 Mod 2 <> 0, ToRadian(45), ToRadian(135))
                Dim SL As Double

                E_1P = GetOneLine(SX, SY, EX, EY) / 3
                o = r - IIf(Vec = 0, E_1P, -E_1P)
                NdPosX = SX + o * Cos(N)
                NdPosY = SY + o * Sin(N)
                TaPosX = EX + o * Cos(N)
                TaPosY = EY + o * Sin(N)
                E_NdPosX = SX + r * Cos(N)
                E_NdPosY = SY + r * Sin(N)
                E_TaPosX = EX + r * Cos(N)
                E_TaPosY = EY + r * Sin(N)
        End Select
        ' The second call swaps the argument order, so ShortenLine trims the E_Nd end. Both ends
        ' therefore lose E_1P, leaving the middle third of the offset line.
        ShortenLine(E_NdPosX, E_NdPosY, E_TaPosX, E_TaPosY, E_1P)
        ShortenLine(E_TaPosX, E_TaPosY, E_NdPosX, E_NdPosY, E_1P)
        ' Example with case 0: (0,0)-(9,0), dd = 6, Vec = 0 gives r = 6, E_1P = 3, o = 3 and the
        ' points (0,0), (0,-3), (3,-6), (6,-6), (9,-3), (9,0).
        ret.Add(New Pnt(SX, SY))
        ret.Add(New Pnt(NdPosX, NdPosY))
        ret.Add(New Pnt(E_NdPosX, E_NdPosY))
        ret.Add(New Pnt(E_TaPosX, E_TaPosY))
        ret.Add(New Pnt(TaPosX, TaPosY))
        ret.Add(New Pnt(EX, EY))
        Return ret
    End Function
    ''' <summary>
    ''' Builds the same four points as LineToMiterLine for the same arguments, case for case.
    ''' </summary>
    Public Function LineToMiterALine(ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, _
                  ByVal dd As Double, ByVal Vec As Double, ByVal ang As Short) As List(Of Pnt)
        Dim ret As New List(Of Pnt)
        Dim xx, yy, r As Double
        Dim NdPosX As Double
        Dim NdPosY As Double
        Dim TaPosX As Double
        Dim TaPosY As Double

        r = IIf(Vec = 0, dd, -dd)

        '角度がないなら
        NdPosX = SX : NdPosY = SY
        TaPosX = EX : TaPosY = EY

        '角度がないなら（平行移動）
        '角度がないなら
        Select Case ang
            Case 0 '角度なし
                MoveLine(NdPosX, NdPosY, TaPosX, TaPosY, r, 0)
            Case 1 'X方向
                NdPosX = SX + r
                TaPosX = SX + r
            Case 2 'Y方向
                NdPosY = SY + r
                TaPosY = SY + r
            Case 3 '斜め
                Dim Angle As Double = GetLineAngle(SX, SY, EX, EY)
                Dim dAngle As Double = ToDegree(Angle)
                Dim N As Double = IIf(CInt(dAngle) \ 90 Mod 2 <> 0, ToRadian(45), ToRadian(135))
                Dim SL As Double
                NdPosX = SX + r * Cos(N)
                NdPosY = SY + r * Sin(N)
                SL = GetOneLine(SX, SY, EX, EY)
                If CInt(dAngle) \ 90 Mod 2 <> 0 Then
                    SL = -(SL * Sin(ToRadian(dAngle + 135)))
                Else
                    SL = SL * Sin(ToRadian(dAngle + 45))
                End If
                N += IIf(CInt(dAngle) \ 90 Mod 2 <> 0, ToRadian(90), -ToRadian(90))
                TaPosX = NdPosX + SL * Cos(N)
                TaPosY = NdPosY + SL * Sin(N)

        End Select
        ret.Add(New Pnt(SX, SY))
        ret.Add(New Pnt(NdPosX, NdPosY))
        ret.Add(New Pnt(TaPosX, TaPosY))
        ret.Add(New Pnt(EX, EY))
        Return ret
    End Function
    '''<remarks>Valueがソートされる</remarks>
    Public Sub ValueSort(ByVal Cnt As Integer, ByRef Value() As Short)
        ' Comb sort: sorts the first Cnt entries of Value ascending in place by comparing entries
        ' L apart and shrinking L by a factor of 1.3 each pass. Value must hold at least Cnt
        ' entries, and Cnt of 0 or 1 returns at once.
        Dim L, U, j, D, P1, P2 As Integer
        Dim S As Short

        If Cnt <= 1 Then
            Exit Sub
        End If

        U = Cnt - 1
        L = U

        Do
            ' Int floors the value. Example: Cnt = 5 starts from U = 4 and gives gaps 3, 2, 1, 1,
            ' and so on.
            L = Int(L / 1.3)    ' 1/1.3の間隔 
            If L < 1 Then       ' 0以下に成ると１にする 
                L = 1
            End If
            j = 0
            D = U - L           ' 比較するデータの数 
            ' The Loop While condition stops only after a pass with gap 1 makes no swap, which is
            ' what guarantees full order.
            For P1 = 0 To D
                P2 = P1 + L
                If Value(P1) > Value(P2) Then
                    S = Value(P1)
                    Value(P1) = Value(P2)
                    Value(P2) = S
                    j = j + 1
                End If
            Next
        Loop While j <> 0 Or L <> 1
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same comb sort as the Short overload, applied to Integer values.
    ''' </summary>
    Public Sub ValueSort(ByVal Cnt As Integer, ByRef Value() As Integer)
        Dim L, U, j, D, P1, P2 As Integer
        Dim S As Integer

        If Cnt <= 1 Then
            Exit Sub
        End If

        U = Cnt - 1
        L = U

        Do
            L = Int(L / 1.3)    ' 1/1.3の間隔 
            If L < 1 Then       ' 0以下に成ると１にする 
                L = 1
            End If
            j = 0
            D = U - L           ' 比較するデータの数 
            For P1 = 0 To D
                P2 = P1 + L
                If Value(P1) > Value(P2) Then
                    S = Value(P1)
                    Value(P1) = Value(P2)
                    Value(P2) = S
                    j = j + 1
                End If
            Next
        Loop While j <> 0 Or L <> 1

    End Sub
    ''' <summary>
    ''' Runs a single MagnetRoot over a copy of the given points on one layer and D code, and
    ''' returns that root's point list.
    ''' </summary>
    Public Class MagnetRoot_Manager
        Private UseLayer As Integer                     '使用するレイヤー
        Private UseDCode As Integer                     '使用するDコード
        Private CallLine As New List(Of Pnt)            '線の情報
        Private AutoSearch As New List(Of MagnetRoot)   'RootManage

        Public Sub New(ByVal Lay As Integer, ByVal DC As Integer, ByVal PM As List(Of Pnt))
            UseLayer = Lay
            UseDCode = DC
            CallLine.AddRange(PM)
            AutoSearch.Add(New MagnetRoot(UseLayer, UseDCode, CallLine))

        End Sub
        ''' <summary>
        ''' The Do loop returns on its first pass, so one MagnetRoot.Execute call decides the
        ''' result. Calling Execute again appends to the same root again.
        ''' </summary>
        Public Function Execute(Optional ByVal FastEnd As Boolean = False) As List(Of Pnt)
            Dim RenP As List(Of Pnt) = Nothing
            Do
                AutoSearch(0).Execute(AutoSearch)
                RenP = AutoSearch(0).Root
                Return RenP
            Loop
        End Function
        ''' <summary>
        ''' Orders Nothing before any root, then by RootLength.
        ''' </summary>
        Private Shared Function CompareASLength(ByVal x As MagnetRoot, ByVal y As MagnetRoot) As Integer

            If x Is Nothing Then
                If y Is Nothing Then
                    Return 0
                End If
                Return -1
            End If

            If y Is Nothing Then
                Return 1
            End If
            Dim Ret As Integer
            ' The Double difference is rounded into an Integer, so lengths within 0.5 of each
            ' other compare as equal. Example: 10.3 against 10.0 gives 0.
            Ret = x.RootLength - y.RootLength
            If Ret <> 0 Then Return Ret

            Return 0

        End Function
    End Class
    ''' <summary>
    ''' Builds RootLine from CallLine by keeping each point whose incoming segment from the previous
    ''' input point has a DRCCHK_LINE result of 0.
    ''' </summary>
    Private Class MagnetRoot
        Private UseLayer As Integer                    '使用するレイヤー
        Private UseDCode As Integer                     '使用するDコード

        Private CallLine As List(Of Pnt)                '線の情報
        Private RootLine As New List(Of Pnt)                   '検索済みのRootのリスト(便宜上RootNumberを1減らす)
        Private _RootLength As Double
        Public ReadOnly Property Root As List(Of Pnt)
            Get
                Return RootLine
            End Get
        End Property
        Public ReadOnly Property RootLength As Double
            Get
                Return _RootLength
            End Get
        End Property

        Public Sub New(ByVal Lay As Integer, ByVal DC As Integer, ByVal PM As List(Of Pnt))
            UseLayer = Lay
            UseDCode = DC
            CallLine = New List(Of Pnt)
            CallLine.AddRange(PM)

        End Sub

        ''' <summary>
        ''' Sums segments 1 through Count-2 only, so the last segment is not counted. Example: with
        ''' four points it adds 0→1 and 1→2.
        ''' </summary>
        Private Sub SetRootLength()
            '磁石RootLength
            _RootLength = 0
            If RootLine.Count < 2 Then Exit Sub
            For i As Integer = 1 To RootLine.Count - 2
                _RootLength += GetOneLine(RootLine(i - 1).X, RootLine(i - 1).Y, RootLine(i).X, RootLine(i).Y)
            Next
        End Sub

        ''' <summary>
        ''' CallLine must hold at least one point. RootLine is appended to, not cleared, and the
        ''' loop stops at Count-2, so the final input point is neither checked nor added here.
        ''' </summary>
        Public Sub Execute(ByRef Manage As List(Of MagnetRoot))
            '始点から見て終点にヒットしない所まで行く
            '作成したルートに対してRootLengthをセットする事
            Dim HitNumber As Integer
            RootLine.Add(CallLine(0))
            For i As Integer = 1 To CallLine.Count - 2
                'ヒットチェック
                HitNumber = DRCCHK_LINE(UseLayer, CallLine(i - 1).X, CallLine(i - 1).Y, CallLine(i).X, CallLine(i).Y, UseDCode)
                'ここでヒットしてない場所まで入れる（上手く行けば終点が入る）
                If HitNumber = 0 Then
                    RootLine.Add(CallLine(i))
                End If
            Next
            '一度ここでセットしないとリストのソートに使えない
            SetRootLength()
        End Sub

    End Class

    Partial Public Class SemiAutoRoot_Manager
        ''' <summary>
        ''' Owns the candidate list for the semi-automatic route from StartPoint to TargetPoint
        ''' through MidlePoint. Complete is latched to True once every remaining candidate reports
        ''' Complete.
        ''' </summary>
        Private UseLayer As Integer             '使用するレイヤー
        Private UseDCode As Integer             '使用するDコード
        Private StartPoint As Pnt
        Private TargetPoint As Pnt
        Private MidlePoint As List(Of Pnt)
        Private Complete As Boolean             'Root完成
        Private AutoSearch As List(Of SemiAutoRoot)  'RootManage

        Public Sub New(ByVal Lay As Integer, ByVal DC As Integer, ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double)
            UseLayer = Lay
            UseDCode = DC
            StartPoint = New Pnt(SX, SY)
            TargetPoint = New Pnt(EX, EY)
            MidlePoint = New List(Of Pnt)
            Complete = False
            AutoSearch = New List(Of SemiAutoRoot)
        End Sub
        ''' <summary>
        ''' Uses the given middle-point list itself as MidlePoint, so it is placed between start and
        ''' target in the first candidate.
        ''' </summary>
        Public Sub New(ByVal Lay As Integer, ByVal DC As Integer, ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, _
                       ByVal PM As List(Of Pnt))
            Me.New(Lay, DC, SX, SY, EX, EY)
            MidlePoint = PM
        End Sub
        ''' <summary>
        ''' Must run before Execute. With an empty candidate list, Execute reports failure and
        ''' returns an empty list.
        ''' </summary>
        Public Sub Initialize()
            AutoSearch.Add(New SemiAutoRoot(UseLayer, StartPoint, TargetPoint, UseDCode, MidlePoint))
        End Sub
        ''' <summary>
        ''' Each pass removes deleted candidates and sorts so that incomplete candidates come first
        ''' and complete ones follow in increasing length. It then returns the first entry once all
        ''' are complete, or expands the first, still incomplete, candidate, which appends two
        ''' branches to AutoSearch.
        ''' </summary>
        Public Function Execute(Optional ByVal FastEnd As Boolean = False) As List(Of Pnt)
            Dim RenP As List(Of Pnt) = Nothing
            Do
                'ここでトップに完成したルートを持ってきて→完成のフラグが立っている物ならそれをリターンしている
                RootManage()
                AutoSearch.Sort(AddressOf CompareASLength)
                If AutoSearch.Count = 0 Then
                    MsgBox("全てのRootが失敗")
                    Return New List(Of Pnt)
                Else
                    If Complete Then Return AutoSearch.First.Root
                    ' Above 100 candidates the search stops, and Last after sorting is the longest
                    ' complete candidate if any exists, otherwise an incomplete one.
                    If AutoSearch.Count > 100 Then
                        MsgBox("Root膨張の為強制終了")
                        Return AutoSearch.Last.Root
                    End If
                    AutoSearch(0).Execute(AutoSearch)
                End If

            Loop
        End Function

        ''' <summary>
        ''' Cok starts True and stays True only while every non-deleted candidate is Complete. An
        ''' empty list therefore also sets Complete.
        ''' </summary>
        Private Sub RootManage()
            Dim Cok As Boolean
RootMag:
            Cok = True
            For i As Integer = 0 To AutoSearch.Count - 1
                With AutoSearch(i)
                    If .Delete = True Then
                        ' Removing shifts the later indices and shortens the list, so the scan
                        ' restarts from the top after each removal.
                        AutoSearch.RemoveAt(i)
                        GoTo RootMag
                    Else
                        If Cok Then Cok = AutoSearch(i).Complete
                    End If
                End With
            Next
            If Cok Then Complete = True

        End Sub
        ''' <summary>
        ''' Removes whichever of the two candidates has the longer RootLength, and on a tie the one
        ''' at Index2.
        ''' </summary>
        Private Sub DeleteLongLine(ByVal Index1 As Integer, ByVal Index2 As Integer)
            If AutoSearch(Index1).RootLength > AutoSearch(Index2).RootLength Then
                AutoSearch.RemoveAt(Index1)
            Else
                AutoSearch.RemoveAt(Index2)
            End If

        End Sub
        ''' <summary>
        ''' Nothing sorts first, incomplete candidates sort before complete ones and are equal to
        ''' each other, and complete ones sort by length. As in MagnetRoot_Manager, length
        ''' differences below 0.5 round to equal.
        ''' </summary>
        Private Shared Function CompareASLength(ByVal x As SemiAutoRoot, ByVal y As SemiAutoRoot) As Integer

            If x Is Nothing Then
                If y Is Nothing Then
                    Return 0
                End If
                Return -1
            End If

            If y Is Nothing Then
                Return 1
            End If

            If Not x.Complete Then
                If Not y.Complete Then
                    Return 0
                End If
                Return -1
            End If
            If Not y.Complete Then
                Return 1
            End If

            Dim Ret As Integer
            Ret = x.RootLength - y.RootLength
            If Ret <> 0 Then Return Ret

            Return 0

        End Function

    End Class

    ''' <summary>
    ''' One candidate route. Execute either marks it Complete, or flags it Delete after pushing two
    ''' detouring branches, and CrossRootSet builds a branch's path around the hit segments.
    ''' </summary>
    Private Class SemiAutoRoot
        Private UseLayer As Integer                    '使用するレイヤー
        Private UseDCode As Integer                     '使用するDコード
        Private UseRoot As List(Of Pnt)
        Private _NowPoint As Pnt
        Private TargetPoint As Pnt
        ''' <summary>
        ''' Every hit record seen along this route's ancestry; running into one a second time flags
        ''' the route for deletion.
        ''' </summary>
        Private HitRecorde As New List(Of RP0_TBL_Declare)
        Private _RootLength As Double
        Private _Complete As Boolean = False
        Private _Delete As Boolean = False
        ''' <summary>
        ''' Crossings of route segments with hit segments, consumed as CrossRootSet splices detours
        ''' into the path.
        ''' </summary>
        Private CrossList As New List(Of CrossPoint)
        ''' <summary>
        ''' Hit segment table, one row per hit, where columns 1–2 and 3–4 are read as the two
        ''' endpoints of the segment.
        ''' </summary>
        Private RootTbl()() As Double
        ''' <summary>
        ''' Picks which endpoint a detour heads for first: True uses columns 1–2 and False uses
        ''' columns 3–4.
        ''' </summary>
        Private CrossVect As Boolean

        Public ReadOnly Property Root As List(Of Pnt)
            Get
                Return UseRoot
            End Get
        End Property

        Public ReadOnly Property NowPoint As Pnt
            Get
                Return _NowPoint
            End Get
        End Property

        Public ReadOnly Property RootLength As Double
            Get
                Return _RootLength
            End Get
        End Property

        Public ReadOnly Property Complete As Boolean
            Get
                Return _Complete
            End Get
        End Property

        Public ReadOnly Property Delete As Boolean
            Get
                Return _Delete
            End Get
        End Property

        ''' <summary>
        ''' Builds the initial route start, then every given middle point, then end, replacing the
        ''' two-point route that the chained constructor made.
        ''' </summary>
        Public Sub New(ByVal Lay As Integer, ByVal SP As Pnt, ByVal EP As Pnt, ByVal DC As Integer, ByVal Root As List(Of Pnt))
            Me.New(Lay, SP, EP, DC)
            Me.UseRoot.Clear()
            Me.UseRoot.Add(SP)
            Me.UseRoot.AddRange(Root)
            Me.UseRoot.Add(EP)
            SetRootLength()
        End Sub

        ''' <summary>
        ''' Branch constructor: copies the route points, crossings and hit records into new lists.
        ''' NowPoint and TargetPoint are not set, and RootLength stays 0 until CrossRootSet
        ''' recomputes it.
        ''' </summary>
        Public Sub New(ByVal Lay As Integer, ByVal DC As Integer, ByVal Root As List(Of Pnt), ByVal Cross As List(Of CrossPoint),
                       ByVal CTbl()() As Double, ByVal V As Boolean, ByVal HL As List(Of RP0_TBL_Declare))

            UseLayer = Lay
            UseDCode = DC
            UseRoot = New List(Of Pnt)
            For Each P As Pnt In Root
                UseRoot.Add(P)
            Next
            CrossList.Clear()
            For Each P As CrossPoint In Cross
                CrossList.Add(P)
            Next
            ' Array Clone copies only the outer array, so the branch shares its row arrays with
            ' the parent's table.
            RootTbl = CTbl.Clone
            CrossVect = V
            HitRecorde.Clear()
            For Each H As RP0_TBL_Declare In HL
                HitRecorde.Add(H)
            Next

        End Sub

        ''' <summary>
        ''' Same counting rule as MagnetRoot: the last segment is left out, so a two-point route has
        ''' length 0.
        ''' </summary>
        Private Sub SetRootLength()
            '磁石RootLength
            _RootLength = 0
            If UseRoot.Count < 2 Then Exit Sub
            For i As Integer = 1 To UseRoot.Count - 2
                _RootLength += GetOneLine(UseRoot(i - 1).X, UseRoot(i - 1).Y, UseRoot(i).X, UseRoot(i).Y)
            Next
        End Sub
        Public Sub New(ByVal Lay As Integer, ByVal SP As Pnt, ByVal EP As Pnt, ByVal DC As Integer)
            UseLayer = Lay
            UseDCode = DC
            _NowPoint = SP
            TargetPoint = EP
            UseRoot = New List(Of Pnt)
            '始点終点は予め入れておく
            UseRoot.Add(SP)
            UseRoot.Add(EP)
            SetRootLength()
        End Sub

        ''' <summary>
        ''' Finds the first route segment that DRCSAR_LINE reports as hitting, reads its hit rows,
        ''' records every crossing between the route and those rows, and replaces this route with
        ''' two branches. A route with no hitting segment is marked Complete instead.
        ''' </summary>
        Public Sub Execute(ByRef Manage As List(Of SemiAutoRoot))
            Dim ListLine As New List(Of Pnt)
            Dim D, D2 As SemiAutoRoot
            Dim CrossDivision As Integer = -1     'Curveが線の何本目に交わっているか
            Dim UtmpPnt As Double
            Dim UtmpPnt2 As Double

            '交点最小設定
            'ヒットチェック
            Dim Hit As Integer
            Dim SearchHit As Integer

            Dim StartX As Double
            Dim StartY As Double
            Dim EndX As Double
            Dim EndY As Double
            Dim f()() As Double

            Dim MtpX, MtpY As Integer
            Dim HitTmp As New RP0_TBL_Declare
            Dim XX, YY, ZZ As Double
            Dim tsX, tsY, teX, teY As Double
            Dim tX, tY As Double
            Dim i, j, i2 As Integer

            'ヒットする所までではなく、ヒットする始点終点を求める
            For i = 1 To UseRoot.Count - 1
                StartX = UseRoot(i - 1).X
                StartY = UseRoot(i - 1).Y
                EndX = UseRoot(i).X
                EndY = UseRoot(i).Y
                Hit = DRCSAR_LINE(UseLayer, StartX, StartY, EndX, EndY, UseDCode, HitTmp)
                If Hit <> 0 Then
                    ' IndexOf uses the equality of RP0_TBL_Declare values. A hit already recorded
                    ' ends the route here instead of branching again.
                    If HitRecorde.IndexOf(HitTmp) <> -1 Then
                        ZZ = 0
                        DRCSAR_GET(ZZ, -1)
                        _Delete = True
                        Exit Sub
                    Else
                        HitRecorde.Add(HitTmp)
                        CrossDivision = i
                        SearchHit = Hit
                        Exit For
                    End If
                End If
            Next
            If CrossDivision = -1 Then
                _Complete = True
                Exit Sub
            End If

            ' Builds SearchHit + 1 rows of 9 values, with each row filled by DRCSAR_GET for index
            ' i, and then issues the same DRCSAR_GET(ZZ, -1) call as the deletion path above.
            ReDim f(SearchHit)
            For i = 0 To SearchHit
                ReDim Preserve f(i)(8)
                DRCSAR_GET(f(i)(0), i)
            Next
            ZZ = 0
            DRCSAR_GET(ZZ, -1)

            '交点を探す
            'LineNoを入れる！
            For i = 1 To UseRoot.Count - 1
                tsX = UseRoot(i - 1).X
                tsY = UseRoot(i - 1).Y
                tX = UseRoot(i).X
                tY = UseRoot(i).Y
                '一旦ヒットする点のリストを作る
                For j = 0 To SearchHit
                    ' Coordinates are scaled by 100000 going in and the Integer results divided by
                    ' 100000 coming out, so crossing points sit on a 0.00001 grid. Index records
                    ' the route segment by its start vertex.
                    If PSCcrsll(tsX * 100000, tsY * 100000, tX * 100000, tY * 100000, 1, _
                            f(j)(1) * 100000, f(j)(2) * 100000, f(j)(3) * 100000, f(j)(4) * 100000, 1, MtpX, MtpY) = 1 Then

                        CrossList.Add(New CrossPoint(i - 1, j, MtpX / 100000, MtpY / 100000))

                    End If

                Next

            Next
            ' Pairwise exchange sort that orders crossings by route segment and, within one
            ' segment, by distance from that segment's start vertex, giving the order in which
            ' they occur along the route.
            For i = 0 To CrossList.Count - 1
                For i2 = i + 1 To CrossList.Count - 1

                    If CrossList(i).Index > CrossList(i2).Index Then
                        Dim tmpCross As CrossPoint = CrossList(i)
                        CrossList(i) = CrossList(i2)
                        CrossList(i2) = tmpCross

                    ElseIf CrossList(i).Index = CrossList(i2).Index Then
                        Dim k1 As Integer = CrossList(i).Index
                        Dim k2 As CrossPoint = CrossList(i)
                        Dim k3 As CrossPoint = CrossList(i2)
                        If GetOneLine(UseRoot(k1).X, UseRoot(k1).Y, k2.X, k2.Y) > GetOneLine(UseRoot(k1).X, UseRoot(k1).Y, k3.X, k3.Y) Then
                            Dim tmpCross As CrossPoint = CrossList(i)
                            CrossList(i) = CrossList(i2)
                            CrossList(i2) = tmpCross
                        End If

                    End If

                Next

            Next

            ' Both branches start from the same route, crossings, table and hit history and differ
            ' only in CrossVect. This route is then flagged so RootManage drops it on the next
            ' pass.
            D = New SemiAutoRoot(UseLayer, UseDCode, UseRoot, CrossList, f, False, HitRecorde)
            D2 = New SemiAutoRoot(UseLayer, UseDCode, UseRoot, CrossList, f, True, HitRecorde)
            D.CrossRootSet()
            D2.CrossRootSet()
            Manage.Add(D)
            Manage.Add(D2)
            _Delete = True
        End Sub

        ''' <summary>
        ''' Rebuilds UseRoot: along each original segment it inserts the nearest remaining crossing,
        ''' jumps to one endpoint of the crossed hit segment, and follows connected hit segments
        ''' until a further crossing is reached. Route vertices passed over in between are left out.
        ''' A dead end or an overlong walk flags the branch for deletion.
        ''' </summary>
        Public Sub CrossRootSet()
            Dim CrossDivision As Integer = -1     'Curveが線の何本目に交わっているか
            Dim UtmpPnt As Double
            Dim UtmpPnt2 As Integer
            Dim tNP As List(Of Pnt)
            Dim Ret As Integer
            Dim Sx, Sy As Double
            Dim ET As Integer
            tNP = New List(Of Pnt)
            For j1 As Integer = 1 To UseRoot.Count - 1
                ' After rejoining on segment k, CrossDivision is k + 1, so start vertices up to
                ' and including vertex k are skipped because the detour replaces them.
                If j1 > CrossDivision Then
                    tNP.Add(UseRoot(j1 - 1))
                End If
                Do
                    ' The same segment is searched again after each splice, since several detours
                    ' can leave from one segment.
                    Ret = GetCrossPoint(UseRoot(j1 - 1).X, UseRoot(j1 - 1).Y, UseRoot(j1).X, UseRoot(j1).Y)
                    If Ret = -1 Then
                        Exit Do
                    Else
                        tNP.Add(CrossList(Ret).Point)
                        ET = CrossList(Ret).Target
                        If CrossVect Then
                            tNP.Add(New Pnt(RootTbl(ET)(1), RootTbl(ET)(2)))
                        Else
                            tNP.Add(New Pnt(RootTbl(ET)(3), RootTbl(ET)(4)))
                        End If
                        CrossList.RemoveAt(Ret)

                        UtmpPnt2 = tNP.Count

                        ' Each step looks for another hit row that has an endpoint within 0.001 of
                        ' the current point, and moves to that row's other endpoint unless the
                        ' step toward it meets a remaining crossing, which ends the walk there.
                        Do
                            'ロジック・・・取得した終点と他のすべてのHitLine始点とのDistansが1μｍ以内だった場合(すでにHitLine）の同じ方向にチェックを行う
                            Sx = tNP.Last.X
                            Sy = tNP.Last.Y
                            Dim WalkCount As Integer = tNP.Count
                            For i As Integer = 0 To RootTbl.GetUpperBound(0)
                                ' The walk may add at most one point per row of the table; going
                                ' past that is treated as a loop and ends the branch.
                                If tNP.Count > UtmpPnt2 + RootTbl.GetUpperBound(0) Then
                                    'この時点でループ脱出
                                    _Delete = True
                                    Exit Sub
                                End If
                                '自分自信はチェックは入らない
                                If i <> ET Then
                                    If GetOneLine(Sx, Sy, RootTbl(i)(1), RootTbl(i)(2)) <= 0.001 Then
                                        Ret = GetCrossPoint(Sx, Sy, RootTbl(i)(3), RootTbl(i)(4))
                                        If Ret <> -1 Then Exit Do
                                        ET = i
                                        tNP.Add(New Pnt(RootTbl(i)(3), RootTbl(i)(4)))
                                        Exit For
                                    ElseIf GetOneLine(Sx, Sy, RootTbl(i)(3), RootTbl(i)(4)) <= 0.001 Then
                                        Ret = GetCrossPoint(Sx, Sy, RootTbl(i)(1), RootTbl(i)(2))
                                        If Ret <> -1 Then Exit Do
                                        ET = i
                                        tNP.Add(New Pnt(RootTbl(i)(1), RootTbl(i)(2)))
                                        Exit For
                                    End If
                                End If
                            Next
                            ' No connected row was found in this pass, so the detour cannot
                            ' continue and the branch is dropped.
                            If tNP.Count = WalkCount Then
                                _Delete = True
                                Exit Sub
                            End If
                        Loop
                        ' Ret holds the crossing where the walk met the route again, and the route
                        ' resumes at that crossing's segment.
                        CrossDivision = CrossList(Ret).Index + 1
                        tNP.Add(CrossList(Ret).Point)
                        CrossList.RemoveAt(Ret)
                    End If
                Loop
            Next
            ' The original end point always closes the rebuilt route, and then the length is
            ' recomputed for sorting.
            tNP.Add(UseRoot.Last)
            UseRoot = tNP
            SetRootLength()
        End Sub

        ''' <summary>
        ''' Returns the index of the crossing nearest to (SX, SY) among those whose TEX value from
        ''' PSCdstpl lies in [0, 1] for segment SX,SY–EX,EY, or -1 when there is none.
        ''' </summary>
        Public Function GetCrossPoint(ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double) As Integer
            Dim Ret As Integer = -1
            Dim MinDist As Double = Double.MaxValue
            Dim tX, tY, TEX, Dist As Double
            Dim tt As Double
            For i As Integer = 0 To CrossList.Count - 1
                Declare_Nclstd.PSCdstpl(CrossList(i).Point.X, CrossList(i).Point.Y, SX, SY, EX, EY, Dist, TEX, tX, tY)
                ' The Dist that PSCdstpl writes is replaced by the straight distance from the
                ' segment start, so ties and ordering follow position along the segment.
                If TEX >= 0 And TEX <= 1 Then
                    Dist = MathUtility.GetOneLine(SX, SY, CrossList(i).Point.X, CrossList(i).Point.Y)
                    If MinDist > Dist Then
                        MinDist = Dist
                        Ret = i
                    End If
                End If
            Next
            Return Ret

        End Function


    End Class

    Partial Private Structure CrossPoint
        ''' <summary>
        ''' A crossing between route segment Index, counted by its start vertex, and row Target of
        ''' the hit table, at Point.
        ''' </summary>
        Public Index As Integer         '線の何本目か
        Public Target As Integer        'TargetLine何番目のベクトルと交わっているか
        Public Point As Pnt             '交点情報
        Public Sub New(ByVal I As Integer, ByVal T As Integer, ByVal PX As Double, ByVal PY As Double)
            Index = I
            Target = T
            Point = New Pnt(PX, PY)
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return Point.X
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return Point.Y
            End Get
        End Property
    End Structure

End Module
