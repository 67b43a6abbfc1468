' Builds the command sequence for an oblong thermal shape from an "x"-separated argument string,
' feeding each value to CapReg. The string supplies two sizes D and W, an angle, a count, a bar
' width B, a radius R and an optional seventh field "r". Every call writes the same two outline
' sets of three groups first. Then flg picks the rest: NUM groups spread at 90° steps around a
' circle when flg is 0, or bar groups along the axes or diagonals, plus optional corner groups,
' for any other value. The fields capcnt, capmax and macrostr are reset at entry, and the sequence
' is closed with CapReg(-1, -1) on every path.
Option Strict Off
Option Explicit On
Imports Common.Declare_Nclstd
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ArgStr fields 1 to 6 are read on every call, and field 7 only when flg is not 0. Inside each
    ''' group, the first CapReg call has second argument 2 and a leading code of 21, 1 or 2. The
    ''' calls after it carry values with second argument 0, and CapReg(0, 1) closes the group.
    ''' </summary>
    Private Sub CstO_ths(ByVal ArgStr As String, ByVal flg As Integer)
        Dim i, R, X, Y As Double
        Dim fcnt As Integer
        Dim P, D, W As Double
        Dim H, A, B, WX As Double
        Dim TMD, TMW, TMD2, TMW2 As Double
        Dim THA As Double
        Dim NUM As Integer
        ' These shared fields are reset before the first CapReg call, so the groups written below
        ' start from a zero count and an empty string rather than adding to an earlier macro.
        capcnt = 0
        capmax = 0
        macrostr = ""

        ' D, W, B and R each go through NumCnv with the current Unit and are then divided by 1000.
        ' For example, a field read as 1500 becomes 1.5, so every later offset and size is in that
        ' divided scale.
        Call NumCnv(Unit, D, StrSep(ArgStr, "x", 1))
        D = D / 1000
        Call NumCnv(Unit, W, StrSep(ArgStr, "x", 2))
        W = W / 1000
        ' The angle is not passed through NumCnv and is stored as 360 minus the input. An input of
        ' 270 gives THA = 90, and an input of 360 gives THA = 0. An input of 0 gives 360, which
        ' matches neither of the exact tests on 0 and 90 further down.
        THA = CSng(StrSep(ArgStr, "x", 3))
        THA = 360 - THA
        ' NUM is the loop count for the circular layout when flg is 0. With flg not 0, it only
        ' decides between the single-bar case (exactly 2) and the crossed or diagonal case (any
        ' other value).
        NUM = CInt(StrSep(ArgStr, "x", 4))
        Call NumCnv(Unit, B, StrSep(ArgStr, "x", 5))
        B = B / 1000

        ' R is used to shrink the inner outline by 2R, as the size of every corner group, and in
        ' the (W - R) / 2 and (D - R) / 2 arguments of PSCcrscl.
        Call NumCnv(Unit, R, StrSep(ArgStr, "x", 6))
        R = R / 1000

        ' This branch handles D greater than W and writes the outline along the x offsets. A 21
        ' group carries D - W and W, and two code-1 groups sit at x = ±(D - W) / 2 with size W.
        ' For example, D = 1.0 and W = 0.4 give length 0.6 and end offsets ±0.3.
        If D > W Then
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(D - W, 0)
            CapReg(W, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(W, 0)
            CapReg((D - W) / 2#, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(W, 0)
            CapReg(-(D - W) / 2#, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            ' The second set repeats the first set's layout with a leading 0 instead of 1, and the
            ' size is reduced to W - 2R. With W = 0.4 and R = 0.05, every size in this set is 0.3,
            ' while the offsets ±(D - W) / 2 stay unchanged.
            CapReg(21, 2)
            CapReg(0, 0)
            CapReg(D - W, 0)
            CapReg(W - R * 2#, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(0, 0)
            CapReg(W - R * 2#, 0)
            CapReg((D - W) / 2#, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(0, 0)
            CapReg(W - R * 2#, 0)
            CapReg(-(D - W) / 2#, 0)
            CapReg(0, 0)
            CapReg(0, 1)
        Else
            ' When D is at most W, the roles swap. The 21 group carries D and W - D, and the two
            ' end groups are placed on the y offsets ±(W - D) / 2. If D equals W, those offsets
            ' are 0 and the length field is 0.
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(D, 0)
            CapReg(W - D, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(D, 0)
            CapReg(0, 0)
            CapReg((W - D) / 2#, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(D, 0)
            CapReg(0, 0)
            CapReg(-(W - D) / 2#, 0)
            CapReg(0, 1)
            ' This is the reduced second set for the D ≤ W case: sizes are D - 2R, offsets are the
            ' same ±(W - D) / 2 on y, and the leading value is 0.
            CapReg(21, 2)
            CapReg(0, 0)
            CapReg(D - R * 2#, 0)
            CapReg(W - D, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(0, 0)
            CapReg(D - R * 2#, 0)
            CapReg(0, 0)
            CapReg((W - D) / 2#, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(0, 0)
            CapReg(D - R * 2#, 0)
            CapReg(0, 0)
            CapReg(-(W - D) / 2#, 0)
            CapReg(0, 1)
        End If

        ' flg = 0 selects the circular layout. Any other flg value goes to the bar layout in the
        ' Else branch, which also reads field 7.
        If flg = 0 Then

            ' D is raised to the larger of D and W before the loop, so every circular group is
            ' placed at that larger size as its distance from the origin.
            If D < W Then D = W
            ' With NUM at 0 or less, the loop body never runs and only the outline groups and the
            ' final terminator are written.
            For fcnt = 0 To NUM - 1
                CapReg(2, 2)
                CapReg(0, 0)
                CapReg(R, 0)
                CapReg(0, 0)
                CapReg(0, 0)
                ' The position is D times the cosine and sine of fcnt * 90 + THA degrees,
                ' converted to radians. For example, D = 0.8 and THA = 315 (input 45) put fcnt = 0
                ' at about (0.566, -0.566) and fcnt = 1 at angle 405°, about (0.566, 0.566).
                CapReg(System.Math.Cos((fcnt * 90 + THA) * System.Math.PI / 180) * D, 0)
                CapReg(System.Math.Sin((fcnt * 90 + THA) * System.Math.PI / 180) * D, 0)
                CapReg(0, 1)
            Next

        Else

            ' NUM = 2 writes a single bar group of width B through the centre. Any other NUM
            ' writes either two crossed bars or four diagonal bars, chosen by the angle.
            If NUM = 2 Then
                ' P is the larger of D and W, so the bar spans from -P to P along its axis and
                ' always reaches past both sizes.
                If D > W Then
                    P = D
                Else
                    P = W
                End If
                CapReg(2, 2)
                CapReg(0, 0)
                CapReg(B, 0)
                ' Only THA exactly 0 (input 360) gives a horizontal bar from (-P, 0) to (P, 0).
                ' Every other angle, including THA = 360 from input 0, takes the Else branch and
                ' writes a vertical bar from (0, -P) to (0, P).
                If THA = 0 Then
                    CapReg(-P, 0)
                    CapReg(0, 0)
                    CapReg(P, 0)
                    CapReg(0, 0)
                    CapReg(0, 1)

                    ' Corner groups are written only when field 7 is exactly the lowercase "r".
                    ' Each corner is a code-1 group of size R at a position computed for that
                    ' corner.
                    If StrSep(ArgStr, "x", 7) = "r" Then
                        ' When D is greater than W, each of the four positions is taken from the
                        ' WX and H values left by PSCcrscl. It is given the centre (±(D - W) / 2,
                        ' 0), the value (W - R) / 2, and a line at y = ±B / 2 running from TMD to
                        ' TMD2 on x.
                        If D > W Then
                            TMD = (D - W) / 2
                            TMW = B / 2
                            TMD2 = TMD + D
                            TMW2 = B / 2
                            ' WX and H are read right after each PSCcrscl call. Each PSCcrscl call
                            ' therefore has to come before its CapReg group, because the four
                            ' calls reuse the same variables.
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = (D - W) / 2
                            TMW = -B / 2
                            TMD2 = TMD + D
                            TMW2 = -B / 2
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            ' These two groups use the centre at -(D - W) / 2 with y = B / 2 and y
                            ' = -B / 2. The line endpoints in TMD and TMD2 are set separately
                            ' before each call.
                            TMD = -(D - W) / 2
                            TMW = B / 2
                            TMD2 = TMD - D
                            TMW2 = B / 2
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = (D - W) / 2
                            TMW = -B / 2
                            TMD2 = TMD + D
                            TMW2 = -B / 2
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                        Else
                            ' When D is at most W in the horizontal-bar case, the four corners are
                            ' written directly at (±(D - B) / 2, ±B / 2) with no PSCcrscl call.
                            ' For example, D = 0.4 and B = 0.1 give (±0.15, ±0.05).
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg((D - B) / 2, 0)
                            CapReg(B / 2, 0)
                            CapReg(0, 1)

                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg((D - B) / 2, 0)
                            CapReg(-B / 2, 0)
                            CapReg(0, 1)

                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-(D - B) / 2, 0)
                            CapReg(B / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-(D - B) / 2, 0)
                            CapReg(-B / 2, 0)
                            CapReg(0, 1)
                        End If
                    End If
                Else
                    ' This is the vertical-bar case, the same bar with the axes swapped: the group
                    ' holds width B followed by the end points (0, -P) and (0, P).
                    CapReg(0, 0)
                    CapReg(-P, 0)
                    CapReg(0, 0)
                    CapReg(P, 0)
                    CapReg(0, 1)
                    ' Here the split is inverted relative to the horizontal case. Direct corner
                    ' positions (±B / 2, ±(W - R) / 2) are used when D is greater than W. PSCcrscl
                    ' positions, centred at (0, ±(W - D) / 2), are used otherwise.
                    If StrSep(ArgStr, "x", 7) = "r" Then
                        If D > W Then
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(B / 2, 0)
                            CapReg((W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-B / 2, 0)
                            CapReg((W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(B / 2, 0)
                            CapReg(-(W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-B / 2, 0)
                            CapReg(-(W - R) / 2, 0)
                            CapReg(0, 1)
                        Else
                            ' Each line here runs along y at x = ±B / 2, from (W - D) / 2 outward
                            ' by W. The next PSCcrscl call turns it into the WX and H values
                            ' written in the group.
                            TMD = B / 2
                            TMW = (W - D) / 2
                            TMD2 = B / 2
                            TMW2 = TMW + W
                            Call PSCcrscl(0, (W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = -B / 2
                            TMW = (W - D) / 2
                            TMD2 = -B / 2
                            TMW2 = TMW + W
                            Call PSCcrscl(0, (W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = B / 2
                            TMW = -(W - D) / 2
                            TMD2 = B / 2
                            TMW2 = TMW - W
                            Call PSCcrscl(0, -(W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = -B / 2
                            TMW = -(W - D) / 2
                            TMD2 = -B / 2
                            TMW2 = TMW - W
                            Call PSCcrscl(0, -(W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                        End If
                    End If
                End If
            Else
                ' P again takes the larger size, so both crossed bars, or the diagonal bars below,
                ' are sized from the longer side.
                If D > W Then
                    P = D
                Else
                    P = W
                End If
                ' The tests compare THA for exact equality, so only inputs of 360 and 270 select
                ' the crossed layout. Every other angle goes to the four diagonal bars.
                If THA = 0 Or THA = 90 Then
                    ' Two bar groups of width B are written: one horizontal from (-P, 0) to (P,
                    ' 0), then one vertical from (0, -P) to (0, P).
                    CapReg(2, 2)
                    CapReg(0, 0)
                    CapReg(B, 0)
                    CapReg(-P, 0)
                    CapReg(0, 0)
                    CapReg(P, 0)
                    CapReg(0, 0)
                    CapReg(0, 1)
                    CapReg(2, 2)
                    CapReg(0, 0)
                    CapReg(B, 0)
                    CapReg(0, 0)
                    CapReg(-P, 0)
                    CapReg(0, 0)
                    CapReg(P, 0)
                    CapReg(0, 1)

                    ' With crossed bars, both corner sets are written when "r" is given. First
                    ' come the four PSCcrscl corners, then the four direct corners, so eight
                    ' corner groups follow the two bars.
                    If StrSep(ArgStr, "x", 7) = "r" Then
                        If D > W Then
                            TMD = (D - W) / 2
                            TMW = B / 2
                            TMD2 = TMD + D
                            TMW2 = B / 2
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = (D - W) / 2
                            TMW = -B / 2
                            TMD2 = TMD + D
                            TMW2 = -B / 2
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = -(D - W) / 2
                            TMW = B / 2
                            TMD2 = TMD - D
                            TMW2 = B / 2
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = (D - W) / 2
                            TMW = -B / 2
                            TMD2 = TMD + D
                            TMW2 = -B / 2
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            ' These four direct positions (±B / 2, ±(W - R) / 2) are the ones the
                            ' vertical-bar case uses when D is greater than W. They are added here
                            ' because the vertical bar is also present.
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(B / 2, 0)
                            CapReg((W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-B / 2, 0)
                            CapReg((W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(B / 2, 0)
                            CapReg(-(W - R) / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-B / 2, 0)
                            CapReg(-(W - R) / 2, 0)
                            CapReg(0, 1)
                        Else
                            TMD = B / 2
                            TMW = (W - D) / 2
                            TMD2 = B / 2
                            TMW2 = TMW + W
                            Call PSCcrscl(0, (W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = -B / 2
                            TMW = (W - D) / 2
                            TMD2 = -B / 2
                            TMW2 = TMW + W
                            Call PSCcrscl(0, (W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = B / 2
                            TMW = -(W - D) / 2
                            TMD2 = B / 2
                            TMW2 = TMW - W
                            Call PSCcrscl(0, -(W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            TMD = -B / 2
                            TMW = -(W - D) / 2
                            TMD2 = -B / 2
                            TMW2 = TMW - W
                            Call PSCcrscl(0, -(W - D) / 2, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            ' These four direct corners (±(D - B) / 2, ±B / 2) match the
                            ' horizontal-bar case for D ≤ W and follow the four PSCcrscl corners
                            ' computed around (0, ±(W - D) / 2).
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg((D - B) / 2, 0)
                            CapReg(B / 2, 0)
                            CapReg(0, 1)

                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg((D - B) / 2, 0)
                            CapReg(-B / 2, 0)
                            CapReg(0, 1)

                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-(D - B) / 2, 0)
                            CapReg(B / 2, 0)
                            CapReg(0, 1)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(-(D - B) / 2, 0)
                            CapReg(-B / 2, 0)
                            CapReg(0, 1)
                        End If
                    End If
                Else

                    ' Any other angle writes four bar groups of width B from the ends of the
                    ' oblong outward. Each bar changes x and y by the same amount (W here, D in
                    ' the Else branch), so it runs at 45°.
                    If D > W Then
                        ' For example, D = 1.0 and W = 0.4 give a first bar from (0.3, 0) to (0.7,
                        ' 0.4). The next three bars mirror it in y, in x, and in both.
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg((D - W) / 2, 0)
                        CapReg(0, 0)
                        CapReg((D - W) / 2 + W, 0)
                        CapReg(W, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg((D - W) / 2, 0)
                        CapReg(0, 0)
                        CapReg((D - W) / 2 + W, 0)
                        CapReg(-W, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(-(D - W) / 2, 0)
                        CapReg(0, 0)
                        CapReg(-(D - W) / 2 - W, 0)
                        CapReg(W, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(-(D - W) / 2, 0)
                        CapReg(0, 0)
                        CapReg(-(D - W) / 2 - W, 0)
                        CapReg(-W, 0)
                        CapReg(0, 1)
                        ' For each diagonal bar, the endpoints are passed to PSCmvline twice:
                        ' first with B / 2 and 1, then, on the already-adjusted values, with B and
                        ' -1. After each adjustment, PSCcrscl is called and one corner group is
                        ' written, giving two corner groups per bar.
                        If StrSep(ArgStr, "x", 7) = "r" Then
                            TMD = (D - W) / 2
                            TMW = 0
                            TMD2 = (D - W) / 2 + W
                            TMW2 = W
                            ' PSCmvline receives TMD, TMW, TMD2 and TMW2, and the following
                            ' PSCcrscl call reads them again. These calls must therefore stay in
                            ' this order, and the endpoints must be reset before the next bar, as
                            ' they are below.
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            ' This second adjustment starts from the endpoints left by the first
                            ' one, not from the original bar. That is why it is given the full B
                            ' rather than B / 2.
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = (D - W) / 2
                            TMW = 0
                            TMD2 = (D - W) / 2 + W
                            TMW2 = -W
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl((D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            ' The mirrored bars use the centre -(D - W) / 2 and endpoints running
                            ' toward -(D - W) / 2 - W, with the same two-step adjustment as the
                            ' bars on the positive side.
                            TMD = -(D - W) / 2
                            TMW = 0
                            TMD2 = -(D - W) / 2 - W
                            TMW2 = W
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = -(D - W) / 2
                            TMW = 0
                            TMD2 = -(D - W) / 2 - W
                            TMW2 = -W
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl(-(D - W) / 2, 0, (W - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                        End If
                    Else
                        ' In the D ≤ W case, the bars start on the y axis at (0, ±(W - D) / 2) and
                        ' run to (±D, ±((W - D) / 2 + D)). For example, D = 0.4 and W = 1.0 give
                        ' (0, 0.3) to (0.4, 0.7).
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(0, 0)
                        CapReg((W - D) / 2, 0)
                        CapReg(D, 0)
                        CapReg((W - D) / 2 + D, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(0, 0)
                        CapReg((W - D) / 2, 0)
                        CapReg(-D, 0)
                        CapReg((W - D) / 2 + D, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(0, 0)
                        CapReg(-(W - D) / 2, 0)
                        CapReg(D, 0)
                        CapReg(-(W - D) / 2 - D, 0)
                        CapReg(0, 1)
                        CapReg(2, 2)
                        CapReg(0, 0)
                        CapReg(B, 0)
                        CapReg(0, 0)
                        CapReg(-(W - D) / 2, 0)
                        CapReg(-D, 0)
                        CapReg(-(W - D) / 2 - D, 0)
                        CapReg(0, 1)

                        ' The corners here follow the same two-step PSCmvline and PSCcrscl pattern
                        ' as the D > W diagonals, one pair per bar, with centres at (0, ±(W - D) /
                        ' 2).
                        If StrSep(ArgStr, "x", 7) = "r" Then
                            TMD = 0
                            TMW = (W - D) / 2
                            TMD2 = D
                            TMW2 = (W - D) / 2 + D
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            ' The third argument here is (D - R) / 2, while the D > W diagonals
                            ' use (W - R) / 2. In both cases it is built from the smaller of the
                            ' two sizes.
                            Call PSCcrscl(0, (W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl(0, (W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = 0
                            TMW = (W - D) / 2
                            TMD2 = -D
                            TMW2 = (W - D) / 2 + D
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl(0, (W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl(0, (W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = 0
                            TMW = -(W - D) / 2
                            TMD2 = D
                            TMW2 = -(W - D) / 2 - D
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl(0, -(W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)

                            Call PSCcrscl(0, -(W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)

                            TMD = 0
                            TMW = -(W - D) / 2
                            TMD2 = -D
                            TMW2 = -(W - D) / 2 - D
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B / 2, 1)
                            Call PSCcrscl(0, -(W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                            Call PSCmvline(TMD, TMW, TMD2, TMW2, B, -1)
                            Call PSCcrscl(0, -(W - D) / 2, (D - R) / 2, TMD, TMW, TMD2, TMW2, 1, WX, H, i, A, X, Y)
                            CapReg(1, 2)
                            CapReg(1, 0)
                            CapReg(R, 0)
                            CapReg(WX, 0)
                            CapReg(H, 0)
                            CapReg(0, 1)
                        End If
                    End If

                End If
            End If
        End If
        ' Every branch reaches this call, so the sequence always ends with CapReg(-1, -1) after
        ' the last group, even when NUM is zero or "r" is absent.
        CapReg(-1, -1)
    End Sub
End Class
