' Lets the user enter and preview shape parameters and lists the DC_TBL entries. LB_SET relabels
' up to five parameter boxes for the current K_TYP and sets IN_MAX. P1_DRAW reads those boxes back
' and previews the shape in P1. TBL_SET splits DC_TBL into tbl and FILE_LYOUT.TBL_EX, then shows
' each tbl entry through TBL_DISP. ControlInit must run first, because the other routines reach
' the labels and text boxes only through the LB and KYIN arrays. IN_MAX, DISP_MAX, TBL_MAX and the
' SV_LB2/SV_LB4 edit markers are form-level state shared between these calls.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Friend Class AP_TBL
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents DC_CAN As System.Windows.Forms.Button
	Public WithEvents _Cmd_ASCII_1 As System.Windows.Forms.Button
	Public WithEvents _Cmd_ASCII_0 As System.Windows.Forms.Button
	Public WithEvents CmdHYO As System.Windows.Forms.Button
	Public WithEvents _KYIN_4 As System.Windows.Forms.TextBox
	Public WithEvents _Htyp_8 As System.Windows.Forms.PictureBox
	Public WithEvents _typ_8 As System.Windows.Forms.PictureBox
	Public WithEvents _LB_5 As System.Windows.Forms.Label
	Public WithEvents _LB_4 As System.Windows.Forms.Label
	Public WithEvents _KYIN_5 As System.Windows.Forms.TextBox
#End Region

	'パラメータの入力数
	
	
	Private Sub ControlInit()
		
		' Parameter rows are numbered 1 to 5, so LB(0) stays empty, while KYIN(0) is the inner
		' diameter box that P1_DRAW reads.
		LB(0) = Nothing
		LB(1) = _LB_1
		LB(2) = _LB_2
		LB(3) = _LB_3
		LB(4) = _LB_4
		LB(5) = _LB_5

		KYIN(0) = _KYIN_0
		KYIN(1) = _KYIN_1
		KYIN(2) = _KYIN_2
		KYIN(3) = _KYIN_3
		KYIN(4) = _KYIN_4
		KYIN(5) = _KYIN_5

	End Sub
	
	'パラメータネームラベルとキーインの設定
	Sub LB_SET()
		Dim i As Integer
		
		'パラメータネームラベルとキーインをひとまずはずす。
		For i = 1 To 5
			' Clearing all five rows first keeps labels left over from a previous type from
			' showing through.
			LB (i).Visible = False
			KYIN (i).Visible = False
			LB (i).Text = ""
		Next i
		
		' IN_MAX becomes the number of active rows. Type 7 has none, and a K_TYP outside 0 to 8
		' leaves IN_MAX as it was.
		Select Case K_TYP
			Case 0
				LB (1).Text = ResourcesGetString(5299)
				LB (2).Text = ResourcesGetString(8875)
				LB (3).Text = ResourcesGetString(8876)
				
				IN_MAX = 3
			Case 1
				LB (1).Text = ResourcesGetString(5034)
				LB (2).Text = ResourcesGetString(5651)
				LB (3).Text = ResourcesGetString(8875)
				LB (4).Text = ResourcesGetString(8876)
				
				IN_MAX = 4
			Case 2
				LB (1).Text = ResourcesGetString(6020)
				LB (2).Text = ResourcesGetString(4665)
				LB (3).Text = ResourcesGetString(1854)
				
				IN_MAX = 3
			Case 3
				LB (1).Text = ResourcesGetString(5034)
				LB (2).Text = ResourcesGetString(5651)
				LB (3).Text = ResourcesGetString(8875)
				LB (4).Text = ResourcesGetString(8876)
				
				IN_MAX = 4
			Case 4
				LB (1).Text = ResourcesGetString(5034)
				LB (2).Text = ResourcesGetString(5651)
				LB (3).Text = ResourcesGetString(8875)
				LB (4).Text = ResourcesGetString(8876)
				
				IN_MAX = 4
			Case 5
				LB (1).Text = ResourcesGetString(4338)
				LB (2).Text = ResourcesGetString(4665)
				LB (3).Text = ResourcesGetString(1854)
				
				IN_MAX = 3
			Case 6
				LB (1).Text = ResourcesGetString(4338)
				LB (2).Text = ResourcesGetString(4665)
				LB (3).Text = ResourcesGetString(1854)
				
				IN_MAX = 3
			Case 7
				IN_MAX = 0
			Case 8
				LB (1).Text = ResourcesGetString(4338)
				LB (2).Text = ResourcesGetString(8877)
				LB (3).Text = ResourcesGetString(5827)
				LB (4).Text = ResourcesGetString(8875)
				LB (5).Text = ResourcesGetString(8876)
				
				IN_MAX = 5
		End Select
		
		'パラメータネームラベルとキーインを表示する。
		For i = 1 To 5
			If i <= IN_MAX Then
				LB (i).Visible = True
				KYIN (i).Visible = True
			End If
			' Every box is reset to blanks, so all entries have to be typed again after the type
			' changes.
			KYIN (i).Text = "     " 
			If i <= IN_MAX Then
				KYIN (i).Enabled = True 
				KYIN (i).ReadOnly = False
			Else
				KYIN (i).Enabled = False 
				KYIN (i).ReadOnly = True
				LB (i).Text = " "
			End If
		Next i
	End Sub
	
	
	Private Sub P1_DRAW(Optional ByVal g As Graphics = Nothing)
		Dim i As Integer
		Dim ap() As DCAPT
		Dim dia As Short
		Dim p1_size As Double
		Dim p1_xymax As Double
		Dim Xsa, Ysa, W, p1_Scale As Single
		
		Dim nrpt As Short
		
		Dim RPD(5) As Single
		
		ReDim ap(1)
		
		For i = 1 To IN_MAX
			' Val turns blank or non-numeric text into 0, so an empty box draws as a zero
			' dimension.
			RPD(i) = Val(KYIN(i).Text)
		Next 
		
		'2007.4.11　内円サイズ・内径
		nrpt = K_TYP
		dia = Val(KYIN(0).Text)
		
		K_TYP_Cnv(nrpt, 0)
		
		Select Case nrpt
			Case 0, 5, 6, 8 '真四角、四辺、T-8240BC　用
				p1_xymax = RPD(1)
				p1_size = RPD(1)
				
			Case 1, 2, 3, 4
				p1_xymax = RPD(1)
				p1_size = RPD(2)
			Case Else
				'丸用
				p1_xymax = RPD(1)
				
				' The round case takes its size from the DC_TBL entry whose code equals the
				' diameter box. If no entry matches, p1_size stays 0.
				For i = 1 To DC_TBL(0).cd
					If DC_TBL(i).cd = dia Then
						COM_GETCASIZE(DC_TBL(i).R0, p1_xymax, p1_size)
						Exit For
					End If
				Next 
		End Select
		
		If p1_size > p1_xymax Then p1_xymax = p1_size
		' Nothing is drawn when the larger of the two extents is zero or negative.
		If p1_xymax <= 0 Then
			P1.Visible = False
			Exit Sub
		End If

		'1.006 OFFSETの幅を含めた値でコントロールの描画範囲を求める。

		p1_xymax = p1_xymax / 2
		' Halving then widening by 1.5 leaves margin around the shape. For example, RPD(1)=10
		' gives a view from -7.5 to 7.5 and W=15, and a 150-pixel-wide P1 then gives p1_DOT_SIZE
		' 0.1 and P1_Scale 10.
		p1_xymax = p1_xymax * 1.5

		Xsa = -p1_xymax
		Ysa = p1_xymax
		W = Ysa - Xsa
		'倍率
		P1Graphics.Scale(-p1_xymax, -p1_xymax, p1_xymax, p1_xymax, Vb6ScaleMode.vbUser)
		
		p1_DOT_SIZE = W / P1Graphics.Width
		
		P1_Scale = P1Graphics.Width / W
		
		P1.Visible = True
		P1Graphics.Cls()
		Call SELECT_BRCH()
		P1Graphics.DrawWidth = 1
		P1Graphics.ForeColor = Vb6Color.vbRed
		P1Graphics.FillColor = Vb6Color.vbRed
		P1Graphics.FillStyle = Vb6FillStyle.vbFSSolid
		ReDim ap(1)
		' ap(0).cd holds the entry count, so ap(1) is the only shape drawn. If no code matches
		' dia, ap(1) stays the default from ReDim apart from the fields set below.
		ap(0).cd = 1
		For i = 1 To DC_TBL(0).cd
			If DC_TBL(i).cd = dia Then
				ap(1) = DC_TBL(i)
				Exit For
			End If
		Next 
		' This call is made on nrpt as the first call left it, and the result selects which R
		' fields are filled.
		K_TYP_Cnv(nrpt, 1)
		ap(1).typ = nrpt
		Select Case nrpt
			Case 0, 16, 32
				ap(1).R0 = RPD(1)
				' Only the nonzero codes 16 and 32 set R3, and only 32 sets R4 from a third value.
				If nrpt > 0 Then
					ap(1).R3 = RPD(2)
					If nrpt = 32 Then
						ap(1).R4 = RPD(3)
					Else
						ap(1).R4 = 0
					End If
				End If
			Case 1, 3, 4, 17, 19, 20, 33, 35, 36
				ap(1).R0 = RPD(1)
				ap(1).R1 = RPD(2)
				If nrpt > 16 Then
					ap(1).R3 = RPD(3)
					If nrpt > 32 Then
						ap(1).R4 = RPD(4)
					Else
						ap(1).R4 = 0
					End If
				End If
			Case 2, 5, 6
				ap(1).R0 = RPD(1)
				ap(1).R1 = RPD(2)
				ap(1).R2 = RPD(3)
			Case 8, 24, 40
				' These codes copy all five rows straight into R(0) to R(4).
				For i = 0 To 4
					ap(1).R(i) = RPD(i + 1)
				Next 
		End Select
		
		' A Graphics passed in belongs to the caller and is not disposed here; one made from P1 is
		' disposed after drawing.
		If g Is Nothing Then
			g = P1.CreateGraphics()
			Call DISP_AP(g, p1_DOT_SIZE, P1_Scale, p1_xymax, ap, dia, 255)
			g.Dispose()
		Else
			Call DISP_AP(g, p1_DOT_SIZE, P1_Scale, p1_xymax, ap, dia, 255)
		End If
	End Sub
	
	
	'----- 2007.4.16 -----
	'  テキストボックスに入力された値をラベルに転送する
	'  Function Set_Text() as Boolean
	'    Set_Text = True ... NG
	'    Set_Text = False ... OK
	'----- 2007.4.16 -----
	Private Function Set_Text() As Boolean
		Dim No As Integer
		
		' A value of -1 means no inline edit is open. The inner circle size is saved before the
		' diameter check, so it stays saved even if that check fails.
		If SV_LB2 <> -1 Then
			' 内円サイズ
			Lb2(SV_LB2).Text = Trim(Txt3.Text)
			Txt3.Visible = False
			SV_LB2 = -1
		End If
		
		' 内径
		If SV_LB4 <> -1 Then
			No = Val(Txt2.Text)
			' When the value is outside 1 to 20, Txt2 stays visible and SV_LB4 stays set, so the
			' user can correct it and commit again.
			If No < 1 Or No > 20 Then
				MsgBox(ResourcesGetString(7850), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Set_Text = True
				Txt2.Focus()
				Exit Function
			End If
			If SV_LB4 <> -1 Then LB4(SV_LB4).Text = Trim(Txt2.Text)
			Txt2.Visible = False
			SV_LB4 = -1
		End If
		Set_Text = False
	End Function
	
	
	'工程表示
	Sub TBL_DISP(ByRef D As Short, ByRef j As Short, ByRef m As Short)
		Dim keijo_No As Short
		Dim D_No As Short
		
		D_No = D
		' When m is 1, the entry goes on the next free row (DISP_MAX) and D is ignored. Past row
		' 8, nothing is drawn and the scroll bar appears instead.
		If m = 1 Then
			DISP_MAX = DISP_MAX + 1
			If DISP_MAX > 8 Then
				DISP_MAX = 8
				VS1.Visible = True
				VS1.Maximum = j - 9 + VS1.LargeChange - 1
				Exit Sub
			End If
			D_No = DISP_MAX
		End If
		' Only rows 0 to 8 exist, so any other index is ignored.
		If D_No > 8 Or D_No < 0 Then Exit Sub
		
		D_COD(D_No).Text = "D" & tbl(j).cd
		SIZ(D_No).Text = " " & GetAptString(tbl(j))
		SIZ(D_No).Visible = True
		
		keijo_No = tbl(j).typ
		
		'1.008 2008.8.19
		K_TYP_Cnv(keijo_No, 0)
		
		' Converted type codes are folded onto picture indices. For example, type 4 with R(0)=5
		' and R(1)=3 becomes 10, and codes 16 and 32 both become 11.
		Select Case keijo_No
			Case 3, 4
				If tbl(j).R(0) > tbl(j).R(1) Then keijo_No = keijo_No + 6
			Case 15
				keijo_No = 7
			Case 16, 32
				keijo_No = 11
			Case 17, 33
				keijo_No = 12
			Case 19, 35
				If tbl(j).R(0) > tbl(j).R(1) Then keijo_No = 15
			Case 20, 36
				If tbl(j).R(0) > tbl(j).R(1) Then keijo_No = 16
			Case 24, 40
				keijo_No = 17
		End Select
		
		keijo(D_No).Width = typ(keijo_No).Width
		
		keijo(D_No).Image = typ(keijo_No).Image
		keijo(D_No).Visible = True
	End Sub
	
	Sub TBL_SET()
		Dim j, J1 As Short
		
		DoReDim(FILE_LYOUT.TBL_EX, 0, False)
		TBL_MAX = 0
		
		Dim EXTBL As Short
		Dim bktbl As New List(Of DCAPT)
		Dim ltbl As New List(Of DCAPT)
		EXTBL = 0
		bktbl.Add(DC_TBL(0).Clone())
		ltbl.Add(DC_TBL(0).Clone())
		For J1 = 1 To DC_TBL(0).cd
			' Codes below 10000 go to tbl, and the rest go to TBL_EX. Both arrays start with a
			' clone of the DC_TBL(0) header.
			If DC_TBL(J1).cd < 10000 Then
				TBL_MAX = TBL_MAX + 1
				bktbl.Add(DC_TBL(J1).Clone())
				'2007.5.30　別ウィンドウ表示
				If bktbl.Last().cd = D_code And J1 < 9 Then
					Me.D_COD(J1 - 1).Checked = True
					Me.BK_CD_IND = J1 - 1
				End If
			Else
				EXTBL = EXTBL + 1
				ltbl.Add(DC_TBL(J1).Clone())
			End If
		Next J1
		tbl = bktbl.ToArray()
		FILE_LYOUT.TBL_EX = ltbl.ToArray()
		' The TBL_EX header count is overwritten with the number of extended entries, while tbl(0)
		' keeps the original DC_TBL header.
		FILE_LYOUT.TBL_EX(0).cd = EXTBL 
		
		For j = 1 To TBL_MAX
			TBL_DISP((j - 1), j, 1)
		Next 
		If TBL_MAX > 9 Then
			VS1.Maximum = TBL_MAX - 9 + VS1.LargeChange - 1
			' This scrolls to the end. For example, with TBL_MAX=12 and LargeChange 1, Maximum and
			' Value are both 3.
			VS1.Value = VS1.Maximum - VS1.LargeChange + 1
		Else
			VS1.Maximum = 0 + VS1.LargeChange - 1
			VS1.Visible = False
		End If
	End Sub
	
End Class
