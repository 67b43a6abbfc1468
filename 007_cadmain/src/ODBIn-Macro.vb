' Reads 'x'-separated size strings and turns each into a stream of numeric records passed one at a
' time to CapReg. Each routine first clears capcnt, capmax and macrostr, then reads its fields by
' position through StrSep. Length fields are converted by NumCnv under the current Unit and
' divided by 1000. The records come in groups that open with a CapReg(code, 2) call, carry their
' values with a second argument of 0 and close with CapReg(0, 1). A final CapReg(-1, -1) ends the
' stream in every routine here.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Partial Public Class ODBIn
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Reads three fields (dx, Dia2, dia) and emits two passes of three groups each: one code-21
	''' group and two code-1 groups. The first pass uses the full sizes with 1 in the slot after the
	''' code. The second pass uses sizes reduced by twice dia and puts 0 in that slot.
	''' </summary>
	Private Sub CstDonut_o(ByVal ArgStr As String)
		' capj is reloaded from Unit before every NumCnv call, so each field is converted starting
		' from the same Unit value, whatever NumCnv does with its first argument.
		Dim capj As short
		Dim dia, dx, Dia2, xs, ys As Double
		Dim Dia1 As Integer
		Dim STR1 As String
        Dim ArgNo As Integer
		
		capcnt = 0
		capmax = 0
		macrostr = "" 'ルーチン名コピー
		
		
		'引数受け渡し
		
		'一時変数待避
		capj = Unit
		
        ArgNo = 1
        STR1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, dx, STR1)
		' The converted number is scaled down by 1000, so a converted value of 500 becomes 0.5;
		' every length field in these routines gets the same scaling.
		dx = dx / 1000
		
		capj = Unit
        ArgNo = 2
        STR1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, Dia2, STR1)
		Dia2 = Dia2 / 1000
		
		capj = Unit
        ArgNo = 3
        STR1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, dia, STR1)
		dia = dia / 1000
		
		
		
		'家COP
		Call CapReg(21, 2)
		Call CapReg(1, 0)
		
		' Splits the larger size into a straight part and a width. With dx=3 and Dia2=1 this gives
		' xs=2 and ys=1; with dx=1 and Dia2=3 it gives xs=1 and ys=2. Equal sizes take the Else
		' branch, so ys becomes 0.
		If dx > Dia2 Then
			xs = dx - Dia2
			ys = Dia2
		Else
			xs = dx
			ys = Dia2 - dx
		End If
		
		Call CapReg(xs, 0)
		Call CapReg(ys, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 1)
		
		' Emits two code-1 groups, one for each end. The first value is the smaller size, and the
		' offset ±(larger-smaller)/2 goes in the second slot when dx is larger or in the third
		' slot otherwise. With dx=3 and Dia2=1 the pairs are (1, 0) and (-1, 0).
		For Dia1 = 0 To 1
			Call CapReg(1, 2)
			Call CapReg(1, 0)
			
			If dx > Dia2 Then
				Call CapReg(Dia2, 0)
				
				If Dia1 = 0 Then
					Call CapReg((dx - Dia2) / 2, 0)
				Else
					Call CapReg(-(dx - Dia2) / 2, 0)
				End If
				
				Call CapReg(0, 0)
			Else
				Call CapReg(dx, 0)
				Call CapReg(0, 0)
				
				If Dia1 = 0 Then
					Call CapReg((Dia2 - dx) / 2, 0)
				Else
					Call CapReg(-(Dia2 - dx) / 2, 0)
				End If
			End If
			
			Call CapReg(0, 1)
		Next Dia1
		
		' Both sizes shrink by dia on each side for the second pass; with dx=3, Dia2=1 and dia=0.2
		' the second pass works with 2.6 and 0.6.
		dx = dx - dia * 2
		Dia2 = Dia2 - dia * 2
		
		' Same layout as the first code-21 group, but with 0 after the code instead of 1, and
		' using the reduced sizes.
		Call CapReg(21, 2)
		Call CapReg(0, 0)
		
		If dx > Dia2 Then
			xs = dx - Dia2
			ys = Dia2
		Else
			xs = dx
			ys = Dia2 - dx
		End If
		
		Call CapReg(xs, 0)
		Call CapReg(ys, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 1)
		
		For Dia1 = 0 To 1
			Call CapReg(1, 2)
			Call CapReg(0, 0)
			
			If dx > Dia2 Then
				Call CapReg(Dia2, 0)
				
				If Dia1 = 0 Then
					Call CapReg((dx - Dia2) / 2, 0)
				Else
					Call CapReg(-(dx - Dia2) / 2, 0)
				End If
				
				Call CapReg(0, 0)
			Else
				Call CapReg(dx, 0)
				Call CapReg(0, 0)
				
				If Dia1 = 0 Then
					Call CapReg((Dia2 - dx) / 2, 0)
				Else
					Call CapReg(-(Dia2 - dx) / 2, 0)
				End If
			End If
			
			Call CapReg(0, 1)
		Next Dia1
		
		' Terminator record that closes this routine's stream.
		Call CapReg(-1, -1)
	End Sub
	
	''' <summary>
	''' Reads three fields (dia, dia1, dia2) and emits one code-4 group holding a count of 6 and
	''' seven value pairs, the last pair repeating the first. flg 0 lays the six corners out across
	''' dia; any other flg value lays them out across dia1.
	''' </summary>
	Private Sub CstHex(ByVal ArgStr As String, ByVal flg As Integer)
		Dim capj As short
		Dim dia, dia1, dia2 As Double
		Dim str1 As String
        Dim ArgNo As Integer
		
		capcnt = 0
		capmax = 0
		macrostr = "" 'ルーチン名コピー
		
		
		'引数受け渡し
		
		'一時変数待避
		capj = Unit
		
        ArgNo = 1
        str1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, dia, str1)
		dia = dia / 1000
		
		capj = Unit
        ArgNo = 2
        str1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, dia1, str1)
		dia1 = dia1 / 1000
		
		capj = Unit
        ArgNo = 3
        str1 = StrSep(ArgStr, "x", ArgNo)
		Call NumCnv(capj, dia2, str1)
		dia2 = dia2 / 1000
		
		
		
		'家COP
		Call CapReg(4, 2)
		' Emitted before the pairs; a value of 6 here matches the six distinct corners that
		' follow.
		Call CapReg(1, 0)
		Call CapReg(6, 0)
		
		If flg = 0 Then
			
			' With dia=4, dia1=2 and dia2=1 the pairs are (1,1), (-1,1), (-2,0), (-1,-1), (1,-1),
			' (2,0) and then (1,1) again. The first value spans ±dia/2, and dia2 is cut from each
			' side.
			Call CapReg(dia / 2 - dia2, 0)
			Call CapReg(dia1 / 2, 0)
			Call CapReg(dia2 - dia / 2, 0)
			Call CapReg(dia1 / 2, 0)
			Call CapReg(-dia / 2, 0)
			Call CapReg(0, 0)
			
			Call CapReg(dia2 - dia / 2, 0)
			Call CapReg(-dia1 / 2, 0)
			Call CapReg(dia / 2 - dia2, 0)
			Call CapReg(-dia1 / 2, 0)
			Call CapReg(dia / 2, 0)
			Call CapReg(0, 0)
			
			Call CapReg(dia / 2 - dia2, 0)
			Call CapReg(dia1 / 2, 0)
		Else
			
			' The layout here is turned a quarter: with dia=2, dia1=4 and dia2=1 the pairs are
			' (0,2), (-1,1), (-1,-1), (0,-2), (1,-1), (1,1) and then (0,2) again.
			Call CapReg(0, 0)
			Call CapReg(dia1 / 2, 0)
			Call CapReg(-dia / 2, 0)
			Call CapReg(dia1 / 2 - dia2, 0)
			Call CapReg(-dia / 2, 0)
			Call CapReg(dia2 - dia1 / 2, 0)
			Call CapReg(0, 0)
			
			Call CapReg(-dia1 / 2, 0)
			Call CapReg(dia / 2, 0)
			Call CapReg(dia2 - dia1 / 2, 0)
			Call CapReg(dia / 2, 0)
			Call CapReg(dia1 / 2 - dia2, 0)
			Call CapReg(0, 0)
			
			Call CapReg(dia1 / 2, 0)
		End If
		
		' One more zero follows the closing pair in both branches, before the group ends.
		Call CapReg(0, 0)
		
		Call CapReg(0, 1)
		Call CapReg(-1, -1)
	End Sub
	
	''' <summary>
	''' The whole ArgStr is one size field, so it goes straight to NumCnv with no StrSep split. flg
	''' chooses between a code-1 group and a code-21 group, and two code-22 groups follow.
	''' </summary>
	Private Sub CstBf(ByVal ArgStr As String, ByVal flg As Integer)
		Dim dia2 As Double
		
		capcnt = 0
		capmax = 0
		macrostr = "" 'ルーチン名コピー
		
		
		'引数受け渡し
		
        Call NumCnv(Unit, dia2, ArgStr)
		dia2 = dia2 / 1000
		
		
		
		'家COP
		If flg = 0 Then
			
			' flg 0 emits the size once as a code-1 group; any other flg value emits it twice as a
			' code-21 group with three zeros.
			Call CapReg(1, 2)
			Call CapReg(1, 0)
			Call CapReg(dia2, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 0)
		Else
			Call CapReg(21, 2)
			Call CapReg(1, 0)
			Call CapReg(dia2, 0)
			Call CapReg(dia2, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 0)
		End If
		
		Call CapReg(0, 1)
		
		' With dia2=2 the first code-22 group carries 1, 1, 0, 0, and the second carries 1, 1, -1,
		' -1.
		Call CapReg(22, 2)
		Call CapReg(0, 0)
		
		Call CapReg(dia2 / 2, 0)
		Call CapReg(dia2 / 2, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 1)
		
		Call CapReg(22, 2)
		Call CapReg(0, 0)
		
		Call CapReg(dia2 / 2, 0)
		Call CapReg(dia2 / 2, 0)
		Call CapReg(-dia2 / 2, 0)
		Call CapReg(-dia2 / 2, 0)
		Call CapReg(0, 1)
		Call CapReg(-1, -1)
	End Sub
	
    ''' <summary>
    ''' Field 1 is dh and field 2 is dx. The routine emits one code-4 group with a count of 3, three
    ''' corner pairs and a repeat of the first pair.
    ''' </summary>
    Private Sub CstTri(ByVal ArgStr As String)
        Dim dx, dh As Double
        Dim STR1 As String
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
        macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        STR1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dh, STR1)
		dh = dh / 1000
		
        ArgNo = 2
        STR1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dx, STR1)
		dx = dx / 1000
		
		
		
		'家COP
		Call CapReg(4, 2)
		Call CapReg(1, 0)
		Call CapReg(3, 0)
		
		' With dh=2 and dx=4 the pairs are (0,2), (-1,-2), (1,-2) and then (0,2) again, followed
		' by one more zero as in CstHex.
		Call CapReg(0, 0)
		Call CapReg(dx / 2, 0)
		Call CapReg(-dh / 2, 0)
		Call CapReg(-dx / 2, 0)
		Call CapReg(dh / 2, 0)
		Call CapReg(-dx / 2, 0)
		Call CapReg(0, 0)
		Call CapReg(dx / 2, 0)
		Call CapReg(0, 0)
		
		Call CapReg(0, 1)
		Call CapReg(-1, -1)
	End Sub
	
    ''' <summary>
    ''' Field 1 is dh and field 2 is dw. The routine emits a code-2 group and then a code-1 group;
    ''' which slots hold the offsets depends on which size is larger.
    ''' </summary>
    Private Sub CstOval_h(ByVal ArgStr As String)
        Dim dw, dh As Double
        Dim STR1 As String
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
        macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        STR1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dh, STR1)
		dh = dh / 1000
		
        ArgNo = 2
        STR1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw, STR1)
		dw = dw / 1000
		
		
		
		'家COP
		Call CapReg(2, 2)
		Call CapReg(1, 0)
		
		' Equal sizes take the Else branch, so both offsets are 0. With dh=3 and dw=1 the first
		' group carries 1, -1.5, 0, 1, 0, 0 and the second carries 1, 1, 0.
		If dh > dw Then
			
			Call CapReg(dw, 0)
			Call CapReg(-dh / 2, 0)
			Call CapReg(0, 0)
			Call CapReg((dh - dw) / 2, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 1)
			
			Call CapReg(1, 2)
			Call CapReg(1, 0)
			Call CapReg(dw, 0)
			Call CapReg((dh - dw) / 2, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 1)
		Else
			
			' The smaller size dh is the width here, and the offset (dw-dh)/2 moves into the later
			' slots. With dh=1 and dw=3 the groups carry 1, 0, -1.5, 0, 1, 0 and 1, 0, 1.
			Call CapReg(dh, 0)
			Call CapReg(0, 0)
			Call CapReg(-dw / 2, 0)
			Call CapReg(0, 0)
			Call CapReg((dw - dh) / 2, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 1)
			
			Call CapReg(1, 2)
			Call CapReg(1, 0)
			Call CapReg(dh, 0)
			Call CapReg(0, 0)
			Call CapReg((dw - dh) / 2, 0)
			Call CapReg(0, 1)
		End If
		
		Call CapReg(-1, -1)
	End Sub
	
	''' <summary>
	''' Reads five fields: dw, dw2, an angle, a count kosu and ks. The routine emits two code-1
	''' groups, for dw and dw2, and then kosu code-2 groups spaced evenly around the origin. flg 1
	''' adds two code-1 groups per code-2 group, placed with PSCmvline and PSCcrscl.
	''' </summary>
	Private Sub CstTh(ByVal ArgStr As String, ByVal flg As Integer)
		Dim dw, dw2 As Double
		Dim cs As Integer
		Dim ks As Double
		
		Dim th As Double
		Dim kosu As Integer
		
		Dim str1 As String
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
        macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw, str1)
		dw = dw / 1000
		
        ArgNo = 2
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw2, str1)
		dw2 = dw2 / 1000
		
        ArgNo = 3
        ' The angle is read as Single and measured from the other direction: an input of 90
        ' becomes 270.
        th = CSng(StrSep(ArgStr, "x", ArgNo))
		th = 360 - th
		
        ArgNo = 4
        ' With Option Strict Off the field text is converted to Integer on assignment.
        kosu = StrSep(ArgStr, "x", ArgNo)
		
        ArgNo = 5
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, ks, str1)
		ks = ks / 1000
		
		' For flg 0, the value ks is widened by the difference between the two sizes.
		If flg = 0 Then
			ks = ks + dw - dw2
		End If
		
		Call CapReg(1, 2)
		Call CapReg(1, 0)
		Call CapReg(dw, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 1)
		
		Call CapReg(1, 2)
		Call CapReg(0, 0)
		Call CapReg(dw2, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 0)
		Call CapReg(0, 1)
		
		' Angle step between groups. With kosu=4 and an input angle of 90, the groups sit at 270,
		' 360, 450 and 540 degrees; the angles are not wrapped back into 0 to 360.
		Dim cs1 As Double = CSng(360 / kosu)
		
		' A kosu of 0 gives an infinite step, but this loop then runs zero times.
		For cs = 0 To kosu - 1
			Call CapReg(2, 2)
			Call CapReg(0, 0)
            Call CapReg(ks, 0)
			Call CapReg(0, 0)
			Call CapReg(0, 0)
            ' End point at radius 2*dw. With dw=1 and an angle of 360 this gives (2, 0).
            Call CapReg(dw * 2 * System.Math.Cos((th + cs1 * cs) * Math.PI / 180), 0)
            Call CapReg(dw * 2 * System.Math.Sin((th + cs1 * cs) * Math.PI / 180), 0)
			Call CapReg(0, 0)
			Call CapReg(0, 1)
			
			' C and D hold the same end point emitted above, and the first PSCmvline call gets
			' half of ks. xs1 and ys1 from PSCcrscl, with a circle of radius (dw-ks/2)/2 at the
			' origin, become the position of the code-1 group.
			If flg = 1 Then
				Dim A, B, C, D, R, xs1, ys1, xs2, ys2, xe1, ye2 As Double
				
				'深さxの2倍を半径としたときに工具半径xの円が外接する場合
				A = 0
				B = 0
                C = dw * 2 * Math.Cos((th + cs1 * cs) * Math.PI / 180)
                D = dw * 2 * Math.Sin((th + cs1 * cs) * Math.PI / 180)
				R = ks / 2
				Call PSCmvline(A, B, C, D, R, 1)
				Call PSCcrscl(0, 0, (dw - (ks / 2)) / 2, A, B, C, D, 1, xs1, ys1, xs2, ys2, xe1, ye2)
				
                Call CapReg(1, 2)
				Call CapReg(1, 0)
                Call CapReg((dw - dw2) / 2, 0)
				Call CapReg(xs1, 0)
				Call CapReg(ys1, 0)
				Call CapReg(0, 1)
				
				' A, B, C and D are not reset after the first PSCmvline call, so this call
				' receives whatever values they hold at this point, together with the full ks and
				' -1.
				Call PSCmvline(A, B, C, D, ks, -1)
				Call PSCcrscl(0, 0, (dw - (ks / 2)) / 2, A, B, C, D, 1, xs1, ys1, xs2, ys2, xe1, ye2)
				
                Call CapReg(1, 2)
				Call CapReg(1, 0)
                Call CapReg((dw - dw2) / 2, 0)
				Call CapReg(xs1, 0)
				Call CapReg(ys1, 0)
				Call CapReg(0, 1)
			End If
			
		Next 
		
		Call CapReg(-1, -1)
	End Sub
	
    ''' <summary>
    ''' Reads ks, dw2, an angle, a count kosu, dw and two optional fields. The sixth field decides
    ''' the layout: with it, the routine emits four code-21 bands, four corner groups and kosu
    ''' coordinate-based spokes; without it, two code-21 groups and kosu angle-based spokes.
    ''' </summary>
    Private Sub CstS_ths(ByVal ArgStr As String)
        Dim str1, str2 As String
        Dim dw, dw2, ths, ks As Double
        Dim x, kosu As Integer
        Dim kt1 As Double
        Dim kt2() As Byte = New Byte(4) {}
        Dim Kt3 As Double
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
        macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, ks, str1)
		ks = ks / 1000
		
        ArgNo = 2
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw2, str1)
		dw2 = dw2 / 1000
		
        ArgNo = 3
        ths = CSng(StrSep(ArgStr, "x", ArgNo))
		ths = 360 - ths
		
        ArgNo = 4
        kosu = StrSep(ArgStr, "x", ArgNo)
		
        ArgNo = 5
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw, str1)
		dw = dw / 1000
		
        ArgNo = 6
        str2 = StrSep(ArgStr, "x", ArgNo)
        ' An empty sixth field selects the Else branch, which emits no corner groups.
        If str2.Length > 0 Then
            kt1 = CSng(str2)
            ArgNo = 7
            str2 = StrSep(ArgStr, "x", ArgNo)
            If str2.Length > 0 Then
                ' A corner is flagged when its digit appears anywhere in field 7: "13" flags
                ' corners 1 and 3. An empty field 7 flags all four. Index 0 of kt2 is not used.
                For x = 1 To 4
                    kt2(x) = 0
                    If InStr(str2, CStr(x)) > 0 Then
                        kt2(x) = 1
                    End If
                Next x
            Else
                For x = 1 To 4
                    kt2(x) = 1
                Next x
            End If
			
			
			
            '家COP
            Call CapReg(21, 2)
            ' The value (ks-dw2)/2 is the band width. The offset dw2/2 + (ks-dw2)/4 is the
            ' midpoint between dw2/2 and ks/2: with ks=4 and dw2=2 it is 1.5. The four groups swap
            ' slots and signs to cover each side.
            Call CapReg(1, 0)
            Call CapReg((ks - kt1), 0)
            Call CapReg(((ks - dw2) / 2), 0)
            Call CapReg(0, 0)
            Call CapReg(((dw2 / 2) + ((ks - dw2) / 4)), 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            Call CapReg(21, 2)
            Call CapReg(1, 0)
            Call CapReg(((ks - dw2) / 2), 0)
            Call CapReg((ks - kt1), 0)
            Call CapReg((-((dw2 / 2) + ((ks - dw2) / 4))), 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            Call CapReg(21, 2)
            Call CapReg(1, 0)
            Call CapReg((ks - kt1), 0)
            Call CapReg(((ks - dw2) / 2), 0)
            Call CapReg(0, 0)
            Call CapReg((-((dw2 / 2) + ((ks - dw2) / 4))), 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            Call CapReg(21, 2)
            Call CapReg(1, 0)
            Call CapReg(((ks - dw2) / 2), 0)
            Call CapReg((ks - kt1), 0)
            Call CapReg(((dw2 / 2) + ((ks - dw2) / 4)), 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            For x = 1 To 4
                ' A nonzero byte counts as True here under Option Strict Off.
                If kt2(x) Then
                    '面取りあり
                    Call CapReg(1, 2)
                    Call CapReg(1, 0)
                    Call CapReg(kt1, 0)
                    'Y座標
                    If x = 1 Or x = 4 Then
                        Call CapReg(((ks - kt1) / 2), 0)
                    Else
                        Call CapReg(-((ks - kt1) / 2), 0)
                    End If
                    
                    'X座標
                    If x = 1 Or x = 2 Then
                        ' The signs per corner are (+,+) for 1, (-,+) for 2, (-,-) for 3 and (+,-)
                        ' for 4. With ks=4 and kt1=1 each value is ±1.5.
                        Call CapReg(((ks - kt1) / 2), 0)
                    Else
                        Call CapReg(-((ks - kt1) / 2), 0)
                    End If
                Else
                    '面取りなし
                    Call CapReg(21, 2)
                    Call CapReg(1, 0)

                    Call CapReg(kt1, 0)
                    Call CapReg(kt1, 0)
                    'Y座標
                    If x = 1 Or x = 4 Then
                        Call CapReg(((ks - kt1) / 2), 0)
                    Else
                        Call CapReg(-((ks - kt1) / 2), 0)
                    End If
                    'X座標
                    If x = 1 Or x = 2 Then
                        Call CapReg(((ks - kt1) / 2), 0)
                    Else
                        Call CapReg(-((ks - kt1) / 2), 0)
                    End If
                End If
                Call CapReg(0, 1)
            Next x

            ' The value ks is doubled before the spokes, so with ks=4 the end points lie at radius
            ' 8.
            ks = ks * 2
            For x = 0 To kosu - 1
                Call CapReg(2, 2)
                Call CapReg(0, 0)
                Call CapReg(dw, 0)
                Call CapReg(0, 0)
                Call CapReg(0, 0)
                ' The step here is 360 divided by kosu per spoke, as in the branch without
                ' corners.
                Call CapReg(Math.Cos(((x * (360 / kosu)) + ths) * Math.PI / 180) * ks, 0)
                Call CapReg(Math.Sin(((x * (360 / kosu)) + ths) * Math.PI / 180) * ks, 0)
                Call CapReg(0, 1)
            Next x
        Else

            ' With no sixth field the routine emits plain code-21 groups of ks and dw2. The spokes
            ' then carry the radius ks and a raw angle instead of cos and sin coordinates.
            Call CapReg(21, 2)
            Call CapReg(1, 0)
            Call CapReg(ks, 0)
            Call CapReg(ks, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            Call CapReg(21, 2)
            Call CapReg(0, 0)
            Call CapReg(dw2, 0)
            Call CapReg(dw2, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 1)

            Kt3 = CSng(360 / kosu)
            For x = 0 To kosu - 1

                Call CapReg(2, 2)
                Call CapReg(0, 0)
                Call CapReg(dw, 0)
                Call CapReg(0, 0)
                Call CapReg(0, 0)
                Call CapReg(ks, 0)
                Call CapReg(0, 0)
                ' With an input angle of 45 and kosu=4 the values are 315, 405, 495 and 585.
                Call CapReg(ths + (Kt3 * x), 0)
                Call CapReg(0, 1)
            Next x
        End If

        Call CapReg(-1, -1)
    End Sub
	
    ''' <summary>
    ''' Reads dw2, dw, ks and two more fields. The routine emits four code-21 bands reduced by
    ''' nisubax, and flg 1 adds eight code-1 groups, two along each band.
    ''' </summary>
    Private Sub CstS_th(ByVal ArgStr As String, ByVal flg As Integer)
        Dim dw, ths, dw2, ks As Double
        Dim cs As Integer
        Dim nisubax As Double
		
        Dim str1 As String
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
		macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw2, str1)
		dw2 = dw2 / 1000
		
        ArgNo = 2
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, dw, str1)
		dw = dw / 1000
		
        ArgNo = 3
        ths = StrSep(ArgStr, "x", ArgNo)
		ths = 360 - ths
		
        ArgNo = 4
        cs = StrSep(ArgStr, "x", ArgNo)
		
        ArgNo = 5
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, ks, str1)
		ks = ks / 1000
		
		' For positive dw this equals ks divided by the square root of 2: ks=1 gives about 0.707.
		' A dw of 0 makes it 0/0, which is NaN.
		nisubax = ks * dw / Math.Sqrt(((dw * dw) * 2))
		
		
		'家COP
        Call CapReg(21, 2)
        ' The last value, ((dw2-dw)/2+dw)/2 = (dw2+dw)/4, is the midpoint between dw/2 and dw2/2.
        ' With dw2=4, dw=2 and ks=1 the group carries about 1.293, 1, 0, 1.5, 0.
        Call CapReg(1, 0)
        Call CapReg((dw - nisubax), 0)
        Call CapReg(((dw2 - dw) / 2), 0)
        Call CapReg(0, 0)
        Call CapReg((((((dw2 - dw) / 2) + dw) / 2)), 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)

        Call CapReg(21, 2)
        Call CapReg(1, 0)
        Call CapReg(((dw2 - dw) / 2), 0)
        Call CapReg((dw - nisubax), 0)
        Call CapReg((-(((((dw2 - dw) / 2) + dw) / 2))), 0)
        Call CapReg(0, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)

        Call CapReg(21, 2)
        Call CapReg(1, 0)
        Call CapReg((dw - nisubax), 0)
        Call CapReg(((dw2 - dw) / 2), 0)
        Call CapReg(0, 0)
        Call CapReg((-(((((dw2 - dw) / 2) + dw) / 2))), 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)

        Call CapReg(21, 2)
        Call CapReg(1, 0)
        Call CapReg(((dw2 - dw) / 2), 0)
        Call CapReg((dw - nisubax), 0)
        Call CapReg((((((dw2 - dw) / 2) + dw) / 2)), 0)
        Call CapReg(0, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)

        ' Each group sits at ±(dw-nisubax)/2 along a band at offset (dw2+dw)/4. With the numbers
        ' above that is ±0.646 and 1.5. The pairs cover the four sides in turn.
        If flg = 1 Then
            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            ' dw/2 - nisubax/2 is the same value as (dw-nisubax)/2 used in the other groups.
            Call CapReg(((dw / 2) - (nisubax / 2)), 0)
            Call CapReg((((((dw2 - dw) / 2) + dw) / 2)), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((-(dw - nisubax) / 2), 0)
            Call CapReg((((((dw2 - dw) / 2) + dw) / 2)), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((-(((dw2 - dw) / 2) + dw) / 2), 0)
            Call CapReg(((dw - nisubax) / 2), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((-(((dw2 - dw) / 2) + dw) / 2), 0)
            Call CapReg((-(dw - nisubax) / 2), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg(((dw - nisubax) / 2), 0)
            Call CapReg((-(((dw2 - dw) / 2) + dw) / 2), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((-(dw - nisubax) / 2), 0)
            Call CapReg((-(((dw2 - dw) / 2) + dw) / 2), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((((dw2 - dw) / 2) + dw) / 2, 0)
            Call CapReg(((dw - nisubax) / 2), 0)
            Call CapReg(0, 1)

            Call CapReg(1, 2)
            Call CapReg(1, 0)
            Call CapReg(((dw2 - dw) / 2), 0)
            Call CapReg((((dw2 - dw) / 2) + dw) / 2, 0)
            Call CapReg((-(dw - nisubax) / 2), 0)
            Call CapReg(0, 1)
        End If

        Call CapReg(-1, -1)
    End Sub
	
	''' <summary>
	''' Reads kk, kb, an angle, a count named cos and kh. The routine emits a code-21 group of kk, a
	''' code-1 group of kb and then one code-2 group per count, laid out like the branch without
	''' corners in CstS_ths.
	''' </summary>
	Private Sub CstSr_th(ByVal ArgStr As String)
		Dim kb As Double
		Dim kh As Double
		Dim th1 As Double
		Dim cos As Integer
		
		Dim cs As Integer
		Dim cs1 As Double
		Dim kk As Double
		
		Dim str1 As String
        Dim ArgNo As Integer

        capcnt = 0
        capmax = 0
        macrostr = "" 'ルーチン名コピー
		
		
        '引数受け渡し

        ArgNo = 1
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, kk, str1)
		kk = kk / 1000
		
        ArgNo = 2
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, kb, str1)
		kb = kb / 1000
		
        ArgNo = 3
        ' th1 becomes 360 minus the value read, as in the other thermal routines.
        th1 = CSng(StrSep(ArgStr, "x", ArgNo))
		th1 = 360 - th1
		
        ArgNo = 4
        ' This Integer count is named cos; the loop below uses it only as a count.
        cos = StrSep(ArgStr, "x", ArgNo)
		
        ArgNo = 5
        str1 = StrSep(ArgStr, "x", ArgNo)
        Call NumCnv(Unit, kh, str1)
		kh = kh / 1000
		
		
        Call CapReg(21, 2)
        Call CapReg(1, 0)
        Call CapReg(kk, 0)
        Call CapReg(kk, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)

        Call CapReg(1, 2)
        Call CapReg(0, 0)
        Call CapReg(kb, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 0)
        Call CapReg(0, 1)
		
		' A count of 4 gives a step of 90, so with an input angle of 0 the groups carry the angle
		' values 360, 450, 540 and 630.
		cs1 = CSng(360 / cos)
		
		For cs = 0 To cos - 1
			
            Call CapReg(2, 2)
            Call CapReg(0, 0)
            Call CapReg(kh, 0)
            Call CapReg(0, 0)
            Call CapReg(0, 0)
            Call CapReg(kk, 0)
            Call CapReg(0, 0)
            ' The raw angle in degrees is emitted instead of coordinates, with the radius kk two
            ' slots earlier.
            Call CapReg(th1 + (cs1 * cs), 0)
            Call CapReg(0, 1)
		Next 
		
        ' Terminator record for this routine's stream.
        Call CapReg(-1, -1)
    End Sub
End Class
