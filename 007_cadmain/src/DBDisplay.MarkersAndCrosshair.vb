' Draws marker overlays on the DBDisplay buffers: reference marks at fixed TF_IX entries, marks of
' a chosen shape, point-number labels, origin lines, a crosshair that follows typed coordinates,
' and ring outlines. Most shapes are drawn twice, once to MainGraphics.BufferGraphics() with a
' last argument of False and once to SubGraphics.BufferGraphics() with True. Point-number labels
' and the viewer-mode origin cross go to the main buffer only. Sizes are either fixed drawing
' units or multiples of work_Module.DOT1_SIZE. The routines share module state: TF_IX and TF_DT
' records, D_code, and the view bounds MX1..MX2 and MY1..MY2.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.CmnFunctionModule
Imports Common.DCAPT_MODULE
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage

Partial Public Class DBDisplay


	''' <summary>
	''' Marks the point stored in TF_IX(279) in blue with circles of radius 2 and 4 and a plus of
	''' half-length 0.5. These are fixed drawing units and are not scaled by DOT1_SIZE.
	''' </summary>
	Sub DISP_KIZYUN_NC()
		Dim dc As Pen
		Dim rd, sa As Single
		Dim xx, yy As Double

		dc = New Pen(System.Drawing.Color.Blue, 1)

		xx = BoadFileModule.TF_IX(279).KGX : yy = BoadFileModule.TF_IX(279).KGY
		rd = 2 : DispEllipse(MainGraphics.BufferGraphics(), xx, yy, rd, dc, False) : _
				DispEllipse(SubGraphics.BufferGraphics(), xx, yy, rd, dc, True)
		rd = rd * 2 : DispEllipse(MainGraphics.BufferGraphics(), xx, yy, rd, dc, False) : _
				DispEllipse(SubGraphics.BufferGraphics(), xx, yy, rd, dc, True)
		sa = 0.5 : DispLine(MainGraphics.BufferGraphics(), xx - sa, yy, xx + sa, yy, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx - sa, yy, xx + sa, yy, dc, True)
		DispLine(MainGraphics.BufferGraphics(), xx, yy - sa, xx, yy + sa, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx, yy - sa, xx, yy + sa, dc, True)
		dc.Dispose()

	End Sub
	''' <summary>
	''' Marks TF_IX(278) in white with a plus of half-length 0.5 and a diamond inside it. The
	''' diamond's four corners sit 0.2 from the centre on each axis, joined in turn around the
	''' point.
	''' </summary>
	Sub DISP_KIZYUN_BD()
		Dim dc As Pen
		Dim sa As Single
		Dim xx, yy As Double

		dc = New Pen(System.Drawing.Color.White, 1)

		xx = BoadFileModule.TF_IX(278).KGX : yy = BoadFileModule.TF_IX(278).KGY
		sa = 0.5 : DispLine(MainGraphics.BufferGraphics(), xx - sa, yy, xx + sa, yy, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx - sa, yy, xx + sa, yy, dc, True)
		DispLine(MainGraphics.BufferGraphics(), xx, yy - sa, xx, yy + sa, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx, yy - sa, xx, yy + sa, dc, True)
		sa = 0.2
		DispLine(MainGraphics.BufferGraphics(), xx, yy - sa, xx - sa, yy, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx, yy - sa, xx - sa, yy, dc, True)
		DispLine(MainGraphics.BufferGraphics(), xx - sa, yy, xx, yy + sa, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx - sa, yy, xx, yy + sa, dc, True)

		DispLine(MainGraphics.BufferGraphics(), xx, yy + sa, xx + sa, yy, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx, yy + sa, xx + sa, yy, dc, True)
		DispLine(MainGraphics.BufferGraphics(), xx + sa, yy, xx, yy - sa, dc, False) : _
				DispLine(SubGraphics.BufferGraphics(), xx + sa, yy, xx, yy - sa, dc, True)
		dc.Dispose()

	End Sub

	''' <summary>
	''' col is an OLE colour value. typ 0 draws a plus of half-length 5*DOT1_SIZE, typ 1 an X
	''' reaching 10*DOT1_SIZE along each axis, and typ 2 a diamond with a width-2 pen and corners
	''' 12*DOT1_SIZE out. For example, with DOT1_SIZE 0.1, typ 1 spans X-1..X+1. Any other typ draws
	''' nothing.
	''' </summary>
	Sub DISP_KIZYUN(ByVal X As Double, ByVal Y As Double, ByVal col As Integer, Optional ByVal typ As Integer = 0)
		Dim dc As Pen
		Dim sa As Single

		Select Case typ
			Case 0
				dc = New Pen(ColorTranslator.FromOle(col), 1)
				sa = 5 * work_Module.DOT1_SIZE
				DispLine(MainGraphics.BufferGraphics(), X - sa, Y, X + sa, Y, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X - sa, Y, X + sa, Y, dc, True)
				DispLine(MainGraphics.BufferGraphics(), X, Y - sa, X, Y + sa, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X, Y - sa, X, Y + sa, dc, True)
			Case 1
				dc = New Pen(ColorTranslator.FromOle(col), 1)
				sa = 10 * work_Module.DOT1_SIZE
				DispLine(MainGraphics.BufferGraphics(), X - sa, Y - sa, X + sa, Y + sa, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X - sa, Y - sa, X + sa, Y + sa, dc, True)
				DispLine(MainGraphics.BufferGraphics(), X + sa, Y - sa, X - sa, Y + sa, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X + sa, Y - sa, X - sa, Y + sa, dc, True)
			Case 2
				dc = New Pen(ColorTranslator.FromOle(col), 2)
				sa = 12 * work_Module.DOT1_SIZE
				DispLine(MainGraphics.BufferGraphics(), X + sa, Y, X, Y + sa, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X + sa, Y, X, Y + sa, dc, True)
				DispLine(MainGraphics.BufferGraphics(), X, Y + sa, X - sa, Y, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X, Y + sa, X - sa, Y, dc, True)
				DispLine(MainGraphics.BufferGraphics(), X - sa, Y, X, Y - sa, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X - sa, Y, X, Y - sa, dc, True)
				DispLine(MainGraphics.BufferGraphics(), X, Y - sa, X + sa, Y, dc, False)
				DispLine(SubGraphics.BufferGraphics(), X, Y - sa, X + sa, Y, dc, True)
		End Select


	End Sub


	''' <summary>
	''' Walks every active, non-KASI TF_IX range and labels each TF_DT record that has a point
	''' number. It skips records whose D-code size from DC_TBL is under 10*DOT1_SIZE. Labels are
	''' drawn only when mode is 0; any other mode runs the scan without drawing.
	''' </summary>
	Sub DISP_TCN_NO(Optional ByRef mode As Short = 0)
		Dim KK, cc As Short
		Dim k1, x As Single
		Dim ci, ti As Integer
		Dim mx, my_ As Single
		Dim P1 As PointF()
		Dim stb As String
		Dim mpend As Integer
		Dim ft_mode As Font = work_dw.P1.Font.Clone

		Dim FontSize As Short
		Dim ws As Double
		Dim dp As Double
		Dim yyy3 As Single
		Dim wc As Double
		Dim sz As SizeF
		Dim colBeforePoint As Color
		Dim w As Double
		Dim D_code_save As Short
		Dim KT_CODEZ, nn, KT_DCD As Short

		On Error GoTo ERR_Renamed


		' A DPinFlg of 0 turns off all point-number labels.
		If DPinFlg = 0 Then Exit Sub 'ピン表示無し

		' 点 No サイズ　確認
		k1 = PinSZNo + 2
		' For mode 0 the font size is (PinSZNo+2)*BAI, clamped to 10..60. For example, PinSZNo 3
		' and BAI 4 give 20. The drawn label later takes its size from DPinSiz instead.
		If mode = 0 Then
			FontSize = CShort(CSng(k1 * BAI))
			If FontSize < 10 Then FontSize = 10
			If FontSize > 60 Then FontSize = 60
			ft_mode = VB6.FontChangeSize(work_dw.P1.Font, FontSize)
			CType(CType(work_dw, HasPanelGraphics).P1Graphics, Vb6Graphics).FontSize = ft_mode.Size
		End If

		' KK runs from 1 to 255, then jumps straight to 272, so entries 256..271 are never
		' scanned. D_code is saved here and put back when the scan ends.
		KK = 1
		D_code_save = D_code
		cc = 0 : KT_CODEZ = 0

HERE0:
		'------------------
		'標準
		'------------------
		If TF_IX(KK).flg = 1 And TF_IX(KK).KASI = 0 Then
			x = TF_IX(KK).SP
		Else
			GoTo HERE2
		End If

HERE3:
		' Records are read from SP up to, but not including, EP. A record with IID 9 redirects x
		' to the record number in R(0) without stepping forward.
		If x >= TF_IX(KK).EP Then GoTo HERE2
		TFDT = TF_DT(x)
		If TFDT.IID = 9 Then
			x = TFDT.R(0)
			GoTo HERE3
		End If
		' Only records of typ 13 or 2 with R(7) > 0 are labelled. Their text is built from up to 8
		' character codes in WW1(0).c, stopping at the first zero.
		If TFDT.flg <> 0 AndAlso (TFDT.R(7) > 0 And (TFDT.typ = 13 Or TFDT.typ = 2)) Then 'Tformデータ（点No掛ありの場合）
			'TFDT 位置取得
			GETFIELD_TFDT(TFDT, WW1(0))
			'文字列作成
			stb = ""
			If WW1(0).c(0) > 0 Then
				For ci = 0 To 7
					If WW1(0).c(ci) = 0 Then Exit For
					stb = stb & Chr(WW1(0).c(ci))
				Next
			End If
			GoTo HERE1
		End If

HERE:
		x = x + 1
		GoTo HERE3

HERE2:
		' Entry 272 is the last one scanned, and D_code is restored only on this exit.
		If KK = 272 Then D_code = D_code_save : Exit Sub
		KK = KK + 1
		If KK = 256 Then KK = 272
		GoTo HERE0

HERE1:

		' For type 13, the raw code goes through STAC_TO_DCODE2 only when it differs from the
		' previous raw code. Otherwise the code converted last time, held in KT_DCD, is reused.
		If TFDT.typ = 13 Then
			If KT_CODEZ = TFDT.DCD Then
				TFDT.DCD = KT_DCD
			Else
				KT_CODEZ = TFDT.DCD
				nn = TFDT.DCD
				STAC_TO_DCODE2(nn)
				TFDT.DCD = nn
				KT_DCD = nn
			End If
		End If

		' The size lookup runs only when the D-code changes. If no DC_TBL entry matches, yyy3
		' keeps the size found for the previous code.
		If TFDT.DCD <> cc Then
			cc = TFDT.DCD
			For ti = 1 To DC_TBL_MAX()
				If DC_TBL(ti).cd = cc Then yyy3 = DC_TBL(ti).R(0) : Exit For
			Next
		End If
		If yyy3 < work_Module.DOT1_SIZE * 10 Then GoTo HERE
		If mode <> 0 Then GoTo HERE

		' With no field characters, the numeric R(7) is used as the label text.
		If stb = "" Then stb = TFDT.R(7)   'User DATA
		'点No中心
		'スケール前サイズを測る
		sz = MainGraphics.BufferGraphics().MeasureString(stb, ft_mode)
		sz.Width = CType(CType(work_dw, HasPanelGraphics).P1Graphics, Vb6Graphics).TextWidth(stb)
		sz.Height = CType(CType(work_dw, HasPanelGraphics).P1Graphics, Vb6Graphics).TextHeight("1")
		mx = TFDT.R(0) - sz.Width / 2
		my_ = TFDT.R(1) - sz.Height / 2
		' Each character cell is 0.7*dp wide with 0.2*dp gaps, and the whole string is centred on
		' R(0). For example, with dp 10 and 3 characters, w = 9*3 - 2 = 25, so mx = R(0) - 12.5.
		dp = DPinSiz * work_Module.DOT1_SIZE
		wc = dp * 0.7
		ws = dp * 0.2
		mpend = stb.Length
		w = ((wc + ws) * mpend) - ws
		mx = TFDT.R(0) - (w / 2)
		my_ = TFDT.R(1) - (-(dp / 2))
		' The drawn font size comes from DPinSiz, clamped to 10..60, and replaces the mode-0 size.
		FontSize = DPinSiz
		If FontSize < 10 Then FontSize = 10
		If FontSize > 60 Then FontSize = 60
		ft_mode = VB6.FontChangeSize(work_dw.P1.Font, FontSize)

		' Reads the pixel under the label's start point and XORs it with &HFFFFFF to invert each
		' RGB channel, so the text contrasts with what is beneath. For example, a white pixel
		' gives black text. The HDC is released before the string is drawn.
		Call SetHdc()
		P1 = New PointF() {New PointF(mx, my_)}
		CType(CType(work_dw, HasPanelGraphics).P1Graphics, Vb6Graphics).ToPixelsPoints(P1)
		colBeforePoint = ColorTranslator.FromOle(GetPixel(CInt(mainHdc()), P1(0).X, P1(0).Y) Xor &HFFFFFF)
		Call ReleaseHdc()
		DispString(MainGraphics.BufferGraphics(), mx, my_, stb, colBeforePoint, ft_mode, False)

		GoTo HERE
		Exit Sub
' Resume Next carries on with the statement after the one that failed, so an error on one record
' does not stop the scan.
ERR_Renamed:
		Resume Next

	End Sub

	''' <summary>
	''' The viewer licence gets a short cross of half-length 20*DOT1_SIZE at TF_IX(278), drawn on
	''' the main buffer only. Otherwise lines through TF_IX(0) span the full MX1..MX2 and MY1..MY2
	''' bounds on both buffers.
	''' </summary>
	Sub DISP_GENTEN()
		Dim xx, yy As Double
		Dim dc As Pen
		Dim x1, x2, y1, y2 As Single

		dc = New Pen(ColorTranslator.FromOle(150008048), 1)

		'ＣＬ交点表示
		If FileLyoutModule.License.IsViewer Then
			' ビューア版の場合
			xx = BoadFileModule.TF_IX(278).KGX : yy = BoadFileModule.TF_IX(278).KGY
			x1 = CSng(xx) : y1 = CSng(yy) - (work_Module.DOT1_SIZE * 20) : x2 = CSng(xx) : y2 = CSng(yy) + (work_Module.DOT1_SIZE * 20) : DispLine(MainGraphics.BufferGraphics(), x1, y1, x2, y2, dc, False)
			x1 = CSng(xx) - (work_Module.DOT1_SIZE * 20) : y1 = CSng(yy) : x2 = CSng(xx) + (work_Module.DOT1_SIZE * 20) : y2 = CSng(yy) : DispLine(MainGraphics.BufferGraphics(), x1, y1, x2, y2, dc, False)
		Else
			xx = BoadFileModule.TF_IX(0).KGX : yy = BoadFileModule.TF_IX(0).KGY
			x1 = CSng(xx) : y1 = CSng(MY1) : x2 = CSng(xx) : y2 = CSng(MY2) : DispLine(MainGraphics.BufferGraphics(), x1, y1, x2, y2, dc, False) : DispLine(SubGraphics.BufferGraphics(), x1, y1, x2, y2, dc, True)
			x1 = CSng(MX1) : y1 = CSng(yy) : x2 = CSng(MX2) : y2 = CSng(yy) : DispLine(MainGraphics.BufferGraphics(), x1, y1, x2, y2, dc, False) : DispLine(SubGraphics.BufferGraphics(), x1, y1, x2, y2, dc, True)
		End If
		dc.Dispose()
	End Sub
	''' <summary>
	''' For each point 1..KYUSYU_P_NO, draws a single diagonal stroke reaching 3*DOT1_SIZE from the
	''' point along each axis.
	''' </summary>
	Sub DISP_KYUSYU()
		Dim x1, y1, s As Single
		Dim dc As Pen
		Dim KK As Single
		Dim n As Single

		dc = New Pen(System.Drawing.Color.White, 1)
		s = work_Module.DOT1_SIZE * 3

		KK = ZOOM_Module.DOT1_SIZE_ZM * 3
		For n = 1 To KYUSYU_P_NO
			x1 = KYUSYU_P_X(n) : y1 = KYUSYU_P_Y(n)
			DispLine(MainGraphics.BufferGraphics(), x1 - s, y1 - s, x1 + s, y1 + s, dc, False) : DispLine(SubGraphics.BufferGraphics(), x1 - s, y1 - s, x1 + s, y1 + s, dc, True)
		Next n


	End Sub

	''' <summary>
	''' The static tmp arrays keep the previous crosshair's line ends between calls. The old lines
	''' are redrawn before the new ones are drawn and stored.
	''' </summary>
	Sub JYUJI_MOVE()
		Dim xx, yy As Double
		Dim dc As Pen
		Static tmpx(3) As Double
		Static tmpy(3) As Double
		Static tmpr(3) As Double
		Static tmps(3) As Double

		' This runs only while mini window 15 is shown and mouse_move_lock_sw is 1.
		If mini_win_ON(15) = ShowStatus.Show And mouse_move_lock_sw = 1 Then
			dc = New Pen(System.Drawing.Color.White, 1)
			' The position comes from the two ONE_P.zh text boxes, taken relative to the TF_IX(0)
			' origin. Val reads the leading number, so empty or non-numeric text counts as 0.
			xx = Val(ONE_P.zh(0).Text) + BoadFileModule.TF_IX(0).KGX : yy = Val(ONE_P.zh(1).Text) + BoadFileModule.TF_IX(0).KGY

			' A point outside the view bounds leaves the previous crosshair and the stored ends
			' unchanged.
			If xx < MX1 Or xx > MX2 Or yy < MY1 Or yy > MY2 Then dc.Dispose() : Exit Sub

			'２本目消し
			If tmpx(0) = 0 And tmpx(1) = 0 Then
			Else
				DispLine(MainGraphics.BufferGraphics(), tmpx(0), tmpy(0), tmpx(1), tmpy(1), dc, False) : DispLine(SubGraphics.BufferGraphics(), tmpx(0), tmpy(0), tmpx(1), tmpy(1), dc, True)
				DispLine(MainGraphics.BufferGraphics(), tmpx(2), tmpy(2), tmpx(3), tmpy(3), dc, False) : DispLine(SubGraphics.BufferGraphics(), tmpx(2), tmpy(2), tmpx(3), tmpy(3), dc, True)
			End If

			tmpx(0) = MX1 : tmpy(0) = yy : tmpx(1) = MX2 : tmpy(1) = yy
			tmpx(2) = xx : tmpy(2) = MY1 : tmpx(3) = xx : tmpy(3) = MY2
			DispLine(MainGraphics.BufferGraphics(), tmpx(0), tmpy(0), tmpx(1), tmpy(1), dc, False) : DispLine(SubGraphics.BufferGraphics(), tmpx(0), tmpy(0), tmpx(1), tmpy(1), dc, True)
			DispLine(MainGraphics.BufferGraphics(), tmpx(2), tmpy(2), tmpx(3), tmpy(3), dc, False) : DispLine(SubGraphics.BufferGraphics(), tmpx(2), tmpy(2), tmpx(3), tmpy(3), dc, True)
			dc.Dispose()

		End If

	End Sub

	''' <summary>
	''' col 1 gives a black pen and any other value a white one. The routine draws only when
	''' MENU_code is 139 and mx(0) &gt; 0. It leaves D_code set to NX(0).
	''' </summary>
	Sub UCHINUKI_EN_DISP(ByRef col As Short)
		Dim dc As Pen
		Dim KK As Single

		dc = New Pen(System.Drawing.Color.White, 1)
		If mx(0) > 0 And MENU_code = 139 Then
			If col = 1 Then dc.Color = Color.Black
			D_code = NX(0)

			DCODE_HABA_SET()
			' Entries from my_Renamed(0)+1 to mx(0) are drawn as two circles at MR(KK) -/+
			' wx(16)/2, outlining a ring of width wx(16). For example, MR 5 and wx(16) 2 give
			' radii 4 and 6.
			For KK = my_Renamed(0) + 1 To mx(0)
				DispEllipse(MainGraphics.BufferGraphics(), mx(KK), my_Renamed(KK), MR(KK) - (wx(16) / 2), dc, False) : DispEllipse(SubGraphics.BufferGraphics(), mx(KK), my_Renamed(KK), MR(KK) - (wx(16) / 2), dc, True)
				DispEllipse(MainGraphics.BufferGraphics(), mx(KK), my_Renamed(KK), MR(KK) + (wx(16) / 2), dc, False) : DispEllipse(SubGraphics.BufferGraphics(), mx(KK), my_Renamed(KK), MR(KK) + (wx(16) / 2), dc, True)
			Next KK
		End If
	End Sub

End Class
