' Reads the fields of a Gerber-style plot block one at a time and turns G, X, Y, I, J, D and M
' fields into form state. KIRIDASI takes characters B1 to B2 of the block and strips any decimal
' point, updating the scale factors as it does. It then acts on the field type in KSW, sending G
' codes to KIRIDASI_G00, which switches units, interpolation, absolute or incremental mode and the
' G36/G37 region. Pending lines counted by BB are flushed, and their polarity recorded, both when
' a region opens and when a new aperture is selected. The fields below carry state from call to
' call, so blocks must be fed in file order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary.FilePackage
Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	
	
	Private OfX As Single 'G37 G37用    ''''すでにあり
	Private OfY As Single '            ''''すでにあり
	Private G36 As Byte '            ''''すでにあり
	Private ABS_SW As Short '            ''''すでにあり
	Private EOB As String '            ''''すでにあり
	Private KSW As Integer '単位切り出し用        ''''すでにあり
	Private DSW As Integer 'D code 切り出し用      ''''すでにあり
	Private MSW As Integer 'M code 切り出し用      ''''すでにあり
	Private DCH As Integer 'G37/G36モード切り替え    ''''すでにあり
	Private GSW As Integer 'G code 切り出し用      ''''すでにあり
	Private BC_GSW As Integer
	Private LPDC As Byte 'DCODE 削除          ''''すでにあり
	''' <summary>
	''' KETA turns a raw integer into output units, and KETA1 and KETA2 also apply BaiXY(0) and
	''' BaiXY(1). G70 and G71 set them from Form99(1), and any field containing a decimal point
	''' overwrites them.
	''' </summary>
	Private KETA As Single '単位　倍率　mm:25.4 / inch 1 ''''すでにあり
	Private KETA1 As Single '単位　倍率　mm:25.4 / inch 1 ''''すでにあり
	Private KETA2 As Single '単位　倍率　mm:25.4 / inch 1 ''''すでにあり
	Private ii As Single
	Private jj As Single
	Private skip As Boolean
	Private TmpCode As Short
	Private exflg As Integer
	Private LBX As Long
	Private LBY As Long
	''' <summary>
	''' LX and LY hold the coordinate in raw file units, next to X and Y in scaled units. LBX and
	''' LBY are the previous raw values, used in incremental mode.
	''' </summary>
	Private LX As Long '            ''''すでにあり
	Private LY As Long '            ''''すでにあり
	Private RinLen As Integer
	Private StRinW As Single
	Private StRinDC As Integer
	Private RinMax As Long
	''' <summary>
	''' MRsw 2 mirrors X and MRsw 1 mirrors Y about MXY.
	''' </summary>
	Private MRsw As Integer 'OFFX<>0
	Private MXY As Integer
	
	
	
	
	
	Private Function KIRIDASI_G00(ByVal cd As Integer) As Boolean
		
		Dim ii As Integer
		
		Select Case cd
			Case 0
			' This case also catches negative codes. G04 saves the current GSW in BC_GSW before
			' replacing it.
			Case Is <= 4
				If cd = 4 Then BC_GSW = GSW
				GSW = cd
			Case 36
				
				skip = False
				
				If LPDC = 1 Then DSW = 1 'True
				' Lines collected before the region are flushed first. A polarity entry is added
				' only when PD_Tbl(0,0) is 0 or PdW differs from PD_Tbl(1, PD_Tbl(0,0)).
				If BB <> 0 Then
					Call MAXMIN(3, BX1, BY1, BX2, BY2) '座標抽出
					Call TFDT_MLINE_set(0, 1)
					
					PdW = TpGet(EP_Save)
					
					ii = 0
					If PD_Tbl(0, 0) = 0 Then
						ii = 1
					ElseIf PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then 
						ii = 1
					End If
					
					If ii = 1 Then
						' PdKind works as two flags: bit 0 is set for LPDC = 1, otherwise bit 1 is
						' set while PdKind is still 0 or 1.
						If LPDC = 1 Then
							If PdKind Mod 2 = 0 Then PdKind = PdKind + 1
						Else
							If PdKind \ 2 = 0 Then PdKind = PdKind + 2
						End If
						
						PD_Tbl.Add(LPDC, PdW, MenFlg)
					End If
				End If
				RinLen = 0
				RinMax = 100
				Call ReDimRinTbl1(False, RinMax, 6)
				G36 = 1
				GSW = 1
				BB = 0
				
				If LPDC = 2 And LP_SW.Checked = True Then
					skip = True
				End If
				
				If LPDC = 1 Then
					StRinDC = 0
					StRinW = 0
				End If
				
			Case 37
				' With nothing collected, no close is needed. Returning False while DCH = 1 makes
				' KIRIDASI clear DCH and retry, and the retry then clears G36 and returns True.
				If BB = 0 And RinLen = 0 And LPDC <> 2 Then
					If DCH = 1 Then
						KIRIDASI_G00 = False
					Else
						G36 = 0
						KIRIDASI_G00 = True
					End If
					Exit Function
				End If
				
				' While skip is set, G37 is accepted without closing the region.
				If skip = True Then
					KIRIDASI_G00 = True
					Exit Function
				End If
				
				KIRIDASI_G00 = KIRIDASI_G37()
				Exit Function
				
			Case 70
				PP(1) = 1
				' Example: Form99(1) = 4 and BaiXY(0) = 1 give KETA1 = 0.0001 × 25.4 = 0.00254 per
				' unit.
				KETA1 = 1 / 10 ^ Form99(1) * (BaiXY(0) * 25.4)
				KETA2 = 1 / 10 ^ Form99(1) * (BaiXY(1) * 25.4)
				KETA = 1 / 10 ^ Form99(1) * 25.4
			Case 71
				PP(1) = 0
				KETA1 = 1 / 10 ^ Form99(1) * BaiXY(0)
				KETA2 = 1 / 10 ^ Form99(1) * BaiXY(1)
				KETA = 1 / 10 ^ Form99(1)
			Case 74
				PP(5) = 1
			Case 75
				PP(5) = 0
			Case 90
				ABS_SW = 0
			Case 91
				ABS_SW = 1
		End Select
		' Any code of 70 or more, including ones with no case, leaves GSW at 1.
		If cd >= 70 Then GSW = 1
		KIRIDASI_G00 = True
	End Function
	
	Private Function KIRIDASI(ByRef X As Double, ByRef Y As Double, ByVal B1 As Integer, ByVal B2 As Integer, ByVal DD1 As String) As Boolean
		Dim CD As Integer
		Dim rr As Single
		Dim RR1 As Single
        Dim rx As Single
		Dim ry As Single
		Dim ry2 As Single
		Dim ST As String
		Dim VK As Integer
		
		Dim J, cnt As Integer
		Dim ik As Integer
		
		On Error GoTo ERR_KIRIDASI
		
		' For an empty field (B2 < B1), X or Y becomes 0 when ABS_SW is nonzero; otherwise the
		' previous position is kept.
		If B2 < B1 Then
			If KSW = 2 Then
				If ABS_SW Then
					X = 0
					LX = 0
				Else
					X = BX
					LX = LBX
				End If
			End If
			If KSW = 3 Then
				If ABS_SW Then
					Y = 0
					LY = 0
				Else
					Y = BY
					LY = LBY
				End If
			End If
			KIRIDASI = True
			Exit Function
		End If
		
		' A D02 block while a region is open and DCH is clear closes the region through the G37
		' path. DCH stays 1 until a block without D02, or one with G37.
		If DD1.Contains("D02") Then
			If (G36 > 0 And DCH = 0) Then
				DCH = 1
				If KIRIDASI_G00(37) = True Then
					KIRIDASI = True
				End If
			End If
		Else
			If DCH = 1 Then DCH = 0
		End If
		
		If DD1.Contains("G37") Then
			DCH = 0
		End If
		
LP_A: 
		ST = Mid(DD1, B1, B2 - B1 + 1)
		
		' Example: "1.25" gives VK = 2, ST = "125", CD = 125 and KETA = 0.01, so the value is 1.25
		' (×25.4 when PP(1) = 1). The new factors stay in force for later fields.
		If ST.IndexOf(".") >= 0 Then
			VK = ST.Length - ST.IndexOf(".") - 1
			KETA1 = 1 / 10 ^ VK * IIf(PP(1) = 1, BaiXY(0) * 25.4, BaiXY(0))
			KETA2 = 1 / 10 ^ VK * IIf(PP(1) = 1, BaiXY(1) * 25.4, BaiXY(1))
			KETA = 1 / 10 ^ VK * IIf(PP(1) = 1, 25.4, 1)
			ST = ST.Remove(ST.IndexOf("."), 1)
		End If
		
		CD = Val(ST)
		
		Select Case KSW
			Case 1
				' False comes back only while DCH = 1, and DCH is cleared before reparsing, so
				' this loop runs at most twice.
				If KIRIDASI_G00(CD) = False Then
					DCH = 0
					GoTo LP_A
				End If
				
				KIRIDASI = True
				Exit Function
			Case 2
				If ABS_SW = 0 Then
					' With ABS_SW = 0 (set by G90), the offset is added to the scaled value, and
					' LX adds the offset converted back to raw units. Otherwise the value is added
					' to the previous BX and LBX.
					X = CD * KETA1 + OfX
					LX = CD + CLng(OfX / KETA)
				Else
					X = BX + CD * KETA1
					LX = LBX + CD
				End If
				
				If MRsw = 2 Then
					' Example: MXY = 50 and X = 30 give 70.
					X = MXY * 2 - X
				End If
			Case 3
				If ABS_SW = 0 Then
					Y = CD * KETA2 + OfY
					LY = CD + CLng(OfY / KETA)
				Else
					Y = BY + CD * KETA2
					LY = LBY + CD
				End If
				If MRsw = 1 Then
					Y = MXY * 2 - Y
				End If
			Case 4
				ii = CD * KETA1
				' The arc offset is negated under mirroring only while PP(5) = 0 (G75).
				If MRsw = 2 And PP(5) = 0 Then ii = -ii
				
			Case 5
				jj = CD * KETA2
				If MRsw = 1 And PP(5) = 0 Then jj = -jj
				
				
			Case 6
				' Codes below 10 are stored directly in DSW. Codes of 10 or more select an
				' aperture, first remapped through EX_DC or, for codes listed in AD_Err, replaced
				' by TmpCode.
				If CD >= 10 Then
					If EXT_GBR_SW.Checked = True Then
						For J = 1 To EX_CNT
							If CD = EX_DC(0, J) Then
								CD = EX_DC(1, J)
								Exit For
							End If
						Next 
					Else
						For J = 0 To AD_Err.Count - 1
							If AD_Err(J) = CD Then
								CD = TmpCode
								Exit For
							End If
						Next 
					End If
					
					' Selecting an aperture flushes pending lines and records polarity the same
					' way G36 does.
					If BB > 0 Then
						rr = 999999.0#
						ry = 999999.0#
						RR1 = -999999.0#
						ry2 = -999999.0#
						For J = 1 To BB - 1
							If rr > MLINE(J).x1 Then rr = MLINE(J).x1
							If RR1 < MLINE(J).x1 Then RR1 = MLINE(J).x1
							If ry > MLINE(J).y1 Then ry = MLINE(J).y1
							If ry2 < MLINE(J).y1 Then ry2 = MLINE(J).y1
						Next 
						
						Call MAXMIN(3, BX1, BY1, BX2, BY2) '座標抽出
						rx = 0
						ry = 0
						Call TFDT_MLINE_set(0, 1)
						BB = 0
						
						PdW = TpGet(EP_Save)
						
						ik = 0
						If PD_Tbl(0, 0) = 0 Then
							ik = 1
						ElseIf PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then 
							ik = 1
						End If
						
						If ik = 1 Then
							If LPDC = 1 Then
								If PdKind Mod 2 = 0 Then PdKind = PdKind + 1
							Else
								If PdKind \ 2 = 0 Then PdKind = PdKind + 2
							End If
							
							PD_Tbl.Add(LPDC, PdW, MenFlg)
						End If
					End If
					
					DSW = 2
					' Known codes jump to LP_B. When exflg = 0, an unknown code is appended to the
					' active board's apertures at index DC_TBL(0).cd, with R = CD / 1000 for a
					' four-character field (for example, 1016 gives 1.016). It is also listed once
					' in D_ERR.
					For J = 1 To DC_TBL_MAX()
						If DC_TBL(J).cd = CD Then
							GoTo LP_B
						End If
					Next J
					If exflg = 0 Then
						Call DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.Add(Nothing)
						cnt = DC_TBL(0).cd
						Call DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, PrimitiveDataCollection(Of Common.DCAPT_MODULE.DCAPT)).ReDimDatas(True, DC_TBL_MAX())
						Call DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).Setcd(cnt, CShort(CD))
						Call DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).Settyp(cnt, 0)
						If Len(Mid(DD1, B1, B2 - B1 + 1)) = 4 Then
							Call DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).SetR(cnt, 0, CD / 1000)
						End If
					End If
					
					If D_ERR.Contains(CD) = False Then
						D_ERR.Add(CD)
					End If
					
LP_B: 
					D_code = CShort(CD)
				Else
					DSW = CD
				End If
			Case 7
				' A block equal to box(2).Text plus EOB sets MSW. Any M code clears DSW and GSW.
				If DD1 = Trim(box(2).Text) & EOB Then MSW = 1
				DSW = 0
				GSW = 0
				
			Case 8
				
		End Select
		
		KIRIDASI = True
		
		Exit Function
' An error jumps here, and the function returns the last result assigned, or False if none was.
ERR_KIRIDASI: 
	End Function
	
	
	''' <summary>
	''' Mode 0 runs the click handler of button Index, mode 1 sets its visibility from Value, and
	''' other modes do nothing.
	''' </summary>
	Public Sub CMD_IN_Control(ByVal mode As Integer, ByVal Index As Integer, ByVal Value As Object)
		
		Select Case mode
			Case 0
				Call CMD_IN_Click(CMD_IN(Index), New EventArgs())
			Case 1
				CMD_IN(Index).Visible = Value
		End Select
		
	End Sub
	
End Class
