' Event handlers for a dialog form, plus two geometry helpers. Some buttons toggle between two
' states, move guide lines or boxes on the form, and write a mode value into the shared wx array.
' The IP panel is filled and shown by LBL_Click; Tani_Click then converts its height field in
' place, so IPMMflg must always match the unit shown in that text box. Measurement and
' length-option handlers reset the shared DRAG_FF_SW state. PLSet and TPRSet work on geometry
' between two features and a line LN, scaling coordinates by 100000 into integers for the PSC
' routines.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Imports Common
Imports Common.Declare_Nclstd
Imports Common.Structures_MODULE
Partial Friend Class HOLE_OTHR
	Inherits System.Windows.Forms.Form
	
#Region "Windows フォーム デザイナで生成されたコード "
#End Region 

	''' <summary>
	''' Toggles between BevelOuter 2 (wide span, bracket lines at x 81 to 140) and BevelOuter 1
	''' (narrow span, 96 to 124); the sign of wx(6) carries the chosen state, e.g. zh(2) of "5"
	''' gives 5 or -5.
	''' </summary>
	Private Sub KYORI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KYORI.Click
		
		If KYORI.BevelOuter = 1 Then
			KYORI.Text = UpgradeUtility.ResourcesGetString(2886)
			KYORI.BevelOuter = 2
			LN(0).X1 = 81
			LN(0).X2 = 140
			LN(0).Y1 = 104
			LN(0).Y2 = 104
			LN(1).X1 = 81
			LN(1).X2 = 81
			LN(1).Y1 = 86
			LN(1).Y2 = 112
			LN(2).X1 = 140
			LN(2).X2 = 140
			LN(2).Y1 = 86
			LN(2).Y2 = 112
			wx(6) = Val(zh(2).Text)
		Else
			KYORI.BevelOuter = 1
			KYORI.Text = UpgradeUtility.ResourcesGetString(5387)
			LN(0).X1 = 96
			LN(0).X2 = 124
			LN(0).Y1 = 104
			LN(0).Y2 = 104
			LN(1).X1 = 96
			LN(1).X2 = 96
			LN(1).Y1 = 86
			LN(1).Y2 = 112
			LN(2).X1 = 124
			LN(2).X2 = 124
			LN(2).Y1 = 86
			LN(2).Y2 = 112
			wx(6) = -Val(zh(2).Text)
		End If
		
	End Sub
	
	Private Sub Label6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label6.Click
		
	End Sub
	
	Private Sub LBL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LBL.Click
		' Only label 6 reacts, and only while it shows resource text 1547.
		Dim Index As Short = LBL.GetIndex(eventSender)
		If Index = 6 And LBL(6).Text = UpgradeUtility.ResourcesGetString(1547) Then
			_Txt1_0.Text = Trim(Str(IPer))
			If IPMMflg <> 0 Then
				' With IPMMflg set, IPH is shown in micrometres, e.g. 0.25 becomes "250";
				' otherwise it is shown in millimetres with format "0.0##".
				_Txt1_1.Text = Trim(Str(IPH * 1000))
				Tani.Text = "μｍ"
			Else
				_Txt1_1.Text = Trim(VB6.Format(IPH, "0.0##"))
				Tani.Text = "ｍｍ"
			End If
			If IPflg <> 0 Then
				CheckIP.Checked = True
			Else
				CheckIP.Checked = False
			End If
			_Txt1_3.Text = Trim(VB6.Format(IPFACT, "0.0##"))
			_Txt1_2.Text = Trim(Str(IPt))
			IpPara.Top = 0 : IpPara.Left = 0
			IpPara.Visible = True
			' The form size is saved in IPWdt/IPHgt before resizing. The border overhead (Width
			' minus client width) is kept, e.g. a 400-wide form with a 384 client and a 300-wide
			' panel becomes 316.
			IPWdt = Me.Width : IPHgt = Me.Height
			Me.Width = IpPara.Width + Me.Width - Me.ClientRectangle.Width
			Me.Height = IpPara.Height + Me.Height - Me.ClientRectangle.Height
		End If
	End Sub
	
	Private Sub LenOP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LenOP.CheckedChanged
		' Radio buttons also raise this event when they become unchecked; only the newly checked
		' one continues.
		If Not eventSender.Checked Then Exit Sub
		
		Dim Index As Short = LenOP.GetIndex(eventSender)
		Rfrsh = 1
		
		' The drag state is kept in Back_Drag before being cleared.
		Back_Drag = DRAG_FF_SW
		DRAG_FF_SW = 0
	End Sub
	
	Private Sub Measure_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Measure.CheckStateChanged
		Dim w_code As Short
		' 測長アイコンクリック時
		
		Timer2.Enabled = False
		System.Windows.Forms.Application.DoEvents()
		If CMD_MNext.Visible Then
			CMD_MNext.Visible = False
		End If
		' A white "MC" line over wx(0),wy(0)-wx(1),wy(1) is queued only when the drag state
		' matches the direction of the change: 2 when turning on, 1 when turning off.
		If Measure.CheckState = 1 Then
			If DRAG_FF_SW = 2 Then
				work_dw.Disp.AfterDraw.AddLine("MC", wx(0), wy(0), wx(1), wy(1), &HFFFFFF, 1)
			End If
		Else
			If DRAG_FF_SW = 1 Then
				work_dw.Disp.AfterDraw.AddLine("MC", wx(0), wy(0), wx(1), wy(1), &HFFFFFF, 1)
			End If
		End If
		' Whatever the branch, the drag state, selection (code 1) and selection display are reset,
		' then measure_F records the new check state.
		DRAG_FF_SW = 0
		w_code = 1
		SELECT_DATA_clear(w_code)
		DISP_SEL_INIT()
		measure_F = Measure.CheckState
	End Sub
	
	Private Sub MR_SW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MR_SW.Click
		
		' Two-button highlight: index 1 lights button 1, and any other index lights button 0; the
		' other button returns to grey &HC0C0C0.
		Dim Index As Short = MR_SW.GetIndex(eventSender)
		'補正種別色変え
		If Index = 1 Then
			MR_SW(1).BackColor = System.Drawing.Color.Yellow
			MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		Else
			MR_SW(0).BackColor = System.Drawing.Color.Yellow
			MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		End If
		
	End Sub
	
	Private Sub NAI_SEL_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles NAI_SEL.MouseDown
		' Dividing by &H100000 and &H10000 maps .NET MouseButtons and Keys modifier flags to small
		' codes (Left 1, Right 2, Middle 4; Shift 1, Control 2, Alt 4).
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		
	End Sub
	
	Private Sub PLB_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PLB.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single
		Dim y As Single
		Dim Index As Short = PLB.GetIndex(eventSender)
		
	End Sub
	
	Private Sub SMBG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SMBG.Click
		' 反転・移動いずれの場合も基準代りに使用するとき（別処理により枠内にはいる）
		' それ以外を指示したとき枠をもとにに戻す
		If SMBG.BevelOuter = 1 Then
			' The two boxes swap sizes around fixed centres: h1 stays centred at (80.5, 84.5) as
			' 27 or 33 square, h2 at (140.5, 84.5); wx(5) is 0 in this state and 1 in the other.
			SMBG.BevelOuter = 2
			SMBG.Text = UpgradeUtility.ResourcesGetString(4450)
			h1.Top = 71
			h1.Left = 67
			h1.Width = 27
			h1.Height = 27
			h2.Top = 68
			h2.Left = 124
			h2.Width = 33
			h2.Height = 33
			wx(5) = 0
		Else
			SMBG.BevelOuter = 1
			SMBG.Text = UpgradeUtility.ResourcesGetString(4348)
			h1.Top = 68
			h1.Left = 64
			h1.Width = 33
			h1.Height = 33
			h2.Top = 71
			h2.Left = 127
			h2.Width = 27
			h2.Height = 27
			wx(5) = 1
		End If
		' Brings this form back to the foreground after the click.
		AppActivate(Me.Text)
		
	End Sub
	
	Private Sub Tani_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tani.Click
		
		Dim w As Single
		
		' Converts the current text rather than IPH, so any unsaved edit carries over, e.g. "1500"
		' μm becomes "1.5" mm and "0.25" mm becomes "250" μm.
		w = Val(_Txt1_1.Text)
		If IPMMflg <> 0 Then
			IPMMflg = 0
			_Txt1_1.Text = Trim(VB6.Format(w / 1000, "0.0##"))
			Tani.Text = "ｍｍ"
		Else
			Tani.Text = "μｍ"
			_Txt1_1.Text = Trim(Str(w * 1000))
			IPMMflg = 1
		End If
		
	End Sub
	
	''' <summary>
	''' One-shot timer: it disables itself before running the attribute selection, so each start
	''' gives one call.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		'== タイマー1イベント ==
		Timer1.Enabled = False 'タイマー1を停止
		Call DISP_ZOKU() '属性選択ROUTINE起動
		
	End Sub
	
	''' <summary>
	''' Computes in w0 the gap left between feature i and feature j along line LN, from the centre
	''' distance w and the sizes in R. R holds the x extents in R(0..1) and the y extents in
	''' R(2..3). When a feature's edge becomes a segment, it is stored in LAData and DType, and its
	''' R entries are zeroed.
	''' </summary>
	Private Sub PLSet(ByRef i As Short, ByRef j As Short, ByRef w As Double, ByRef w0 As Double, ByRef dt() As Short, ByRef R() As Double, ByRef dx() As Single, ByRef dy() As Single, ByRef an() As Single, ByRef dg() As Short, ByVal L1 As VecTblN, ByRef LN As VecTblN, ByRef LAData() As CalcType, ByRef DType() As Short, ByVal cd As Long)
		Dim pnt() As Pntbl
		Dim pp(,) As Integer
		Dim w_d, w_px, w_py As Double
		Dim x1, x2, y1, y2, a1, b1, a2, b2 As Integer
		Dim cx, cy As Integer
		
		ReDim pnt(5)
		ReDim pp(4, 3)
		
		cd = 0
		If dt(j) = 0 Then '補正情報なし
			If dt(i) = 0 Then '補正情報なし
				' Plain round features: gap equals distance minus both radii, e.g. w 10, R 2 and
				' 1.5 gives 6.5; for i = 0 the two radii swap places.
				w0 = w - R(i) - R(j)
				If i = 0 Then '2コ目を指示
					w_d = R(0)
					R(0) = R(1)
					R(1) = w_d
				End If
			ElseIf dt(i) = 1 Then ' ラインの場合
				COM_LINECV(L1, R(i), R(i))
				' Coordinates become fixed-point integers at 1e-5 units; a magnitude above about
				' 21474 overflows the Integer.
				x1 = L1.x1 * 100000 : y1 = L1.y1 * 100000
				x2 = L1.x2 * 100000 : y2 = L1.y2 * 100000
				PSCwdlin(x1, y1, x2, y2, R(i) * 2 * 100000, 0, 0, pp)
				' Columns 1 and 3 of pp are tried as segments (rows 0 to 3 are x1,y1,x2,y2), then
				' the two segments joining their ends crosswise. The first that LN crosses becomes
				' feature i's edge.
				If PSCcrsll(LN.x1 * 100000, LN.y1 * 100000, LN.x2 * 100000, LN.y2 * 100000, 1, pp(0, 1), pp(1, 1), pp(2, 1), pp(3, 1), 1, cx, cy) = 1 Then
					DType(i) = 1
					' 情報を格納する
					LAData(i).TYP = 0
					LAData(i).R(0) = pp(0, 1) / 100000
					LAData(i).R(1) = pp(1, 1) / 100000
					LAData(i).R(2) = pp(2, 1) / 100000
					LAData(i).R(3) = pp(3, 1) / 100000
					R(i) = 0
					R(i + 2) = 0
				ElseIf PSCcrsll(LN.x1 * 100000, LN.y1 * 100000, LN.x2 * 100000, LN.y2 * 100000, 1, pp(0, 3), pp(1, 3), pp(2, 3), pp(3, 3), 1, cx, cy) = 1 Then
					DType(i) = 1
					' 情報を格納する
					LAData(i).TYP = 0
					LAData(i).R(0) = pp(0, 3) / 100000
					LAData(i).R(1) = pp(1, 3) / 100000
					LAData(i).R(2) = pp(2, 3) / 100000
					LAData(i).R(3) = pp(3, 3) / 100000
					R(i) = 0
					R(i + 2) = 0
				ElseIf PSCcrsll(LN.x1 * 100000, LN.y1 * 100000, LN.x2 * 100000, LN.y2 * 100000, 1, pp(2, 1), pp(3, 1), pp(0, 3), pp(1, 3), 1, cx, cy) = 1 Then
					DType(i) = 1
					' 情報を格納する
					LAData(i).TYP = 0
					LAData(i).R(0) = pp(2, 1) / 100000
					LAData(i).R(1) = pp(3, 1) / 100000
					LAData(i).R(2) = pp(0, 3) / 100000
					LAData(i).R(3) = pp(1, 3) / 100000
					R(i) = 0
					R(i + 2) = 0
				ElseIf PSCcrsll(LN.x1 * 100000, LN.y1 * 100000, LN.x2 * 100000, LN.y2 * 100000, 1, pp(2, 3), pp(3, 3), pp(0, 1), pp(1, 1), 1, cx, cy) = 1 Then
					DType(i) = 1
					' 情報を格納する
					LAData(i).TYP = 0
					LAData(i).R(0) = pp(2, 3) / 100000
					LAData(i).R(1) = pp(3, 3) / 100000
					LAData(i).R(2) = pp(0, 1) / 100000
					LAData(i).R(3) = pp(1, 1) / 100000
					R(i) = 0
					R(i + 2) = 0
				End If
				' Feature i's type flag is cleared through ByRef dt whether or not a crossing was
				' found, and w0 is left unchanged here.
				cd = -1
				dt(i) = 0
			Else
				w0 = 0
			End If
		Else
			If dg(j) <> 2 Then ' 矩形でない
				w_d = PSCangle(LN.x1, LN.y1, LN.x2, LN.y2)
				' Angles within 1e-4 rad of 0 or π count as horizontal, so the x extents R(i) and
				' R(j) apply.
				If Abs(w_d) < 0.0001 Or Abs(w_d - PI) < 0.0001 Then ' 水平線上にある
					w0 = w - R(i) - R(j)
					If i = 0 Then '2コ目を指示
						w_d = R(0)
						R(0) = R(1)
						R(1) = w_d
					End If
				ElseIf Abs(w_d - PI / 2) < 0.0001 Or Abs(w_d - PI * 1.5) < 0.0001 Then ' 垂直線上にある
					' On a vertical line feature j uses its y extent R(j+2); R(0) receives it, and
					' for i = 0 the old R(0) moves to R(1).
					w0 = w - R(i) - R(j + 2)
					If i = 0 Then '2コ目を指示
						w_d = R(0)
						R(0) = R(3)
						R(1) = w_d
					Else
						R(0) = R(2)
					End If
				ElseIf dt(j) = 1 Then ' ラインの場合
					x1 = LN.x1 * 100000 : y1 = LN.y1 * 100000
					x2 = LN.x2 * 100000 : y2 = LN.y2 * 100000
					' Feature j is treated as a box of half-sizes a1, b1 around LN's start. Only
					' the two half-sides facing the line's quadrant are tested; cd names the side
					' crossed: 1 top, 2 left, 3 bottom, 4 right.
					a1 = R(j) * 100000 : b1 = R(j + 2) * 100000
					If w_d >= 0 And w_d < PI / 2 Then ' 1 '1:点４ 2:点１
						If PSCcrsll(x1, y1, x2, y2, 1, x1 + a1, y1, x1 + a1, y1 + b1, 1, cx, cy) = 1 Then
							cd = 4
						ElseIf PSCcrsll(x1, y1, x2, y2, 1, x1 + a1, y1 + b1, x1, y1 + b1, 1, cx, cy) = 1 Then
							cd = 1
						End If
					ElseIf w_d >= PI / 2 And w_d < PI Then ' 2 '1:点１ 2:点２
						If PSCcrsll(x1, y1, x2, y2, 1, x1, y1 + b1, x1 - a1, y1 + b1, 1, cx, cy) = 1 Then
							cd = 1
						ElseIf PSCcrsll(x1, y1, x2, y2, 1, x1 - a1, y1 + b1, x1 - a1, y1, 1, cx, cy) = 1 Then
							cd = 2
						End If
					ElseIf w_d >= PI And w_d < PI * 1.5 Then ' 3 '1:点２ 2:点３
						If PSCcrsll(x1, y1, x2, y2, 1, x1 - a1, y1, x1 - a1, y1 - b1, 1, cx, cy) = 1 Then
							cd = 2
						ElseIf PSCcrsll(x1, y1, x2, y2, 1, x1 - a1, y1 - b1, x1, y1 - b1, 1, cx, cy) = 1 Then
							cd = 3
						End If
					Else ' 4 '1:点３ 2:点４
						If PSCcrsll(x1, y1, x2, y2, 1, x1, y1 - b1, x1 + a1, y1 - b1, 1, cx, cy) = 1 Then
							cd = 3
						ElseIf PSCcrsll(x1, y1, x2, y2, 1, x1 + a1, y1 - b1, x1 + a1, y1, 1, cx, cy) = 1 Then
							cd = 4
						End If
					End If
					If cd > 0 Then
						DType(j) = 1
						' 情報を格納する
						LAData(j).TYP = 0
						' The whole side that was crossed is stored, not only the tested half,
						' e.g. cd 4 keeps x1+a1 from y1-b1 to y1+b1.
						Select Case cd
							Case 1
								LAData(j).R(0) = (x1 - a1) / 100000
								LAData(j).R(1) = (y1 + b1) / 100000
								LAData(j).R(2) = (x1 + a1) / 100000
								LAData(j).R(3) = (y1 + b1) / 100000
							Case 2
								LAData(j).R(0) = (x1 - a1) / 100000
								LAData(j).R(1) = (y1 + b1) / 100000
								LAData(j).R(2) = (x1 - a1) / 100000
								LAData(j).R(3) = (y1 - b1) / 100000
							Case 3
								LAData(j).R(0) = (x1 - a1) / 100000
								LAData(j).R(1) = (y1 - b1) / 100000
								LAData(j).R(2) = (x1 + a1) / 100000
								LAData(j).R(3) = (y1 - b1) / 100000
							Case Else
								LAData(j).R(0) = (x1 + a1) / 100000
								LAData(j).R(1) = (y1 - b1) / 100000
								LAData(j).R(2) = (x1 + a1) / 100000
								LAData(j).R(3) = (y1 + b1) / 100000
						End Select
						R(j) = 0
						R(j + 2) = 0
					End If
				End If
			ElseIf dt(j) = 1 Then ' 矩形スルー穴
				cd = 0
				x1 = LN.x1 * 100000 : y1 = LN.y1 * 100000
				x2 = LN.x2 * 100000 : y2 = LN.y2 * 100000
				' Corners 1 to 4 are (+,+), (-,+), (-,-), (+,-) half-sizes of dx, dy, rotated by
				' an(j) about LN's start.
				pnt(1).X = LN.x1 + dx(j) / 2 : pnt(1).Y = LN.y1 + dy(j) / 2
				' 回転
				RotateAbsPoint(LN.x1, LN.y1, pnt(1).X, pnt(1).Y, Cos(an(j)), Sin(an(j)))
				pnt(2).X = LN.x1 - dx(j) / 2 : pnt(2).Y = LN.y1 + dy(j) / 2
				RotateAbsPoint(LN.x1, LN.y1, pnt(2).X, pnt(2).Y, Cos(an(j)), Sin(an(j)))
				pnt(3).X = LN.x1 - dx(j) / 2 : pnt(3).Y = LN.y1 - dy(j) / 2
				RotateAbsPoint(LN.x1, LN.y1, pnt(3).X, pnt(3).Y, Cos(an(j)), Sin(an(j)))
				pnt(4).X = LN.x1 + dx(j) / 2 : pnt(4).Y = LN.y1 - dy(j) / 2
				RotateAbsPoint(LN.x1, LN.y1, pnt(4).X, pnt(4).Y, Cos(an(j)), Sin(an(j)))
				a1 = pnt(1).X * 100000 : b1 = pnt(1).Y * 100000
				a2 = pnt(2).X * 100000 : b2 = pnt(2).Y * 100000
				' Edges 1-2, 2-3, 3-4, 4-1 are tried in turn; the first crossing's point cx, cy is
				' kept.
				If PSCcrsll(x1, y1, x2, y2, 1, a1, b1, a2, b2, 1, cx, cy) = 1 Then
					cd = 1
				Else
					a1 = pnt(2).X * 100000 : b1 = pnt(2).Y * 100000
					a2 = pnt(3).X * 100000 : b2 = pnt(3).Y * 100000
					If PSCcrsll(x1, y1, x2, y2, 1, a1, b1, a2, b2, 1, cx, cy) = 1 Then
						cd = 1
					Else
						a1 = pnt(3).X * 100000 : b1 = pnt(3).Y * 100000
						a2 = pnt(4).X * 100000 : b2 = pnt(4).Y * 100000
						If PSCcrsll(x1, y1, x2, y2, 1, a1, b1, a2, b2, 1, cx, cy) = 1 Then
							cd = 1
						Else
							a1 = pnt(4).X * 100000 : b1 = pnt(4).Y * 100000
							a2 = pnt(1).X * 100000 : b2 = pnt(1).Y * 100000
							If PSCcrsll(x1, y1, x2, y2, 1, a1, b1, a2, b2, 1, cx, cy) = 1 Then cd = 1
						End If
					End If
				End If
				If cd > 0 Then
					w_px = cx / 100000 : w_py = cy / 100000
					' w_d is the distance from the rectangle centre to its edge along LN, e.g. dx
					' 4, an 0, line to the right gives 2; with w 10 and R(i) 1, w0 is 7.
					w_d = Sqrt((LN.x1 - w_px) * (LN.x1 - w_px) + (LN.y1 - w_py) * _
					(LN.y1 - w_py))
					w0 = w - R(i) - w_d
					If i = 0 Then '2コ目を指示
						R(1) = R(0)
						R(0) = w_d
					Else
						R(0) = w_d
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Builds LN from L1's start toward the midpoint of both ends, then moves L1's and L2's starts
	''' to either side of it.
	''' </summary>
	Private Sub TPRSet(ByRef L1 As VecTblN, ByRef L2 As VecTblN, ByRef LN As VecTblN, ByRef w1 As Double)
		LN.x1 = L1.x1 : LN.y1 = L1.y1
		LN.x2 = (L1.x2 + L2.x2) / 2 : LN.y2 = (L1.y2 + L2.y2) / 2
		PSCmvline(LN.x1, LN.y1, LN.x2, LN.y2, w1, 1)
		Dim w_x As Double = LN.x1 : Dim w_y As Double = LN.y1
		' The second shift goes twice as far in the opposite direction from the already shifted
		' line, so the two captured starts sit w1 apart on each side of the original start.
		PSCmvline(LN.x1, LN.y1, LN.x2, LN.y2, w1 * 2, -1)
		L2.x1 = LN.x1 : L2.y1 = LN.y1
		L1.x1 = w_x : L1.y1 = w_y
	End Sub
End Class
