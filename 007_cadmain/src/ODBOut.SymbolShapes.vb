' Builds symbol outline data and writes it as a features file under Pdct_Dir\symbols\<symbol
' name>, and also formats single line records. SymbolCnv resolves a code through SymbolNameCnv
' and, for names starting with "c_", calls SymbolOut. SymbolOut either picks a fixed shape from
' the DC_TBL entry's type or walks that entry's macro records in CAPMacro. Every shape helper
' appends text records to one shared ArrayList in call order: "OB" opens a contour at its first
' point, "OS" adds a straight segment, "OC" an arc given by end point and centre, and "OE" ends
' it. SymbolOut wraps them in "S P 0" … "SE", and its call order decides which contour comes first
' in the file, so the outer shape is written before the inner one.
Imports System.IO
Imports LicenseKey.CLicenseKey
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.DesignSet
Imports NObjects
Imports DataSetLibrary.Library
Imports eSmtBoard
Imports Common

Partial Public Class ODBOut
    Inherits Form

#Region "シンボル作成処理"

#Region "登録シンボル作成"
    '----------------------------------------------------------------------
    '　関数名 : SymRectPut
    '
    '　機能　 : SymRectPut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.矩形の各頂点座標計算
    '		Ⅱ.シンボル要素データ出力設定
    '
    '　引数　 : flg            : I   : 面または線(0:面　1:線)
    '            cx,cy         : I   : 中心座標(SMM)
    '           　cw           : I   : 幅(SMM)
    '           　ch           : I   : 高さ(SMM)
    '            PutData()     : I/O : 登録マクロデータ
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymRectPut(ByVal flg As Integer, ByVal cx As Double, ByVal cy As Double, ByVal cw As Double, ByVal ch As Double, _
                           ByRef PutData As ArrayList)
        ' Emits one closed rectangle contour centred on (cx, cy). It starts at the lower-left
        ' corner (cx - cw/2, cy - ch/2), then visits the top-left, top-right and bottom-right
        ' corners and the lower-left corner again. Example: cx=0, cy=0, cw=4, ch=2 gives (-2,-1),
        ' (-2,1), (2,1), (2,-1), (-2,-1). Points always go through XY_CnvS2; unlike the oval, cut
        ' and polygon helpers, there is no XY_Cnv switch.
        Dim xy As String
        Dim wdt As String
        '**************************************************
        'StartPointを設定
        '***************************************************	
        XY_CnvS2(cx - cw / 2, cy - ch / 2, xy)
        ' flg 0 ends the opening record with "I"; any other value, not only 1, gives "H".
        If flg = 0 Then
            wdt = "OB " & xy & " I"
        Else
            wdt = "OB " & xy & " H"
        End If
        PutData.Add(wdt)
        '**************************************************
        'Line部の設定#1 左上
        XY_CnvS2(cx - cw / 2, cy + ch / 2, xy)
        PutData.Add("OS " & xy)
        '**************************************************
        'Line部の設定#2 右上
        XY_CnvS2(cx + cw / 2, cy + ch / 2, xy)
        PutData.Add("OS " & xy)
        '**************************************************
        'Line部の設定#3 右下
        XY_CnvS2(cx + cw / 2, cy - ch / 2, xy)
        PutData.Add("OS " & xy)
        '**************************************************
        'Line部の設定#4 左下(始点)
        XY_CnvS2(cx - cw / 2, cy - ch / 2, xy)
        ' The last segment returns explicitly to the start point, so the contour is closed by its
        ' own data before "OE"; without it only three sides would be written.
        PutData.Add("OS " & xy)
        PutData.Add("OE")

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymOvalPut
    '
    '　機能　 : SymOvalPut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.横長／縦長の判定
    '		Ⅱ.シンボル要素データ出力設定
    '
    '　引数　 : cw             : I   : 幅(SMM)
    '           　ch           : I   : 高さ(SMM)
    '            PutData()     : I/O : 登録マクロデータ
    '            f             : I   : 座標変換(True:XY_Cnv　False:XY_CnvS2)
    '            bx,by         : I   : 中心座標
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymOvalPut(ByVal cw As Double, ByVal ch As Double, ByRef PutData As ArrayList, Optional ByVal f As Boolean = False, Optional ByVal bx As Double = 0, Optional ByVal by As Double = 0)
        ' Writes a slot shape of size cw by ch centred on (bx, by): two straight sides along the
        ' long axis joined by two half-circle arcs whose radius is half the short side. Example:
        ' cw=4, ch=2 at the origin gives a bottom side from (-1,-1) to (1,-1) and an arc about
        ' (1,0) up to (1,1). The top side then runs back to (-1,1), and an arc about (-1,0)
        ' returns to the start. The opening record is always "I".
        Dim xy As String
        Dim wdt As String
        '********************************************
        '横に長い場合
        If cw > ch Then
            '********************************************
            'Start/End点を設定
            If f = True Then
                ' f=True sends the point through XY_Cnv, otherwise XY_CnvS2; every point here
                ' repeats the same test, so all points of one contour use one conversion.
                XY_Cnv((bx - (cw - ch) / 2), (by - ch / 2), xy)
            Else
                XY_CnvS2((bx - (cw - ch) / 2), (by - ch / 2), xy)
            End If
            PutData.Add("OB " & xy & " I")
            '********************************************
            '下部Line設定
            If f = True Then
                XY_Cnv((bx + (cw - ch) / 2), (by - ch / 2), xy)
            Else
                XY_CnvS2((bx + (cw - ch) / 2), (by - ch / 2), xy)
            End If
            PutData.Add("OS " & xy)
            If f = True Then
                XY_Cnv((bx + (cw - ch) / 2), (by + ch / 2), xy)
            Else
                XY_CnvS2((bx + (cw - ch) / 2), (by + ch / 2), xy)
            End If
            ' An arc record is built in two steps: "OC", the arc's end point, then its centre,
            ' then "N"; the arc starts at the previously written point.
            wdt = "OC " & xy & " "
            If f = True Then
                XY_Cnv((bx + (cw - ch) / 2), (by), xy)
            Else
                XY_CnvS2((bx + (cw - ch) / 2), (by), xy)
            End If
            wdt = wdt & xy & " N"
            PutData.Add(wdt)
            If f = True Then
                XY_Cnv((bx - (cw - ch) / 2), (by + ch / 2), xy)
            Else
                XY_CnvS2((bx - (cw - ch) / 2), (by + ch / 2), xy)
            End If
            PutData.Add("OS " & xy)
            If f = True Then
                XY_Cnv((bx - (cw - ch) / 2), (by - ch / 2), xy)
            Else
                XY_CnvS2((bx - (cw - ch) / 2), (by - ch / 2), xy)
            End If
            wdt = "OC " & xy & " "
            If f = True Then
                XY_Cnv((bx - (cw - ch) / 2), (by), xy)
            Else
                XY_CnvS2((bx - (cw - ch) / 2), (by), xy)
            End If
            wdt = wdt & xy & " N"
            PutData.Add(wdt)
            PutData.Add("OE")
            '********************************************
            '縦に長い場合
        Else
            '********************************************
            'Start/End点を設定
            If f = True Then
                ' This branch is reached when cw <= ch, including equal sizes; then (ch - cw)/2 is
                ' 0, the straight sides have zero length and the two arcs form a full circle of
                ' diameter cw. The tall case starts at the top of the left side, runs down, arcs
                ' about (bx, by - (ch-cw)/2) to the right side, runs up and arcs back about (bx,
                ' by + (ch-cw)/2).
                XY_Cnv(bx - cw / 2, (by + (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx - cw / 2, (by + (ch - cw) / 2), xy)
            End If
            PutData.Add("OB " & xy & " I")
            '********************************************
            '左部Line設定
            If f = True Then
                XY_Cnv(bx - cw / 2, (by - (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx - cw / 2, (by - (ch - cw) / 2), xy)
            End If
            PutData.Add("OS " & xy)
            If f = True Then
                XY_Cnv(bx + cw / 2, (by - (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx + cw / 2, (by - (ch - cw) / 2), xy)
            End If
            wdt = "OC " & xy & " "
            If f = True Then
                XY_Cnv(bx, (by - (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx, (by - (ch - cw) / 2), xy)
            End If
            wdt = wdt & xy & " N"
            PutData.Add(wdt)
            If f = True Then
                XY_Cnv(bx + cw / 2, (by + (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx + cw / 2, (by + (ch - cw) / 2), xy)
            End If
            PutData.Add("OS " & xy)
            If f = True Then
                XY_Cnv((bx - cw / 2), (by + (ch - cw) / 2), xy)
            Else
                XY_CnvS2((bx - cw / 2), (by + (ch - cw) / 2), xy)
            End If
            wdt = "OC " & xy & " "
            If f = True Then
                XY_Cnv(bx, (by + (ch - cw) / 2), xy)
            Else
                XY_CnvS2(bx, (by + (ch - cw) / 2), xy)
            End If
            wdt = wdt & xy & " N"
            PutData.Add(wdt)
            PutData.Add("OE")
        End If

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymCutPut
    '
    '　機能　 : SymCutPut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.幅、高さ比率にて処理分離		
    '               Ⅰ.横に長い(cw > ch)場合の座標計算
    '               Ⅱ.縦に長い場合の座標計算
    '
    '　引数　 : cw             : I   : 幅(SMM)
    '           　ch           : I   : 高さ(SMM)
    '            PutData()     : I/O : 登録マクロデータ
    '            f             : I   : 座標変換(True:XY_Cnv　False:XY_CnvS2)
    '            bx,by         : I   : 中心座標
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymCutPut(ByVal cw As Double, ByVal ch As Double, ByRef PutData As ArrayList, Optional ByVal f As Boolean = False, Optional ByVal bx As Double = 0, Optional ByVal by As Double = 0)

        ' Writes a circle whose diameter is the long side, with the two sides parallel to the long
        ' axis cut flat at half the short side from the centre. Both arcs share the centre (bx,
        ' by), so only the cut edges and the points where they meet the circle are computed. The
        ' opening record is always "I".
        Dim x2 As Double
        Dim xy As String
        Dim mxy As String
        '********************************************
        '横に長い場合
        If cw > ch Then
            '******************************************************
            'x軸方向角の座標計算
            x2 = Math.Sqrt((cw / 2) * (cw / 2) - (ch / 2) * (ch / 2))
            ' x2 is the half-length of each flat edge: the x where the line y = ±ch/2 meets the
            ' circle of radius cw/2, and cw > ch keeps the square-root argument positive. Example:
            ' cw=10, ch=6 gives x2 = Sqrt(25 - 9) = 4, so the edges run between (-4,-3) and (4,-3)
            ' and between (4,3) and (-4,3), and each arc has radius 5.
            If f = True Then
                XY_Cnv(bx - x2, (by - ch / 2), xy)
            Else
                XY_CnvS2((bx - x2), (by - ch / 2), xy)
            End If
            PutData.Add("OB " & xy & " I")
            '******************************************************
            'Line#1
            If f = True Then
                XY_Cnv(bx + x2, (by - ch / 2), xy)
            Else
                XY_CnvS2((bx + x2), (by - ch / 2), xy)
            End If
            PutData.Add("OS " & xy)
            '******************************************************
            'Line#2
            If f = True Then
                XY_Cnv(bx + x2, by + ch / 2, xy)
            Else
                XY_CnvS2((bx + x2), (by + ch / 2), xy)
            End If
            If f = True Then
                ' The centre string is converted once and reused by both arc records of this
                ' branch.
                XY_Cnv(bx, by, mxy)
            Else
                XY_CnvS2(bx, by, mxy)
            End If
            PutData.Add("OC " & xy & " " & mxy & " N")
            '******************************************************
            'Line#3
            If f = True Then
                XY_Cnv(bx - x2, (by + ch / 2), xy)
            Else
                XY_CnvS2((bx - x2), (by + ch / 2), xy)
            End If
            PutData.Add("OS " & xy)
            '******************************************************
            'Line#4
            If f = True Then
                XY_Cnv(bx - x2, (by - ch / 2), xy)
            Else
                XY_CnvS2((bx - x2), (by - ch / 2), xy)
            End If
            PutData.Add("OC " & xy & " " & mxy & " N")
            '******************************************************
            '終了
            PutData.Add("OE")
            '********************************************
            '縦に長い場合
        Else
            '******************************************************
            'y軸方向角の座標計算
            x2 = Math.Sqrt((ch / 2) * (ch / 2) - (cw / 2) * (cw / 2))
            '******************************************************
            'StartPointを設定
            If f = True Then
                ' In the tall or square case the cuts are vertical at x = bx ± cw/2, and x2 is
                ' measured along y. Example: cw=6, ch=10 gives x2 = 4 and edge ends (±3, ±4). With
                ' cw = ch, x2 is 0 and each flat edge shrinks to a point.
                XY_Cnv(bx - cw / 2, ((by + x2)), xy)
            Else
                XY_CnvS2((bx - cw / 2), ((by + x2)), xy)
            End If
            PutData.Add("OB " & xy & " I")
            '******************************************************
            'Line#1
            If f = True Then
                XY_Cnv(bx - cw / 2, (by - x2), xy)
            Else
                XY_CnvS2((bx - cw / 2), (by - x2), xy)
            End If
            PutData.Add("OS " & xy)
            '******************************************************
            'Line#2
            If f = True Then
                XY_Cnv(bx + cw / 2, (by - x2), xy)
            Else
                XY_CnvS2((bx + cw / 2), (by - x2), xy)
            End If
            If f = True Then
                XY_Cnv(bx, by, mxy)
            Else
                XY_CnvS2(bx, by, mxy)
            End If
            PutData.Add("OC " & xy & " " & mxy & " N")
            '******************************************************
            'Line#3
            If f = True Then
                XY_Cnv((bx + cw / 2), ((by + x2)), xy)
            Else
                XY_CnvS2((bx + cw / 2), ((by + x2)), xy)
            End If
            PutData.Add("OS " & xy)
            '******************************************************
            'Line#4
            If f = True Then
                XY_Cnv((bx - cw / 2), ((by + x2)), xy)
            Else
                XY_CnvS2((bx - cw / 2), ((by + x2)), xy)
            End If
            PutData.Add("OC " & xy & " " & mxy & " N")
            '******************************************************
            '終了
            PutData.Add("OE")
        End If

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymPolygonPut
    '
    '　機能　 : SymPolygonPut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.Polygon作成処理
    '
    '　引数　 : flg            : I   : 面または線(0:面　1:線)
    '           　cx,cy         : I   : 中心座標(SMM)
    '           　cr           : I   : 半径(SMM)
    '           　ct           : I   : 角数
    '           　ang          : I   : 角度
    '            PutData()     : I/O : 登録マクロデータ
    '            f             : I   : 座標変換(True:XY_Cnv　False:XY_CnvS2)
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymPolygonPut(ByVal flg As Integer, ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, _
                              ByVal ct As Integer, ByVal ang As Double, ByRef PutData As ArrayList, Optional ByVal f As Boolean = False)

        ' Writes a regular polygon with ct vertices on a circle of radius cr around (cx, cy),
        ' rotated by ang in radians. The loop runs ct + 1 times, so the last point written lands
        ' back on the first vertex and closes the contour.
        Dim idx As Integer
        Dim pxy As String
        '********************************************
        '1角あたりの角度設定（ラジアン）
        Dim sita As Double = (Math.PI * 2) / ct
        ' Starting at 1.5π (straight down) plus half a step places the first two vertices
        ' symmetrically about the downward axis, so with ang = 0 one edge lies flat along the
        ' bottom. Example: ct=4 gives sita = π/2 and a first angle of 1.75π, i.e. vertex
        ' (0.707·cr, -0.707·cr), and the result is an axis-aligned square.
        Dim osita As Double = (Math.PI * 1.5) + (sita / 2) + ang
        '********************************************
        '開始座標
        For idx = 0 To ct
            If f = True Then
                XY_Cnv(cx + Math.Cos(osita) * cr, (cy + Math.Sin(osita) * cr), pxy)
            Else
                XY_CnvS2(cx + Math.Cos(osita) * cr, (cy + Math.Sin(osita) * cr), pxy)
            End If
            ' Only the first vertex opens the contour; flg 0 gives "I", any other value "H".
            If idx = 0 Then
                If flg = 0 Then
                    PutData.Add("OB " & pxy & " I")
                Else
                    PutData.Add("OB " & pxy & " H")
                End If
            Else
                PutData.Add("OS " & pxy)
            End If
            ' After ct steps osita has turned a full circle, which is why the point written at idx
            ' = ct repeats the first vertex, up to rounding.
            osita = osita + sita
        Next idx
        '********************************************
        '登録マクロ終了
        PutData.Add("OE")

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymOutlinePut
    '
    '　機能　 : SymOutLinePut(登録マクロ)作成
    '
    '　　フロー　
    '           Ⅰ.Data設定
    '
    '　引数　 : flg            : I   : 面または線(1:面　その他:線)
    '            pdata()       : I   : 計算済み座標データ
    '            pcnt          : I   : 計算済み座標数
    '           　ang          : I   : 角度
    '            PutData()     : I/O : 登録マクロデータ
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymOutlinePut(ByVal flg As Integer, ByRef pdata(,) As Double, ByVal pcnt As Integer, _
                              ByVal ang As Double, ByRef PutData As ArrayList)

        ' Turns precomputed points pdata(0..pcnt) into one contour. pcnt is the last index, so
        ' pcnt + 1 points are read. This routine does not close the contour itself, so the caller
        ' must repeat the first point at the end. Points always go through XY_CnvS2.
        Dim idx As Integer
        Dim pxy As String
        Dim fx, fy As Double
        '********************************************
        '開始座標
        For idx = 0 To pcnt
            ' Angles of magnitude 0.01 or less count as no rotation. The rotation is about (0, 0),
            ' not about the shape's own centre. Example: ang = π/2 turns the point (2, 0) into (0,
            ' 2).
            If Math.Abs(ang) > 0.01 Then
                fx = Math.Cos(ang) * pdata(idx, 0) - Math.Sin(ang) * pdata(idx, 1)
                fy = Math.Sin(ang) * pdata(idx, 0) + Math.Cos(ang) * pdata(idx, 1)
            Else
                fx = pdata(idx, 0)
                fy = pdata(idx, 1)
            End If
            XY_CnvS2(fx, fy, pxy)
            ' Here flg = 1 gives "I" and every other value "H", the reverse of the flag test in
            ' the rectangle and polygon helpers.
            If idx = 0 Then
                If flg = 1 Then
                    PutData.Add("OB " & pxy & " I")
                Else
                    PutData.Add("OB " & pxy & " H")
                End If

            Else
                PutData.Add("OS " & pxy)
            End If
        Next idx
        '********************************************
        '登録マクロ終了
        PutData.Add("OE")

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymLinePut
    '
    '　機能　 : SymLinePut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.線分の両側の平行線を計算
    '       Ⅱ.外形として出力
    '
    '　引数　 : flg            : I   : 面または線
    '            x1,y1         : I   : 開始座標(SMM)
    '           　x2,y2        : I   : 終了座標(SMM)
    '           　ang          : I   : 角度
    '          　width         : I   : 幅
    '            PutData()     : I/O : 登録マクロデータ
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymLinePut(ByVal flg As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                           ByVal ang As Double, ByVal width As Double, ByRef PutData As ArrayList)

        ' Expresses a segment of the given width as a rectangle with square ends. Both ends are
        ' offset to the two sides by half the width to give four corners, and a fifth row repeats
        ' the first corner. The five points go through SymOutlinePut, which also applies the
        ' rotation ang about the origin.
        Dim pdata(4, 1) As Double

        ' A zero or negative width writes nothing, so no empty contour appears in the output.
        If width <= 0 Then
            Exit Sub
        End If
        '********************************************
        'バッファ(Pdata)に座標セット
        pdata(0, 0) = x1
        pdata(0, 1) = y1
        pdata(1, 0) = x2
        pdata(1, 1) = y2
        ' Rows 0 and 1 hold the segment from (x1,y1) to (x2,y2). Their elements are passed to
        ' PSCmvline with half the width and side flag -1, and whatever values those rows hold
        ' afterwards become the first two corners.
        Call Declare_Nclstd.PSCmvline(pdata(0, 0), pdata(0, 1), pdata(1, 0), pdata(1, 1), width / 2, -1)
        '********************************************
        'バッファ(Pdata)に座標セット
        pdata(2, 0) = x2
        pdata(2, 1) = y2
        pdata(3, 0) = x1
        pdata(3, 1) = y1
        ' The second pair holds the same segment reversed, from (x2,y2) back to (x1,y1), and uses
        ' side flag +1, so rows 0 to 3 are read in order as one loop around the rectangle.
        Call Declare_Nclstd.PSCmvline(pdata(2, 0), pdata(2, 1), pdata(3, 0), pdata(3, 1), width / 2, +1)
        '********************************************
        '始点に戻して閉じる
        pdata(4, 0) = pdata(0, 0)
        pdata(4, 1) = pdata(0, 1)
        Call SymOutlinePut(flg, pdata, 4, ang, PutData)

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymMoirePut
    '
    '　機能　 : SymMoirePut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.リングの作成
    '       Ⅱ.十字ラインの作成
    '
    '　引数　 : cx,cy         : I   : 中心座標(SMM)
    '           　cr           : I   : 外径(SMM)
    '           　cw           : I   : リング幅(SMM)
    '           　cg           : I   : リング間隔(SMM)
    '           　cc           : I   : リング数
    '           　lw           : I   : ライン幅(SMM)
    '           　ll           : I   : ライン長(SMM)
    '           　ang          : I   : 角度
    '            PutData()     : I/O : 登録マクロデータ
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymMoirePut(ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal cw As Double, _
                            ByVal cg As Double, ByVal cc As Integer, ByVal lw As Double, ByVal ll As Double, ByVal ang As Double, _
                            ByRef PutData As ArrayList)

        ' Writes a moiré target: up to cc concentric rings, each an outer and an inner circle,
        ' then a cross of two bars. The ring centre is rotated about the origin here because
        ' SymCirclePut takes no angle. The bars get the unrotated centre plus ang, because
        ' SymLinePut rotates them itself.
        Dim x1, y1 As Double
        Dim fy As Double
        Dim idx As Integer
        Dim rad As Double
        Dim rsin As Double

        ' Uses the same 0.01 threshold as SymOutlinePut, so rings and bars agree on whether a
        ' rotation applies.
        If Math.Abs(ang) > 0.01 Then
            rad = Math.Cos(ang)
            rsin = Math.Sin(ang)
            x1 = cx * rad - cy * rsin
            y1 = cx * rsin + cy * rad
        Else
            x1 = cx
            y1 = cy
        End If
        '********************************************
        fy = cr / 2
        ' fy walks inward from the outer radius. Each ring writes a circle at fy with flag 0, then
        ' one at fy - cw with flag 1, then skips the gap cg. Example: cr=10, cw=1, cg=1, cc=3
        ' gives radius pairs 5/4, 3/2 and 1/0.
        For idx = 0 To cc - 1
            ' Stops once the radius reaches zero, so a cc too large for cr writes fewer rings than
            ' requested.
            If fy <= 0.0 Then
                Exit For
            End If
            Call SymCirclePut(0, x1, y1, fy, PutData)
            fy = fy - cw
            Call SymCirclePut(1, x1, y1, fy, PutData)
            fy = fy - cg
        Next idx
        '*******************
        ' ラインの描画
        '*******************
        Call SymLinePut(1, cx, cy + ll / 2, cx, cy - ll / 2, ang, lw, PutData)
        ' The bars have length ll and width lw and are centred on (cx, cy). The previous call
        ' draws the vertical bar and this one the horizontal bar. Both pass flag 1, which
        ' SymOutlinePut turns into the "I" opening.
        Call SymLinePut(1, cx - ll / 2, cy, cx + ll / 2, cy, ang, lw, PutData)

    End Sub

    '----------------------------------------------------------------------
    '　関数名 : SymThermalPut
    '
    '　機能　 : SymThermalPut(登録マクロ)作成
    '
    '　　フロー　
    '		Ⅰ.SymCirclePut（登録マクロ）+ライン（登録マクロ）にて処理
    '
    '　引数　 : cx,cy         : I   : 中心座標(SMM)
    '           　cr           : I   : 外径(SMM)
    '           　ir           : I   : 内径(SMM)
    '           　gp           : I   : ギャップ幅(SMM)
    '           　ang          : I   : 角度
    '            PutData()     : I/O : 登録マクロデータ
    '
    '　戻り値 : なし
    '
    '----------------------------------------------------------------------
    Private Sub SymThermalPut(ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal ir As Double, _
                              ByVal gp As Double, ByVal ang As Double, ByRef PutData As ArrayList)

        ' Writes a thermal: an outer circle of diameter cr, an inner circle of diameter ir with
        ' flag 1, and, when gp is positive, two bars of width gp across the full outer diameter
        ' with flag 0. As in SymMoirePut, only the circle centre is rotated here; the bars get the
        ' raw centre and ang.
        Dim x1, y1 As Double
        Dim rad As Double
        Dim rsin As Double

        ' A zero or negative outer diameter writes nothing, not even the inner circle.
        If cr <= 0.0 Then
            Exit Sub
        End If
        '********************************************
        '回転ありの場合
        If Math.Abs(ang) > 0.01 Then
            '********************************************
            rad = Math.Cos(ang)
            rsin = Math.Sin(ang)
            x1 = cx * rad - cy * rsin
            y1 = cx * rsin + cy * rad
        Else
            x1 = cx
            y1 = cy
        End If
        '********************************************
        '外枠作成
        Call SymCirclePut(0, x1, y1, cr / 2, PutData)
        '********************************************
        ' 白の描画
        If cr > 0.0 Then
            ' SymCirclePut takes radii, so both diameters are halved.
            Call SymCirclePut(1, x1, y1, ir / 2, PutData)
        End If
        '********************************************
        '十字部の作成
        If gp > 0.0 Then
            ' The bars pass flag 0, which SymOutlinePut turns into the "H" opening. The vertical
            ' bar runs top to bottom and the horizontal one right to left.
            Call SymLinePut(0, cx, cy + cr / 2, cx, cy - cr / 2, ang, gp, PutData)
            Call SymLinePut(0, cx + cr / 2, cy, cx - cr / 2, cy, ang, gp, PutData)
        End If

    End Sub


    '----------------------------------------------------------------------
    '　関数名 : SymbolOut
    '
    '　機能　 : シンボル製造
    '
    '　　フロー　
    '           Ⅰ.部品番号より部品コード検索
    '           Ⅱ.部品コードタイプ毎にシンボル要素データ作成
    '           Ⅲ.ファイル書込み処理
    '
    '　引数　 : CD             : I   : 部品コード
    '            SymStr        : I   : 製版シンボル名
    '
    '　戻り値 : 1:正常 0:未定義コード -1:異常
    '
    '----------------------------------------------------------------------
    Private Function SymbolOut(ByVal CD As Short, ByVal SymStr As String) As Integer
        ' Generates the features file for one symbol: it finds code CD in DC_TBL, builds the
        ' contour text for the entry's shape type in PutData, and writes it to
        ' Pdct_Dir\symbols\SymStr\features. Returns 0 for a code not in the table and 1 when the
        ' file is written or already exists. Returns -1 when the name does not fit the type, when
        ' the macro number is unknown, or on any runtime error caught by On Error.
        Dim I, J, K As Integer
        Dim Col As Integer
        Dim a, w, h, t As Double
        Dim lg, d1 As Double
        Dim x1, y1, x2, y2 As Double
        Dim h2 As Double
        Dim Drcode As Integer
        Dim DirStr As String
        Dim PutData As New ArrayList
        Dim pdata(,) As Double
        Dim c As Integer

        On Error GoTo SymOutErr
            ' The result stays 0 until the code is found, so the early exit below reports an
            ' undefined code.
            SymbolOut = 0
            PutData.Clear()
            '************************************
            '登録シンボルコード検索処理
            '************************************
            For c = 1 To DC_TBL(0).cd
                ' DC_TBL(0).cd holds the entry count and real entries start at index 1; with no
                ' match the loop leaves c at count + 1.
                If DC_TBL(c).cd = CD Then
                    Exit For
                End If
            Next c
            If c > DC_TBL(0).cd Then
                '************************************
                '未定義コードOutEnd
                Exit Function
            End If
            ' From here on the result is 1 unless an error path returns -1.
            SymbolOut = 1
            DirStr = Pdct_Dir & "\symbols\" & SymStr & "\features"
            ' An existing features file is left untouched and counts as success, so each symbol
            ' folder is generated only once.
            If File.Exists(DirStr) = True Then
                Exit Function
            End If
            '************************************
            '部品コードタイプ毎処理分離(Mod 16)
            '************************************
            Select Case (DC_TBL(c).typ Mod 16)
                '************************************
                '部品コードタイプ:Pad,Hole　Start
                Case 0
                    ' The shape comes from typ Mod 16, and types 2, 5 to 7 and 9 to 15 fall to the
                    ' macro branch. Type 0 requires the name to contain "c_donut_s". It writes an
                    ' outer circle of diameter R(0), then an inner rectangle R(3) by R(4) with
                    ' flag 1.
                    If InStr(SymStr, "c_donut_s") <= 0 Then
                        GoTo SymOutErr
                    End If
                    '********************************************
                    'SymbolCode(合設定コード)参照
                    a = DC_TBL(c).R(0)
                    w = DC_TBL(c).R(3)
                    h = DC_TBL(c).R(4)
                    '********************************************
                    'Copy Data
                    PutData.Add("S P 0")
                    Call SymCirclePut(0, 0, 0, a / 2, PutData)
                    Call SymRectPut(1, 0, 0, w, h, PutData)
                    PutData.Add("SE")
                    '************************************
                    'Pad,Hole　End
                    '************************************
                    '部品コードタイプ:Rect　Start
                Case 1
                    ' Type 1 accepts names containing "c_rect_r" or "c_rect_s"; the outer shape is
                    ' a rectangle R(0) by R(1).
                    If InStr(SymStr, "c_rect_r") <= 0 And InStr(SymStr, "c_rect_s") <= 0 Then
                        GoTo SymOutErr
                    End If
                    '********************************************
                    'SymbolCode(合設定コード)参照
                    w = DC_TBL(c).R(0)
                    h = DC_TBL(c).R(1)
                    a = DC_TBL(c).R(3)
                    '********************************************
                    'Copy Data
                    PutData.Add("S P 0")
                    Call SymRectPut(0, 0, 0, w, h, PutData)
                    ' This test is exact equality, not InStr. Any accepted name other than exactly
                    ' "c_rect_r" gets the inner rectangle R(3) by R(4).
                    If SymStr = "c_rect_r" Then
                        Call SymCirclePut(1, 0, 0, a / 2, PutData)
                    Else
                        h = DC_TBL(c).R(4)
                        Call SymRectPut(1, 0, 0, DC_TBL(c).R(3), h, PutData)
                    End If
                    PutData.Add("SE")
                    '************************************
                    'Rect　End
                    '************************************
                    '部品コードタイプ:Oval　Start
                Case 3
                    ' Type 3 is an oval R(0) by R(1) using SymOvalPut's defaults, i.e. centred on
                    ' the origin and converted with XY_CnvS2. The inner shape follows the same
                    ' exact-name rule as type 1.
                    If InStr(SymStr, "c_oval_r") <= 0 And InStr(SymStr, "c_oval_s") <= 0 Then
                        GoTo SymOutErr
                    End If
                    '********************************************
                    'SymbolCode(合設定コード)参照
                    w = DC_TBL(c).R(0)
                    h = DC_TBL(c).R(1)
                    '********************************************
                    'Copy Data
                    PutData.Add("S P 0")
                    Call SymOvalPut(w, h, PutData)
                    If SymStr = "c_oval_r" Then
                        a = DC_TBL(c).R(3)
                        Call SymCirclePut(1, 0, 0, a / 2, PutData)
                    Else
                        h = DC_TBL(c).R(4)
                        Call SymRectPut(1, 0, 0, DC_TBL(c).R(3), h, PutData)
                    End If
                    PutData.Add("SE")
                    '************************************
                    'Oval　End	
                    '************************************
                    '部品コードタイプ:Cut　Start
                Case 4
                    ' Any name containing "c_cut_r" or "c_cut_s" also contains "c_cut", so this
                    ' check passes whenever "c_cut" appears. Unlike types 1 and 3, a name equal to
                    ' neither "c_cut_r" nor "c_cut_s" gets no inner shape.
                    If InStr(SymStr, "c_cut") <= 0 And InStr(SymStr, "c_cut_r") <= 0 And InStr(SymStr, "c_cut_s") <= 0 Then
                        GoTo SymOutErr
                    End If
                    '********************************************
                    'SymbolCode(合設定コード)参照
                    w = DC_TBL(c).R(0)
                    h = DC_TBL(c).R(1)
                    '********************************************
                    'Copy Data
                    PutData.Add("S P 0")
                    Call SymCutPut(w, h, PutData)
                    If SymStr = "c_cut_r" Then
                        a = DC_TBL(c).R(3)
                        Call SymCirclePut(1, 0, 0, a / 2, PutData)
                    ElseIf SymStr = "c_cut_s" Then
                        h = DC_TBL(c).R(4)
                        Call SymRectPut(1, 0, 0, DC_TBL(c).R(3), h, PutData)
                    End If
                    PutData.Add("SE")
                    '************************************
                    'Cut　End	
                    '************************************
                    '部品コードタイプ:Rpolygon　Start
                Case 8
                    ' Type 8 writes a regular polygon with circumscribed radius R(0), R(1)
                    ' vertices and a flat bottom edge. The inner shape is chosen as for type 4,
                    ' and the name check likewise reduces to containing "c_rpolygon".
                    If InStr(SymStr, "c_rpolygon") <= 0 And InStr(SymStr, "c_rpolygon_r") <= 0 And InStr(SymStr, "c_rpolygon_s") <= 0 Then
                        GoTo SymOutErr
                    End If
                    '********************************************
                    'SymbolCode(合設定コード)参照
                    w = DC_TBL(c).R(0)
                    '********************************************
                    'Copy Data
                    PutData.Add("S P 0")
                    Call SymPolygonPut(0, 0, 0, w, DC_TBL(c).R(1), 0, PutData, False)
                    If SymStr = "c_rpolygon_r" Then
                        a = DC_TBL(c).R(3)
                        Call SymCirclePut(1, 0, 0, a / 2, PutData)
                    ElseIf SymStr = "c_rpolygon_s" Then
                        h = DC_TBL(c).R(4)
                        Call SymRectPut(1, 0, 0, DC_TBL(c).R(3), h, PutData)
                    End If
                    PutData.Add("SE")
                    '************************************
                    'Rpolygon　End	
                    '************************************
                    '部品コードタイプ:その他(Macro&Thermal)　Start
                Case Else
                    '********************************************
                    '登録マクロコードサーチ
                    J = DC_TBL(c).R(0)
                    ' Macro branch: R(0) holds a macro name number, looked up in
                    ' CAPTable(1..CAPTable(0).NameNo). J is reused below for the record type.
                    For I = 1 To CAPTable(0).NameNo
                        If J = CAPTable(I).NameNo Then
                            Exit For
                        End If
                    Next I
                    ' An unknown macro number returns -1, not the undefined-code result 0.
                    If I > CAPTable(0).NameNo Then
                        GoTo SymOutErr
                    End If
                    ' c switches meaning here, from a DC_TBL index to the position of the macro's
                    ' first record in CAPMacro.
                    c = CAPTable(I).MIndex
                    '********************************************
                    '登録マクロ出力処理
                    I = 0
                    J = 0
                    PutData.Add("S P 0")
                    '********************************************
                    '次処理／次コード位置設定
                    Do Until (CAPMacro(c) = -1 _
                             Or c >= CAPMacroCnt - 1)
                        J = CAPMacro(c)
                        Select Case J
                            Case 1 '    1  ;線
                                I = c + 5
                            Case 2, 20 '    2  ;円弧
                                I = c + 8
                            Case 5, 7, 21, 22
                                I = c + 7
                            Case 6  '    6  ;モアレ
                                I = c + 10
                            Case 4 '    4  ;外形
                                ' Outline records vary in length: type, draw code, a count n, then
                                ' n + 1 coordinate pairs, then an angle, i.e. 2(n + 1) + 4 values.
                                ' Example: n = 3 puts the 4 points in c+3 to c+10 and the angle at
                                ' c+11, so the next record starts at c+12.
                                I = c + (CAPMacro(c + 2) + 1) * 2 + 4
                            Case Else
                                ' Type values of 256 or more are matched after subtracting 256, so
                                ' their length is still known and the walk can step over them.
                                Select Case CAPMacro(c) - &H100     '256以上の場合
                                    Case 1
                                        I = c + 5
                                    Case 2, 20
                                        I = c + 8
                                    Case 21, 22, 5, 7
                                        I = c + 7
                                    Case 4
                                        I = c + (CAPMacro(c + 2) + 1) * 2 + 4
                                    Case 6
                                        I = c + 10
                                End Select
                                ' Setting J to 0 means nothing is drawn for these records.
                                J = 0
                        End Select
                        '********************************************
                        '各マクロタイプの登録マクロ作成処理
                        If J > 0 Then
                            Select Case J
                                '********************************************
                                'マクロタイプ:円作成処理(Start)
                                Case 1 '    1
                                    ' Type 1 record: draw code, diameter, centre x, centre y.
                                    Drcode = CAPMacro(c + 1)
                                    w = CAPMacro(c + 2)
                                    x1 = CAPMacro(c + 3)
                                    y1 = CAPMacro(c + 4)
                                    Call SymCirclePut(Drcode, x1, y1, w / 2, PutData)
                                    '************************************
                                    'マクロタイプ:線分作成処理(Start)
                                Case 2, 20
                                    ' Types 2 and 20: draw code, width, start x/y, end x/y and
                                    ' angle, passed straight to SymLinePut.
                                    Drcode = CAPMacro(c + 1)
                                    w = CAPMacro(c + 2)
                                    x1 = CAPMacro(c + 3) 'x1,y1～x2,y2
                                    y1 = CAPMacro(c + 4)
                                    x2 = CAPMacro(c + 5)
                                    y2 = CAPMacro(c + 6)
                                    a = CAPMacro(c + 7)
                                    Call SymLinePut(Drcode, x1, y1, x2, y2, a, w, PutData)
                                    '************************************
                                    'マクロタイプ:四角形(中心指定)作成処理(Start)
                                Case 21
                                    Drcode = CAPMacro(c + 1)
                                    w = CAPMacro(c + 2)
                                    ' Type 21 is a rectangle given by width (c+2), height (c+3),
                                    ' centre (c+4, c+5) and angle. It is drawn as a horizontal
                                    ' segment through the centre, with the height as line width.
                                    ' Example: width 4, height 2, centre (1,1) gives segment
                                    ' (-1,1)-(3,1) of width 2, covering x -1..3 and y 0..2.
                                    x1 = CAPMacro(c + 4) - w / 2
                                    y1 = CAPMacro(c + 5)
                                    x2 = CAPMacro(c + 4) + w / 2
                                    y2 = CAPMacro(c + 5)
                                    w = CAPMacro(c + 3)
                                    a = CAPMacro(c + 6)
                                    Call SymLinePut(Drcode, x1, y1, x2, y2, a, w, PutData)
                                    '************************************
                                    'マクロタイプ:四角形(左下指定)作成処理(Start)
                                Case 22
                                    ' Type 22 gives the lower-left corner instead, and the segment
                                    ' runs at mid-height from the corner's x to x + width.
                                    ' Example: corner (0,0), width 4, height 2 gives segment
                                    ' (0,1)-(4,1) of width 2. w is reassigned three times, so the
                                    ' order of these reads matters.
                                    Drcode = CAPMacro(c + 1)
                                    w = CAPMacro(c + 3)
                                    x1 = CAPMacro(c + 4)
                                    y1 = CAPMacro(c + 5) + w / 2
                                    w = CAPMacro(c + 2)
                                    x2 = CAPMacro(c + 4) + w
                                    y2 = y1
                                    w = CAPMacro(c + 3)
                                    a = CAPMacro(c + 6)
                                    Call SymLinePut(Drcode, x1, y1, x2, y2, a, w, PutData)
                                    '************************************
                                    'マクロタイプ:多角形作成処理(Start)
                                Case 5 '    5  ;多角形
                                    Drcode = CAPMacro(c + 1)
                                    ' The stored count is one less than the vertex count handed to
                                    ' SymPolygonPut.
                                    J = CInt(CAPMacro(c + 2)) + 1 '計算上作成数を+1
                                    w = CAPMacro(c + 3)
                                    x1 = CAPMacro(c + 4)
                                    y1 = CAPMacro(c + 5)
                                    a = CAPMacro(c + 6)
                                    ' Arguments map by position, despite the local names w, x1 and
                                    ' y1: c+3 becomes the centre x, c+4 the centre y, half of c+5
                                    ' the radius, and c+6 the angle.
                                    Call SymPolygonPut(Drcode, w, x1, y1 / 2, J, a, PutData, False)
                                    '************************************
                                    'マクロタイプ:SymThermal作成処理(Start)
                                Case 7 '    7  ;SymThermal
                                    ' Type 7 record: centre x/y, outer diameter, inner diameter,
                                    ' gap width and angle, in SymThermalPut's parameter order.
                                    x1 = CAPMacro(c + 1)
                                    y1 = CAPMacro(c + 2)
                                    w = CAPMacro(c + 3)
                                    h = CAPMacro(c + 4)
                                    t = CAPMacro(c + 5)
                                    a = CAPMacro(c + 6)
                                    Call SymThermalPut(x1, y1, w, h, t, a, PutData)
                                    '************************************
                                    'マクロタイプ:モアレ作成処理(Start)
                                Case 6 '    6  ;モアレ
                                    ' Type 6 record: centre x/y, outer diameter, ring width, ring
                                    ' gap, ring count, line width, line length and angle, in
                                    ' SymMoirePut's parameter order.
                                    x1 = CAPMacro(c + 1)
                                    y1 = CAPMacro(c + 2)
                                    w = CAPMacro(c + 3)
                                    h = CAPMacro(c + 4)
                                    t = CAPMacro(c + 5)
                                    J = CAPMacro(c + 6)
                                    lg = CAPMacro(c + 7)
                                    d1 = CAPMacro(c + 8)
                                    a = CAPMacro(c + 9)
                                    Call SymMoirePut(x1, y1, w, h, t, J, lg, d1, a, PutData)
                                    '************************************
                                    'マクロタイプ:外形線
                                Case 4
                                    ' Type 4 outline: J becomes the stored count plus one, i.e.
                                    ' the number of points.
                                    Drcode = CAPMacro(c + 1)
                                    J = CInt(CAPMacro(c + 2)) + 1
                                    ' The angle is read before c moves, from just past the 2J
                                    ' coordinates that start at c+3.
                                    a = CAPMacro(c + (J * 2) + 3)
                                    ' pdata gets rows 0..J, one more than is filled; only rows
                                    ' 0..J-1 are passed on, through pcnt = J - 1.
                                    ReDim pdata(J, 1)
                                    Col = 0
                                    K = 0
                                    c = c + 3
                                    ' Coordinates are read as x then y: Col toggles between 0 and
                                    ' 1, and K advances after each y. The record's point list must
                                    ' repeat its first point for the contour to close.
                                    Do While J > K
                                        pdata(K, Col) = CAPMacro(c)
                                        If Col Mod 2 = 0 Then
                                            Col = 1
                                        Else
                                            Col = 0
                                            K = K + 1
                                        End If
                                        c = c + 1
                                    Loop
                                    Call SymOutlinePut(Drcode, pdata, J - 1, a, PutData)
                            End Select
                        End If
                        '登録マクロ位置設定
                        c = I
                    Loop
                    ' One "SE" ends the whole macro symbol, after all its records.
                    PutData.Add("SE")
            End Select
            '************************************
            '書込みシンボル見出し名参照
            DirStr = Pdct_Dir & "\symbols\" & SymStr
            '************************************
            '出力未処理確認
            If Directory.Exists(DirStr) = False Then
                '************************************
                'スッケルトンファイル作成
                Call MkDir(DirStr)
            End If
            ' The symbol folder is created only when missing. The features file is then written
            ' from PutData in the order the records were added.
            DirStr = DirStr & "\features"
            Call FileUtility.ReportWriter(DirStr, PutData)
            Exit Function
        '************************************
        '異常終了
SymOutErr:

        ' Reached by the explicit GoTo checks or by any runtime error caught through On Error; the
        ' function then returns -1.
        Return -1
    End Function

    '----------------------------------------------------------------------
    '　関数名 : SymbolCnv
    '
    '　機能　 : シンボル名変換
    '
    '　　フロー　
    '	        Ⅰ.Call SymbolNameCnv(コード,シンボル名)
    '           Ⅱ."c_"から始まる場合
    '                1.Call SymbolOut(部品番号)
    '
    '　引数　 : CD             : I   : 部品番号
    '           SymStr          : I/O : 製品シンボル名
    '
    '　戻り値 : 0か登録コード
    '
    '----------------------------------------------------------------------
    Private Function SymbolCnv(ByVal CD As Short, ByRef SymStr As String) As Integer

        ' Err is a String that carries numeric results, so the comparisons and the return rely on
        ' Visual Basic's implicit conversion between String and Integer.
        Dim Err As String = 0

        ' A SymbolNameCnv result of 0 or less is returned as is, and no symbol file is generated.
        Err = SymbolNameCnv(CD, SymStr)
        If Err <= 0 Then
            SymbolCnv = Err
            Exit Function
        End If
        ' Only names starting with "c_" are generated here, tested on SymStr as it stands after
        ' SymbolNameCnv. For those, SymbolOut's 0, 1 or -1 replaces the earlier result; any other
        ' name returns SymbolNameCnv's result.
        If Strings.Left(SymStr, 2) = "c_" Then
            Err = SymbolOut(CD, SymStr)
        End If
        SymbolCnv = Err
    End Function

    '----------------------------------------------------------------------
    '　関数名 : LineCnv
    '
    '　機能　 : LineデータをArrayListに追加する
    '----------------------------------------------------------------------
    Private Function LineCnv(ByVal symno As Integer, ByVal x1 As Double, ByVal y1 As Double, _
                      ByVal x2 As Double, ByVal y2 As Double, ByRef PutData As ArrayList, Optional ByVal dcode As Short = 0) As Integer
        On Error GoTo LineCnvErr
        ' Builds one "L" record: start and end points through XY_Cnv, the symbol number, a P/N
        ' flag and a code field.
        Dim wrt As String = "L "
        Dim pxy As String = ""
        '****************************************
        '座標設定
        XY_Cnv(x1, y1, pxy)
        wrt = wrt & pxy & " "
        XY_Cnv(x2, y2, pxy)
        wrt = wrt & pxy & " "
        wrt = wrt & symno & " "
        ' TFDT.POJ equal to 1 writes "P"; any other value writes "N".
        If TFDT.POJ = 1 Then
            wrt = wrt & "P "
        Else
            wrt = wrt & "N "
        End If
        ' Codes from 1 to 9999 are appended after an extra space, so two spaces follow the flag
        ' (e.g. "P  12"). Any other value, including the default 0, writes "0" right after the
        ' flag's space.
        If dcode > 0 And dcode < 10000 Then
            wrt = wrt & " " & dcode
        Else
            wrt = wrt & "0"
        End If
        '********************************************
        'Data出力
        PutData.Add(wrt)
        '************************************
        '正常終了
        LineCnv = 1
        ' Returns 1 once the record is added; -1 comes only from the error handler.
        Exit Function

LineCnvErr:
        Return -1
    End Function

#End Region

#End Region


End Class
