Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Matches board land records to component pads and rebuilds each matched package's records
	''' from them. Lands found on the Tfdt copy are first paired with component pads. Their
	''' positions are then made relative to the component, and their D-codes are adjusted for the
	''' pad angle. They are appended to Bfdt as new ranges for each package, and the board copies
	''' are flagged 0.
	''' </summary>
	Private Sub PkgChg2()
		On Error GoTo ErrorHandler
		Dim lx As Double, ly As Double
		Dim dmy As Integer

		Dim TU() As Common.TFIndex
		Dim TF() As Common.TFDATA_MODULE.TFDATA

		Dim BU() As Common.BFIndex_MODULE.BFIndex
		Dim BF() As Common.TFDATA_MODULE.TFDATA

		'写しで作業し、エラー時は元の表を変えない
		TU = CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix.ToArray.Clone
		TF = CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt.ToArray.Clone

		BU = CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.ToArray.Clone
		BF = CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfdt.ToArray.Clone


		' With no component pads nothing is matched, and the copies are written back unchanged.
		If CmpPadCnt > 0 Then
			Dim ComTF As Double
			Dim iC As Integer
			Dim Zok1 As Integer

			Dim cmp As Integer
			Dim l_lno As Integer, lmax As Integer
			Dim ZeroFlg As Integer
			Dim loop1 As Integer, loop2 As Integer
			Dim PPin As Double, PP(,) As Double, pTerminal As Integer
			Dim RP(,) As Double
			Dim bp(,) As Double, bl As Integer, bl_max As Integer
			Dim cd As Integer
			Dim csize As Double
			Dim art As Integer
			Dim TBuf() As String
			Dim ArtCode() As Integer
			Dim bnm() As String
			Dim wAxy As Double
			Dim dx As Double, dy As Double
			Dim pid As String
			Dim asz As Double
			Dim lyno As Integer
			Dim ZAttr As Integer
			Dim nc As Short
			Dim SR As String
			Dim pns As String
			Dim T As Common.DCAPT_MODULE.DCAPT
			Dim astr As Integer
			Dim Zok2 As Integer

			lmax = 0
			bl_max = 100
			' Row 0 of bp holds a Tfdt index and row 1 a CmpPad index for each match. The array
			' grows by 100 columns when lmax reaches its bound.
			ReDim bp(1, bl_max)


			'平行のX,Yを合わす。
			pTerminal = 0
			' Only layers whose Attr is below 2, or equal to 3 or 4, are scanned.
			For loop1 = pTerminal To LayerCnt - 1
				If LayerData(loop1).Attr < 2 Or LayerData(loop1).Attr = 3 Or LayerData(loop1).Attr = 4 Then
					ComTF = TU(LayerData(loop1).Lno).SP
					Do While ComTF < TU(LayerData(loop1).Lno).EP
						TFDT = TF(ComTF)

						If TFDT.flg = 0 Then
							' A record with flag 0 still advances the index by one through Pkg1.
							GoTo Pkg1
						End If
						'ASSY部品は除く
						If TFDT.IID = 9 Then
							' The scan resumes at the index held in R(0) of an IID 9 record.
							ComTF = TFDT.R(0)
							Continue Do
						End If

						'7/7
						If (TFDT.typ = 2 Or TFDT.typ = 14) And TFDT.HZOK = 1 Then
							If TFDT.typ = 1 Then
								lx = (TFDT.R(0) + TFDT.R(2)) / 2.0#
								ly = (TFDT.R(1) + TFDT.R(3)) / 2.0#
							Else
								lx = TFDT.R(0)
								ly = TFDT.R(1)
							End If
							' dmy takes the L_ZOK of the first Pcnv entry whose LNO is this
							' record's layer, or -1 when none matches.
							dmy = -1
							For Zok1 = 1 To Pcnv(0).PNo
								If Pcnv(Zok1).LNO = TFDT.L Then
									dmy = Pcnv(Zok1).L_ZOK
									Exit For
								End If
							Next
							' ZeroFlg decides which pads can match. Pads with tp 0 match L_ZOK 2
							' or 4, and pads with tp 1 match 12 or 14. Any other layer gets -1 and
							' meets only pads whose tp is -1.
							ZeroFlg = -1
							If dmy = 2 Or dmy = 4 Then
								ZeroFlg = 0
							ElseIf dmy = 12 Or dmy = 14 Then
								ZeroFlg = 1
							End If
							asz = CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.GetLandSize(TFDT.DCD)
							For cmp = 0 To CmpPadCnt - 1
								If CmpPad(cmp).tp <> ZeroFlg Then
									Continue For
								End If
								' AddLZ lists the L_ZOK values a pad has already matched, so each
								' pad takes at most one record per L_ZOK value. The list is
								' created on first use.
								If CmpPad(cmp).AddLZ Is Nothing Then
									CmpPad(cmp).AddLZ = New List(Of Integer)
								Else
									If CmpPad(cmp).AddLZ.Contains(dmy) Then
										Continue For
									End If
								End If

								'x,y
								dx = Math.Abs(CmpPad(cmp).x - lx)
								dy = Math.Abs(CmpPad(cmp).y - ly)

								' The test is a square of land size plus 0.001 on each axis. For a
								' land of 0.5 and a pad at (10,10), x and y must lie between 9.499
								' and 10.501. Only the first pad that fits takes the record.
								If dx < 0.001 + asz And dy < 0.001 + asz Then
									If lmax >= bl_max Then
										bl_max = bl_max + 100
										ReDim Preserve bp(1, bl_max)
									End If
									bp(0, lmax) = ComTF
									bp(1, lmax) = cmp
									lmax = lmax + 1
									CmpPad(cmp).AddLZ.Add(dmy)

									Exit For
								End If

							Next
						End If
Pkg1:
						ComTF = ComTF + 1
					Loop
				End If
			Next
			If lmax > 0 Then
				' Each pass handles the matches for one Pix, the first one still unconsumed.
				' Entries with another Pix wait for later passes, and the loop ends when a pass
				' finds no entry left.
				Do

					bl = 0
					bl_max = 100
					' The PP columns hold one distinct pad each. Row 0 is the Tfdt index, rows 1-2
					' the relative x,y, row 3 the layer, row 4 the D-code, and rows 5-6 the
					' aperture sizes. ArtCode and bnm hold the pad number and name at the same
					' index.
					ReDim PP(6, bl_max)
					ReDim ArtCode(bl_max)
					ReDim bnm(bl_max)


					PPin = -1.0#
					For loop1 = 0 To lmax - 1
						'１枚づつ

						If bp(1, loop1) < 0.0# Then
							Continue For
						End If

						If CmpPad(bp(1, loop1)).Pix <> PPin Then
							If PPin < 0.0# Then
								PPin = CmpPad(bp(1, loop1)).Pix

							Else
								Continue For
							End If
						End If
						'Padの抽出  X,Y

						lx = TF(bp(0, loop1)).R(0)
						ly = TF(bp(0, loop1)).R(1)
						wAxy = 0.0#
						' The position is taken relative to the pad's px,py. When ang is positive
						' it is rotated by 2π minus ang about the origin, which turns it back by
						' the pad angle.
						lx = lx - CmpPad(bp(1, loop1)).px
						ly = ly - CmpPad(bp(1, loop1)).py

						If CmpPad(bp(1, loop1)).ang > 0.0# Then
							wAxy = 6.28318530717958 - CmpPad(bp(1, loop1)).ang
							RotatePos(lx, ly, 0.0#, 0.0#, wAxy)
						End If

						For cmp = 0 To bl - 1
							' Points within 0.1 on both axes and on the same layer count as one
							' pad. A later match only overwrites that pad's number and name and is
							' consumed without a new column.
							If Math.Abs(PP(1, cmp) - lx) < 0.1 And Math.Abs(PP(2, cmp) - ly) < 0.1 _
							And PP(3, cmp) = TF(bp(0, loop1)).L Then

								ArtCode(cmp) = CmpPad(bp(1, loop1)).Pno
								bnm(cmp) = CmpPad(bp(1, loop1)).Name
								bp(1, loop1) = -1.0#
								Exit For
							End If
						Next
						' cmp equals bl only when the search ran to the end without Exit For, that
						' is, when no existing column matched.
						If cmp = bl Then
							'find padtable


							If bl >= bl_max Then
								bl_max = bl_max + 100
								ReDim Preserve PP(6, bl_max)
								ReDim Preserve ArtCode(bl_max)
								ReDim Preserve bnm(bl_max)
							End If

							PP(0, cmp) = bp(0, loop1)
							PP(1, cmp) = lx
							PP(2, cmp) = ly
							PP(3, cmp) = TF(bp(0, loop1)).L

							ArtCode(cmp) = CmpPad(bp(1, loop1)).Pno
							bnm(cmp) = CmpPad(bp(1, loop1)).Name

							' The aperture of the record's D-code is looked up. Its typ Mod 16
							' decides how the code and sizes are adapted.
							For ZAttr = 1 To DC_TBL_MAX()
								If DC_TBL(ZAttr).cd = TF(bp(0, loop1)).DCD Then
									Select Case DC_TBL(ZAttr).typ Mod 16
										Case 1, 3, 4
											'padタイプ永続水平性の変換

											lx = DC_TBL(ZAttr).R(0)
											ly = DC_TBL(ZAttr).R(1)
											'2006/10/27
											If Math.Abs(CmpPad(bp(1, loop1)).ang - 1.570796326794895) < 0.0017453292519943279 _
											Or Math.Abs(CmpPad(bp(1, loop1)).ang - 4.712388980384685) < 0.0017453292519943279 Then
												lx = DC_TBL(ZAttr).R(1)
												ly = DC_TBL(ZAttr).R(0)
												For iC = 1 To DC_TBL_MAX()
													If DC_TBL(iC).typ = DC_TBL(ZAttr).typ _
													And Math.Abs(lx - DC_TBL(iC).R(0)) < 0.001 _
													And Math.Abs(ly - DC_TBL(iC).R(1)) < 0.001 Then

														PP(4, cmp) = DC_TBL(iC).cd

														Exit For
													End If
												Next iC
												' PP(4) is still 0 from the ReDim when no aperture
												' matched, so a new one is added with the code one
												' above DC_TBL_MAX().
												If PP(4, cmp) <= 0.0# Then
													T.Initialize()
													T.cd = DC_TBL_MAX() + 1
													T.typ = DC_TBL(ZAttr).typ
													T.R(0) = lx
													T.R(1) = ly
													DataSetLibrary.DataSet.ActiveBaseFile().Apt.Add(T)
													PP(4, cmp) = T.cd
												End If
											Else
												PP(4, cmp) = DC_TBL(ZAttr).cd
											End If
											PP(5, cmp) = lx
											PP(6, cmp) = ly
											Exit For
										Case 15 'pad 永続 姿勢
											PP(4, cmp) = DC_TBL(ZAttr).cd
											PP(5, cmp) = DC_TBL(ZAttr).R(0)
											' csize is the angle in degrees. At 0.01 degree or
											' less the code and R(0) stored just above are kept.
											csize = CmpPad(bp(1, loop1)).ang / 0.017453292519943278
											If csize > 0.01 Then
												SR = ""
												'角度の置き換え
												'パット名称から姿勢をSRへ
												For loop2 = 1 To CAPMDTable(0).NameNo
													If DC_TBL(ZAttr).R(0) = CAPMDTable(loop2).NameNo Then
														art = loop2
														SR = CAPMSet(0, CAPMDTable(loop2).MIndex)
														cd = CAPTable(loop2).MIndex
														Exit For
													End If
												Next
												' The shape name may end in an angle suffix after
												' "MA" or "A", and Split separates the base name
												' from it.
												pns = "A"
												If SR.Contains("MA") Then
													pns = "MA"
												End If
												TBuf = Split(SR, pns)
												If TBuf.Length > 1 Then
													'差異にて判断
													Select Case Math.Abs(CInt(csize) - CInt(TBuf(1)))
														Case 0, 180, 360
															SR = TBuf(0)
														Case Else
															SR = TBuf(0) & pns & TBuf(1)
													End Select
												Else
													'180に一致
													Select Case CInt(csize)
														Case 0, 180, 360
															SR = SR
														Case Else
															'90減算した方の符号を選択
															nc = RotateApt(DC_TBL(ZAttr).cd, 90, 0)
															SR = SR & "A90"
													End Select
												End If
											Else
												Exit For
											End If


											' The adjusted name gives an art number, and the first
											' typ 15 aperture whose R(0) equals it supplies the
											' code. If the name is not found, art keeps its
											' earlier value.
											For loop2 = 1 To CAPMDTable(0).NameNo
												If SR = CAPMSet(0, CAPMDTable(loop2).MIndex) Then
													art = CAPTable(loop2).NameNo
													cd = CAPTable(loop2).MIndex
													Exit For
												End If
											Next

											For loop2 = 1 To DC_TBL_MAX()
												Select Case DC_TBL(loop2).typ
													Case 15
														If DC_TBL(loop2).R(0) = art Then
															PP(4, cmp) = DC_TBL(loop2).cd
															PP(5, cmp) = DC_TBL(loop2).R(0)
															Exit For
														End If

												End Select

											Next

											Exit For

										Case Else
											PP(4, cmp) = DC_TBL(ZAttr).cd
											PP(5, cmp) = DC_TBL(ZAttr).R(0)
											Exit For
									End Select
								End If
							Next

							bl = bl + 1
							bp(1, loop1) = -1.0#
						End If
					Next

					If PPin >= 0.0# Then

						' From here cmp is the length of BF. cd selects the pass: 0 uses the L_ZOK
						' 3 layer with layers 2, 4 and 5, and 1 uses the L_ZOK 13 layer with
						' layers 12, 14 and 15.
						cmp = BF.Count()
						cd = 0

						Do
							Select Case cd
								Case 0
									For Zok1 = 1 To Pcnv(0).PNo
										If Pcnv(Zok1).L_ZOK = 3 Then
											l_lno = Pcnv(Zok1).LNO
											Exit For
										End If
									Next
								Case Else
									For Zok1 = 1 To Pcnv(0).PNo
										If Pcnv(Zok1).L_ZOK = 13 Then
											l_lno = Pcnv(Zok1).LNO
											Exit For
										End If
									Next
							End Select
							'Zok=3
							If cd = 0 Then
								' The new range starts at the first free slot (header EP(0)) for
								' pass 0, and for pass 1 right after pass 0's new end. Setting it
								' before the loop keeps an empty old range valid.
								lx = BU(0).EP(0)
								ly = lx
							Else
								lx = ly
							End If
							' Records of the old range that are not on l_lno are copied to the new
							' end, and their old slots are flagged 0. Records on l_lno are left
							' out.
							For loop1 = BU(PPin).SP(cd) To BU(PPin).EP(cd) - 1
								If loop1 = BU(PPin).SP(cd) Then
									If cd = 0 Then
										lx = BU(0).EP(0)
										ly = lx
									Else
										lx = ly
									End If
								End If

								'転送元がシルクで転送先が下Silく
								BTFDT = BF(loop1)

								If BTFDT.L <> l_lno Then
									' BF grows by 1000 entries before a write would pass its
									' length.
									If ly >= cmp Then
										cmp = cmp + 1000
										Common.ReDim_UTILITY.DoReDim(BF, cmp, True)
									End If
									BF(ly) = BTFDT
									ly = ly + 1
									BF(loop1).flg = 0

								End If


							Next
							' RP lists the positions already written in this pass, and loop2
							' counts them. A pad repeated within 0.1 on the same layer is
							' therefore written once.
							loop2 = 0
							astr = 100
							ReDim RP(2, astr)
							If cd = 0 Then
								'シルク
								For Zok1 = 1 To Pcnv(0).PNo
									If Pcnv(Zok1).L_ZOK = 2 Or Pcnv(Zok1).L_ZOK = 4 Or Pcnv(Zok1).L_ZOK = 5 Then
										lyno = Pcnv(Zok1).LNO
										For loop1 = 0 To bl - 1
											If PP(3, loop1) = lyno Then
												For Zok2 = 0 To loop2 - 1
													If Math.Abs(RP(0, Zok2) - PP(1, loop1)) < 0.1 _
													And Math.Abs(RP(1, Zok2) - PP(2, loop1)) < 0.1 _
													And RP(2, Zok2) = PP(3, loop1) Then
														Exit For

													End If
												Next
												If Zok2 >= loop2 Then

													' The new record copies the board record and becomes
													' typ 2 at the relative position with the adapted
													' D-code. On an L_ZOK 2 layer, R(7) carries the pad
													' number and the name is stored one character per
													' c() slot.
													BTFDT = TF(PP(0, loop1))

													If BTFDT.typ <> 2 Then
														BTFDT.typ = 2
													End If
													BTFDT.R(0) = PP(1, loop1)
													BTFDT.R(1) = PP(2, loop1)
													BTFDT.R(7) = 0.0#
													BTFDT.DCD = PP(4, loop1)
													If Pcnv(Zok1).L_ZOK = 2 Then
														BTFDT.R(7) = ArtCode(loop1)
														WW1(0).Initialize()
														Common.Declare_Nclstd.GETFIELD_TFDT(BTFDT, WW1(0))
														For iC = 0 To bnm(loop1).Length - 1
															WW1(0).c(iC) = Asc(Mid(bnm(loop1), iC + 1, 1))
														Next
														Common.Declare_Nclstd.PUTFIELD_TFDT(BTFDT, WW1(0))
														pid = WW1(0).c_String()

													End If
													If loop2 >= astr Then
														astr = astr + 100

														ReDim Preserve RP(2, astr)
													End If

													RP(0, loop2) = PP(1, loop1)
													RP(1, loop2) = PP(2, loop1)
													RP(2, loop2) = PP(3, loop1)
													loop2 = loop2 + 1

													If ly >= cmp Then
														cmp = cmp + 1000
														Common.ReDim_UTILITY.DoReDim(BF, cmp, True)
													End If
													BF(ly) = BTFDT
													ly = ly + 1

												End If
											End If
										Next
									End If
								Next
							Else
								'ソルダーペースト
								For Zok1 = 1 To Pcnv(0).PNo
									If Pcnv(Zok1).L_ZOK = 12 Or Pcnv(Zok1).L_ZOK = 14 Or Pcnv(Zok1).L_ZOK = 15 Then
										lyno = Pcnv(Zok1).LNO
										For loop1 = 0 To bl - 1
											If PP(3, loop1) = lyno Then

												For Zok2 = 0 To loop2 - 1
													If Math.Abs(RP(0, Zok2) - PP(1, loop1)) < 0.1 _
													And Math.Abs(RP(1, Zok2) - PP(2, loop1)) < 0.1 _
													And RP(2, Zok2) = PP(3, loop1) Then
														Exit For

													End If
												Next
												If Zok2 >= loop2 Then

													' This is the same as pass 0, with L_ZOK 12 taking
													' the pad number and name.
													BTFDT = TF(PP(0, loop1))

													If BTFDT.typ <> 2 Then
														BTFDT.typ = 2
													End If
													BTFDT.R(0) = PP(1, loop1)
													BTFDT.R(1) = PP(2, loop1)
													BTFDT.R(7) = 0.0#
													BTFDT.DCD = PP(4, loop1)
													If Pcnv(Zok1).L_ZOK = 12 Then
														BTFDT.R(7) = ArtCode(loop1)
														WW1(0).Initialize()
														Common.Declare_Nclstd.GETFIELD_TFDT(BTFDT, WW1(0))
														For iC = 0 To bnm(loop1).Length - 1
															WW1(0).c(iC) = Asc(Mid(bnm(loop1), iC + 1, 1))
														Next
														Common.Declare_Nclstd.PUTFIELD_TFDT(BTFDT, WW1(0))

													End If
													If loop2 >= astr Then
														astr = astr + 100

														ReDim Preserve RP(2, astr)
													End If

													RP(0, loop2) = PP(1, loop1)
													RP(1, loop2) = PP(2, loop1)
													RP(2, loop2) = PP(3, loop1)
													loop2 = loop2 + 1

													If ly >= cmp Then
														cmp = cmp + 1000
														Common.ReDim_UTILITY.DoReDim(BF, cmp, True)
													End If
													BF(ly) = BTFDT
													ly = ly + 1

												End If
											End If
										Next
									End If
								Next
							End If
							' The package now points to its new ranges, and its old slots are left
							' behind. Header EP(0) moves past the new data, so the next pass or
							' package starts after it.
							BU(PPin).SP(cd) = lx
							BU(PPin).EP(cd) = ly
							BU(0).EP(0) = ly

							cd = cd + 1
						Loop Until cd > 1

					Else
						Exit Do
					End If


				Loop
				' The Do loop ends only when every match is consumed. Each matched board record is
				' therefore flagged 0 in the Tfdt copy here.
				For loop1 = 0 To lmax - 1
					If bp(1, loop1) = -1.0# Then
						TF(bp(0, loop1)).flg = 0

					End If
				Next
			End If

		End If
		CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix.FromArray(TU)
		CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt.FromArray(TF)
		CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.FromArray(BU)
		CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfdt.FromArray(BF)

		Exit Sub
ErrorHandler:
		Exit Sub


	End Sub
End Class
