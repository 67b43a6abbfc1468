Option Strict Off
Option Explicit On
Partial Public Class ODBIn
	Inherits System.Windows.Forms.Form
	
	'部品化マクロ
    '部品のカウント(サブREQUESTを拾わないため)
    '部品の最大数(Ｚ２マクロの実行範囲を求める為)
	
	''' <summary>
	''' Builds a thermal macro from an "x"-separated string: width, height, angle, spoke count,
	''' Bold, PGrn, then an optional slit width and side flags. Without a slit field it draws outer
	''' and inner rectangles and PNum round spokes.
	''' </summary>
	Private Sub CstRc_ths(ByVal ArgStr As String)
		
		Dim Temp1Str As String
		Dim Narw As Double
		Dim Widt As Double
		Dim Rotw As Double
		Dim Bold As Double
		Dim PGrn As Double
		Dim PNum As Integer
		Dim Lent As Integer
		Dim I As Integer
		Dim PosC As Double
		Dim PosX As Double
        Dim PosY As Double
        'スリット寸法
        Dim sitwid As Double
        Dim sitlent As Double
        Dim sitpos As Double
        '各面に描画するかの設定
        Dim sitgrn(4) As Byte
		'初期
        capcnt = 0
        capmax = 0
        macrostr = ""
        '幅
        Temp1Str = StrSep(ArgStr, "x", 1)
		NumCnv(Unit, Narw, Temp1Str)
		' Every length field goes through NumCnv with the current Unit and is then divided by
		' 1000, so a converted 1500 becomes 1.5.
		Narw = Narw / 1000
		'高さ
        Temp1Str = StrSep(ArgStr, "x", 2)
		NumCnv(Unit, Widt, Temp1Str)
		Widt = Widt / 1000
		'角度
        Temp1Str = StrSep(ArgStr, "x", 3)
        ' An input of 30 becomes 330 on the next line.
        Rotw = CSng(Temp1Str)
        '本の時は逆回転
        Rotw = 360 - Rotw
		'本数
        Temp1Str = StrSep(ArgStr, "x", 4)
        ' CInt throws on an empty or non-numeric count field.
        PNum = CInt(Temp1Str)
        '底の厚み
        Temp1Str = StrSep(ArgStr, "x", 5)
		NumCnv(Unit, Bold, Temp1Str)
		Bold = Bold / 1000
        'ガラスの厚み
        Temp1Str = StrSep(ArgStr, "x", 6)
		NumCnv(Unit, PGrn, Temp1Str)
		PGrn = PGrn / 1000
		'スリット寸法
        Temp1Str = StrSep(ArgStr, "x", 7)
		If Temp1Str.Length = 0 Then
			'底無し設定
            '外面
            CapReg(21, 2) 'REC ｶｲ
            CapReg(1, 0) '       REC
            CapReg(CSng(Narw), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            '内面
            CapReg(21, 2) 'Rec ｶｲ
            CapReg(0, 0) '       ﾎﾝﾀﾞﾁ
            ' The inner rectangle is shrunk by PGrn on each side and carries 0 in the second
            ' register where the outer one carries 1. For example, Narw 2 and PGrn 0.2 give 1.6.
            CapReg(CSng(Narw - PGrn * 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt - PGrn * 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            ' PGrn is reused here as the angle step between spokes, so this must stay after the
            ' inner rectangle has used it as a thickness. For example, 4 spokes give 90 degrees.
            ' With 0 spokes the step is infinite, but the loop below runs no times.
            PGrn = CSng(360 / PNum)
            For I = 0 To PNum - 1
                CapReg(2, 2) 'REC ﾏﾙ
                CapReg(0, 0) '       ﾎﾝﾀﾞﾁ
                CapReg(CSng(Bold), 0) '          ﾂﾂﾐDIA
                CapReg(0, 0) '          ﾂﾂﾐｵﾚｾﾝ
                CapReg(0, 0) '          KB DIA
                CapReg(CSng(Narw), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
                CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                CapReg(CSng(Rotw + PGrn * I), 0) '          ｹｲｻﾝﾀｶｻ
                CapReg(0, 1) 'ﾘﾀｰﾝ
            Next I
        Else
            sitwid = CSng(Temp1Str)
            '外側のサイド板の穴無し指定があれば
            Temp1Str = StrSep(ArgStr, "x", 8)
			' A digit 1 to 4 anywhere in the flag text flags that side, so "13" flags sides 1 and
			' 3. Without flag text all four sides are flagged.
			If Temp1Str.Length > 0 Then
				For I = 1 To 4
                    sitgrn(I) = 0
                    If InStr(Temp1Str, CStr(I)) > 0 Then sitgrn(I) = 1
                Next I
			Else
				For I = 1 To 4
                    sitgrn(I) = 1
                Next I
			End If
			'先に内寸の穴無し板
			'外面
            CapReg(21, 2) 'REC ｶｲ
            CapReg(1, 0) '       REC
            CapReg(CSng(Narw), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt - sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            '内面
            CapReg(21, 2) 'Rec ｶｲ
            CapReg(1, 0) '       Rec
            CapReg(CSng(Narw - sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            For I = 1 To 4
                '穴無しの時は四角で開く
                If sitgrn(I) Then
                    CapReg(1, 2) 'REC ｶｲ
                    CapReg(1, 0) '       REC
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
                    ' Sides 1 to 4 sit at offset signs (+,+), (-,+), (-,-) and (+,-), each of size
                    ' (Narw - sitwid) / 2. For example, Narw 2 and sitwid 0.4 give 0.8.
                    If I = 1 Or I = 4 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    End If
                    If I = 1 Or I = 2 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    End If
                Else
                    CapReg(21, 2) 'REC ｶｲ
                    CapReg(1, 0) '       REC
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    If I = 1 Or I = 4 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    End If
                    If I = 1 Or I = 2 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    End If
                End If
                CapReg(0, 1) 'ﾘﾀｰﾝ
            Next I
			'内閉じ
			Narw = Narw - Bold * 2
			Widt = Widt - Bold * 2
            sitwid = sitwid - Bold * 2
            '外面
            CapReg(21, 2) 'REC ｶｲ
            CapReg(0, 0) '       REC
            CapReg(CSng(Narw), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt - sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            '内面
            CapReg(21, 2) 'Rec ｶｲ
            CapReg(0, 0) '       Rec
            CapReg(CSng(Narw - sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
            CapReg(CSng(Widt), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
            CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
            CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
            CapReg(0, 1) 'ﾘﾀｰﾝ
            For I = 1 To 4
                '穴無しの時は四角で開く
                If sitgrn(I) Then
                    CapReg(1, 2) 'REC ｶｲ
                    CapReg(0, 0) '       REC
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
                    If I = 1 Or I = 4 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    End If
                    If I = 1 Or I = 2 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    End If
                Else
                    CapReg(21, 2) 'REC ｶｲ
                    CapReg(0, 0) '       REC
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
                    CapReg(CSng(sitwid), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    If I = 1 Or I = 4 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
                    End If
                    If I = 1 Or I = 2 Then
                        CapReg(CSng((Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    Else
                        CapReg(CSng(-(Narw - sitwid) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
                    End If
                End If
                CapReg(0, 1) 'ﾘﾀｰﾝ
            Next I
			'側板
            If Narw < Widt Then Narw = Widt
            Narw = Narw * 2
            For I = 0 To PNum - 1
                CapReg(2, 2) 'REC ﾏﾙ
                CapReg(0, 0) 'REC ﾏﾙ
                CapReg(CSng(Bold), 0) '          ﾂﾂﾐDIA
                CapReg(0, 0) '          ﾂﾂﾐｵﾚｾﾝ
                CapReg(0, 0) '          KB DIA
                ' Spokes are always spaced 90 degrees apart from Rotw, whatever PNum is, so a
                ' fifth spoke lands on the first one. For example, an input angle of 45 gives Rotw
                ' 315 and spokes at 315, 45, 135 and 225.
                PosC = I * 90 + Rotw
                PosX = Math.Cos(PosC * Math.PI / 180#) * Narw
                PosY = Math.Sin(PosC * Math.PI / 180#) * Narw
                CapReg(CSng(PosX), 0) '          ｹｲｻﾝﾀｶｻ
                CapReg(CSng(PosY), 0) '          ｹｲｻﾝﾀｶｻ
                CapReg(0, 1) 'ﾘﾀｰﾝ
            Next I
        End If
        'マクロの終了信号
        CapReg(-1, -1)
	End Sub
	
    ''' <summary>
    ''' Builds a thermal macro from width, height, angle, count, slit length and PGrn. Only width,
    ''' height, slit length and PGrn shape the four bars emitted below.
    ''' </summary>
    Private Sub CstRc_tho(ByVal ArgStr As String)

        Dim Temp1Str As String
        'スリット間口
        Dim angw As Double
        'スリット間口
        Dim angh As Double
        'スリット間口
        Dim angt As Double
        'スリット角度
        Dim sitakaku As Double
        Dim PGrn As Double
        Dim PNum As Integer
        Dim Lent As Integer
        Dim I As Integer
        Dim PosC As Double
        Dim PosX As Double
        Dim PosY As Double
        'スリット寸法
        Dim sitlent As Double
        Dim sitpos As Double
        Dim sitwid As Double
        'スリット内間口
        Dim insu As Double
        Dim insh As Double

        '初期
        capcnt = 0
        capmax = 0
        macrostr = ""
        '幅
        Temp1Str = StrSep(ArgStr, "x", 1)
        NumCnv(Unit, angw, Temp1Str)
        angw = angw / 1000
        '高さ
        Temp1Str = StrSep(ArgStr, "x", 2)
        NumCnv(Unit, angh, Temp1Str)
        angh = angh / 1000
        '角度
        Temp1Str = StrSep(ArgStr, "x", 3)
        sitakaku = CDbl(Temp1Str)
        '本の時は逆回転
        sitakaku = 360 - sitakaku
        '本数
        Temp1Str = StrSep(ArgStr, "x", 4)
        PNum = CInt(Temp1Str)
        'スリット長さ
        Temp1Str = StrSep(ArgStr, "x", 5)
        NumCnv(Unit, sitlent, Temp1Str)
        sitlent = sitlent / 1000
        'ガラスの厚み
        Temp1Str = StrSep(ArgStr, "x", 6)
        NumCnv(Unit, PGrn, Temp1Str)
        PGrn = PGrn / 1000

        'スリット寸法
        insu = sitlent * (angw - PGrn * 2) / Math.Sqrt((angw - PGrn * 2) * (angw - PGrn * 2) + (angh - PGrn * 2) * (angh - PGrn * 2))
        insh = sitlent * (angh - PGrn * 2) / Math.Sqrt((angw - PGrn * 2) * (angw - PGrn * 2) + (angh - PGrn * 2) * (angh - PGrn * 2))

        ' Four bars of thickness PGrn form the frame: top, left, bottom, right. Each one is
        ' centred PGrn/2 inside the outer edge. For example, angh 4 and PGrn 0.2 give an offset of
        ' 1.9. Top and bottom are shortened by insu, the sides by insh.
        CapReg(21, 2) 'REC ｶｲ
        CapReg(1, 0) '       REC
        CapReg(CSng(angw - PGrn * 2 - insu), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
        CapReg(CSng(PGrn), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
        CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
        CapReg(CSng((angh - PGrn) / 2), 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
        CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
        CapReg(0, 1) 'ﾘﾀｰﾝ

        CapReg(21, 2) 'REC ｶｲ
        CapReg(1, 0) '       REC
        CapReg(CSng(PGrn), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
        CapReg(CSng(angh - insh - PGrn * 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
        CapReg(CSng(-(angw - PGrn) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
        CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
        CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
        CapReg(0, 1) 'ﾘﾀｰﾝ

        CapReg(21, 2) 'REC ｶｲ
        CapReg(1, 0) '       REC
        CapReg(CSng(angw - PGrn * 2 - insu), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
        CapReg(CSng(PGrn), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
        CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
        CapReg(CSng(-(angh - PGrn) / 2), 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
        CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
        CapReg(0, 1) 'ﾘﾀｰﾝ

        CapReg(21, 2) 'REC ｶｲ
        CapReg(1, 0) '       REC
        CapReg(CSng(PGrn), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾖｺ
        CapReg(CSng(angh - insh - PGrn * 2), 0) '          ｶﾞﾝﾒﾝ ﾐﾊﾞ ﾀﾃ
        CapReg(CSng((angw - PGrn) / 2), 0) '          ｶﾞﾝﾒﾝ ﾖｺ動
        CapReg(0, 0) '          ｶﾞﾝﾒﾝ ﾀﾃ動
        CapReg(0, 0) '          XYﾓﾄﾞｳ(0)ｶｲﾃﾝ(1)
        CapReg(0, 1) 'ﾘﾀｰﾝ

        'マクロの終了信号
        CapReg(-1, -1)
    End Sub
End Class
