' Measures the bounding width and height of an outline symbol by walking its drawing macro.
' GetCASize looks up the symbol's entry in CAPTable by number and uses that entry's MIndex as the
' start position in the flat CAPMacro array. From there it reads words as a stream of opcodes,
' each followed by a fixed or computed number of arguments. Each shape command widens a running
' min/max box in X and Y, and an opcode of -1 ends the stream and turns the box into w and h. The
' position i, the opcode j, the argument index k and the coordinate scratch variables all carry
' state from one loop pass to the next.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports DataSetLibrary.RCI
Partial Module DD_Module1
    '概略シンボルの大きさ取得
    Function GetCASize(ByVal No As Single, ByRef w As Double, ByRef h As Double) As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim px As Double
        Dim py As Double
        Dim tx As Double
        Dim ty As Double
        Dim rx As Double
        Dim ry As Double
        Dim t1 As Double
        Dim ax As Double
        Dim ay As Double
        Dim bx As Double
        Dim by As Double
        Dim r As Double
        Dim cnt As Integer
        Dim sr As Double
        Dim er As Double
        Dim d As Double
        Dim e As Double
        Dim c As Double
        Dim s As Double
        Dim t As Double
        Dim sx As Double
        Dim sy As Double
        Dim ex As Double
        Dim ey As Double
        Dim maxx As Double
        Dim maxy As Double
        Dim minx As Double
        Dim miny As Double

        'パラメータチェック
        If No < 0 Or CAPTable(0).NameNo <= 0 Then
            GetCASize = -1
            Exit Function
        End If

        '図形No検索
        For i = 1 To CAPTable(0).NameNo
            If CAPTable(i).NameNo = No Then Exit For
        Next

        '図形Noが既存か？
        If i > CAPTable(0).NameNo Then
            GetCASize = -1
            Exit Function
        End If

        ' Bounds start inverted so that the first coordinate merged replaces both sides of each
        ' axis.
        maxx = -9999 : maxy = -9999 : minx = 9999 : miny = 9999

        '開始マクロポインタ
        i = CAPTable(i).MIndex

        ' j = 0 means the next word is an opcode; any other value is the opcode whose arguments
        ' are being read, with k counting them.
        j = 0
        Do While 1
            If j = 0 Then
                '引数Nのマクロ命令を取得する
                j = CInt(CAPMacro(i)) Mod 256

                Select Case j
                    Case 1
                        cnt = 3
                    Case 2, 20
                        cnt = 6
                    Case 4
                        ' At this point i still points at the opcode, so i + 2 is argument k = 1,
                        ' the point count N. With N = 3, cnt = (3 + 1) * 2 + 2 = 10: k = 2..9 hold
                        ' four X,Y pairs and k = 10 is the trailing word.
                        cnt = (CInt(CAPMacro(i + 2)) + 1) * 2 + 2
                    Case 5, 7, 21, 22
                        cnt = 5
                    Case 6
                        cnt = 8
                    Case -1
                        ' The accumulated extents become the size here, and the function returns
                        ' without reading further words.
                        h = maxy - miny
                        w = maxx - minx
                        GetCASize = 0
                        Exit Function
                End Select

                ' The word after the opcode is argument 0.
                k = 0
            Else
                Select Case j
                    Case 1 '1:グループ開始（代表点 [,代表点2]）

                        Select Case k

                            ' Argument 1 is a size that sets a box centred on the origin: a value
                            ' of 10 gives X from -5 to 5, and the same range for Y in sx and tx.
                            Case 1 : px = CAPMacro(i) / 2.0 : sx = px
                                rx = -CAPMacro(i) / 2.0 : tx = rx

                            ' Arguments 2 and 3 shift that box. With size 10 and an X shift of 3,
                            ' the X extent becomes -2 to 8 before it is merged.
                            Case 2 : px = px + CAPMacro(i) : rx = rx + CAPMacro(i)
                                If maxx < px Then maxx = px
                                If minx > rx Then minx = rx

                            Case 3 : sx = sx + CAPMacro(i) : tx = tx + CAPMacro(i)
                                If maxy < sx Then maxy = sx
                                If miny > tx Then miny = tx
                        End Select

                    Case 2, 20 '2:直線（始点X,Y,終点X,Y) ',20:多角形（始点X,Y，接続線始点X,Y,終点X,Y-始点X,Y終始点まで）

                        Select Case k
                            Case 1
                                e = CAPMacro(i) '線幅
                            Case 2
                                px = CAPMacro(i) '始点X
                            Case 3
                                ' The line width pads only Y: the start Y is lowered and the end Y
                                ' raised by half the width, while X is taken as given.
                                sx = CAPMacro(i) - e / 2 '始点Y
                            Case 4
                                rx = CAPMacro(i) '終点X
                            Case 5
                                tx = CAPMacro(i) + e / 2 '終点Y
                            Case 6
                                '回転
                                If Abs(CAPMacro(i)) > 0 Then
                                    ax = (px + rx) / 2 : ay = (sx + tx) / 2 '中心座標Ｘ，Ｙ
                                    c = Cos(CAPMacro(i) * PI / 180) : s = Sin(CAPMacro(i) * PI / 180)
                                    RotateAbsPoint(ax, ay, px, sx, c, s)
                                    RotateAbsPoint(ax, ay, rx, tx, c, s)
                                End If
                                If maxx < px Then maxx = px
                                If minx > px Then minx = px
                                If maxx < rx Then maxx = rx
                                If minx > rx Then minx = rx
                                If maxy < sx Then maxy = sx
                                If miny > sx Then miny = sx
                                If maxy < tx Then maxy = tx
                                If miny > tx Then miny = tx
                        End Select

                    Case 4 '4:円弧（開始角度,終了角度,半径,分割数）

                        Select Case k
                            '引数３以降で定義する円を構成する直線（ｎ番目の点から終始点まで）
                            Case Is > 1
                                ' Words from k = 2 up to cnt - 1 alternate X and Y. k = 0, k = 1
                                ' (the count) and k = cnt leave the bounds alone.
                                If k < cnt Then
                                    If ((k - 2) Mod 2) = 0 Then
                                        If maxx < CAPMacro(i) Then maxx = CAPMacro(i)
                                        If minx > CAPMacro(i) Then minx = CAPMacro(i)
                                    Else
                                        If maxy < CAPMacro(i) Then maxy = CAPMacro(i)
                                        If miny > CAPMacro(i) Then miny = CAPMacro(i)
                                    End If
                                End If

                        End Select

                    Case 5 '5:円（開始角度,終了角度,半径,分割数）

                        Select Case k

                            ' Argument 4 is halved as a radius, so centre (10, 5) with 4 widens
                            ' the box to X 8..12 and Y 3..7. Argument 5 is read and skipped.
                            Case 2 : px = CAPMacro(i)
                            Case 3 : sx = CAPMacro(i)
                            Case 4
                                '最大値(X)
                                If maxx < px + CAPMacro(i) / 2.0 Then maxx = px + CAPMacro(i) / 2.0
                                '最小点(X)
                                If minx > px - CAPMacro(i) / 2.0 Then minx = px - CAPMacro(i) / 2.0
                                '最大値(Y)
                                If maxy < sx + CAPMacro(i) / 2.0 Then maxy = sx + CAPMacro(i) / 2.0
                                '最小点(Y)
                                If miny > sx - CAPMacro(i) / 2.0 Then miny = sx - CAPMacro(i) / 2.0
                        End Select

                    Case 6 '6:四角（始点X,Y,横幅,全高,下幅,,総シフト)

                        Select Case k
                            ' d starts as argument 2 and at k = 7 is raised to argument 7 when
                            ' larger. The box is therefore a square of that side centred at (px,
                            ' sx), merged at k = 8, whose own value is unused.
                            Case 0 : px = CAPMacro(i)
                            Case 1 : sx = CAPMacro(i)
                            Case 2 : d = CAPMacro(i)
                            Case 7
                                If d < CAPMacro(i) Then d = CAPMacro(i)
                            Case 8
                                If maxx < px + d / 2 Then maxx = px + d / 2 '最大点(X)
                                If minx > px - d / 2 Then minx = px - d / 2 '最小点(X)
                                If maxy < sx + d / 2 Then maxy = sx + d / 2 '最大点(Y)
                                If miny > sx - d / 2 Then miny = sx - d / 2 '最小点(Y)

                        End Select
                    Case 7 '7:消し四角（始点X,Y,横幅,全高

                        Select Case k
                            ' Same square rule, with its side taken from argument 2 only and
                            ' merged at the last argument k = 5.
                            Case 0 : px = CAPMacro(i)
                            Case 1 : sx = CAPMacro(i)
                            Case 2 : d = CAPMacro(i)
                            Case 5
                                If maxx < px + d / 2 Then maxx = px + d / 2 '最大点(X)
                                If minx > px - d / 2 Then minx = px - d / 2 '最小点(X)
                                If maxy < sx + d / 2 Then maxy = sx + d / 2 '最大点(Y)
                                If miny > sx - d / 2 Then miny = sx - d / 2 '最小点(Y)
                        End Select
                    Case 21 '21:回転四角（回転角度,全高,横幅.中心X,中心Yシフト）

                        Select Case k
                            ' Width d, height e and the centre (ax, ay) come first; the angle
                            ' arrives last at k = 5, so all corners are computed there.
                            Case 1 : d = CAPMacro(i)
                            Case 2 : e = CAPMacro(i)
                            Case 3 : ax = CAPMacro(i)
                            Case 4 : ay = CAPMacro(i)
                            Case 5
                                '座標を求める
                                px = ax - d / 2.0 : rx = ax + d / 2.0
                                sx = ay - e / 2.0 : tx = ay + e / 2.0
                                If Abs(CAPMacro(i)) > 0 Then
                                    c = Cos(CAPMacro(i) * PI / 180) : s = Sin(CAPMacro(i) * PI / 180)
                                    '中心座標Ｘ，Ｙ
                                    bx = px : by = tx : ex = rx : ey = sx
                                    RotateAbsPoint(ax, ay, px, sx, c, s)
                                    RotateAbsPoint(ax, ay, rx, tx, c, s)
                                    RotateAbsPoint(ax, ay, bx, by, c, s)
                                    RotateAbsPoint(ax, ay, ex, ey, c, s)
                                    If maxx < bx Then maxx = bx
                                    If minx > bx Then minx = bx
                                    If maxx < ex Then maxx = ex
                                    If minx > ex Then minx = ex
                                    If maxy < by Then maxy = by
                                    If miny > by Then miny = by
                                    If maxy < ey Then maxy = ey
                                    If miny > ey Then miny = ey
                                End If
                                ' The px,sx and rx,tx corners are merged whether or not a rotation
                                ' was applied.
                                If maxx < px Then maxx = px
                                If minx > px Then minx = px
                                If maxx < rx Then maxx = rx
                                If minx > rx Then minx = rx
                                If maxy < sx Then maxy = sx
                                If miny > sx Then miny = sx
                                If maxy < tx Then maxy = tx
                                If miny > tx Then miny = tx
                        End Select

                    Case 22 '22:矩形（回転角度,全高,横幅.始点X,Y）

                        Select Case k
                            Case 1 : d = CAPMacro(i)
                            Case 2 : e = CAPMacro(i)
                            Case 3 : px = CAPMacro(i)
                            Case 4 : sx = CAPMacro(i)
                            Case 5
                                '座標を求める
                                rx = px + d : tx = sx + e
                                If Abs(CAPMacro(i)) > 0 Then
                                    c = Cos(CAPMacro(i) * PI / 180) : s = Sin(CAPMacro(i) * PI / 180)
                                    '中心座標Ｘ，Ｙ
                                    ax = px + d / 2.0 : ay = sx + e / 2.0
                                    bx = px : by = tx : ex = rx : ey = sx
                                    RotateAbsPoint(ax, ay, px, sx, c, s)
                                    RotateAbsPoint(ax, ay, rx, tx, c, s)
                                    RotateAbsPoint(ax, ay, bx, by, c, s)
                                    RotateAbsPoint(ax, ay, ex, ey, c, s)
                                    If maxx < bx Then maxx = bx
                                    If minx > bx Then minx = bx
                                    If maxx < ex Then maxx = ex
                                    If minx > ex Then minx = ex
                                    If maxy < by Then maxy = by
                                    If miny > by Then miny = by
                                    If maxy < ey Then maxy = ey
                                    If miny > ey Then miny = ey
                                End If
                                If maxx < px Then maxx = px
                                If minx > px Then minx = px
                                If maxx < rx Then maxx = rx
                                If minx > rx Then minx = rx
                                If maxy < sx Then maxy = sx
                                If miny > sx Then miny = sx
                                If maxy < tx Then maxy = tx
                                If miny > tx Then miny = tx
                        End Select

                End Select

                ' Once argument cnt has been handled, j = 0 makes the following word an opcode
                ' again.
                If k = cnt Then j = 0 Else k = k + 1
            End If

            ' i advances once per pass, whether the word was an opcode or an argument.
            i = i + 1
        Loop
    End Function

End Module
