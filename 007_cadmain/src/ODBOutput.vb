' Builds output text for this form. ProfileSet links the profile entities of Tf_DT (from
' Tf_ix(ProfileSou).SP up to EP) end to end into one closed loop. It turns that loop into a list
' of points and arcs, then writes it to PutData as S P 0 / OB / OS / OC / OE / SE records.
' StringCnv turns a text string into line segments with DISP_PP_CHAR or DISP_BP_CHAR, then writes
' each segment with LineCnv. Both methods share class-level state: TFDT, Vect, tbl, WW1, WW, WXY00
' and FidId.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Public Class ODBOut
	Inherits System.Windows.Forms.Form
#Region "メンバー変数"
#End Region
#Region "関数"
#Region "輪郭"
	''' <summary>
	''' Returns 0 once a closed profile has been written to PutData. Returns -1 if no closed chain
	''' is found, if no points result, or on any runtime error (through On Error). It works in two
	''' passes. The chaining pass fills Linetbl with the order and direction of each entity. The
	''' output pass walks Linetbl and fills plp.
	''' </summary>
	Private Function ProfileSet(ByRef PutData As ArrayList) As Integer
		Dim ip As Single
		Dim ww, mm, i, siu, s_pt As Integer
		Dim ent, ent2, j, flg As Integer
		Dim ango(1), ango2, ango3, cx(1), cy(1) As Double
		Dim mejyr, sn As Integer
		Dim eee As Single
		' Output point list: plp(0,n) is the kind (0 plain point, 1 arc centre, 2 arc end point),
		' plp(1,n) and plp(2,n) are X and Y, and plp(3,n) is the arc flag written as N (0) or Y.
		' The list grows in steps of 100 through mm.
		Dim plp(,) As Double
		' Linetbl(0,k) holds the record index where chained entity k starts, or -1 after the
		' closing entity. Linetbl(1,k) holds how the entity joined the chain: 0 for the first one,
		' 1 to 4 as the siu values below.
		Dim Linetbl(,) As Single
		' spflg(0,n) holds the index of each start record (typ 1 or 4, RID 1 or 2). spflg(1,n) is
		' set to 1 once the chaining pass has used that record; a record index of -1 means it was
		' struck out.
		Dim spflg(,) As Single
		Dim linebuf As String
		Dim linebuf2 As String
		Dim CENTERXY() As Double

		On Error GoTo NO_PROF_ERR

		'初期設定
		ent2 = 0 'エンティティ個数

		' First pass only counts and lists the start records; nothing is chained yet.
		ip = Tf_ix(ProfileSou).SP

		Do While (ip < Tf_ix(ProfileSou).EP)
			If Tf_DT(ip).flg > 0 Then
				TFDT = Tf_DT(ip)
				If (TFDT.typ = 1 Or TFDT.typ = 4) And (TFDT.RID = 1 Or TFDT.RID = 2) Then
					' プロファイル１ラインデータであればエンティティ数を数える
					ReDim Preserve spflg(1, ent2)
					spflg(0, ent2) = ip
					ent2 = ent2 + 1
				End If
			End If
			ip = ip + 1
		Loop
NO_RESS10:
		' プロファイル始点をさがし同じ位置の２回目ならその場所を0に
		ent = 0 '輪郭始点++++
		flg = 0
		' The chain can hold at most about two entries per start record, plus the -1 terminator.
		ReDim Linetbl(1, ent2 * 2)
		ip = Tf_ix(ProfileSou).SP
MJP101:
		Do While (ip < Tf_ix(ProfileSou).EP)
			If Tf_DT(ip).flg > 0 Then
				TFDT = Tf_DT(ip)
				' An IID 9 record redirects the scan to the record index in R(0), without the
				' usual ip + 1.
				If TFDT.IID = 9 Then
					ip = TFDT.R(0)
					GoTo MJP103
				ElseIf TFDT.typ = 1 Or TFDT.typ = 4 Or TFDT.typ = 5 Then
					' RID 3 records carry no endpoints for chaining. An RID 4 record is passed
					' over while eee is still negative. eee only becomes a record index once a
					' start record is taken into a chain that already has entries.
					If TFDT.RID = 3 Or (TFDT.RID = 4 And eee < 0) Then
						ip = ip + 1 '100306
						GoTo MJP103
					Else
						If TFDT.RID = 1 Or TFDT.RID = 2 Then
							eee = -1
							' A start record met a second time (for example through an IID 9 jump)
							' is skipped, so no entity is chained twice.
							For s_pt = 0 To ent2 - 1
								If spflg(0, s_pt) = ip Then
									If spflg(1, s_pt) = 1 Then
										ip = ip + 1
										GoTo MJP103
									Else
										spflg(1, s_pt) = 1
										Exit For
									End If
								End If
							Next
						End If

						' The first entity seeds the chain: ango holds the chain start point, and
						' ango2/ango3 hold the chain end point.
						If (ent = 0 And flg = 0) Then
							If (TFDT.RID = 1 Or TFDT.RID = 2) Then
								Linetbl(0, 0) = ip
								ent = 1
							End If
							If (TFDT.typ = 1) Then
								If (TFDT.RID = 1 Or TFDT.RID = 2) Then
									ango(0) = TFDT.R(0)
									ango(1) = TFDT.R(1)
								End If
								If (TFDT.RID = 1 Or TFDT.RID = 4) Then
									ango2 = TFDT.R(2)
									ango3 = TFDT.R(3)
									flg = 1
								End If
							ElseIf (TFDT.typ = 5) Then
								ango(0) = TFDT.R(0)
								ango(1) = TFDT.R(1)
								ango2 = TFDT.R(2)
								ango3 = TFDT.R(3)
								flg = 1
							End If
						Else
							If (TFDT.RID = 1 Or TFDT.RID = 2 Or TFDT.RID = 4) Then
								If TFDT.typ = 1 Then
									If (TFDT.RID = 1 Or TFDT.RID = 2) Then
										cx(0) = TFDT.R(0)
										cy(0) = TFDT.R(1)
										eee = ip
									End If
									If (TFDT.RID = 1 Or TFDT.RID = 4) Then
										cx(1) = TFDT.R(2)
										cy(1) = TFDT.R(3)
									End If
								ElseIf (TFDT.typ = 5) Then
									cx(0) = TFDT.R(0)
									cy(0) = TFDT.R(1)
									cx(1) = TFDT.R(2)
									cy(1) = TFDT.R(3)
								Else
									eee = ip
								End If
								siu = 0
								' Only a record that ends an entity (RID 1 or 4) is tested for a
								' join. siu 1: chain end meets entity start, so the end moves to
								' the entity end. siu 2: chain end meets entity end, so the entity
								' is reversed. siu 3 and 4 do the same at the chain start.
								If (TFDT.RID = 1 Or TFDT.RID = 4) Then
									' Points match within 0.01 on each axis. For example, an end
									' at (10.000, 5.000) joins a start at (10.004, 4.995).
									If (Math.Abs(ango2 - cx(0)) < 0.01 And Math.Abs(ango3 - cy(0)) < 0.01) Then
										ango2 = cx(1)
										ango3 = cy(1)
										siu = 1
									ElseIf (Math.Abs(ango2 - cx(1)) < 0.01 And Math.Abs(ango3 - cy(1)) < 0.01) Then
										ango2 = cx(0)
										ango3 = cy(0)
										siu = 2
									ElseIf (Math.Abs(ango(0) - cx(0)) < 0.01 And Math.Abs(ango(1) - cy(0)) < 0.01) Then
										ango(0) = cx(1)
										ango(1) = cy(1)
										siu = 3
									ElseIf (Math.Abs(ango(0) - cx(1)) < 0.01 And Math.Abs(ango(1) - cy(1)) < 0.01) Then
										ango(0) = cx(0)
										ango(1) = cy(0)
										siu = 4
									End If
									If (siu > 0) Then
										Linetbl(0, ent) = eee
										Linetbl(1, ent) = siu
										ent = ent + 1
										' When the chain's start and end meet, the loop is closed.
										' The -1 terminator is stored, and siu = 99 marks success.
										If (Math.Abs(ango(0) - ango2) < 0.01 And Math.Abs(ango(1) - ango3) < 0.01) Then
											Linetbl(0, ent) = -1
											ent = ent + 1
											siu = 99
											Exit Do
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
			ip = ip + 1
MJP103:
		Loop

		If siu <> 99 Then
			flg = 0
			'矛盾データ削除
			For i = 0 To ent2 - 1
				If (spflg(1, i) = 0 And spflg(0, i) >= 0) Then
					ip = spflg(0, i)
					GoTo NO_RESS10
				End If
			Next
			' If only the first entity was chained, every start is visited, and that entity is the
			' last start record, no loop is possible and -1 is returned.
			If (ent = 1) Then
				flg = 0
				For i = 0 To ent2 - 1
					If (spflg(1, i) = 0) Then flg = 1 : Exit For
				Next
				If flg = 0 Then
					If Linetbl(0, 0) = spflg(0, ent2 - 1) Then GoTo NO_PROF_ERR
				End If
			End If
			For i = 0 To ent2 - 1
				spflg(1, i) = 0
			Next i

			' Entities already in the partial chain are struck from spflg. The visited flags were
			' cleared just before, so the next search finds only starts that are not yet chained.
			For i = 0 To ent - 1
				For j = 0 To ent2 - 1
					If Linetbl(0, i) = spflg(0, j) Then
						spflg(0, j) = -1
						GoTo MJP105
					End If
				Next
MJP105:
			Next

			' Resumes at MJP101 with ent, flg, ango and Linetbl kept, so the leftover entities can
			' still attach to the chain. If none are left, control falls into NO_PROF_ERR and
			' returns -1.
			For i = 0 To ent2 - 1
				If (spflg(1, i) = 0 And spflg(0, i) >= 0) Then
					ip = spflg(0, i)
					GoTo MJP101
				End If
			Next
		Else
			'--------輪郭取得
			ww = 0
			mm = 100
			ReDim plp(3, mm)
			For j = 0 To ent - 1
				ip = Linetbl(0, j)
				If ip < 0 Then Exit For
				' Reads the records of one entity in turn. It continues while RID is 2 or 3 and
				' stops after RID 1, 4 or any other end record.
				Do
					TFDT = Tf_DT(ip) '100422
					If TFDT.IID = 9 Then
						ip = TFDT.R(0)
					Else
						If TFDT.typ = 1 Then
							If TFDT.RID = 1 Then
								If ww >= mm Then
									mm = mm + 100
									ReDim Preserve plp(3, mm)
								End If
								' Mode 0 writes both endpoints and 1 writes the end only; both
								' append. Mode 2 appends the start point (reversed). Modes 3 and 4
								' shift every point up one slot and put the new chain start at
								' index 0.
								Select Case Linetbl(1, j)
									Case 0, 1
										If Linetbl(1, j) = 0 Then
											plp(0, ww) = 0 : plp(1, ww) = TFDT.R(0) : plp(2, ww) = TFDT.R(1) : ww = ww + 1
										End If
										plp(0, ww) = 0 : plp(1, ww) = TFDT.R(2) : plp(2, ww) = TFDT.R(3)
									Case 2
										plp(0, ww) = 0 : plp(1, ww) = TFDT.R(0) : plp(2, ww) = TFDT.R(1)
									Case 3
										For mejyr = ww To 1 Step -1
											plp(0, mejyr) = plp(0, mejyr - 1) : plp(1, mejyr) = plp(1, mejyr - 1) : plp(2, mejyr) = plp(2, mejyr - 1) : plp(3, mejyr) = plp(3, mejyr - 1)
										Next
										plp(0, 0) = 0 : plp(1, 0) = TFDT.R(2) : plp(2, 0) = TFDT.R(3)
									Case Else
										For mejyr = ww To 1 Step -1
											plp(0, mejyr) = plp(0, mejyr - 1) : plp(1, mejyr) = plp(1, mejyr - 1) : plp(2, mejyr) = plp(2, mejyr - 1) : plp(3, mejyr) = plp(3, mejyr - 1)
										Next
										plp(0, 0) = 0 : plp(1, 0) = TFDT.R(0) : plp(2, 0) = TFDT.R(1)
								End Select
								ww = ww + 1
							Else
								' A typ 1 entity spread over several records is gathered into
								' Vect. RID 2 resets the count held in flg, and each record adds
								' one segment.
								If TFDT.RID = 2 Then flg = 0
								If flg = 0 Then
									ReDim Vect(flg)
								Else
									ReDim Preserve Vect(flg)
								End If
								ReDim Preserve tbl((flg + 1) * 7)
								' データを工程用ベクトル構造体へセット
								Call GETFIELD_TFDT(TFDT, WW1(0))
								Vect(flg).stxy(0) = WW1(0).R(0)
								Vect(flg).stxy(1) = WW1(0).R(1)
								Vect(flg).endxy(0) = WW1(0).R(2)
								Vect(flg).endxy(1) = WW1(0).R(3)
								Vect(flg).R = WW1(0).R(6) '100301

								flg = flg + 1
								If TFDT.RID = 4 Then
									ReDim CENTERXY(1) '100315
									ReDim tbl(7 * ((flg * 2) + 1))
									' siu becomes the number of elements PGetRLine2 wrote into
									' tbl, seven values each. Value 0 is 0 for a line, else an
									' arc. Lines use values 1-4 for start and end. Arcs use 1-2
									' centre, 3 radius, 4-5 start and end angle, 6 flag.
									siu = PGetRLine2(flg, Vect, tbl)
									If (ww + 2 * siu + 1) >= mm Then
										mm = ww + 2 * siu + 1 + 100
										ReDim Preserve plp(3, mm)
									End If

									Select Case Linetbl(1, j)
										Case 0, 1
											For i = 0 To siu - 1
												If tbl(i * 7) = 0 Then
													If (i = 0 And Linetbl(1, j) = 0) Then
														plp(0, ww) = 0
														' tbl coordinates are scaled by 100000, so a value
														' of 1234500 becomes 12.345.
														plp(1, ww) = tbl(1 + i * 7) / 100000
														plp(2, ww) = tbl(2 + i * 7) / 100000
														ww = ww + 1
													End If
													plp(0, ww) = 0
													plp(1, ww) = tbl(3 + i * 7) / 100000
													plp(2, ww) = tbl(4 + i * 7) / 100000
													ww = ww + 1
												Else
													' Angles are in hundredths of a degree: 9000 / 18000
													' * π = π/2, which is 90°.
													CENTERXY(0) = tbl(4 + i * 7) / 18000 * Math.PI
													CENTERXY(1) = tbl(5 + i * 7) / 18000 * Math.PI
													If (i = 0 And Linetbl(1, j) = 0) Then
														plp(0, ww) = 0
														plp(1, ww) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(0))
														plp(2, ww) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(0))
														ww = ww + 1
													End If
													plp(0, ww) = 1
													plp(1, ww) = tbl(1 + i * 7) / 100000
													plp(2, ww) = tbl(2 + i * 7) / 100000
													ww = ww + 1
													plp(0, ww) = 2
													plp(1, ww) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(1))
													plp(2, ww) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(1))
													plp(3, ww) = tbl(6 + i * 7)
													ww = ww + 1
												End If
											Next
										Case 2
											For i = siu - 1 To 0 Step -1
												If tbl(i * 7) = 0 Then
													plp(0, ww) = 0
													plp(1, ww) = tbl(1 + i * 7) / 100000
													plp(2, ww) = tbl(2 + i * 7) / 100000
													ww = ww + 1
												Else
													CENTERXY(0) = tbl(4 + i * 7) / 18000 * Math.PI
													CENTERXY(1) = tbl(5 + i * 7) / 18000 * Math.PI
													plp(0, ww) = 1
													plp(1, ww) = tbl(1 + i * 7) / 100000
													plp(2, ww) = tbl(2 + i * 7) / 100000
													ww = ww + 1
													plp(0, ww) = 2
													plp(1, ww) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(0))
													plp(2, ww) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(0))
													' Walking an arc backwards inverts its flag, so tbl
													' value 0 becomes 1 and anything else becomes 0.
													If tbl(6 + i * 7) = 0 Then plp(3, ww) = 1 Else plp(3, ww) = 0
													ww = ww + 1
												End If
											Next
										Case 3 '-----------スタートポイント＝アークスタートポイント
											' エンティティ数をカウント
											sn = 0
											For i = 0 To siu - 1
												If tbl(i * 7) > 0 Then sn += 1
											Next
											' Needed slots: one per element, plus one more per arc
											' for its centre.
											sn = sn + siu
											If (ww + (sn)) >= mm Then
												mm = mm + 100
												ReDim Preserve plp(3, mm)
											End If
											' Moves the existing points up by sn. The last point
											' written below is the entity point that matched the
											' old chain start, and it lands on that old start at
											' index sn.
											For i = ww To 1 Step -1
												plp(0, i + sn - 1) = plp(0, i - 1)
												plp(1, i + sn - 1) = plp(1, i - 1)
												plp(2, i + sn - 1) = plp(2, i - 1)
												plp(3, i + sn - 1) = plp(3, i - 1)
											Next
											ww = ww + sn
											sn = 0
											' Mode 3 walks the elements backwards. Index 0 gets
											' the entity end, which becomes the new chain start.
											For i = siu - 1 To 0 Step -1
												If tbl(i * 7) = 0 Then
													If i = siu - 1 Then
														plp(0, 0) = 0
														plp(1, 0) = tbl(3 + i * 7) / 100000
														plp(2, 0) = tbl(4 + i * 7) / 100000
														sn = sn + 1
													End If
													plp(0, sn) = 0
													plp(1, sn) = tbl(1 + i * 7) / 100000
													plp(2, sn) = tbl(2 + i * 7) / 100000
													sn = sn + 1
												Else
													CENTERXY(0) = tbl(4 + i * 7) / 18000 * Math.PI
													CENTERXY(1) = tbl(5 + i * 7) / 18000 * Math.PI
													If i = siu - 1 Then
														plp(0, sn) = 0
														plp(1, sn) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(1))
														plp(2, sn) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(1))
														sn = sn + 1
													End If
													plp(0, sn) = 1
													plp(1, sn) = tbl(1 + i * 7) / 100000
													plp(2, sn) = tbl(2 + i * 7) / 100000
													sn = sn + 1
													plp(0, sn) = 2
													plp(1, sn) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(0))
													plp(2, sn) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(0))
													If (tbl(6 + i * 7) = 0) Then
														plp(3, sn) = 1
													Else
														plp(3, sn) = 0
													End If
													sn = sn + 1
												End If
											Next
										Case Else
											'-----------アークエンドポイント＝スタートポイント
											' エンティティ数をカウント
											sn = 0
											For i = 0 To siu - 1
												If tbl(i * 7) > 0 Then sn = sn + 1
											Next
											sn = sn + siu

											If (ww + (sn)) >= mm Then
												mm = mm + 100
												ReDim Preserve plp(3, mm)
											End If

											For i = ww To 1 Step -1
												plp(0, i + sn - 1) = plp(0, i - 1)
												plp(1, i + sn - 1) = plp(1, i - 1)
												plp(2, i + sn - 1) = plp(2, i - 1)
												plp(3, i + sn - 1) = plp(3, i - 1)
											Next
											ww = ww + sn

											sn = 0
											' Mode 4 walks forward from the entity start, which
											' becomes the new chain start.
											For i = 0 To siu - 1
												If tbl(i * 7) = 0 Then
													If i = 0 Then
														plp(0, 0) = 0
														plp(1, 0) = tbl(1 + i * 7) / 100000
														plp(2, 0) = tbl(2 + i * 7) / 100000
														sn = sn + 1
													End If
													plp(0, sn) = 0
													plp(1, sn) = tbl(3 + i * 7) / 100000
													plp(2, sn) = tbl(4 + i * 7) / 100000
													sn = sn + 1
												Else
													CENTERXY(0) = tbl(4 + i * 7) / 18000 * Math.PI
													CENTERXY(1) = tbl(5 + i * 7) / 18000 * Math.PI
													If i = 0 Then
														plp(0, sn) = 0
														plp(1, sn) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(0))
														plp(2, sn) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(0))
														sn = sn + 1
													End If
													plp(0, sn) = 1
													plp(1, sn) = tbl(1 + i * 7) / 100000
													plp(2, sn) = tbl(2 + i * 7) / 100000
													sn = sn + 1

													plp(0, sn) = 2
													plp(1, sn) = tbl(1 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Cos(CENTERXY(1))
													plp(2, sn) = tbl(2 + i * 7) / 100000 + tbl(3 + i * 7) / 100000 * Math.Sin(CENTERXY(1))
													plp(3, sn) = tbl(6 + i * 7)
													sn = sn + 1
												End If
											Next
									End Select
								End If
							End If
						Else
							' This branch handles entities of another typ, one record at a time.
							' The RID 2 record gives the centre in R(0),R(1); the closing record
							' gives the endpoints in R(0..3).
							If ww + 3 >= mm Then  '100216
								mm = mm + 100 '100216
								ReDim Preserve plp(3, mm)
							End If
							Select Case Linetbl(1, j)
								Case 0, 1
									If TFDT.RID = 2 Then
										If Linetbl(1, j) = 0 Then
											' For the first entity, the slots are fixed: 0 start,
											' 1 centre, 2 end. ww reaches 3 after both records.
											plp(0, 1) = 1
											plp(1, 1) = TFDT.R(0) : plp(2, 1) = TFDT.R(1)
										Else
											plp(0, ww) = 1
											plp(1, ww) = TFDT.R(0) : plp(2, ww) = TFDT.R(1)
										End If
									Else
										If (Linetbl(1, j) = 0) Then
											plp(0, 0) = 0
											plp(1, 0) = TFDT.R(0) : plp(2, 0) = TFDT.R(1)
											plp(0, 2) = 2
											plp(1, 2) = TFDT.R(2) : plp(2, 2) = TFDT.R(3) : plp(3, 2) = 0
											ww = ww + 1
										Else
											plp(0, ww) = 2
											plp(1, ww) = TFDT.R(2) : plp(2, ww) = TFDT.R(3) : plp(3, ww) = 0
										End If
									End If
								Case 2
									If TFDT.RID = 2 Then
										plp(0, ww) = 1
										plp(1, ww) = TFDT.R(0) : plp(2, ww) = TFDT.R(1)
									Else
										plp(0, ww) = 2
										plp(1, ww) = TFDT.R(0) : plp(2, ww) = TFDT.R(1) : plp(3, ww) = 1
									End If
								Case 3
									If TFDT.RID = 2 Then
										' Moves the points up by two, so the old chain start lands
										' at index 2 and the centre goes to index 1.
										For mejyr = ww To 1 Step -1
											plp(0, mejyr + 1) = plp(0, mejyr - 1) : plp(1, mejyr + 1) = plp(1, mejyr - 1) : plp(2, mejyr + 1) = plp(2, mejyr - 1) : plp(3, mejyr + 1) = plp(3, mejyr - 1)
										Next
										plp(0, 1) = 1 : plp(1, 1) = TFDT.R(0) : plp(2, 1) = TFDT.R(1)
									Else
										' Index 2 already holds the old chain start, which equals
										' this arc's start (siu 3). So only its kind and inverted
										' flag are set, and the entity end becomes the point at
										' index 0.
										plp(0, 0) = 0 : plp(1, 0) = TFDT.R(2) : plp(2, 0) = TFDT.R(3)
										plp(0, 2) = 2 : plp(3, 2) = 1
									End If
								Case Else
									If TFDT.RID = 2 Then
										For mejyr = ww To 1 Step -1
											plp(0, mejyr + 1) = plp(0, mejyr - 1) : plp(1, mejyr + 1) = plp(1, mejyr - 1) : plp(2, mejyr + 1) = plp(2, mejyr - 1) : plp(3, mejyr + 1) = plp(3, mejyr - 1)
										Next
										plp(0, 1) = 1 : plp(1, 1) = TFDT.R(0) : plp(2, 1) = TFDT.R(1)
									Else
										plp(0, 0) = 0 : plp(1, 0) = TFDT.R(0) : plp(2, 0) = TFDT.R(1)
										plp(0, 2) = 2 : plp(3, 2) = 0
									End If
							End Select
							ww = ww + 1
						End If
						' Multi-record entities go on with the next record; any other RID ends the
						' entity.
						If Not (TFDT.RID = 2 Or TFDT.RID = 3) Then Exit Do '100303
						ip = ip + 1
					End If
				Loop
			Next j
			If (ww > 0) Then
				'輪郭をデータへセット
				PutData.Add("S P 0")
				'外形
				For i = 0 To ww - 1
					linebuf = ""
					If (i = 0) Then
						XY_Cnv(plp(1, i), plp(2, i), linebuf)
						PutData.Add("OB " & linebuf & " I")
					ElseIf (plp(0, i) = 0) Then
						XY_Cnv(plp(1, i), plp(2, i), linebuf)
						PutData.Add("OS " & linebuf)
					ElseIf (plp(0, i) = 1) Then
						XY_Cnv(plp(1, i), plp(2, i), linebuf2)
					Else '200129
						XY_Cnv(plp(1, i), plp(2, i), linebuf)
						linebuf = linebuf & " " : linebuf = linebuf & linebuf2 & " "
						If (plp(3, i) = 0) Then
							linebuf = linebuf & "N"
						Else
							linebuf = linebuf & "Y"
						End If
						PutData.Add("OC " & linebuf)
					End If
				Next
				PutData.Add("OE")
				PutData.Add("SE")
				ProfileSet = 0
				Exit Function
			End If
		End If

' Also reached by falling through when chaining finds nothing more to join.
NO_PROF_ERR:
		' **** エラー発生 ****
		ProfileSet = -1
		Exit Function
	End Function
	''' <summary>
	''' Returns 1 after every segment is written, or -1 at the first LineCnv that does not return 1.
	''' flg 0 draws through DISP_PP_CHAR and anything else through DISP_BP_CHAR; either way the
	''' segment count is read from WW(0).R(20) and the segments from WXY00.
	''' </summary>
	Private Function StringCnv(ByVal flg As Integer, ByRef pp As Single, ByVal symno As Integer, ByRef PutData As ArrayList, Optional ByVal dcode As Short = 0, Optional ByVal xx As Double = 0, Optional ByVal yy As Double = 0, Optional ByVal Ang As Double = 0) As Integer
		Dim ind As Integer

		If (flg = 0) Then
			DISP_PP_CHAR(1, pp, 13, xx, yy, 0, 0)
		Else
			DISP_BP_CHAR(pp, xx, yy, Ang)
		End If

		For ind = 0 To (WW(0).R(20) - 1)
			If LineCnv(symno, WXY00(ind).x1, WXY00(ind).y1, WXY00(ind).x2, WXY00(ind).y2, PutData, dcode) <> 1 Then
				Return -1
			End If
			' FidId advances once per written segment. If a write fails, the increments made so
			' far stay.
			FidId = FidId + 1
		Next

		' After the loop, FidId ends at its start value plus the segment count minus one. With
		' zero segments, it ends one lower.
		FidId = FidId - 1

		Return 1
	End Function
#End Region
#End Region
End Class
