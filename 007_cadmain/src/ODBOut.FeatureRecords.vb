' Turns the current TFDT record and buffered segment data into ODB++ feature text lines, which are
' added to the caller's ArrayList. ArcCnv and PadCnv each write one arc or pad record. SurfaceCnv
' and ProfileCnv are called once per record and gather segments in the shared Vect array, with cnt
' as the count, max as the capacity and rp as the first pending entry. An RID 2 record clears that
' buffer and writes the S header, and an RID 4 record flushes it and writes SE. Flushing goes
' through SurfaceCmnCnv, which writes one circle contour via SurfaceCircleCnv or an OB/OS/OC/OE
' contour from the line and arc table that PGetRLine2 fills in tbl. OutLineCnv instead splits the
' buffer by id and writes each run as separate arc and line features through OutLineCmnCnv,
' counting them in FidId.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"
#End Region

#Region "アークデータコード変換"
    '********************************************************************************
    '	機能		:	Arcレコードコード変換
    '	返送値		:	１				;正常終了
    '　　　　　　　　	-1				;異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function ArcCnv(ByVal symno As Integer, ByVal x As Double, ByVal y As Double, ByVal r As Double, ByVal sa As Double, ByVal ea As Double, ByRef PutData As ArrayList, Optional ByVal dcode As Short = 0) As Integer
        Dim c, s As Double
        Dim buf As String
        Dim wx, wy As Double
        Dim wstr As String

        ' Any runtime error jumps to ERR_ and returns -1 instead of raising; PutData is only added
        ' to at the very end, so a failed call leaves it unchanged.
        On Error GoTo ERR_
        wstr = "A "

        buf = ""
        ' When the start and end angles are within 0.01 radians of each other the record is a full
        ' circle, so both ends are put at the leftmost point (x - r, y); for centre (5, 5) and r =
        ' 2 that is (3, 5).
        If (System.Math.Abs(sa - ea) < 0.01) Then
            wx = x - r
            wy = y
        Else
            ' Otherwise the start point lies at angle sa in radians, counterclockwise from the +x
            ' axis; sa = π/2 with r = 2 at (5, 5) gives (5, 7).
            c = System.Math.Cos(sa)
            s = System.Math.Sin(sa)
            wx = x + c * r
            wy = y + s * r
        End If
        Call XY_Cnv(wx, wy, buf)
        wstr = wstr & buf & " "

        If (System.Math.Abs(sa - ea) < 0.01) Then
            wx = x - r
            wy = y
        Else
            c = System.Math.Cos(ea)
            s = System.Math.Sin(ea)
            wx = x + c * r
            wy = y + s * r
        End If
        Call XY_Cnv(wx, wy, buf)
        wstr = wstr & buf & " "

        ' The centre follows the two end points, then the symbol number, giving A xs ys xe ye xc
        ' yc sym.
        Call XY_Cnv(x, y, buf)
        wstr = wstr & buf & " "

        wstr = wstr & CStr(symno) & " "

        ' Polarity is P only when TFDT.POJ is 1; any other value writes N.
        If (TFDT.POJ = 1) Then
            wstr = wstr & "P "
        Else
            wstr = wstr & "N "
        End If
        ' Only a dcode from 1 through 9999 is written; zero, negative and larger values all become
        ' 0.
        If ((dcode > 0) And (dcode < 10000)) Then
            wstr = wstr & " " & CStr(dcode)
        Else
            wstr = wstr & "0"
        End If

        ' The closing N is the clockwise flag, so every arc written here runs counterclockwise
        ' from start to end. This is why OutLineCmnCnv swaps the angles of clockwise table arcs.
        wstr = wstr & " N"
        PutData.Add((wstr))
        Return 1
ERR_:
        Return -1
    End Function
#End Region

#Region "PADデータコード変換"
    '********************************************************************************
    '	機能		:	PADレコードコード変換
    '	返送値		:	１				;正常終了
    '　　　　　　　　　　			値	;各イベントのデータポインタ
    '　　　　　　　　	-1				;異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function PadCnv(ByVal symno As Integer, ByRef PutData As ArrayList, Optional ByVal ang As Double = 0, Optional ByVal dcode As Short = 0) As Integer
        Dim d As Double
        Dim buf As String
        Dim wstr As String

        On Error GoTo ERR_

        wstr = "P "

        buf = ""
        ' The pad position comes from TFDT.R(0) and TFDT.R(1), not from parameters, so TFDT must
        ' already hold the current record.
        Call XY_Cnv(TFDT.R(0), TFDT.R(1), buf)
        wstr = wstr & buf & " "


        wstr = wstr & CStr(symno) & " "

        If (TFDT.POJ = 1) Then
            wstr = wstr & "P "
        Else
            wstr = wstr & "N "
        End If
        If ((dcode > 0) And (dcode < 10000)) Then
            wstr = wstr & CStr(dcode)
        Else
            wstr = wstr & "0"
        End If

        wstr = wstr & " "

        ' Angles within 0.01 radians of a quarter turn map to the fixed codes 0 to 3, which count
        ' clockwise quarter turns; a counterclockwise π/2 therefore becomes 3, and 3π/2 becomes 1.
        If (System.Math.Abs(ang) < 0.01) Then
            wstr = wstr & "0"
        ElseIf (System.Math.Abs(ang - (3.14159265358979 / 2)) < 0.01) Then
            wstr = wstr & "3"
        ElseIf (System.Math.Abs(ang - 3.14159265358979) < 0.01) Then
            wstr = wstr & "2"
        ElseIf (System.Math.Abs(ang - (3.14159265358979 * 3 / 2)) < 0.01) Then
            wstr = wstr & "1"
        Else
            ' Any other angle is written as code 8 plus whole degrees. Values strictly between 0
            ' and 360 are mirrored to 360 - d to make them clockwise: ang = π/6 gives d = 30, then
            ' 330, then 330.4, and CInt writes 8 330. Negative values and values of 360 or more
            ' keep their sign and size.
            d = ang / 3.14159265358979 * 180
            If ((d > 0) And (d < 360)) Then d = 360 - d
            If (d > 0) Then
                d = d + 0.4 '四捨五入
            ElseIf (d < 0) Then
                d = d - 0.4 '四捨五入
            End If
            wstr = wstr & "8 " & CStr(CInt(d))
        End If

        PutData.Add((wstr))
        Return 1
ERR_:
        Return -1
    End Function
#End Region

#Region "サーフェースサークルデータ"
    '********************************************************************************
    Private Function SurfaceCircleCnv(ByRef PutData As ArrayList) As Integer

        Dim ox, oy, x, y As Double
        Dim buf As String
        Dim wstr As String
        '	機能		:	ODB++ファイルにサークルのサーフェースデータを作成する
        '	返送値		:　	 0							:正常終了
        '　	　　　　	-1							:異常終了
        '	注意		:	無し
        '	備考		:	無し
        '********************************************************************************
        On Error GoTo ERR_
        buf = ""
        wstr = ""

        ' The contour starts at the leftmost point of the circle, which is the centre in
        ' TFDT.R(0..1) moved left by the radius TFDT.R(2). TFDT.R(3) of 0 marks an island (I) and
        ' any other value a hole (H).
        ox = TFDT.R(0) - TFDT.R(2)
        oy = TFDT.R(1)
        Call XY_Cnv(ox, oy, buf)
        If (TFDT.R(3) = 0) Then
            PutData.Add(("OB " & buf & " I"))
        Else
            PutData.Add(("OB " & buf & " H"))
        End If
        Call XY_Cnv(ox, oy, buf) '開始点元に戻し
        ' One OC from the start point back to itself around the centre, with clockwise flag N,
        ' closes the whole circle, and OE ends the contour. The function returns 0, where ArcCnv
        ' and PadCnv return 1.
        wstr = "OC " & buf & " "
        x = TFDT.R(0)
        y = TFDT.R(1)
        Call XY_Cnv(x, y, buf)
        PutData.Add((wstr & buf & " N"))
        PutData.Add(("OE"))
        Return 0
ERR_:
        Return -1
        '********************************************************************************
    End Function
#End Region

#Region "サーフェースコードのコードシンボル置換え"
    '********************************************************************************
    '	機能		:	サーフェースコードのコードシンボル置換え
    '	返送値		:　	 0								:正常終了
    '　	　　	-1								:異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function SurfaceCmnCnv(ByVal pp As Integer, ByRef PutData As ArrayList) As Integer
        Dim clr As Integer
        Dim a, ox, oy, tx, ty, x, y As Double
        Dim i As Integer
        Dim j As Integer
        Dim c As Integer
        Dim buf As String
        Dim wstr As String
        Dim WK_TFDT As TFDATA_MODULE.TFDATA
        Dim Vect2() As vectbltag
        On Error GoTo ERR_

        ' The pending entries pp to cnt-1 collapse to one circle when there is only one entry, or
        ' when every neighbouring pair shares its start point and R within 0.01. The first pair
        ' that differs makes it a general contour.
        clr = 0
        If ((cnt - pp) = 1) Then
            clr = 1
        Else
            clr = 1
            For j = (pp + 1) To (cnt - 1) Step 1
                If (System.Math.Abs(Vect(j - 1).stxy(0) - Vect(j).stxy(0)) > 0.01) Or (System.Math.Abs(Vect(j - 1).stxy(1) - Vect(j).stxy(1)) > 0.01) Or (System.Math.Abs(Vect(j - 1).R - Vect(j).R) > 0.01) Then
                    clr = 0
                    Exit For
                End If
            Next j
        End If

        If (clr = 1) Then
            ' TFDT is saved and restored around the call because SurfaceCircleCnv reads the circle
            ' from TFDT.R, so the caller's record is the same afterwards.
            WK_TFDT = TFDT
            'サークルでまとめられる
            TFDT.typ = 10
            TFDT.R(0) = Vect(pp).stxy(0)
            TFDT.R(1) = Vect(pp).stxy(1)
            ' SurfaceCnv stores circle entries with a negated radius, so the sign is flipped back
            ' here, in Vect itself, before the value is used as the radius.
            If (Vect(pp).R < 0) Then
                Vect(pp).R *= -1 'Octagon対応
            End If
            TFDT.R(2) = Vect(pp).R
            TFDT.R(3) = Vect(pp).id
            c = SurfaceCircleCnv(PutData)
            TFDT = WK_TFDT
        Else
            ' Otherwise the pending entries are copied to a zero-based Vect2 so PGetRLine2 can
            ' turn them into line and arc records.
            c = cnt - pp
            ReDim_UTILITY.DoReDim(False, Vect2, c)
            For i = pp To cnt - 1 Step 1
                Vect2(i - pp) = Vect(i)
            Next i

            ' tbl is sized for two output records per input entry at seven values each; PGetRLine2
            ' returns the record count in DtCnt.
            ReDim tbl(c * 2 * 7)
            DtCnt = Declare_Nclstd.PGetRLine2(c, Vect2, tbl)
            For i = 0 To DtCnt - 1 Step 1
                ' In each seven-value record, field 0 is 0 for a line (start x, y, end x, y) and
                ' nonzero for an arc (centre x, y, radius, start angle, end angle, direction
                ' flag). Lengths are stored times 100000 and angles in hundredths of a degree, so
                ' 9000 becomes 9000 / 18000 * π = π/2.
                If (tbl(i * 7 + 0) = 0) Then
                    ox = tbl(i * 7 + 1) / 100000
                    oy = tbl(i * 7 + 2) / 100000
                    tx = tbl(i * 7 + 3) / 100000
                    ty = tbl(i * 7 + 4) / 100000
                Else
                    x = tbl(i * 7 + 1) / 100000
                    y = tbl(i * 7 + 2) / 100000
                    a = tbl(i * 7 + 3) / 100000
                    ' Arc end points are rebuilt from the centre, radius and angles, since the
                    ' table holds none; centre (0, 0), radius 1 and start 9000 give a start point
                    ' of (0, 1).
                    ox = x + (a * System.Math.Cos((tbl(i * 7 + 4) / 18000) * System.Math.PI))
                    oy = y + (a * System.Math.Sin((tbl(i * 7 + 4) / 18000) * System.Math.PI))
                    tx = x + (a * System.Math.Cos((tbl(i * 7 + 5) / 18000) * System.Math.PI))
                    ty = y + (a * System.Math.Sin((tbl(i * 7 + 5) / 18000) * System.Math.PI))
                End If
                ' Only the first record opens the contour with OB at its start point. Island or
                ' hole is taken from the id of the first pending entry, where 0 means island.
                If (i = 0) Then
                    wstr = "OB "
                    buf = ""
                    Call XY_Cnv(ox, oy, buf)
                    wstr = wstr & buf & " "
                    If (Vect(pp).id = 0) Then
                        wstr = wstr & "I"
                    Else
                        wstr = wstr & "H"
                    End If
                    PutData.Add((wstr))
                End If
                ' OS and OC carry only an end point, so each record continues from the previous
                ' point in table order. An arc also writes its centre and a Y or N clockwise flag
                ' taken from field 6.
                If (tbl(i * 7 + 0) = 0) Then
                    '線
                    wstr = "OS "
                    buf = ""
                    Call XY_Cnv(tx, ty, buf)
                    wstr = wstr & buf
                Else
                    'アーク
                    wstr = "OC "
                    buf = ""
                    Call XY_Cnv(tx, ty, buf)
                    wstr = wstr & buf & " "
                    Call XY_Cnv(x, y, buf)
                    wstr = wstr & buf & " "
                    If (tbl(i * 7 + 6) = 0) Then
                        wstr = wstr & "N"
                    Else
                        wstr = wstr & "Y"
                    End If
                End If
                PutData.Add((wstr))
            Next i
            PutData.Add(("OE"))
        End If

        Return 0
ERR_:
        Return -1
    End Function
#End Region

#Region "部分アウトラインデータのライン・アーク置き換え"
    '********************************************************************************
    '	機能		:	アウトラインレコードコード変換
    '	返送値		:	0	;正常終了
    '　　　　　　　　	-1	;異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function OutLineCmnCnv(ByVal symno As Integer, ByVal dcode As Short, ByVal pp As Integer, ByVal ep As Integer, ByRef PutData As ArrayList) As Integer
        Dim sx, sy, r, tx, ty As Double
        Dim c As Integer
        Dim i, j As Integer
        Dim clr As Integer
        Dim Vect2() As vectbltag
        Dim sa_, ea_ As Double
        On Error GoTo ERR_
        clr = 0
        ' Here ep is inclusive, so ep - pp of 0 means one entry, which is written as a circle.
        If ((ep - pp) = 0) Then
            clr = 1
        Else
            ' With more than one entry, the run is one circle only if every neighbouring pair has
            ' the same start point and R within 0.01.
            clr = 1
            For j = (pp + 1) To ep Step 1
                If (System.Math.Abs(Vect(j - 1).stxy(0) - Vect(j).stxy(0)) > 0.01) Or (System.Math.Abs(Vect(j - 1).stxy(1) - Vect(j).stxy(1)) > 0.01) Or (System.Math.Abs(Vect(j - 1).R - Vect(j).R) > 0.01) Then
                    clr = 0
                    Exit For
                End If
            Next j
        End If

        If (clr = 1) Then
            ' A circle run is written as one full-circle arc, because passing equal angles 0 and 0
            ' makes ArcCnv start and end at the leftmost point.
            sx = Vect(pp).stxy(0)
            sy = Vect(pp).stxy(1)
            r = Vect(pp).R
            If (ArcCnv(symno, sx, sy, r, 0, 0, PutData, dcode) <> 1) Then Return -1
            ' FidId goes up by one per feature written: once for the circle here, and once per
            ' table record below.
            FidId = FidId + 1
        Else
            ' ep is inclusive, so the run holds ep - pp + 1 entries; pp = 2 and ep = 4 give 3.
            c = ep - pp + 1
            ReDim_UTILITY.DoReDim(False, Vect2, c)
            For i = pp To ep Step 1
                Vect2(i - pp) = Vect(i)
            Next i
            ReDim tbl(c * 2 * 7)
            DtCnt = Declare_Nclstd.PGetRLine2(c, Vect2, tbl)
            For i = 0 To DtCnt - 1 Step 1
                If (tbl(i * 7 + 0) = 0) Then
                    sx = tbl(i * 7 + 1) / 100000
                    sy = tbl(i * 7 + 2) / 100000
                    tx = tbl(i * 7 + 3) / 100000
                    ty = tbl(i * 7 + 4) / 100000
                    ' Lines are written through LineCnv, and a failure there stops the whole
                    ' outline with -1.
                    If (LineCnv(symno, sx, sy, tx, ty, PutData, dcode) <> 1) Then Return -1
                Else
                    sx = tbl(i * 7 + 1) / 100000
                    sy = tbl(i * 7 + 2) / 100000
                    r = tbl(i * 7 + 3) / 100000
                    ' ArcCnv always writes a counterclockwise arc, so a record with a nonzero
                    ' clockwise flag has its start and end angles swapped, and the same span is
                    ' traced counterclockwise.
                    If (tbl(i * 7 + 6) = 0) Then
                        sa_ = (tbl(i * 7 + 4) / 18000) * System.Math.PI
                        ea_ = (tbl(i * 7 + 5) / 18000) * System.Math.PI
                    Else
                        sa_ = (tbl(i * 7 + 5) / 18000) * System.Math.PI
                        ea_ = (tbl(i * 7 + 4) / 18000) * System.Math.PI
                    End If
                    If (ArcCnv(symno, sx, sy, r, sa_, ea_, PutData, dcode) <> 1) Then Return -1
                End If
                FidId = FidId + 1
            Next i
        End If

        Return 0
ERR_:
        Return -1
        '********************************************************************************
    End Function
#End Region

#Region "アウトラインデータコード変換"
    '********************************************************************************
    '	機能		:	Sub recordコード変換
    '	返送値		:　	 0	;正常終了
    '	　　		-1		;異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function OutLineCnv(ByVal symno As Integer, ByRef PutData As ArrayList, Optional ByVal dcode As Short = 0) As Integer
        Dim c, ospId As Integer

        ' Vect is split into runs of consecutive entries with the same id, and OutLineCmnCnv
        ' writes each run; ids 0, 0, 1, 1, 1 give runs 0–1 and 2–4.
        ospId = 0
        For c = 1 To (cnt - 1) Step 1
            If (Vect(c - 1).id <> Vect(c).id) Then
                If (OutLineCmnCnv(symno, dcode, ospId, c - 1, PutData) <> 0) Then Return -1
                ospId = c
            End If
        Next c
        ' The last run has no later id change to end it, so it is written after the loop.
        If (OutLineCmnCnv(symno, dcode, ospId, (cnt - 1), PutData) <> 0) Then Return -1

        Return 0
    End Function
#End Region

#Region "サーフェースコードのコードシンボル置換え"
    '********************************************************************************
    '	機能		:	サーフェースコードのコードシンボル置換え
    '	返送値		:　	 1								:正常終了
    '　	　　	-1								:異常終了
    '	注意		:	無し
    '　			備考		:	無し
    '********************************************************************************
    Private Function SurfaceCnv(ByRef PutData As ArrayList, ByRef SymData As ArrayList, Optional ByVal ow As Short = 1, Optional ByVal cf As Boolean = False, Optional ByVal cx As Double = 0.0, Optional ByVal cy As Double = 0.0, Optional ByVal cosa As Double = 0.0, Optional ByVal sina As Double = 0.0) As Integer
        Dim p As Integer
        Dim clr As Boolean
        ' The current TFDT record is decoded into WW1(0). L(0) selects segment or circle, L(1) is
        ' the contour id, and R holds the coordinates.
        WW1(0).Initialize()
        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
        If (cnt > 0) Then
            p = 0
            ' A record whose id is larger than that of the last stored entry starts a new contour,
            ' so the entries pending from rp are flushed first and rp moves to cnt. An equal or
            ' smaller id keeps adding to the same contour.
            If ((Vect(cnt - 1).id < WW1(0).L(1))) Then
                If (Vect(cnt - 1).id = 0) Then
                    clr = True
                Else
                    clr = False
                End If
                If (SurfaceCmnCnv(rp, PutData) <> 0) Then Return -1
                rp = cnt
            End If
        End If

        ' An RID of 2 starts a surface: the buffer is reset to 100 empty entries and the S header
        ' with its polarity is written before this record's entry is stored.
        If (TFDT.RID = 2) Then
            cnt = 0
            max = 100
            rp = 0
            ReDim_UTILITY.DoReDim(False, Vect, max)
            If (TFDT.POJ = 1) Then
                PutData.Add("S P 0")
            Else
                PutData.Add("S N 0")
            End If
        End If

        ' Whenever cnt reaches max, the buffer grows by 100 entries and keeps its contents.
        If (cnt >= max) Then
            max = max + 100
            ReDim_UTILITY.DoReDim(True, Vect, max)
        End If
        ' With L(0) of 0 the entry is a segment with start, end and R from R(4). Otherwise it is a
        ' circle centre whose radius R(2) is stored negated, and SurfaceCmnCnv flips it back.
        If (WW1(0).L(0) = 0) Then
            If (Not cf) Then
                Vect(cnt).stxy(0) = WW1(0).R(0)
                Vect(cnt).stxy(1) = WW1(0).R(1)
                Vect(cnt).endxy(0) = WW1(0).R(2)
                Vect(cnt).endxy(1) = WW1(0).R(3)
            Else
                ' When cf is set, points are rotated by the angle whose cosine and sine are cosa
                ' and sina, then shifted by (cx, cy); cosa = 0, sina = 1 and (cx, cy) = (10, 0)
                ' turn (1, 0) into (10, 1).
                Vect(cnt).stxy(0) = WW1(0).R(0) * cosa - WW1(0).R(1) * sina + cx
                Vect(cnt).stxy(1) = WW1(0).R(0) * sina + WW1(0).R(1) * cosa + cy
                Vect(cnt).endxy(0) = WW1(0).R(2) * cosa - WW1(0).R(3) * sina + cx
                Vect(cnt).endxy(1) = WW1(0).R(2) * sina + WW1(0).R(3) * cosa + cy
            End If
            Vect(cnt).R = WW1(0).R(4)
        Else
            If (Not cf) Then
                Vect(cnt).stxy(0) = WW1(0).R(0)
                Vect(cnt).stxy(1) = WW1(0).R(1)
            Else
                Vect(cnt).stxy(0) = WW1(0).R(0) * cosa - WW1(0).R(1) * sina + cx
                Vect(cnt).stxy(1) = WW1(0).R(0) * sina + WW1(0).R(1) * cosa + cy
            End If
            Vect(cnt).R = WW1(0).R(2) * -1
        End If
        Vect(cnt).id = WW1(0).L(1)
        cnt = cnt + 1


        ' An RID of 4 ends the surface: the entry just stored is included, the last contour is
        ' flushed, and SE closes the surface. A failed flush returns -1 and every other path
        ' returns 1.
        If (TFDT.RID = 4) Then
            If (Vect(cnt - 1).id = 0) Then
                clr = True
            Else
                clr = False
            End If
            If (SurfaceCmnCnv(rp, PutData) <> 0) Then Return -1
            PutData.Add("SE")
        End If

        Return 1
    End Function
#End Region

#Region "プロファイルデータ変換"
    '********************************************************************************
    '	機能		:	プロファイルデータ変換
    '	返送値		:　	 1							:正常終了
    '　			-1								:異常終了
    '	注意		:	無し
    '	備考		:	無し
    '********************************************************************************
    Private Function ProfileCnv(ByRef PutData As ArrayList, ByRef SymData As ArrayList) As Integer
        Dim clr As Boolean
        WW1(0).Initialize()
        ' Builds the same S … SE block as SurfaceCnv, but every entry gets id 0 and nothing is
        ' flushed before RID 4. The whole profile is therefore written as one island contour, or
        ' as one circle if all entries share a start point and R.
        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
        If (TFDT.RID = 2) Then
            cnt = 0
            max = 100
            rp = 0
            ReDim_UTILITY.DoReDim(False, Vect, max)
            If (TFDT.POJ = 1) Then
                PutData.Add("S P 0")
            Else
                PutData.Add("S N 0")
            End If
        End If

        If (cnt >= max) Then
            max = max + 100
            ReDim_UTILITY.DoReDim(True, Vect, max)
        End If

        Vect(cnt).stxy(0) = WW1(0).R(0)
        Vect(cnt).stxy(1) = WW1(0).R(1)
        Vect(cnt).endxy(0) = WW1(0).R(2)
        Vect(cnt).endxy(1) = WW1(0).R(3)
        ' R is written from R(6) only when L(1) is 1. SurfaceCmnCnv compares R between neighbours
        ' when it decides whether to use the circle form.
        If (WW1(0).L(1) = 1) Then
            Vect(cnt).R = WW1(0).R(6)
        End If

        Vect(cnt).id = 0
        cnt = cnt + 1


        If (TFDT.RID = 4) Then
            If (Vect(cnt - 1).id = 0) Then
                clr = True
            Else
                clr = False
            End If
            If (SurfaceCmnCnv(rp, PutData) <> 0) Then Return -1
            PutData.Add("SE")
        End If

        Return 1
    End Function
#End Region

End Class
