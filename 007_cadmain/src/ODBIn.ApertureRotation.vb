' Produces a D-code for an existing aperture turned by a given angle and optionally mirrored,
' reusing an existing code where it can and creating one where it can't. RotateApt first checks
' the PadData cache. It then returns the original code when the turn leaves the shape unchanged.
' For quarter turns it searches DC_TBL for a standard aperture with swapped sizes, and for any
' other angle it builds a macro in the captbl buffer through CapReg. A built macro is compared
' with the bodies already in CAPMSet; if it is new, it is appended to CAPTable, CAPMDTable,
' CAPMacro and CAPMSet, and a type-15 D-code is added that refers to it by number. Results found
' by the DC_TBL search or by adding a code are recorded in PadData, so a later call with the same
' code, angle and mirror flag returns at once.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.DataSet
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage
Imports Common.GlobalVar
Imports Common
Imports Common.Structures_MODULE
Imports Common.GEOMET_MODULE
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form
#Region "Variables"
#End Region


#Region "Shape Rotation"
    '-----------------------------------------------------------------------------
    '   形状の方向転換
    Private Function RotateApt(ByVal cd As Short, ByVal ang As Double, Optional ByVal mr As Short = 0) As Short
        Dim cnt As Integer, i As Integer, shape As Short
        Dim b As Single
        Dim a As Single, p1 As String, t As Single
        Dim xx(4) As Single

        ' SearchValue gives the list index of code cd, or -1 when cd is unknown; -1 is passed back
        ' to the caller as the failure value.
        cnt = ActiveBoardFile().Apt.SearchValue(cd)
        If cnt = -1 Then RotateApt = -1 : Exit Function

        With ActiveBoardFile().Apt.GetAt(cnt)
            For i = 0 To PadCnt - 1
                ' Results are cached in PadData by original code, mirror flag and angle, within
                ' 0.01 degrees.
                If PadData(i).OCD = cd And PadData(i).MR = mr And Math.Abs(PadData(i).Ang - ang) < 0.01 Then
                    RotateApt = PadData(i).CD
                    Exit Function
                End If
            Next i
            ' Default result: when a branch below exits early because the turn leaves the shape as
            ' it is, the caller gets the original code back and nothing is cached.
            RotateApt = cd
            ' xx carries the sizes of a new standard aperture; slots a shape doesn't set stay 0,
            ' both for the DC_TBL comparison and for AddNewDCode.
            For i = 0 To 4 : xx(i) = 0 : Next i
            ' typ Mod 16 picks the outline the branches draw (0 circle, 1 rect, 2 THMR, 3 oval, 4
            ' cut, 5 and 6 donut, 8 thermal, anything else a custom macro), and typ \ 16 the hole:
            ' 1 round, 2 rectangular.
            Select Case .typ Mod 16

                Case 0  '---  円----
                    ' A circle with no hole (typ 0) or with a round hole (typ 16) looks the same
                    ' at any angle. Any other circle type gets a rectangular R(3) by R(4) hole in
                    ' the macro below, so only that hole depends on the angle.
                    If .typ = 0 Or .typ = 16 Then
                        '30/05/08 SystemOut v512
                        Exit Function
                    ElseIf Math.Abs(ang Mod 180) < 0.00017453292519943294 Then
                        '30/05/08 SystemOut v512
                        Exit Function
                    ElseIf Math.Abs(ang Mod 90) < 0.01 Then
                        ''LOOP SET
                        xx(0) = .R(0)
                        ' At 90 degrees only the hole sides swap, so R(3) and R(4) trade places.
                        ' The search here also compares typ.
                        xx(4) = .R(3)
                        xx(3) = .R(4)
                        ' DC_TBL(0).cd holds the number of codes, so entries run from 1; sizes
                        ' match within 0.0001.
                        For i = 1 To DC_TBL(0).cd
                            If DC_TBL(i).typ = .typ And _
                               Math.Abs(DC_TBL(i).R(0) - xx(0)) < 0.0001 And _
                               Math.Abs(DC_TBL(i).R(3) - xx(3)) < 0.0001 And _
                               Math.Abs(DC_TBL(i).R(4) - xx(4)) < 0.0001 Then

                                RotateApt = DC_TBL(i).cd
                                GoTo RegisterPad
                            End If
                        Next i
                        ' No match: shape keeps the original type, and the swapped sizes in xx are
                        ' added as a new standard code after the Select.
                        shape = .typ
                    Else
                        ' Any other angle becomes a macro aperture (type 15). The capture buffer
                        ' is emptied first, so captbl, CapCnt and macrostr hold only this macro
                        ' when it is compared and stored after the Select.
                        shape = 15
                        CapCnt = 0
                        capmax = 0
                        macrostr = ""
                        ReDim captbl(capmax)
                        If mr <> 0 Then
                            ' p1 is the macro's readable name and encodes sizes, hole and angle,
                            ' with "MA" in place of "A" for a mirrored pad.
                            p1 = "Circle" & CStr(.R(0)) & "HR" & CStr(.R(3)) & "X" & CStr(.R(4)) & "MA" & CStr(ang)
                        Else
                            p1 = "Circle" & CStr(.R(0)) & "HR" & CStr(.R(3)) & "X" & CStr(.R(4)) & "A" & CStr(ang)
                        End If
                        ' The CapReg calls follow one pattern: a primitive number tagged 2, its
                        ' parameters tagged 0, a closing (0, 1), and (-1, -1) at the end of the
                        ' macro. Primitives 1 (exposure, diameter, x, y) and 21 (exposure, width,
                        ' height, x, y, rotation) follow the Gerber aperture-macro layout, and
                        ' exposure 0 draws clear. Here a dark circle of diameter R(0) is followed
                        ' by a clear R(3) by R(4) rectangle turned by the angle.
                        CapReg(1, 2) : CapReg(1, 0) : CapReg(.R(0), 0) : CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)
                        CapReg(21, 2) : CapReg(0, 0) : CapReg(.R(3), 0)
                        CapReg(.R(4), 0) : CapReg(0, 0) : CapReg(0, 0)
                        If mr <> 0 Then
                            ' For a mirrored pad the rotation written is 360 - ang and the name
                            ' carries "M".
                            CapReg(360 - ang, 0)
                        Else
                            CapReg(ang, 0)
                        End If
                        CapReg(0, 1) : CapReg(-1, -1)
                    End If
                ' Rectangle (1), oval (3) and cut (4) share the quarter-turn lookup and the hole
                ' layer.
                Case 1, 3, 4

                    ' Half turns leave these shapes as they are. Because Math.Abs is applied to
                    ' the Mod result, negative angles work the same: -90 Mod 180 = -90 and -90 Mod
                    ' 90 = 0, so -90 takes the quarter-turn path.
                    If Math.Abs(ang Mod 180) < 0.00017453292519943294 Then
                        '30/05/08 SystemOut v512
                        Exit Function
                    ElseIf Math.Abs(ang Mod 90) < 0.01 Then

                        ''    SearchAptCODE
                        xx(1) = .R(0)
                        ' A quarter turn swaps width and height. For example, a 2 by 1 rect turned
                        ' 90 degrees is looked up as 1 by 2. A round hole R(3) is kept as it is; a
                        ' rectangular hole swaps R(3) and R(4).
                        xx(0) = .R(1)
                        If .typ \ 16 = 1 Then
                            xx(3) = .R(3)
                        ElseIf .typ \ 16 = 2 Then
                            xx(3) = .R(4)
                            xx(4) = .R(3)
                        End If
                        For i = 1 To DC_TBL(0).cd
                            If DC_TBL(i).typ = .typ Then
                                If Math.Abs(DC_TBL(i).R(0) - xx(0)) < 0.0001 And _
                                    Math.Abs(DC_TBL(i).R(1) - xx(1)) < 0.0001 Then
                                    ' Because the types are already equal, the candidate's hole
                                    ' kind is the source's; without a hole, a match of the two
                                    ' sizes is enough.
                                    If DC_TBL(i).typ \ 16 = 1 Then
                                        xx(3) = .R(3)
                                        If Math.Abs(DC_TBL(i).R(3) - xx(3)) < 0.0001 Then

                                            RotateApt = DC_TBL(i).cd
                                            GoTo RegisterPad
                                        End If
                                    ElseIf DC_TBL(i).typ \ 16 = 2 Then
                                        xx(3) = .R(4)
                                        xx(4) = .R(3)
                                        If Math.Abs(DC_TBL(i).R(3) - xx(3)) < 0.0001 And _
                                            Math.Abs(DC_TBL(i).R(4) - xx(4)) < 0.0001 Then

                                            RotateApt = DC_TBL(i).cd
                                            GoTo RegisterPad
                                        End If
                                    Else
                                        RotateApt = DC_TBL(i).cd
                                        GoTo RegisterPad
                                    End If

                                End If
                            End If
                        Next i

                        shape = .typ

                    Else
                        shape = 15
                        CapCnt = 0
                        capmax = 0
                        macrostr = ""
                        ReDim captbl(capmax)
                        ' wang is the angle actually written. It differs from ang for mirrored
                        ' pads (360 - ang) and for the axis offsets of the oval and the cut.
                        Dim wang As Double

                        wang = ang
                        If .typ Mod 16 = 1 Then

                            If mr <> 0 Then
                                p1 = "Rect" & CStr(.R(0)) & "X" & CStr(.R(1)) & "MA" & CStr(wang)
                            Else
                                p1 = "Rect" & CStr(.R(0)) & "X" & CStr(.R(1)) & "A" & CStr(wang)
                            End If
                            CapReg(21, 2) : CapReg(1, 0) : CapReg(.R(0), 0)
                            CapReg(.R(1), 0) : CapReg(0, 0) : CapReg(0, 0)
                            If mr <> 0 Then
                                wang = 360 - wang
                            End If
                            CapReg(wang, 0)
                            CapReg(0, 1)

                        ElseIf .typ Mod 16 = 3 Then

                            ' Oval: b is the shorter side and the diameter of both end circles; t
                            ' becomes the long side minus b, the length of the straight middle
                            ' part.
                            If .R(0) < .R(1) Then
                                b = .R(0)
                                t = .R(1)
                                If mr <> 0 Then
                                    p1 = "Oval" & CStr(b) & "X" & CStr(t) & "M"
                                Else
                                    p1 = "Oval" & CStr(b) & "X" & CStr(t)
                                End If
                                t = t - b
                                CapReg(21, 2) : CapReg(1, 0) : CapReg(b, 0)
                                CapReg(t, 0) : CapReg(0, 0) : CapReg(0, 0)
                                ' When R(0) < R(1) the long axis lies 90 degrees past the angle of
                                ' the written rectangle, so wang is advanced after writing it and
                                ' the end circles are placed along that axis.
                                If mr <> 0 Then
                                    wang = 360 - wang
                                    CapReg(wang, 0)
                                    wang = wang + 90
                                Else
                                    CapReg(wang, 0)
                                    wang = wang + 90
                                End If
                                CapReg(0, 1)

                            Else
                                b = .R(1)
                                t = .R(0)
                                If mr <> 0 Then
                                    p1 = "Oval" & CStr(t) & "X" & CStr(b) & "M"
                                Else
                                    p1 = "Oval" & CStr(t) & "X" & CStr(b)
                                End If
                                t = t - b
                                CapReg(21, 2) : CapReg(1, 0) : CapReg(t, 0)
                                CapReg(b, 0) : CapReg(0, 0) : CapReg(0, 0)
                                If mr <> 0 Then
                                    wang = 360 - wang
                                End If
                                CapReg(wang, 0)
                                CapReg(0, 1)

                            End If
                            ' The oval name carries the angle rounded by CInt, so angles less than
                            ' a degree apart can share a name; reuse is still decided on the macro
                            ' body.
                            p1 = p1 & "A" & CStr(CInt(ang))

                            '<CENTER>
                            CapReg(1, 2) : CapReg(1, 0) : CapReg(b, 0)
                            ' The end circles sit at plus and minus t/2 along wang. Example:
                            ' R(0)=2, R(1)=1, ang=30, not mirrored: b=1 and t=1, so the middle
                            ' rectangle is 1 by 1 at 30 degrees, and circles of diameter 1 sit at
                            ' (0.433, 0.25) and (-0.433, -0.25).
                            CapReg(Math.Cos(wang * Math.PI / 180) * t / 2, 0) : CapReg(Math.Sin(wang * Math.PI / 180) * t / 2, 0)
                            CapReg(0, 1)
                            wang = wang + 180
                            CapReg(1, 2) : CapReg(1, 0) : CapReg(b, 0)
                            CapReg(Math.Cos(wang * Math.PI / 180) * t / 2, 0) : CapReg(Math.Sin(wang * Math.PI / 180) * t / 2, 0)
                            CapReg(0, 1)

                        Else    ' a/4
                            ' Cut: b is the longer side, t half the difference of the sides, and a
                            ' = (b + t) / 2. A dark circle of diameter b is drawn first. Then come
                            ' two clear rectangles, b by t (t by b when R(0) < R(1), with wang
                            ' advanced by 90), centred a from the origin along wang and along wang
                            ' + 180. Example: R(0)=4, R(1)=2, ang=0 gives b=4, t=1, a=2.5.
                            If mr <> 0 Then
                                p1 = "Cut" & CStr(.R(0)) & "X" & CStr(.R(1)) & "MA" & CStr(wang)
                            Else
                                p1 = "Cut" & CStr(.R(0)) & "X" & CStr(.R(1)) & "A" & CStr(wang)
                            End If
                            If .R(0) < .R(1) Then
                                b = .R(1)
                                t = (.R(1) - .R(0)) / 2
                                wang = wang + 90
                            Else
                                b = .R(0)
                                t = (.R(0) - .R(1)) / 2
                            End If
                            If mr <> 0 Then
                                ' The cut name gets an angle a second time, using wang after any
                                ' 90-degree advance, before the mirror step flips wang.
                                p1 = p1 & "MA" & CStr(wang)
                                wang = 360 - wang
                            Else
                                p1 = p1 & "A" & CStr(wang)
                            End If
                            a = (b + t) / 2

                            CapReg(1, 2) : CapReg(1, 0) : CapReg(b, 0)
                            CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)
                            For i = 0 To 1
                                CapReg(21, 2) : CapReg(0, 0)
                                If .R(0) < .R(1) Then
                                    CapReg(t, 0) : CapReg(b, 0)
                                    CapReg(a * Math.Cos(wang * Math.PI / 180), 0)
                                    CapReg(a * Math.Sin(wang * Math.PI / 180), 0)
                                Else
                                    CapReg(b, 0) : CapReg(t, 0)
                                    CapReg(a * Math.Cos(wang * Math.PI / 180), 0)
                                    CapReg(a * Math.Sin(wang * Math.PI / 180), 0)
                                End If
                                CapReg(wang, 0) : CapReg(0, 1)
                                wang = wang + 180
                            Next i

                        End If

                        ' The hole layer sits over whichever outline was built above: either a
                        ' clear centred circle of diameter R(3), or a clear R(3) by R(4) rectangle
                        ' turned by ang (360 - ang when mirrored). It does not use the oval or cut
                        ' offsets held in wang.
                        If .typ \ 16 = 1 Then

                            p1 = p1 & "HC" & CStr(.R(3)) & "A" & CStr(ang)

                            CapReg(1, 2) : CapReg(0, 0)
                            CapReg(.R(3), 0) : CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)
                        ElseIf .typ \ 16 = 2 Then
                            p1 = p1 & "HR" & CStr(.R(3)) & "X" & CStr(.R(4)) & "A" & CStr(ang)
                            CapReg(21, 2) : CapReg(0, 0)
                            CapReg(.R(3), 0) : CapReg(.R(4), 0)
                            CapReg(0, 0) : CapReg(0, 0)
                            If mr <> 0 Then
                                wang = 360 - ang
                            Else
                                wang = ang
                            End If
                            CapReg(wang, 0) : CapReg(0, 1)
                        End If

                        CapReg(-1, -1)
                    End If

                Case 2
                    ' Half turns leave a THMR alone. Quarter turns swap R(0) and R(1), keep R(2),
                    ' and look the result up among codes of the same type.
                    If Math.Abs(ang Mod 180) < 0.00017453292519943294 Then
                        Exit Function
                    ElseIf Math.Abs(ang Mod 90) < 0.01 Then

                        xx(1) = .R(0)
                        xx(0) = .R(1)
                        xx(2) = .R(2)
                        For i = 1 To DC_TBL(0).cd
                            If DC_TBL(i).typ = .typ Then
                                If Math.Abs(DC_TBL(i).R(0) - xx(0)) < 0.0001 And _
                                    Math.Abs(DC_TBL(i).R(1) - xx(1)) < 0.0001 And _
                                    Math.Abs(DC_TBL(i).R(2) - xx(2)) < 0.0001 Then

                                    RotateApt = DC_TBL(i).cd
                                    GoTo RegisterPad
                                End If
                            End If
                        Next i

                        shape = .typ

                    Else
                        shape = 15
                        CapCnt = 0
                        capmax = 0
                        macrostr = ""
                        ReDim captbl(capmax)
                        Dim wang As Double

                        wang = ang
                        If mr <> 0 Then
                            p1 = "THMR" & CStr(.R(0)) & "X" & CStr(.R(1)) & "X" & CStr(.R(2)) & "MA" & CStr(ang)
                        Else
                            p1 = "THMR" & CStr(.R(0)) & "X" & CStr(.R(1)) & "X" & CStr(.R(2)) & "A" & CStr(ang)
                        End If

                        ' Other angles: a dark R(0) square turned by wang, then two clear bars,
                        ' R(0) by R(2) and R(2) by R(0), that form a cross, and last a clear
                        ' centre circle of diameter R(1).
                        CapReg(21, 2) : CapReg(1, 0) : CapReg(.R(0), 0)
                        CapReg(.R(0), 0) : CapReg(0, 0) : CapReg(0, 0)
                        If mr <> 0 Then
                            wang = 360 - wang
                        End If
                        CapReg(wang, 0) : CapReg(0, 1)

                        CapReg(21, 2) : CapReg(0, 0)
                        CapReg(.R(0), 0) : CapReg(.R(2), 0)
                        CapReg(0, 0) : CapReg(0, 0)
                        If mr <> 0 Then
                            ' With mr set, each of the three rotations written is
                            ' 360 - ang.
                            wang = 360 - ang
                        End If
                        CapReg(wang, 0) : CapReg(0, 1)

                        CapReg(21, 2) : CapReg(0, 0)
                        CapReg(.R(2), 0) : CapReg(.R(0), 0)
                        CapReg(0, 0) : CapReg(0, 0)
                        If mr <> 0 Then
                            wang = 360 - ang
                        End If
                        CapReg(wang, 0) : CapReg(0, 1)

                        CapReg(1, 2) : CapReg(0, 0) : CapReg(.R(1), 0) : CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)

                        CapReg(-1, -1)
                    End If

                Case 5, 6   ' Donut
                    ' Donut pads repeat every quarter turn. At an odd multiple of 45 degrees types
                    ' 5 and 6 trade places: for 135, 135 Mod 90 = 45 and 135 Mod 45 = 0, so a type
                    ' 5 code is looked up as type 6 with R(0) and R(1) swapped.
                    If Math.Abs(ang Mod 90) < 0.00017453292519943294 Then
                        '30/05/08 SystemOut v512
                        Exit Function
                    ElseIf Math.Abs(ang Mod 45) < 0.00017453292519943294 Then

                        ''donut=polygon
                        xx(1) = .R(0)
                        xx(0) = .R(1)
                        xx(2) = .R(2)

                        If .typ = 5 Then
                            shape = 6
                        Else
                            shape = 5
                        End If
                        ' On no match, shape already names the other type, so the swapped sizes
                        ' are added as a new code of that type.
                        For i = 1 To DC_TBL(0).cd
                            If DC_TBL(i).typ = shape Then
                                If Math.Abs(DC_TBL(i).R(0) - xx(0)) < 0.0001 And _
                                    Math.Abs(DC_TBL(i).R(1) - xx(1)) < 0.0001 And _
                                    Math.Abs(DC_TBL(i).R(2) - xx(2)) < 0.0001 Then

                                    RotateApt = DC_TBL(i).cd
                                    GoTo RegisterPad
                                End If
                            End If
                        Next i
                    Else

                        shape = 15
                        CapCnt = 0
                        capmax = 0
                        macrostr = ""
                        ReDim captbl(capmax)
                        Dim wang As Double

                        wang = ang
                        ' Type 6 is drawn as type 5 turned a further 45 degrees. The macro is a
                        ' dark circle R(0), a clear circle R(1), then two clear bars, R(0) by R(2)
                        ' and R(2) by R(0), both turned by the same wang, mirrored where mr is
                        ' set.
                        If .typ = 6 Then
                            wang = wang + 45
                        End If
                        If mr <> 0 Then
                            p1 = "THMC" & CStr(.R(0)) & "X" & CStr(.R(1)) & "X" & CStr(.R(2)) & "MA" & CStr(ang)
                        Else
                            p1 = "THMC" & CStr(.R(0)) & "X" & CStr(.R(1)) & "X" & CStr(.R(2)) & "A" & CStr(ang)
                        End If

                        CapReg(1, 2) : CapReg(1, 0) : CapReg(.R(0), 0) : CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)

                        CapReg(1, 2) : CapReg(0, 0) : CapReg(.R(1), 0) : CapReg(0, 0) : CapReg(0, 0) : CapReg(0, 1)

                        CapReg(21, 2) : CapReg(0, 0) : CapReg(.R(0), 0)
                        CapReg(.R(2), 0) : CapReg(0, 0) : CapReg(0, 0)
                        If mr <> 0 Then
                            wang = 360 - wang
                        End If
                        CapReg(wang, 0) : CapReg(0, 1)

                        CapReg(21, 2) : CapReg(0, 0)
                        CapReg(.R(2), 0) : CapReg(.R(0), 0)
                        CapReg(0, 0) : CapReg(0, 0)
                        CapReg(wang, 0) : CapReg(0, 1)

                        CapReg(-1, -1)
                    End If
                Case 8  ' Standard Thermal

                    xx(0) = .R(0)
                    xx(1) = .R(1)
                    ' A standard thermal keeps its own angle in R(2), so the turn is added to it
                    ' instead of building a macro. The sum is not wrapped: R(2)=300 and ang=90
                    ' give 390.
                    xx(2) = .R(2) + ang
                    If .typ \ 16 = 1 Then
                        xx(3) = .R(3)
                    ElseIf .typ \ 16 = 2 Then
                        xx(3) = .R(3)
                        xx(4) = .R(4)
                    End If
                    For i = 1 To DC_TBL(0).cd
                        If DC_TBL(i).typ = .typ Then
                            ' Tolerances differ from the other shapes: 0.0001 on R(0), 1 on R(1),
                            ' 0.01 on R(2), and 0.001 on the hole sizes below.
                            If Math.Abs(DC_TBL(i).R(0) - xx(0)) < 0.0001 And _
                                Math.Abs(DC_TBL(i).R(1) - xx(1)) < 1 And _
                                Math.Abs(DC_TBL(i).R(2) - xx(2)) < 0.01 Then
                                ' cnt is reused here as a match flag, which the hole check clears.
                                cnt = 1

                                If DC_TBL(i).typ \ 16 = 1 Then
                                    xx(3) = .R(3)
                                    If Math.Abs(DC_TBL(i).R(3) - xx(3)) > 0.001 Then
                                        cnt = 0
                                    End If
                                ElseIf DC_TBL(i).typ \ 16 = 2 Then
                                    xx(3) = .R(3)
                                    xx(4) = .R(4)
                                    If Math.Abs(DC_TBL(i).R(3) - xx(3)) > 0.001 Or _
                                        Math.Abs(DC_TBL(i).R(4) - xx(4)) > 0.001 Then
                                        cnt = 0
                                    End If
                                End If
                                If cnt = 1 Then
                                    RotateApt = DC_TBL(i).cd
                                    GoTo RegisterPad
                                End If
                            End If
                        End If
                    Next i
                    ' Thermals never become macros; an unmatched one is added as a new thermal
                    ' code with the shifted angle.
                    shape = .typ

                Case Else

                    shape = 15

                    ' Custom macros are turned by RotateCustom, and only its sign is checked here:
                    ' a negative result fails the whole call with -1. After the Select, macrostr,
                    ' captbl and CapCnt are read as this macro's body.
                    If RotateCustom(.cd, ang, mr) < 0 Then
                        RotateApt = -1
                        Exit Function
                    End If

                    ' The name is the source macro's name from CAPMSet row 0, found through the
                    ' CAPMDTable entry whose NameNo equals R(0), with the angle appended. If no
                    ' entry matches, p1 is left as it is.
                    For i = 1 To CInt(CAPMDTable(0).NameNo)
                        If CAPMDTable(i).NameNo = .R(0) Then
                            If mr <> 0 Then
                                p1 = CAPMSet(0, CInt(CAPMDTable(i).MIndex)) & "MA" & CStr(ang)
                            Else
                                p1 = CAPMSet(0, CInt(CAPMDTable(i).MIndex)) & "A" & CStr(ang)
                            End If
                            Exit For
                        End If
                    Next i

            End Select

            ' Reuse before adding: a stored body equal to macrostr is traced through CAPMDTable
            ' (MIndex equal to its CAPMSet index) to a type-15 code whose R(0) is within 1 of that
            ' macro number. That code is returned at once, without a PadData entry.
            If shape = 15 Then
                For i = 0 To CAPMSetCnt - 1
                    If CAPMSet(1, i) = macrostr Then
                        For cnt = 1 To CInt(CAPMDTable(0).NameNo)
                            If CAPMDTable(cnt).MIndex = i Then
                                For shape = 1 To DC_TBL(0).cd
                                    If DC_TBL(shape).typ = 15 Then
                                        If Math.Abs(DC_TBL(shape).R(0) - CAPMDTable(cnt).NameNo) < 1 Then
                                            RotateApt = DC_TBL(shape).cd
                                            Exit Function
                                        End If
                                    End If
                                Next shape
                                ' shape serves as the loop index above, so it is set back to 15
                                ' before the jump.
                                shape = 15
                                GoTo AddMacro
                            End If
                        Next cnt
                        ' A body match with no linked code still falls through to AddMacro, so a
                        ' new macro is stored.
                        Exit For
                    End If
                Next i
AddMacro:
                ' The new macro number is the new CAPTable count, and its MIndex is where its
                ' primitives start in CAPMacro. CAPTable(0).NameNo and CAPMDTable(0).NameNo hold
                ' the counts, with entries from 1 up.
                CAPTable(0).NameNo = CAPTable(0).NameNo + 1
                ReDim Preserve CAPTable(0 To CInt(CAPTable(0).NameNo))
                CAPTable(CInt(CAPTable(0).NameNo)).NameNo = CAPTable(0).NameNo
                CAPTable(CInt(CAPTable(0).NameNo)).MIndex = CAPMacroCnt
                ' The CAPMDTable entry links the same number to the CAPMSet slot about to be
                ' filled, with DIndex -1 and Unit 0.
                CAPMDTable(0).NameNo = CAPMDTable(0).NameNo + 1
                ReDim Preserve CAPMDTable(0 To CInt(CAPMDTable(0).NameNo))
                CAPMDTable(CInt(CAPMDTable(0).NameNo)).NameNo = CAPTable(0).NameNo
                CAPMDTable(CInt(CAPMDTable(0).NameNo)).DIndex = -1
                CAPMDTable(CInt(CAPMDTable(0).NameNo)).MIndex = CAPMSetCnt
                CAPMDTable(CInt(CAPMDTable(0).NameNo)).Unit = 0

                ' CAPMacro grows by exactly CapCnt when short and CAPMSet by 50 slots; CAPMacroCnt
                ' and CAPMSetCnt are the next free slots.
                If CAPMacroCnt + CapCnt > CAPMacroMax Then
                    CAPMacroMax = CAPMacroMax + CapCnt
                    ReDim Preserve CAPMacro(CAPMacroMax)
                End If
                For i = 0 To CapCnt - 1
                    CAPMacro(CAPMacroCnt) = captbl(i)
                    CAPMacroCnt = CAPMacroCnt + 1
                Next i
                If CAPMSetCnt + 1 > CAPMSetMax Then
                    CAPMSetMax = CAPMSetMax + 50
                    ReDim Preserve CAPMSet(1, CAPMSetMax)
                End If
                CAPMSet(0, CAPMSetCnt) = p1
                CAPMSet(1, CAPMSetCnt) = macrostr
                CAPMSetCnt = CAPMSetCnt + 1
                ' The new type-15 code refers to the macro by this number in R(0), which the reuse
                ' search above compares.
                xx(0) = CAPTable(0).NameNo
            End If
            ' Standard and macro results are both added as a new D-code here, and the new code is
            ' read from DC_TBL(DC_TBL_MAX) after UpdateCustomApt.
            Call ActiveBoardFile().Apt.AddNewDCode(0, shape, xx)
            Call UpdateCustomApt()

            With DC_TBL(DC_TBL_MAX)
                RotateApt = .cd
            End With

' Cache entry for later calls with the same code, mirror flag and angle; PadData grows by 100
' entries when full. The early exits above skip it.
RegisterPad:
            If PadCnt >= PadMax Then
                PadMax = PadMax + 100
                ReDim Preserve PadData(PadMax)
            End If
            PadData(PadCnt).OCD = cd
            PadData(PadCnt).CD = RotateApt
            PadData(PadCnt).Ang = ang
            PadData(PadCnt).MR = mr
            PadCnt = PadCnt + 1
        End With
    End Function

#End Region

End Class
