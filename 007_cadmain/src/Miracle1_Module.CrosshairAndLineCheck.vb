' Holds drawing helpers that work on shared module state. They draw a full-width crosshair at a
' typed position, pick a pen width from the D code table, run a pick query into RP_TBL3, format
' numbers, and map a layer to its list index. LINE_CHK, with its helper KOUTEN_CHECK, tests
' whether the newest segment of the MLINE point list touches any earlier, non-adjacent segment.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common
Imports Common.CommonDeclare

Partial Module Miracle1_Module

    Public Sub JYUJI_MOVE()
        ' The static arrays keep the last crosshair's end points between calls. When z(0) and z(1)
        ' are both 0, no crosshair has been drawn yet.
        Static z(3) As Double
        Static zx(3) As Double
        Static zy(3) As Double
        Static x1(3) As Double
        Dim x0#, y0#
        Dim ix As Short, pp As Short
        '=======mini_win_ON
        If mini_win_ON(15) = ShowStatus.Show And mouse_move_lock_sw = 1 Then
            x0 = Val(ONE_P.zh(0).Text) + BoadFileModule.TF_IX(0).KGX
            y0 = Val(ONE_P.zh(1).Text) + BoadFileModule.TF_IX(0).KGY

            ' A position outside the MX1..MX2 / MY1..MY2 area exits before any drawing, so the
            ' previous crosshair stays on screen.
            If x0 < FileLyoutModule.MX1 Or x0 > FileLyoutModule.MX2 Or y0 < FileLyoutModule.MY1 Or y0 > FileLyoutModule.MY2 Then
                Exit Sub
            End If

            ' The width and mode are saved here and restored at the end, so later drawing keeps
            ' its own settings.
            pp = work_dw.P1DrawWidth
            work_dw.P1DrawWidth = 1

            ix = work_dw.P1DrawMode
            work_dw.P1DrawMode = 7

            If z(0) = 0 And z(1) = 0 Then
            Else
                ' Mode 7 is the VB6 XOR pen value, so drawing the stored pair again with the same
                ' colour removes it before the new pair is drawn.
                Call work_dw.DLine(z(0), zy(0), z(1), zy(1), 16777215, 0)
                Call work_dw.DLine(z(2), zy(2), z(3), zy(3), 16777215, 0)
            End If

            z(0) = FileLyoutModule.MX1
            zy(0) = y0
            z(1) = FileLyoutModule.MX2
            zy(1) = y0

            z(2) = x0
            zy(2) = FileLyoutModule.MY1
            z(3) = x0
            zy(3) = FileLyoutModule.MY2

            Call work_dw.DLine(z(0), zy(0), z(1), zy(1), 16777215, 0)
            Call work_dw.DLine(z(2), zy(2), z(3), zy(3), 16777215, 0)

            work_dw.P1DrawWidth = pp
            work_dw.P1DrawMode = ix
            Exit Sub
        End If
    End Sub

    Public Sub DCODE_HABA_SET()
        On Error Resume Next
        ' Menu codes 40, 52 and 301, a saved menu of 40, or a nonzero haba_sw take the width from
        ' the D code table. All other cases fall back to a width of 1.
        If FileLyoutModule.MENU_code = 40 Or _
        svMenu = 40 Or _
        FileLyoutModule.MENU_code = 52 Or _
        FileLyoutModule.MENU_code = 301 Then GoTo DC_A
        '　チェックマークは除く

        If FileLyoutModule.haba_sw <> 0 Then GoTo DC_A
        work_dw.P1DrawWidth = 1
        DRAW_HABA = 1
        Exit Sub
DC_A:
        ' Codes below 10 leave the width unchanged, as does a code with no table entry.
        If FileLyoutModule.D_code < 10 Then Exit Sub

        Dim i As Short
        Dim c_R As Single, MH2, MS2 As Double
        Dim IK_R As Integer

        For i = 1 To BoadFileModule.DC_TBL_MAX
            If BoadFileModule.DC_TBL(i).cd = FileLyoutModule.D_code Then
                wx(11) = BoadFileModule.DC_TBL(i).cd
                c_R = BoadFileModule.DC_TBL(i).R(0)
                ' Types 1, 3 and 4 use the smaller of R(0) and R(1). Type 15 uses the smaller of
                ' the two sizes from COM_GETCASIZE and exits if that call fails. Any other type
                ' keeps R(0).
                Select Case BoadFileModule.DC_TBL(i).typ Mod 16
                    Case 1, 3, 4 '包含辺径Ｒ
                        If BoadFileModule.DC_TBL(i).R(0) < BoadFileModule.DC_TBL(i).R(1) Then
                            c_R = BoadFileModule.DC_TBL(i).R(0)
                        Else
                            c_R = BoadFileModule.DC_TBL(i).R(1)
                        End If

                    Case 15
                        If COM_GETCASIZE(BoadFileModule.DC_TBL(i).R(0), MS2, MH2) <> 0 Then Exit Sub
                        If MS2 > MH2 Then
                            c_R = MH2
                        Else
                            c_R = MS2
                        End If

                End Select

                wx(16) = c_R
                ' For example, c_R = 0.25 with DOT1_SIZE = 0.1 gives Int(2.5) = 2. A result of 0
                ' is raised to 1 so a line is always visible.
                IK_R = Int(c_R / DOT1_SIZE)
                If IK_R = 0 Then IK_R = 1
                work_dw.P1DrawWidth = IK_R
                DRAW_HABA = IK_R
                Exit Sub

            End If
        Next i
    End Sub
    Public Sub GET_3D_DATA(ByRef rt1 As Single)
        Dim RT!, A!
        Dim j As Integer, DATA_TYPE$

        PIC_P.s(0) = 1
        PIC_P.s(1) = 0
        PIC_P.s(2) = 1
        PIC_P.s(3) = -1
        PIC_P.s(4) = -1
        PIC_P.s(5) = 0

        PIC_P.XY(0) = CX1
        PIC_P.XY(1) = CY1
        PIC_P.XY(2) = CX2
        PIC_P.XY(3) = CY2

        DATA_TYPE = "12349ADHZ"

        StringUtility.PutStr(DATA_TYPE, PIC_P.TYP)

        ' The call returns a count. RP_TBL3 is resized to that count before PICK_GET reads into
        ' it, and a count of 0 skips both steps.
        RT = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PIC_P)
        If RT = 0 Then
            rt1 = RT
            Exit Sub
        End If

        ReDim_UTILITY.DoReDim(RP_TBL3, CInt(RT), False)

        Call PICK_GET(RP_TBL3, A, j)

        rt1 = RT
    End Sub

    Public Function FrmStr(ByVal N As Single, ByVal F As Short) As String
        Dim kazu As Integer
        Dim STW As String

        ' F = -1 rounds to four decimals: 1.23456 becomes Int(12345.6 + 0.5) / 10000 = 1.2346.
        ' Otherwise F zeros, at most five, set the decimal places.
        If F = -1 Then
            kazu = 10000
            STW = CStr(CSng(Int(N * kazu + 0.5) / kazu))
        Else
            STW = VB6.Format(N, "####0." & Mid("00000", 1, F))
        End If
        '    UPGRADE_WARNING: CStr の結果が Variant から String に変更されました
        FrmStr = STW
    End Function

    Public Sub ACT_NO_DISP_POS_SET(ByRef lay As Short, ByRef RT As Short)
        Dim i As Short

        ' Sets RT to the first index whose entry equals lay. RT is left untouched when there is no
        ' match.
        For i = 1 To FileLyoutModule.SOU_NO_MAX
            If FileLyoutModule.SOU_NO_TOU(i) = lay Then
                RT = i
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Sets ret to 1 only when (X,Y) lies inside, borders included, both the bounding box of
    ''' (p1,Q1)-(P2,Q2) and that of (x1,y1)-(x2,y2). Otherwise ret is not changed.
    ''' </summary>
    Private Sub KOUTEN_CHECK(ByRef X As Double, ByRef Y As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef p1 As Double, ByRef Q1 As Double, ByRef P2 As Double, ByRef Q2 As Double, ByRef ret As Short)

        If p1 < P2 Then
            If p1 <= X And X <= P2 Then GoTo L1
        Else
            If P2 <= X And X <= p1 Then GoTo L1
        End If
        Exit Sub
L1:
        If Q1 < Q2 Then
            If Q1 <= Y And Y <= Q2 Then GoTo L2
        Else
            If Q2 <= Y And Y <= Q1 Then GoTo L2
        End If
        Exit Sub
L2:
        If x1 < x2 Then
            If x1 <= X And X <= x2 Then GoTo L3
        Else
            If x2 <= X And X <= x1 Then GoTo L3
        End If
        Exit Sub

L3:
        If y1 < y2 Then
            If y1 <= Y And Y <= y2 Then
                ret = 1
                Exit Sub
            Else
            End If
        Else
            If y2 <= Y And Y <= y1 Then
                ret = 1
                Exit Sub
            Else
            End If
        End If
    End Sub

    Public Sub LINE_CHK(ByRef ret As Short)
        Dim x1#, x2#, x3#, x4#, y1#, y2#, y3#, y4#, A#, B#
        Dim kx#, ky#
        Dim i As Short

        ret = 0
        ' At least four points are needed. The loop stops at BB-3, which skips the segment that
        ' shares a vertex with the newest one.
        If BB < 4 Then Exit Sub

        x1 = MLINE(BB - 1).x1 : y1 = MLINE(BB - 1).y1
        x2 = MLINE(BB).x1 : y2 = MLINE(BB).y1
        ' A vertical segment gets the slope 9999999. The vertical cases are handled again when the
        ' crossing point is computed.
        If x1 = x2 Then A = 9999999# Else A = (y2 - y1) / (x2 - x1)

        For i = 1 To BB - 3
            x3 = MLINE(i).x1 : y3 = MLINE(i).y1
            x4 = MLINE(i + 1).x1 : y4 = MLINE(i + 1).y1

            If x3 = x4 Then B = 9999999# Else B = (y4 - y3) / (x4 - x3)
            ' Near-parallel segments have no usable crossing point. Instead, each end of the new
            ' segment is tested for lying within both boxes, which catches overlap on a shared
            ' line.
            If Math.Abs(B - A) < 0.01 Then
                kx = x1 : ky = y1
                Call KOUTEN_CHECK(kx, ky, x1, y1, x2, y2, x3, y3, x4, y4, ret)
                If ret = 1 Then Exit Sub
                kx = x2 : ky = y2
                Call KOUTEN_CHECK(kx, ky, x1, y1, x2, y2, x3, y3, x4, y4, ret)
                If ret = 1 Then Exit Sub

            Else
                ' For the new segment (0,0)-(2,2) with A = 1 and the old segment (0,2)-(2,0) with
                ' B = -1, kx = -2 / -2 = 1 and ky = 1. That point lies in both boxes, so ret = 1.
                kx = (y1 - A * x1 - y3 + B * x3) / (B - A)
                ky = A * kx - A * x1 + y1
                If x1 = x2 Then kx = x1 : ky = B * kx - B * x3 + y3
                If x3 = x4 Then kx = x3 : ky = A * kx - A * x1 + y1
                Call KOUTEN_CHECK(kx, ky, x1, y1, x2, y2, x3, y3, x4, y4, ret)
                If ret = 1 Then Exit Sub

            End If

        Next i
    End Sub
End Module
