' Picks drawing records at the cursor or inside the box CX1,CY1–CX2,CY2 through the native
' CppPickPck call, narrows the hits to one or more candidates, and adds them to, or removes them
' from, the shared selection table RP_TBL through RP_TBL_SET. For menus 31 and 100 several hits
' are kept in R0_M/TYP0_M, and later calls with a negative ONE_SEL step through them, with
' ZHpont(0) holding the last index and ZHpont(1) the next one. After the table changes, the SELECT
' highlight block is redrawn, SEL_SP/SEL_EP are rebuilt as record ranges for every selected entry,
' and the last selected entry is described in PData(0). For menus 27, 48 and 31 the module-level
' highlight arrays (MLINE, mx, bid and related) are also filled from the records of the picked
' group.
Imports Common
Imports Common.ClsConnectFace
Imports Common.TFCTN
Imports System.Math
Imports System.Runtime.InteropServices

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Module DD_Module1

	'-------------------------------------------------------------------
	'	複数選択セット
	'-------------------------------------------------------------------
	'				引    数	O/I	TYPE	機    能
	'				ｾﾚｸﾄﾀｲﾌﾟ	 I	STRING	削除対象のタイプ
	'				CHKモード I	INTEGER	0 = 領域内で選択,1 = 個別選択
	'				I		 I	INTEGER	0 = 候補１一括での選択可,1 = 一括選択不能
	'				S1		 I	SINGLE	選択領域始点
	'				E1		 I	SINGLE	選択領域終点
	' RECORD		SD		 O TFDAT   削除されたデータ
	' ID			hitRID	 O 1-4		下請け、主部品、親部品 が選択された時の ID
	' INTEGER		GRPRID	 O 1		グループ１＝指示された時 ==>グループ化可
	'					GPCD	 O データーコード、グループが指示された時出力
	'-------------------------------------------------------------------
	Public Sub SELECT_BOX_DATA_SET(ByRef SEL_TYP As String, ByRef ONE_SEL As Short, Optional ByRef SEL_PRT As Short = 0)

		' Any runtime error jumps to ERR_RTN, which resumes at the following statement, so a
		' failing step is skipped rather than ending the routine.
		On Error GoTo ERR_RTN

		Dim NW As Integer
		Dim IP As Integer
		Dim P1 As Common.Structures_MODULE.VecTblN
		Dim P2 As Common.Structures_MODULE.VecTblN
		Dim P3 As Common.Structures_MODULE.VecTblN
		Dim I As Integer
		Dim PNT As Structures_MODULE.Pnt
		Dim R1 As Single
		Dim A As Single
		Dim KK As Single
		Dim CC As Single
		Dim CCC As Single
		Dim KR As Single
		Dim IT As Single
		Dim IK As Single
		Dim JS As Single
		Dim IY As Integer
		Dim JJ As Integer
		Dim AA As Double
		Dim a1 As Double
		Dim IDCD As Integer
		Dim D2 As Single
		Dim HIGH As Single
		Dim ICD As Integer
		Dim WIDTH As Single
		Dim TFDT_BAK As TFDATA_MODULE.TFDATA

		' A negative ONE_SEL in menus 31 or 100 means "show the next candidate" from the list kept
		' by an earlier call, so no new pick is made.
		If (MENU_code = 31 And ONE_SEL < 0) Or (MENU_code = 100 And ONE_SEL < 0) Then '最大
			' Wraps the cursor around: with 3 hits ZHpont(0)=2, so the calls take indices 1, 2,
			' then 3>2 resets to 0.
			If ZHpont(1) > ZHpont(0) Then ZHpont(1) = 0
			'最大最小
			KK = R0_M(ZHpont(1))
			IDCD = TYP0_M(ZHpont(1))


			CC = ZHpont(1)
			ZHpont(1) = ZHpont(1) + 1

			' NX_flg is set when menu 100 started the candidate list; the entry is then registered
			' directly and the toggle logic at SKIP1 is bypassed.
			If NX_flg > 0 Then
				RP_TBL_SET(KK, CC)
				GoTo SKIP4
			Else
				GoTo SKIP1
			End If
		Else


			'						配列番号	内容		พ
			'	PIC_P.s(0) = SEL_MODE_SW	    0		ONE_SEL=0のときのモード
			'	PIC_P.s(1) = ONE_SEL			1		0:領域指示 1:個別指示 -2:前回指示データ	
			'	PIC_P.s(2) = 1				2		1:セグメント 0:一般図面
			'	PIC_P.s(3) = -1 											
			PIC_P.s(0) = SEL_MODE_SW
			PIC_P.s(1) = ONE_SEL
			' In menu 100 a box request is sent to the picker as an area pick; the box case is
			' told apart later by ONE_SEL itself.
			If MENU_code = 100 And ONE_SEL = 1 Then PIC_P.s(1) = 0
			PIC_P.s(2) = 1
			PIC_P.s(3) = -1 '(w1ar1())	2,9,10,23-29 の時<-- World.cppの初期値-1
			' Menus 23 to 29 limit the pick to the active number ACT_SOU_NO unless SOU_SEL_CHK_SW
			' is 1.
			If MENU_code >= 23 And MENU_code <= 29 Then
				If SOU_SEL_CHK_SW = 1 Then
					PIC_P.s(3) = -1  ''World.cppの初期値-1
				Else
					PIC_P.s(3) = ACT_SOU_NO
				End If
			End If

			' Only data codes above 9 are passed as a filter; anything else sends -1.
			If SEL_DCD > 9 Then
				PIC_P.s(4) = SEL_DCD
			Else
				PIC_P.s(4) = -1
			End If

			PIC_P.s(5) = SEL_PRT



			PIC_P.XY(0) = CX1
			PIC_P.XY(1) = CY1
			PIC_P.XY(2) = CX2
			PIC_P.XY(3) = CY2

			' "ALL" is replaced by the full type letter set before it is copied into PIC_P.TYP.
			If SEL_TYP = "ALL" Then SEL_TYP = "123469ABCDHWZ"

			Common.StringUtility.PutStr(SEL_TYP, PIC_P.TYP)
			' NW is the number of hits the native picker found for the parameters in PIC_P.
			NW = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PIC_P)

			' On no hit, menu 31 still accepts a click within 1 unit of either reference point
			' TF_IX(278) or TF_IX(279) and reports it in PData(0) with SEL_SP(0)=1.
			If NW = 0 Then
				If MENU_code = 31 Then


					If Abs(CX1 - TF_IX(278).KGX) < 1 And Abs(CY1 - TF_IX(278).KGY) < 1 Then
						PData(0).TYP = Structures_MODULE.DataType.MATU
						PData(0).KGX = TF_IX(278).KGX
						PData(0).KGY = TF_IX(278).KGY
						SEL_SP(0) = 1
					End If
					If Abs(CX1 - TF_IX(279).KGX) < 1 And Abs(CY1 - TF_IX(279).KGY) < 1 Then
						PData(0).TYP = Structures_MODULE.DataType.HANA
						PData(0).KGX = TF_IX(279).KGX
						PData(0).KGY = TF_IX(279).KGY
						SEL_SP(0) = 1
					End If

				End If
				Exit Sub
			End If
			' Area picks in single-select mode, and all of menu 31, keep every hit as a candidate
			' list when there is more than one.
			If MENU_code = 31 Or (SEL_MODE_SW = 0 And ONE_SEL = 0) Then

				If NW > 1 Then

					ReDim R0_M(NW)
					ReDim TYP0_M(NW)
					Common.ReDim_UTILITY.DoReDim(RP_TBL1, NW, False)
					' Copies every hit into RP_TBL1 and the parallel index and type arrays
					' R0_M/TYP0_M.
					Declare_Nclstd.PICK_GET2(RP_TBL1, R0_M(0), TYP0_M(0))
					If MENU_code = 100 Then

						' Menu 100 looks for the first direct hit whose record has IID 3 and asks
						' PicDtGet for a related record R1; R1 is dropped to -1 when it is already
						' among the hits.
						For I = 0 To NW - 1
							If RP_TBL1(I).p(0) = 0 Then
								If TF_DT(R0_M(I)).IID = 3 Then '加工データー


									'円の中心を抜く処理

									R1 = -1
									PicDtGet(R0_M(I), R1) '抜いた円の選択不能

									If R1 >= 0 Then
										KK = R0_M(I)

										For IP = 0 To NW - 1
											If IP <> I Then
												If R0_M(IP) = R1 Then
													R1 = -1
													Exit For
												End If
											End If

										Next IP

										Exit For
									End If

								End If
							End If
						Next I

						' For an ellipse (type 13) the click is tested against its size from
						' D_CD_SET; a round shape uses distance from the centre, e.g. HIGH=10 and
						' a click 6 away gives 6>5, so JJ=1; other shapes use half HIGH and half
						' WIDTH per axis.
						If R1 > 0 Then
							JJ = 0
							If TF_DT(KK).typ = 13 Then '楕円の時の処理
								TFDT = TF_DT(KK)
								JJ = 0
								D_CD_SET(TFDT.DCD, 13, ICD, HIGH, WIDTH, D2)
								Select Case ICD Mod 16
									Case 0, 2, 5, 6, 8
										x0 = CX1 - TFDT.R(0)
										y0 = CY1 - TFDT.R(1)
										R = Sqrt(x0 * x0 + y0 * y0)
										If R > HIGH / 2 Then
											JJ = 1
											GoTo SKIP5
										End If
									Case Else
										x0 = Abs(CX1 - TFDT.R(0))
										y0 = Abs(CY1 - TFDT.R(1))
										If x0 > HIGH / 2 Or y0 > WIDTH / 2 Then JJ = 1
								End Select
							End If
SKIP5:


							' JJ=1 means the click lies outside the shape, so the related record
							' R1 takes the place of the found hit; otherwise R1 is appended as one
							' more candidate.
							If JJ > 0 Then

								RP_TBL1(I).p(0) = 0
								RP_TBL1(I).p(1) = R1
								RP_TBL1(I).p(2) = R1
								R0_M(I) = R1
								TYP0_M(I) = 0
							Else

								NW = NW + 1
								ReDim Preserve RP_TBL1(NW)
								ReDim Preserve R0_M(NW)
								ReDim Preserve TYP0_M(NW)
								RP_TBL1(NW - 1).p(0) = 0
								RP_TBL1(NW - 1).p(1) = R1
								RP_TBL1(NW - 1).p(2) = R1
								R0_M(NW - 1) = R1
								TYP0_M(NW - 1) = 0

							End If

						End If

					End If
					KK = R0_M(0)
					IDCD = TYP0_M(0)
					CC = 0
					' The first candidate is shown now; the Next button lets the user step on,
					' with menu 100 using its own button and flag.
					If MENU_code = 100 And NX_flg = 0 Then
						HOLE_OTHR.CMD_MNext.Visible = True
						NX_flg = 1
					Else
						HOLE_OTHR.CMD_NEXT.Visible = True
					End If
					ZHpont(0) = NW - 1
					ZHpont(1) = 1
					GoTo SKIP1
				Else

					' With a single hit the pick is repeated in individual mode so PICK_GET below
					' reads that one record.
					PIC_P.s(1) = 1
					NW = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PIC_P)
					HOLE_OTHR.CMD_NEXT.Visible = False
					If MENU_code = 100 Then
						HOLE_OTHR.CMD_MNext.Visible = False
						NX_flg = 0
					End If
				End If
			ElseIf MENU_code = 100 And ONE_SEL = 1 Then 'BOX指定

				If NW > 1 Then
					ReDim RP_TBL1(NW - 1)
					ReDim R0_M(NW - 1)
					ReDim TYP0_M(NW - 1)
					Declare_Nclstd.PICK_GET2(RP_TBL1, R0_M(0), TYP0_M(0))
					KK = R0_M(0)
					IDCD = TYP0_M(0)
					CC = 0


					' A p(0) of 0 means a plain record in TF_DT; otherwise the element lives in
					' BTF_DT and is rotated into drawing space using the placement (x, y, angle)
					' stored in its parent record p(1).
					If RP_TBL1(0).p(0) = 0 Then


						TFDT = TF_DT(KK)
					Else
						TFDT = BTF_DT(KK)


						RotatePos(TFDT.R(0), TFDT.R(1), TF_DT(RP_TBL1(0).p(1)).R(0), TF_DT(RP_TBL1(0).p(1)).R(1), TF_DT(RP_TBL1(0).p(1)).R(2))

						If TFDT.typ = 1 Then

							RotatePos(TFDT.R(2), TFDT.R(3), TF_DT(RP_TBL1(0).p(1)).R(0), TF_DT(RP_TBL1(0).p(1)).R(1), TF_DT(RP_TBL1(0).p(1)).R(2))
						End If
					End If


					' Only lines (1) and arcs or circles (3, 4) are disambiguated; other types
					' keep the first hit.
					If TFDT.typ = 1 Or TFDT.typ = 3 Or TFDT.typ = 4 Then
						For I = 1 To NW - 1
							If RP_TBL1(I).p(0) = 0 Then
								BTFDT = TF_DT(R0_M(I))
							Else
								BTFDT = BTF_DT(R0_M(I))
								RotatePos(BTFDT.R(0), BTFDT.R(1), TF_DT(RP_TBL1(I).p(1)).R(0), TF_DT(RP_TBL1(I).p(1)).R(1), TF_DT(RP_TBL1(I).p(1)).R(2))
								If TFDT.typ = 1 Then
									RotatePos(BTFDT.R(2), BTFDT.R(3), TF_DT(RP_TBL1(I).p(1)).R(0), TF_DT(RP_TBL1(I).p(1)).R(1), TF_DT(RP_TBL1(I).p(1)).R(2))
								End If
							End If

							' Arcs and circles (3, 4) are compared with each other. Every
							' candidate is measured against the best so far, so CC ends as the
							' best of all.
							If (TFDT.typ = BTFDT.typ) Or (TFDT.typ = 3 And BTFDT.typ = 4) Or (TFDT.typ = 4 And BTFDT.typ = 3) Then
								Select Case TFDT.typ 'IID
									Case 1
										PNT.X = CX1
										PNT.Y = CY1
										P1.x1 = TFDT.R(0)
										P1.y1 = TFDT.R(1)
										P1.x2 = TFDT.R(2)
										P1.y2 = TFDT.R(3)

										P2.x1 = BTFDT.R(0)
										P2.y1 = BTFDT.R(1)
										P2.x2 = BTFDT.R(2)
										P2.y2 = BTFDT.R(3)
										IP = 0
										' COM_MinPtoL gives the click's distance to each line; the
										' candidate wins when it is closer (AA > a1).
										AA = Declare_Nclstd.COM_MinPtoL(PNT, P1, P3)
										a1 = Declare_Nclstd.COM_MinPtoL(PNT, P2, P3)
										' Distances within 0.01, e.g. 5.003 and 5.000, count as a
										' tie, decided by the data codes: the one whose DC_TBL row
										' has the smaller R(0) wins.
										If Abs(AA - a1) < 0.01 Then
											If TFDT.DCD <> BTFDT.DCD Then
												For JJ = 1 To DC_TBL_MAX()
													If DC_TBL(JJ).cd = TFDT.DCD Then
														R1 = DC_TBL(JJ).R(0)
														Exit For
													End If
												Next JJ
												For JJ = 1 To DC_TBL_MAX()
													If DC_TBL(JJ).cd = BTFDT.DCD Then
														CCC = DC_TBL(JJ).R(0)
														Exit For
													End If
												Next JJ
												If CCC < R1 Then
													IP = 1
												End If
											End If
										Else
											If AA > a1 Then IP = 1
										End If
										If IP > 0 Then
											CC = I
											TFDT = BTFDT
										End If
									Case Else '面積
										' Arcs and circles tie when centre and radius match within
										' 0.01, and are then decided by DC_TBL R(0) the same way.
										If Abs(TFDT.R(0) - BTFDT.R(0)) < 0.01 And Abs(TFDT.R(1) - BTFDT.R(1)) < 0.01 And Abs(TFDT.R(2) - BTFDT.R(2)) < 0.01 Then
											If TFDT.DCD <> BTFDT.DCD Then
												For JJ = 1 To DC_TBL_MAX()
													If DC_TBL(JJ).cd = TFDT.DCD Then
														R1 = DC_TBL(JJ).R(0)
														Exit For
													End If
												Next JJ
												For JJ = 1 To DC_TBL_MAX()
													If DC_TBL(JJ).cd = BTFDT.DCD Then
														CCC = DC_TBL(JJ).R(0)
														Exit For
													End If
												Next JJ
												If CCC < R1 Then
													CC = I
													TFDT = BTFDT
												End If
											End If
										End If
								End Select
							End If
						Next I
						' The winner is moved to slot 0, and the list is cut to that single entry
						' before SKIP1.
						If CC > 0 Then
							KK = R0_M(CC)
							IDCD = TYP0_M(CC)


							RP_TBL1(0) = RP_TBL1(CC)
							CC = 0
							NW = 1
							'選択不能が含まれる時の処理
						End If
					End If
					ReDim Preserve RP_TBL1(0)
					ReDim Preserve TYP0_M(0)
					ReDim Preserve R0_M(0)
					NW = 1
					GoTo SKIP1

				End If

			End If


			' Single or non-candidate picks read one hit; KK of -1 falls back to the record index
			' in p(1).
			Common.ReDim_UTILITY.DoReDim(RP_TBL1, NW, False)
			Declare_Nclstd.PICK_GET(RP_TBL1, KK, IDCD)
			If KK = -1 Then KK = RP_TBL1(0).p(1)

			If MENU_code = 100 And RP_TBL1(0).p(0) = 0 Then

				If TF_DT(KK).IID = 3 Then '加工データー


					'円の中心を抜く処理

					R1 = -1
					' Same related-record check as above, for the single-hit path in menu 100.
					PicDtGet(KK, R1) 'チェックONで抜いた円の選択不能

					If R1 >= 0 Then
						JJ = 0

						If TF_DT(KK).typ = 13 Then '楕円の時の処理
							TFDT = TF_DT(KK)
							D_CD_SET(TFDT.DCD, 13, ICD, HIGH, WIDTH, D2)
							Select Case ICD Mod 16
								Case 0, 2, 5, 6, 8
									x0 = CX1 - TFDT.R(0)
									y0 = CY1 - TFDT.R(1)
									R = Sqrt(x0 * x0 + y0 * y0)
									If R > HIGH / 2 Then
										JJ = 1
										GoTo SKIP2
									End If
								Case Else
									x0 = Abs(CX1 - TFDT.R(0))
									y0 = Abs(CY1 - TFDT.R(1))
									If x0 > HIGH / 2 Or y0 > WIDTH / 2 Then JJ = 1
							End Select
						End If
SKIP2:


						' Outside the shape the related record replaces the hit; inside, both
						' records become a two-entry candidate list and the Next button is shown.
						If JJ > 0 Then

							RP_TBL1(0).p(0) = 0
							RP_TBL1(0).p(1) = R1
							RP_TBL1(0).p(2) = R1
							KK = R1
							IDCD = 0
						Else
							NW = NW + 1
							ReDim R0_M(NW)
							ReDim TYP0_M(NW)
							Common.ReDim_UTILITY.DoReDim(RP_TBL0, NW, False)
							For I = 0 To 4
								RP_TBL0(NW - 1).p(I) = -1
								RP_TBL0(NW - 2).p(I) = -1
							Next I
							RP_TBL0(NW - 2).p(0) = 0
							RP_TBL0(NW - 2).p(1) = KK
							RP_TBL0(NW - 2).p(2) = KK
							R0_M(NW - 2) = KK
							TYP0_M(NW - 2) = 0
							RP_TBL0(NW - 1).p(0) = 0
							RP_TBL0(NW - 1).p(1) = R1
							RP_TBL0(NW - 1).p(2) = R1
							R0_M(NW - 1) = R1
							TYP0_M(NW - 1) = 0
							If TF_DT(RP_TBL0(NW - 1).p(1)).typ = 13 Then RP_TBL0(NW - 1).p(2) = R1
							CC = 0
							HOLE_OTHR.CMD_MNext.Visible = True
							NX_flg = 1
							ZHpont(0) = NW - 1
							ZHpont(1) = 1
							RP_TBL1(0) = RP_TBL1(0)
						End If
					End If
				End If
			End If


			'目的データー
			CC = 0
		End If



SKIP1:
		' In multi-select mode every hit is added; in single mode the same record picked again is
		' removed instead, except in menu 100.
		If SEL_MODE_SW = 1 Then '複数選択
			For CC = 0 To NW - 1
				CCC = RP_TBL1(CC).p(1)
				RP_TBL_SET(CCC, CC)
			Next
		Else
			CCC = RP_TBL1(CC).p(1)
			If SEL_FLG(CCC) = 0 Or MENU_code = 100 Then '二回目から選択は、取り消し
				RP_TBL_SET(CCC, CC)
				SEL_D_CODE(0) = TF_DT(CCC).DCD
			Else
				' Finds the entry in RP_TBL, shifts later entries down one place and reduces
				' RP_TBL_CNT, keeping the table packed.
				SEL_FLG(CCC) = 0
				For CC = 0 To RP_TBL_CNT
					If CCC = RP_TBL(CC).p(1) Then Exit For
				Next CC
				For KR = CC + 1 To RP_TBL_CNT
					RP_TBL(KR - 1) = RP_TBL(KR)
				Next KR
				RP_TBL_CNT = RP_TBL_CNT - 1
			End If
		End If
SKIP4:

		' The selection highlight is replaced as a whole from the current RP_TBL.
		work_dw.Disp.AfterDraw.DelBlock(False)
		work_dw.Disp.AfterDraw.AddBlock("SELECT", RP_TBL_CNT + 1, 2, 0, -1, RP_TBL, 0, 0, 0, 0)

		SEL_SP(0) = RP_TBL_CNT + 1
		' SEL_SP/SEL_EP and their companions are enlarged when the selection passes 1000 entries.
		If SEL_SP(0) > 1000 Then '2007/08/16 
			MAXsel = RP_TBL_CNT + 1
			ReDim SEL_SP(MAXsel), SEL_EP(MAXsel), SEL_SBP(MAXsel), SEL_EBP(MAXsel)
		End If
		CC = 0
		SEL_SP(0) = 0
		'20090312追加
		For IK = 0 To RP_TBL_CNT




			CC = CC + 1
			' Each entry gets a start record in SEL_SP and an end record in SEL_EP; IID 9 jumps to
			' the record in R(0), and RID 2 or 3 continues to the next record, e.g. records 50
			' (RID 2), 51 (RID 3), 52 (RID 4) give SP=50, EP=52.
			KR = RP_TBL(IK).p(1)
			SEL_SP(CC) = KR
SKIP3:
			TFDT = TF_DT(KR)
			If TFDT.IID = 9 Then
				KR = TFDT.R(0)
				GoTo SKIP3
			End If
			If TFDT.RID = 2 Or TFDT.RID = 3 Then
				KR = KR + 1
				GoTo SKIP3
			End If
			SEL_EP(CC) = KR
			SEL_SP(0) = SEL_SP(0) + 1

		Next IK

		' Except for menu 23 or ONE_SEL above 1, the highlight group count is reset here.
		If MENU_code = 23 Or ONE_SEL > 1 Then
		Else
			MAXbb = 1
			bid(0) = 0
		End If



		If KK >= 0 Then

			PData(0).Mirror = 0
			PData(0).DISP = 0
			PData(0).CIndex = -1
			PData(0).CdtIndex = -1 'インデックスの関連づけ
			' An element chosen inside a part (p(0)=1 and p(3) set) is moved into drawing space
			' with the part's position and angle, and that angle is kept in D2 for PData(0).ANG.
			If RP_TBL(RP_TBL_CNT).p(0) = 1 And RP_TBL(RP_TBL_CNT).p(3) <> -1 Then  '要素選択の時の処理
				PData(0).PrtTyp = RP_TBL(RP_TBL_CNT).p(1)
				KR = PData(0).PrtTyp
				TFDT = BTF_DT(KK)
				x0 = TF_DT(KR).R(0)
				y0 = TF_DT(KR).R(1)
				A = TF_DT(KR).R(2)
				D2 = A
				Declare_Nclstd.TransformData(TFDT, x0, y0, A, Cos(A), Sin(A), 1)

			Else
				PData(0).PrtTyp = -1
				TFDT = TF_DT(KK)
			End If

			' Type 9 in single mode records its R(4) in UCHI_FIND_SW and its field L(0) as RTYPE,
			' and marks bid(1)=9 for the group display below.
			If TFDT.typ = 9 And SEL_MODE_SW = 0 Then
				bid(1) = 9 'PCR COPY
				UCHI_FIND_SW = TFDT.R(4)

				Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))

				PData(0).RTYPE = WW1(0).L(0)
			Else
				UCHI_FIND_SW = -1
			End If

			For I = 0 To 4
				PData(0).RLINEs(I) = TFDT.R(I)

			Next

			PData(0).Grp = 0
			PData(0).DCode = TFDT.DCD
			PData(0).TYP = TFDT.typ
			PData(0).Index = KK
			If TFDT.typ = 2 Or TFDT.typ = 11 Or TFDT.typ = 12 Or TFDT.typ = 14 Then PData(0).ANG = D2

			If TFDT.typ = 23 Then
				PData(0).Mirror = TFDT.R5
				PData(0).DISP = TFDT.R6
				PData(0).CIndex = TFDT.R7
			Else
				' Non-type-23 entries with p(5) set take mirror, display and index values from the
				' record in p(6).
				If RP_TBL(RP_TBL_CNT).p(5) <> 0 Then
					TFDT_BAK = TF_DT(RP_TBL(RP_TBL_CNT).p(6))
					PData(0).Mirror = TFDT_BAK.R5
					PData(0).DISP = TFDT_BAK.R6
					PData(0).CIndex = TFDT_BAK.R7
				End If
			End If

			wx(9) = TFDT.L
			Prp_Zrp = RP_TBL(RP_TBL_CNT)
		End If

		' For each of the first NW entries of type 1, 9 or 10, the records of its group are walked
		' and copied into the highlight arrays, coloured from the layer display setting.
		If MENU_code = 27 Or MENU_code = 48 Or (SEL_MODE_SW = 0 And bid(1) = 9) Then '２００９－０１－２９　電点が入ると点があがる(ｺﾏﾝﾄﾞが48でないから)
			'タッチスケジ２００７－６－１４
			'グループ。細部ドラム確認

			For IT = 0 To NW - 1
				CCC = RP_TBL(IT).p(1)
				TFDT = TF_DT(CCC)
				If TFDT.typ = 9 Or TFDT.typ = 10 Or TFDT.typ = 1 Then
					Miracle1_Module.ACT_NO_DISP_POS_SET(TFDT.L, JJ)
					BCOL(0) = SOU_L_COL(JJ)
					JS = 0

SKIP7:
					TFDT = TF_DT(CCC)
					If TFDT.IID = 9 Then
						CCC = TFDT.R(0)
						GoTo SKIP7
					End If

					JS = JS + 1
					ReDim Preserve mx(JS)
					ReDim Preserve my_Renamed(JS)
					ReDim Preserve NX(JS)
					ReDim Preserve NY(JS)
					ReDim Preserve MR(JS)
					ReDim Preserve MR1(JS)
					ReDim Preserve MLINE(JS + 2)
					ReDim Preserve brid(JS)
					ReDim Preserve bdc(JS)
					ReDim Preserve BCOL(JS)
					ReDim Preserve bGno(JS)
					ReDim Preserve bid(JS)

					mx(JS) = TFDT.R(0)
					my_Renamed(JS) = TFDT.R(1)
					NX(JS) = TFDT.R(2)
					NY(JS) = TFDT.R(3)
					bid(JS) = TFDT.typ

					Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))

					If TFDT.typ = 1 Then
						If WW1(0).L(1) = 1 Then 'ACTモードの時
							MLINE(JS).r = WW1(0).R(6)
						Else
							MLINE(JS).r = 0
						End If
						GoTo L5
					End If


					If TFDT.typ = 10 Then

						mx(JS) = TFDT.R(0)
						my_Renamed(JS) = TFDT.R(1)
						NX(JS) = TFDT.R(2)
						MLINE(JS).r = 0
						MR(JS) = -1
						bGno(JS) = MR(JS)
						If MENU_code = 48 Then MR1(JS) = MR(JS)
						GoTo L5
					End If

					mx(JS) = TFDT.R(0)
					my_Renamed(JS) = TFDT.R(1)
					NX(JS) = TFDT.R(2)
					NY(JS) = TFDT.R(3)
					MLINE(JS).r = TFDT.R(4)
					' MR is -1 when field L(0) is set, the field R(4) in ACT mode, and 0
					' otherwise; menu 48 keeps a copy in MR1.
					If WW1(0).L(0) = 0 Then
						If WW1(0).L(2) = 1 Then 'ACTモードの時
							MR(JS) = WW1(0).R(4)
						Else
							MR(JS) = 0
						End If
					Else
						MR(JS) = -1
					End If

					bGno(JS) = MR(JS)
					If MENU_code = 48 Then MR1(JS) = MR(JS)
L5:

					BCOL(JS) = BCOL(0)
					MLINE(JS).x1 = TFDT.R(0)
					MLINE(JS).y1 = TFDT.R(1)
					MLINE(JS).x2 = TFDT.R(2)
					MLINE(JS).y2 = TFDT.R(3)
					brid(JS) = CDbl(Val(TFDT.RID))
					bdc(JS) = TFDT.DCD
					' RID 4 or 1 ends the group: counts go to mx(0), bid(0) and MAXbb, and the
					' walk stops.
					If TFDT.RID = 4 Or TFDT.RID = 1 Then
						mx(0) = JS
						bid(0) = JS
						MAXbb = JS
						JS = 0
						wx(11) = -1
						GoTo SKIP8
					End If
					CCC = CCC + 1
					GoTo SKIP7
				End If
SKIP8:
			Next IT

		End If


		' Menu 31 copies the first selected entry's records into MLINE and related arrays,
		' transforming part elements by the part placement.
		If MENU_code = 31 Then
			If PData(0).PrtTyp >= 0 Then
				CCC = RP_TBL(0).p(3)
				x0 = TF_DT(PData(0).PrtTyp).R(0)
				y0 = TF_DT(PData(0).PrtTyp).R(1)
				A = TF_DT(PData(0).PrtTyp).R(2)
				AA = Cos(A)
				a1 = Sin(A)
			Else
				CCC = RP_TBL(0).p(1)
			End If
			IY = 0
SKIP6:
			If PData(0).PrtTyp >= 0 Then
				TFDT = BTF_DT(CCC)
				Declare_Nclstd.TransformData(TFDT, x0, y0, A, AA, a1, 1)
			Else
				TFDT = TF_DT(CCC)
			End If
			' Records with flg 1 are stored; IID 9 again redirects through R(0).
			If TFDT.flg = 1 Then
				If TFDT.IID = 9 Then
					CCC = TFDT.R(0)
					GoTo SKIP6
				End If
				IY = IY + 1
				ReDim Preserve MLINE(IY)
				ReDim Preserve brid(IY), bdc(IY), BCOL(IY), bGno(IY), MR(IY), bid(IY)
				brid(IY) = TFDT.IID
				bdc(IY) = TFDT.DCD
				BCOL(IY) = TFDT.L
				bid(IY) = TFDT.typ
				bGno(IY) = CCC
				MLINE(IY).x1 = TFDT.R(0)
				MLINE(IY).y1 = TFDT.R(1)
				MLINE(IY).x2 = TFDT.R(2)
				MLINE(IY).y2 = TFDT.R(3)

				Select Case TFDT.typ
					Case 10, 11, 12, 13
					Case 1
						Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
						If WW1(0).L(1) = 1 Then 'ACTモードの時
							MLINE(IY).r = WW1(0).R(6)
						Else
							MLINE(IY).r = 0
						End If
					Case 3, 4
						MLINE(IY).r = TFDT.R(2)
						MLINE(IY).x2 = TFDT.R(3)
						MLINE(IY).y2 = TFDT.R(4)
					Case 9
						Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
						MLINE(IY).r = WW1(0).L(1)
						If WW1(0).L(2) = 0 Then
							bGno(IY) = 0
						Else
							bGno(IY) = WW1(0).R(4)
						End If
						If WW1(0).L(0) = 1 Then bGno(IY) = -1
				End Select
			End If

			' The walk goes on past records with flg 0 and past RID 2 or 3 continuation records,
			' so it ends at the first stored record with another RID.
			If TFDT.flg = 0 Or TFDT.RID = 2 Or TFDT.RID = 3 Then
				CCC = CCC + 1
				GoTo SKIP6
			End If

			bid(0) = IY

		End If

		' Keeps the group count at least 1 whenever something is selected.
		If SEL_SP(0) > 0 And bid(0) = 0 Then bid(0) = 1

		Exit Sub

ERR_RTN:
		Resume Next

	End Sub
End Module
