' Builds macro records for several back-plate shapes and a cross from an "x"-separated size
' string. Each Cst routine reads its fields by position with StrSep, converts them with NumCnv
' using Unit, divides them by 1000, and then issues a fixed sequence of CapReg calls. A record
' opens with a CapReg call flagged 2 whose value is a type code, takes its parameters with flag 0,
' and closes with flag 1; every routine ends with CapReg(-1, -1). Rounded corners come from
' PSCarcclc, which works in Integer values scaled by DLN, so its outputs are divided by DLN before
' they are registered. Each routine first clears the shared capcnt, capmax and macrostr, so its
' records start from a cleared state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Partial Public Class ODBIn
	Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------
    '   [ｽｸｳｪｱ ﾊﾞｯｸﾌﾟﾚｰﾄ]
    '　　"X1*Y1*X2*X3*Y3*R[*H1*H3]"
    '　　X1,Y1  : 外形ｻｲｽﾞ
    '　　X2     : 中心線からの穴ｵﾌｾｯﾄ
    '　　X3,Y3  : 穴ｻｲｽﾞ
    '　　R      : 穴の半径 "r"=ﾗﾝﾀﾞﾑ
    '　　H1     : 多角形の輪郭半径
    '　　H3     : 多角形の穴半径
    '   　すみRをつける場合  CapSR(R)
    '   　多角形穴をつける場合  CapPolyHole(R, H3, N)
    '------------------------------------------------------------------------------------
    Private Sub CstHplate(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, X3 As Double
        Dim r As Double, h1 As Double, FIG_P As Double
        Dim sp As Double
        Dim w As String
        Dim capcut As Integer
        Dim arcflg As Integer
        Dim p As Double
        ' PSCarcclc fills these Integer outputs in DLN units, so arc coordinates are rounded to
        ' steps of 1/DLN. tmpX1/tmpX2 are read again later as the centre of the corner hole, so
        ' nothing may overwrite them between the arc call and that hole record.
        Dim tmpX1 As Integer, deltaX1 As Integer, tmpX2 As Integer, deltaX2 As Integer
        Dim tmpX3 As Integer, tmpX4 As Integer

        r = 0.0#

        h1 = 0.0#

        '-------------------------------------------------
        '   ｽｸｳｪｱ ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------
        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields are read by position: 1 is the width X1, 2 is the height p, 3 is X3 (how far in
        ' from the right edge the outline's right side starts), 4 is r and 5 is h1. A field that
        ' NumCnv reads as 1500 ends up as 1.5.
        X1 = X1 / 1000

        NumCnv(Unit, p, StrSep(ArgStr, "x", 2))
        p = p / 1000

        NumCnv(Unit, X3, StrSep(ArgStr, "x", 3))
        X3 = X3 / 1000

        ' capcut is the first outline parameter. Its increments match the vertices each option
        ' adds: r turns the single tip vertex into two arc points (+1), and h1 turns two left
        ' corners into two points each (+2). Field 5 is read only when field 4 is non-empty, so h1
        ' cannot be given without r.
        capcut = 5
        w = StrSep(ArgStr, "x", 4)
        If w.Length > 0 Then
            NumCnv(Unit, r, w)
            r = r / 1000

            capcut += 1

            w = StrSep(ArgStr, "x", 5)
            If w.Length > 0 Then
                NumCnv(Unit, h1, w)
                h1 = h1 / 1000

                capcut += 2
            End If
        End If

        '-----------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄ外形
        '-----------------------------
        Call CapReg(4.0!, 2)
        Call CapReg(1.0!, 0)

        ' The outline runs counter-clockwise from (X1/2 - X3, p/2). With X1=10, p=6, X3=2 and no
        ' options the vertices are (3,3), (-5,3), (-5,-3), (3,-3), the tip (5,0), and (3,3) again.
        Call CapReg(capcut, 0)
        Call CapReg(X1 / 2 - X3, 0)
        Call CapReg(p / 2, 0)
        '-----------------------------
        '   多角形
        '-----------------------------
        If h1 > 0 Then
            ' With h1 the corner (-X1/2, p/2) is replaced by (-X1/2 + h1, p/2) and (-X1/2, p/2 -
            ' h1), and the lower-left corner is cut the same way.
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(p / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(p / 2 - h1, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(-p / 2 + h1, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(-p / 2, 0)
        Else
            Call CapReg(-X1 / 2, 0)
            Call CapReg(p / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(-p / 2, 0)
        End If
        Call CapReg(X1 / 2 - X3, 0)
        Call CapReg(-p / 2, 0)

        '-----------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄすみR (左下)
        '-----------------------------
        If r > 0 Then
            ' PSCarcclc is given the radius and three points in DLN units: the previous vertex
            ' (X1/2 - X3, -p/2), the tip (X1/2, 0) and the next vertex (X1/2 - X3, p/2). Its two
            ' returned points take the tip's place, and arcflg only decides which of the two pairs
            ' is written first.
            Call PSCarcclc((r * DLN), (X1 / 2 - X3) * DLN, (-p / 2 * DLN), (X1 / 2 * DLN), 0, (X1 / 2 - X3) * DLN, (p / 2 * DLN), tmpX1, tmpX2, tmpX3, tmpX4, deltaX1, deltaX2, FIG_P, sp, arcflg)
            If arcflg = 0 Then
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
            Else
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
            End If
        Else
            ' Without r the sharp tip (X1/2, 0) stays a single vertex.
            Call CapReg(X1 / 2, 0)
            Call CapReg(0.0!, 0)
        End If

        ' Repeating the start vertex closes the outline. The 0 registered after it is the last
        ' outline parameter.
        Call CapReg(X1 / 2 - X3, 0)
        Call CapReg(p / 2, 0)

        Call CapReg(0.0!, 0)

        Call CapReg(0.0!, 1)

        '-----------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄ穴
        '-----------------------------
        If r > 0 Then
            ' A hole of diameter 2r centred at the arc centre returned in tmpX1/tmpX2 rounds the
            ' tip. It depends on the single PSCarcclc call above having left those values
            ' unchanged.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(r * 2, 0)
            Call CapReg(tmpX1 / DLN, 0)
            Call CapReg(tmpX2 / DLN, 0)

            Call CapReg(0.0!, 1)
        End If

        '-----------------------------
        '   多角形穴
        '-----------------------------
        If h1 > 0 Then
            ' Holes of diameter 2*h1 are centred at (-X1/2 + h1, ±(p/2 - h1)). Each lies exactly
            ' h1 from both cut points of its corner, so its edge passes through them.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(h1 * 2, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(p / 2 - h1, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(h1 * 2, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(-p / 2 + h1, 0)

            Call CapReg(0.0!, 1)

        End If
        ' The macro is closed with the -1 value and flag; every routine here finishes with this
        ' call.
        Call CapReg(-1.0#, -1)


    End Sub
    '------------------------------------------------------------------------------------
    '   [ﾗﾝﾄﾞﾊﾞｯｸﾌﾟﾚｰﾄ]
    '　　"X1*Y1*X2*R[*H1*H3]"
    '　　   X1,Y1 : 外形ｻｲｽﾞ
    '　　   X2    : 中心線からの穴ｵﾌｾｯﾄ
    '　　   R    : 穴の半径 "r"=ﾗﾝﾀﾞﾑ
    '　　   H1   : 多角形の輪郭半径
    '　　   H3   : 多角形の穴半径
    '   　すみRをつける場合  CapSR(R)
    '   　多角形穴をつける場合  CapPolyHole(R, H3, N)
    '------------------------------------------------------------------------------------
    Private Sub CstRhplate(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, FIG_P As Double
        Dim r As Double, h1 As Double, X2 As Double
        Dim sp As Double
        Dim w As String
        Dim capcut As Integer
        Dim arcflg As Integer
        Dim p As Double
        Dim tmpX1 As Integer, deltaX1 As Integer, tmpX2 As Integer, deltaX2 As Integer
        Dim tmpX3 As Integer, tmpX4 As Integer
        Dim dltX1 As Integer
        Dim dltX2 As Integer


        r = 0.0#
        h1 = 0.0#
        '-------------------------------------------------
        '   ｽｸｳｪｱ ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------
        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields: 1 is the width X1, 2 is the height p, 3 is X2 (the depth of the inward V on the
        ' right side), 4 is r and 5 is h1. As before, h1 is read only after a non-empty r.
        X1 = X1 / 1000

        NumCnv(Unit, p, StrSep(ArgStr, "x", 2))
        p = p / 1000

        NumCnv(Unit, X2, StrSep(ArgStr, "x", 3))
        X2 = X2 / 1000

        ' Here r adds 2, because the upper-right and lower-right corners each become a pair of arc
        ' points.
        capcut = 5
        w = StrSep(ArgStr, "x", 4)
        If w.Length > 0 Then
            NumCnv(Unit, r, w)
            r = r / 1000

            capcut += 2

            w = StrSep(ArgStr, "x", 5)
            If w.Length > 0 Then
                NumCnv(Unit, h1, w)
                h1 = h1 / 1000

                capcut += 2
            End If
        End If

        '-----------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄ外形
        '-----------------------------
        Call CapReg(4.0!, 2)
        Call CapReg(1.0!, 0)

        Call CapReg(capcut, 0)
        ' The outline starts at the inner point of the right-hand V, on the centre line. With
        ' X1=10 and X2=3 that point is (2, 0), and the right side then runs out to the corners (5,
        ' ±p/2).
        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(0.0!, 0)

        '-----------------------------
        '   すみR (右下)
        '-----------------------------
        If r > 0 Then
            ' The first arc rounds the corner (X1/2, p/2), lying between the V point (X1/2 - X2,
            ' 0) and the next vertex (-X1/2, p/2).
            Call PSCarcclc((r * DLN), (X1 / 2 - X2) * DLN, 0, (X1 / 2 * DLN), (p / 2 * DLN), (-X1 / 2 * DLN), (p / 2 * DLN), tmpX1, tmpX2, tmpX3, tmpX4, deltaX1, deltaX2, FIG_P, sp, arcflg)
            If arcflg = 0 Then
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
            Else
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
            End If
            ' The first arc's centre is copied into dltX1/dltX2 because the second PSCarcclc call
            ' overwrites tmpX1/tmpX2, and both centres get a hole below.
            dltX1 = tmpX1
            dltX2 = tmpX2
        Else
            ' Without r the upper-right corner is written as a plain vertex.
            Call CapReg(X1 / 2, 0)
            Call CapReg(p / 2, 0)
        End If
        '-----------------------------
        '   ﾊﾞｯｸ上辺
        '-----------------------------
        If h1 > 0.0 Then
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(p / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(p / 2 - h1, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-p / 2 + h1, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(-p / 2, 0)
        Else
            Call CapReg(-X1 / 2, 0)
            Call CapReg(p / 2, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-p / 2, 0)
        End If

        If r > 0 Then
            ' The second arc rounds the corner (X1/2, -p/2), lying between (-X1/2, -p/2) and the V
            ' point, which closes the path.
            Call PSCarcclc((r * DLN), (-X1 / 2 * DLN), (-p / 2 * DLN), (X1 / 2 * DLN), (-p / 2 * DLN), (X1 / 2 - X2) * DLN, 0, tmpX1, tmpX2, tmpX3, tmpX4, deltaX1, deltaX2, FIG_P, sp, arcflg)
            If arcflg = 0 Then
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
            Else
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
            End If
        Else
            Call CapReg(X1 / 2, 0)
            Call CapReg(-p / 2, 0)
        End If

        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(0.0!, 0)

        Call CapReg(0.0!, 0)

        Call CapReg(0.0!, 1)

        '-----------------------------
        '   すみR部穴抜き
        '-----------------------------
        If r > 0 Then
            ' Two holes of diameter 2r are written: one at the saved first-arc centre and one at
            ' the centre just returned by the second call.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(r * 2, 0)
            Call CapReg(dltX1 / DLN, 0)
            Call CapReg(dltX2 / DLN, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(r * 2, 0)
            Call CapReg(tmpX1 / DLN, 0)
            Call CapReg(tmpX2 / DLN, 0)

            Call CapReg(0.0!, 1)
        End If
        '-----------------------------
        '   多角形穴
        '-----------------------------
        If h1 > 0 Then
            ' Same corner rounding as for the square plate: diameter 2*h1 at (-X1/2 + h1, ±(p/2 -
            ' h1)).
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(h1 * 2, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(p / 2 - h1, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(h1 * 2, 0)
            Call CapReg(-X1 / 2 + h1, 0)
            Call CapReg(-p / 2 + h1, 0)

            Call CapReg(0.0!, 1)
        End If

        Call CapReg(-1.0#, -1)


    End Sub
    '------------------------------------------------------------------------------------
    '   [平行ﾊﾞｯｸﾌﾟﾚｰﾄ]   ※すみR可能
    '　　"X1*Y1*X2*Y3*R[*H1*H3]"
    '　　   X1,Y1 : 外形ｻｲｽﾞ
    '　　   X2,Y3 : 穴ｻｲｽﾞ
    '　　   R    : 穴の半径 "r"=ﾗﾝﾀﾞﾑ
    '　　   H1   : 多角形の輪郭半径
    '　　   H3   : 多角形の穴半径
    '   　すみRをつける場合  CapSR(R)
    '   　多角形穴をつける場合  CapPolyHole(R, H3, N)
    '------------------------------------------------------------------------------------
    Private Sub CstFhplate(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, X2 As Double
        Dim Y3 As Double, r As Double, h1 As Double, FIG_P As Double
        Dim sp As Double
        Dim w As String
        Dim capcut As Integer
        Dim arcflg As Integer
        Dim a As Double
        Dim tmpX1 As Integer, deltaX1 As Integer, tmpX2 As Integer, deltaX2 As Integer
        Dim tmpX3 As Integer, tmpX4 As Integer
        Dim StrX3 As Integer, StrX4 As Integer


        r = 0.0#
        h1 = 0.0#

        '-------------------------------------------------
        '   平行型 ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------
        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields: 1 is the width X1, 2 is the height Y3, 3 is X2 (the depth of the right-hand
        ' notch), 4 is a, 5 is r and 6 is h1.
        X1 = X1 / 1000

        NumCnv(Unit, Y3, StrSep(ArgStr, "x", 2))
        Y3 = Y3 / 1000

        NumCnv(Unit, X2, StrSep(ArgStr, "x", 3))
        X2 = X2 / 1000

        ' a shortens the flat right end face, which spans y from -(Y3 - a)/2 to (Y3 - a)/2. For
        ' example, Y3=6 and a=4 give a face from y=-1 to y=1 at x = X1/2.
        NumCnv(Unit, a, StrSep(ArgStr, "x", 4))
        a = a / 1000

        ' The base is 6 because this outline has the extra end-face vertex. r adds 2 for the two
        ' cut left corners, and h1 adds 2 because each of the two arcs replaces one end-face
        ' vertex with two points.
        capcut = 6
        w = StrSep(ArgStr, "x", 5)
        If w.Length > 0 Then
            NumCnv(Unit, r, w)
            r = r / 1000
            capcut += 2

            w = StrSep(ArgStr, "x", 6)
            If w.Length > 0 Then
                NumCnv(Unit, h1, w)
                h1 = h1 / 1000
                capcut += 2
            End If
        End If
        '-----------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄ外形
        '-----------------------------
        Call CapReg(4.0!, 2)
        Call CapReg(1.0!, 0)

        Call CapReg(capcut, 0)
        ' The start is (X1/2 - X2, Y3/2). With X1=10, X2=2 and Y3=6 that is (3, 3), and the right
        ' side steps from there out to the end face at x=5.
        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(Y3 / 2, 0)
        '-----------------------------
        '   多角形
        '-----------------------------
        If r > 0 Then
            ' In this routine r, not h1, cuts the two left corners, moving each of them r inward
            ' along both edges.
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(Y3 / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y3 / 2 - r, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y3 / 2 + r, 0)
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(-Y3 / 2, 0)
        Else
            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y3 / 2, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y3 / 2, 0)
        End If
        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(-Y3 / 2, 0)
        '-----------------------------
        '   すみR穴抜き
        '-----------------------------
        If h1 > 0 Then
            ' h1 rounds the two ends of the right face. The first arc is at (X1/2, -(Y3 - a)/2),
            ' between the vertex (X1/2 - X2, -Y3/2) and the upper end of the face.
            Call PSCarcclc((h1 * DLN), (X1 / 2 - X2) * DLN, (-Y3 / 2 * DLN), (X1 / 2 * DLN), (-((Y3 - a) / 2) * DLN), (X1 / 2 * DLN), ((Y3 - a) / 2 * DLN), tmpX1, tmpX2, tmpX3, tmpX4, deltaX1, deltaX2, FIG_P, sp, arcflg)
            If arcflg = 0 Then
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
            Else
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
            End If
            ' The first arc's centre is kept in StrX3/StrX4 because the next PSCarcclc call reuses
            ' tmpX1/tmpX2.
            StrX3 = tmpX1
            StrX4 = tmpX2

            ' The second arc is at (X1/2, (Y3 - a)/2), between the lower face end and the closing
            ' vertex (X1/2 - X2, Y3/2).
            Call PSCarcclc((h1 * DLN), (X1 / 2 * DLN), (-((Y3 - a) / 2) * DLN), (X1 / 2 * DLN), ((Y3 - a) / 2) * DLN, (((X1 / 2) - X2) * DLN), (Y3 / 2 * DLN), tmpX1, tmpX2, tmpX3, tmpX4, deltaX1, deltaX2, FIG_P, sp, arcflg)

            If arcflg = 0 Then
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
            Else
                Call CapReg(deltaX1 / DLN, 0)
                Call CapReg(deltaX2 / DLN, 0)
                Call CapReg(tmpX3 / DLN, 0)
                Call CapReg(tmpX4 / DLN, 0)
            End If
        Else
            ' Without h1 the two end-face points are written as plain vertices.
            Call CapReg(X1 / 2, 0)
            Call CapReg(-((Y3 - a) / 2), 0)

            Call CapReg(X1 / 2, 0)
            Call CapReg((Y3 - a) / 2, 0)
        End If

        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(Y3 / 2, 0)

        Call CapReg(0.0!, 0)

        Call CapReg(0.0!, 1)
        '-----------------------------
        '   すみR部０R
        '-----------------------------
        If h1 > 0 Then
            ' Holes of diameter 2*h1 are placed at the second arc's centre (still in tmpX1/tmpX2)
            ' and at the first arc's centre saved in StrX3/StrX4.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)
            Call CapReg(h1 * 2, 0)
            Call CapReg((tmpX1 / DLN), 0)
            Call CapReg((tmpX2 / DLN), 0)
            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)
            Call CapReg(h1 * 2, 0)
            Call CapReg((StrX3 / DLN), 0)
            Call CapReg((StrX4 / DLN), 0)
            Call CapReg(0.0!, 1)

        End If

        '-----------------------------
        '   すみR部穴
        '-----------------------------
        If r > 0.0 Then
            ' Holes of diameter 2r are centred at (-X1/2 + r, ±(Y3/2 - r)). Each lies r from both
            ' cut points of its left corner.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(r * 2, 0)
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(Y3 / 2 - r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(r * 2, 0)
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(-Y3 / 2 + r, 0)

            Call CapReg(0.0!, 1)
        End If

        Call CapReg(-1.0#, -1)


    End Sub

    '------------------------------------------------------------------------------------
    '   [ラジアス平行バックプレート]     ラジアスしかつけられない！
    '　　"X1*Y1*Y3[*R]"
    '　　   X1,Y1 : 外形ｻｲｽﾞ
    '　　   Y3  : 穴ｻｲｽﾞ
    '　　   R    : すみR半径 "r"=ﾗﾝﾀﾞﾑ
    '------------------------------------------------------------------------------------
    Private Sub CstRadhplate(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, Y1 As Double, r As Double
        Dim Y3 As Double
        Dim capcut As Integer
        Dim w As String

        r = 0.0#

        '-------------------------------------------------
        '   ラジアス平行 ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------

        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields: 1 is the width X1, 2 is the height Y1, 3 is Y3 (the height of the slot on the
        ' right) and 4 is the optional r.
        X1 = X1 / 1000

        NumCnv(Unit, Y1, StrSep(ArgStr, "x", 2))
        Y1 = Y1 / 1000

        NumCnv(Unit, Y3, StrSep(ArgStr, "x", 3))
        Y3 = Y3 / 1000

        ' r adds 8 because the rounded path lists 13 vertices against 5 for the plain rectangle.
        capcut = 5

        w = StrSep(ArgStr, "x", 4)
        If w.Length > 0 Then
            NumCnv(Unit, r, w)
            r = r / 1000
            capcut += 8
        End If
        '-------------------
        '   xp-100 2003 6/
        '-------------------
        Call CapReg(4.0#, 2) : Call CapReg(1.0#, 0)

        Call CapReg(capcut, 0)

        '-------------------------------------------------
        '   R部外形抜き     --r--
        '-------------------------------------------------
        If r > 0.0 Then

            ' Y1/2 - (Y1 - Y3)/2 equals Y3/2. With X1=20, Y1=12, Y3=6 and r=1 the path is (9,3),
            ' (10,4), (10,5), (9,6), (-9,6), (-10,5), (-10,-5), (-9,-6), (9,-6), (10,-5), (10,-4),
            ' (9,-3), and back to (9,3).
            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(Y1 / 2 - (Y1 - Y3) / 2, 0)

            Call CapReg(X1 / 2, 0)
            Call CapReg(Y1 / 2 - (Y1 - Y3) / 2 + r, 0)

            Call CapReg(X1 / 2, 0)
            Call CapReg(Y1 / 2 - r, 0)
            Call CapReg(X1 / 2 - r, 0)

            Call CapReg(Y1 / 2, 0)

            Call CapReg(-X1 / 2 + r, 0)      '左上
            Call CapReg(Y1 / 2, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y1 / 2 - r, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y1 / 2 + r, 0)

            Call CapReg(-X1 / 2 + r, 0)      '左下
            Call CapReg(-Y1 / 2, 0)

            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(-Y1 / 2, 0)

            Call CapReg(X1 / 2, 0)
            Call CapReg(-Y1 / 2 + r, 0)

            Call CapReg(X1 / 2, 0)    '右下
            Call CapReg(-Y1 / 2 + (Y1 - Y3) / 2 - r, 0)

            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(-Y1 / 2 + (Y1 - Y3) / 2, 0)

            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(Y1 / 2 - (Y1 - Y3) / 2, 0)

            Call CapReg(0.0!, 0)  '終点
            Call CapReg(0.0!, 1)

            '-------------------------------------------------
            '   R部くりぬき
            '-------------------------------------------------

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            ' These corner holes are written with size r, whereas the other plates write 2r. The
            ' six centres are the inner corner points of the path; the first, (X1/2 - r, Y3/2 +
            ' r), is (9,4) in the example.
            Call CapReg(r, 0)
            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(Y1 / 2 - (Y1 - Y3) / 2 + r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(r, 0)
            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(Y1 / 2 - r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(r, 0)
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(Y1 / 2 - r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(r, 0)
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(-Y1 / 2 + r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(r, 0)
            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(-Y1 / 2 + r, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(r, 0)
            Call CapReg(X1 / 2 - r, 0)
            Call CapReg(-Y1 / 2 + (Y1 - Y3) / 2 - r, 0)

            Call CapReg(0.0!, 1)
        Else
            ' Without r the outline is the plain rectangle, starting and ending at (X1/2, Y1/2).
            Call CapReg(X1 / 2, 0)
            Call CapReg(Y1 / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y1 / 2, 0)
            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y1 / 2, 0)
            Call CapReg(X1 / 2, 0)
            Call CapReg(-Y1 / 2, 0)
            Call CapReg(X1 / 2, 0)
            Call CapReg(Y1 / 2, 0)

            Call CapReg(0.0!, 0)  '終点
            Call CapReg(0.0!, 1)
        End If

        '-----------------------------
        '   穴
        '-----------------------------
        Call CapReg(1.0!, 2)
        Call CapReg(0.0!, 0)

        ' A hole of diameter Y3 centred at ((X1 - Y3)/2, 0) reaches exactly to x = X1/2. With
        ' X1=20 and Y3=6 it spans x from 4 to 10. This hole is written whether or not r was given.
        Call CapReg(Y3, 0)
        Call CapReg((X1 - Y3) / 2, 0)
        Call CapReg(0.0!, 0)

        Call CapReg(0.0!, 1)

        Call CapReg(-1.0#, -1)

    End Sub
    '------------------------------------------------------------------------------------
    '   ｸﾛｽ.D-ｼｪｲﾌﾟ
    '------------------------------------------------------------------------------------
    Private Sub CstDshape(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, Y1 As Double, X2 As Double
        Dim r As Double
        Dim w As String, capcut As Integer

        r = 0.0#

        '-------------------------------------------------
        '   D-ｼｪｲﾌﾟ ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------
        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields: 1 is the width X1, 2 is the height Y1, 3 is X2 (the radius of the rounded right
        ' end) and 4 is the optional r.
        X1 = X1 / 1000

        NumCnv(Unit, Y1, StrSep(ArgStr, "x", 2))

        Y1 = Y1 / 1000

        NumCnv(Unit, X2, StrSep(ArgStr, "x", 3))

        X2 = X2 / 1000

        ' The rounded end fits within the height only when 2*X2 < Y1; then a straight end face and
        ' two more vertices are added. For example, Y1=10 and X2=3 take this branch, while X2=5
        ' does not.
        If X2 * 2 < Y1 Then
            capcut = 7
        Else
            capcut = 5
        End If

        w = StrSep(ArgStr, "x", 4)
        If w.Length > 0 Then
            NumCnv(Unit, r, w)
            r = r / 1000

            capcut += 2
        End If


        Call CapReg(4.0!, 2)
        Call CapReg(1.0!, 0)

        Call CapReg(capcut, 0)
        '-------------------
        '   xp-100 2003 6/
        '       ﾊﾞｯｸ外形
        '-------------------
        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(Y1 / 2, 0)

        ' r only moves the two left corner vertices inward; unlike the other plates, no hole
        ' record is written for it here.
        If r > 0 Then
            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(Y1 / 2, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y1 / 2 - r, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y1 / 2 + r, 0)

            Call CapReg(-X1 / 2 + r, 0)
            Call CapReg(-Y1 / 2, 0)
        Else
            Call CapReg(-X1 / 2, 0)
            Call CapReg(Y1 / 2, 0)

            Call CapReg(-X1 / 2, 0)
            Call CapReg(-Y1 / 2, 0)
        End If

        Call CapReg(X1 / 2 - X2, 0)
        Call CapReg(-Y1 / 2, 0)


        '-------------------
        '   ＤｼｪｲﾌﾟＡ端面
        '-------------------
        If X2 * 2 < Y1 Then

            ' The straight end face at x = X1/2 runs from -Y1/2 + X2 to Y1/2 - X2, which is y from
            ' -2 to 2 for Y1=10 and X2=3.
            Call CapReg(X1 / 2, 0)
            Call CapReg(-Y1 / 2 + X2, 0)

            Call CapReg(X1 / 2, 0)
            Call CapReg(Y1 / 2 - X2, 0)
        End If

        Call CapReg(X1 / 2 - X2, 0)    'ﾊﾞｯｸ終点
        Call CapReg(Y1 / 2, 0)

        Call CapReg(0.0!, 0)
        Call CapReg(0.0!, 1)

        '-------------------
        '   ＤｼｪｲﾌﾟＡ
        '-------------------
        If X2 * 2 < Y1 Then
            ' Two holes of diameter 2*X2 centred at (X1/2 - X2, ±(Y1/2 - X2)) round the top and
            ' bottom of the right end, touching the outer edges and the end face.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(X2 * 2, 0)
            Call CapReg(X1 / 2 - X2, 0)
            Call CapReg(Y1 / 2 - X2, 0)

            Call CapReg(0.0!, 1)

            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(X2 * 2, 0)
            Call CapReg(X1 / 2 - X2, 0)
            Call CapReg(-Y1 / 2 + X2, 0)

            Call CapReg(0.0!, 1)
        Else
            ' When 2*X2 >= Y1 a single hole of diameter 2*X2 centred on the centre line forms the
            ' whole rounded end.
            Call CapReg(1.0!, 2)
            Call CapReg(1.0!, 0)

            Call CapReg(X2 * 2, 0)
            Call CapReg(X1 / 2 - X2, 0)
            Call CapReg(0.0!, 0)

            Call CapReg(0.0!, 1)
        End If

        Call CapReg(-1.0#, -1)


    End Sub
    '------------------------------------------------------------------------------------
    '   [**クロスバックプレート**]
    '　　"X1*Y1*X2*Y2*X3*Y3*b-"
    '　　"X1*Y1*X2*Y2*X3*Y3*r-"
    '   　X1,Y1 : ｻｲｽﾞ(全体)
    '   　X2,Y2 : ｻｲｽﾞ(奥)
    '   　X3,Y3 : ｻｲｽﾞ(手前)
    '------------------------------------------------------------------------------------
    Private Sub CstCross(ByVal ArgStr As String)
        capcnt = 0 : capmax = 0 : macrostr = ""

        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim X3 As Double, Y3 As Double
        Dim hole As Byte
        Dim cr As Double
        Dim str_npn As String

        cr = 0.0#

        '-------------------------------------------------
        '   ﾊﾞｯｸﾌﾟﾚｰﾄ　ﾃﾞｰﾀ解析
        '-------------------------------------------------
        NumCnv(Unit, X1, StrSep(ArgStr, "x", 1))
        ' Fields 1 to 6 are X1, Y1, X2, Y2, X3 and Y3; field 7 carries the hole letter and the
        ' optional radius cr.
        X1 = X1 / 1000

        NumCnv(Unit, Y1, StrSep(ArgStr, "x", 2))
        Y1 = Y1 / 1000

        NumCnv(Unit, X2, StrSep(ArgStr, "x", 3))
        X2 = X2 / 1000

        NumCnv(Unit, Y2, StrSep(ArgStr, "x", 4))
        Y2 = Y2 / 1000

        NumCnv(Unit, X3, StrSep(ArgStr, "x", 5))
        X3 = X3 / 1000

        NumCnv(Unit, Y3, StrSep(ArgStr, "x", 6))
        Y3 = Y3 / 1000

        str_npn = StrSep(ArgStr, "x", 7)
        ' A field 7 beginning with "r" selects the bars with round ends. Any other start, or an
        ' empty field, selects square ends.
        If VB.Left(str_npn, 1) = "r" Then
            hole = 1
        Else
            hole = 0
        End If

        '------------------------------------------
        '   外形
        '------------------------------------------
        If hole = 0 Then    '外形穴ナシ
            Call CapReg(21.0!, 2)   '型
            Call CapReg(1.0#, 0)

            ' The horizontal bar is X1 long and X2 wide, centred at (0, Y3 - Y1/2).
            Call CapReg(X1, 0)  '全体X
            Call CapReg(X2, 0)
            Call CapReg(0.0#, 0)
            Call CapReg(Y3 - Y1 / 2, 0)
            Call CapReg(0.0#, 0)
            Call CapReg(0.0!, 1)

            Call CapReg(21.0!, 2)   '型
            Call CapReg(1.0#, 0)

            ' The vertical bar is Y2 wide and Y1 tall, centred at (X3 - X1/2, 0).
            Call CapReg(Y2, 0)
            Call CapReg(Y1, 0)
            Call CapReg(X3 - X1 / 2, 0)
            Call CapReg(0.0!, 0)
            Call CapReg(0.0!, 0)
            Call CapReg(0.0!, 1)
        Else              '外形穴アリ
            Call CapReg(21.0!, 2)   '型
            Call CapReg(1.0#, 0)

            ' With round ends the bar shrinks to X1 - X2 and two holes of diameter X2 finish it.
            ' For X1=20 and X2=4 the bar is 16 long and the holes sit at x=±8, reaching ±10.
            Call CapReg(X1 - X2, 0)
            Call CapReg(X2, 0)
            Call CapReg(0.0#, 0)

            Call CapReg(Y3 - Y1 / 2, 0)
            Call CapReg(0.0#, 0)
            Call CapReg(0.0#, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(X2, 0)
            Call CapReg((X1 - X2) / 2, 0)
            Call CapReg(Y3 - Y1 / 2, 0)
            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(X2, 0)
            Call CapReg(-(X1 - X2) / 2, 0)
            Call CapReg(Y3 - Y1 / 2, 0)
            Call CapReg(0.0!, 1)
            Call CapReg(21.0!, 2)   '型
            Call CapReg(1.0#, 0)

            ' The vertical bar is handled the same way: it is Y1 - Y2 tall, with holes of diameter
            ' Y2 centred at (X3 - X1/2, ±(Y1 - Y2)/2).
            Call CapReg(Y2, 0)
            Call CapReg(Y1 - Y2, 0)
            Call CapReg(X3 - X1 / 2, 0)
            Call CapReg(0.0!, 0)
            Call CapReg(0.0!, 0)
            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(Y2, 0)
            Call CapReg(X3 - X1 / 2, 0)
            Call CapReg((Y1 - Y2) / 2, 0)
            Call CapReg(0.0!, 1)

            Call CapReg(1.0#, 2)
            Call CapReg(1.0#, 0)

            Call CapReg(Y2, 0)
            Call CapReg(X3 - X1 / 2, 0)
            Call CapReg(-(Y1 - Y2) / 2, 0)
            Call CapReg(0.0!, 1)

        End If
        '-------------------
        '   ｘp-100 2003/11/
        '       R穴
        '-------------------
        str_npn = GetStrN(1, str_npn)
        If str_npn.Length > 0 Then
            NumCnv(Unit, cr, str_npn)
            cr = cr / 1000
            ' Each corner block is emitted only when the gap between the bars and the outer edge
            ' is at least cr on both axes.
            ' X3 and Y3 count from the left and bottom edges; less X1/2 and Y1/2 they are
            ' centre-based, as for the bars.
            If X1 - X3 - Y2 / 2 >= cr And (Y1 - Y3 - X2 / 2 >= cr) Then         'X(r)が入る場合 (右奥）

                ' A 2cr square is centred on the point where the bar edges meet, (X3 - X1/2 +
                ' Y2/2, Y3 - Y1/2 + X2/2). For example, X1=20, X3=10, Y2=4 and cr=1 pass the x
                ' test, since 20 - 10 - 2 = 8 >= 1.
                Call CapReg(21.0!, 2)   '型
                Call CapReg(1.0#, 0)

                Call CapReg(cr * 2, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 + Y2 / 2, 0)
                Call CapReg(Y3 - Y1 / 2 + X2 / 2, 0)
                Call CapReg(0.0!, 0)
                Call CapReg(0.0!, 1)

                ' The hole record, whose second value is 0, has diameter 2cr and is centred cr
                ' further out on both axes, at the square's outer corner. It therefore covers the
                ' quarter of the square that lies away from the bars.
                Call CapReg(1.0#, 2)
                Call CapReg(0.0!, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 + Y2 / 2 + cr, 0)
                Call CapReg(Y3 - Y1 / 2 + X2 / 2 + cr, 0)
                Call CapReg(0.0!, 1)

            End If

            ' The back-left corner mirrors the back-right one in x: the square's centre is offset
            ' by -Y2/2 and the hole's centre by a further -cr.
            If X3 - Y2 / 2 >= cr And (Y1 - Y3 - X2 / 2 >= cr) Then         '左奥

                Call CapReg(21.0!, 2)
                Call CapReg(1.0#, 0)

                Call CapReg(cr * 2, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 - Y2 / 2, 0)
                Call CapReg(Y3 - Y1 / 2 + X2 / 2, 0)
                Call CapReg(0.0!, 0)
                Call CapReg(0.0!, 1)

                Call CapReg(1.0#, 2)
                Call CapReg(0.0!, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 - Y2 / 2 - cr, 0)
                Call CapReg(Y3 - Y1 / 2 + X2 / 2 + cr, 0)
                Call CapReg(0.0!, 1)
            End If
            ' The front-left corner is offset negatively on both axes, and its test uses the gaps
            ' to the left and bottom edges.
            If X3 - Y2 / 2 >= cr And (Y3 - X2 / 2 >= cr) Then         '左手前
                Call CapReg(21.0!, 2)
                Call CapReg(1.0#, 0)

                Call CapReg(cr * 2, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 - Y2 / 2, 0)
                Call CapReg(Y3 - Y1 / 2 - X2 / 2, 0)
                Call CapReg(0.0!, 0)
                Call CapReg(0.0!, 1)

                Call CapReg(1.0#, 2)
                Call CapReg(0.0!, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 - Y2 / 2 - cr, 0)
                Call CapReg(Y3 - Y1 / 2 - X2 / 2 - cr, 0)
                Call CapReg(0.0!, 1)

            End If

            ' The front-right corner uses +Y2/2 in x and -X2/2 in y, and its hole is offset by +cr
            ' in x and -cr in y.
            If X1 - X3 - Y2 / 2 >= cr And (Y3 - X2 / 2 >= cr) Then         '右手前

                Call CapReg(21.0!, 2)
                Call CapReg(1.0#, 0)

                Call CapReg(cr * 2, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 + Y2 / 2, 0)
                Call CapReg(Y3 - Y1 / 2 - X2 / 2, 0)
                Call CapReg(0.0!, 0)
                Call CapReg(0.0!, 1)

                Call CapReg(1.0#, 2)
                Call CapReg(0.0!, 0)
                Call CapReg(cr * 2, 0)
                Call CapReg(X3 - X1 / 2 + Y2 / 2 + cr, 0)
                Call CapReg(Y3 - Y1 / 2 - X2 / 2 - cr, 0)
                Call CapReg(0.0!, 1)
            End If
        End If

        ' The macro is closed whether or not any corner blocks were written.
        Call CapReg(-1.0#, -1)


    End Sub
End Class
