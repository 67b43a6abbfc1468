' Turns text drawing data into shapes. BLOCK_BUNKAI cuts a buffer into blocks at the current
' terminator EOB, falling back to a line feed, then a carriage return, then an appended "*". It
' passes each block to BLOCK_BUNKAI2, which splits it into letter fields through CC and KIRIDASI.
' BLOCK_BUNKAI2 then uses the mode values GSW, DSW and G36 to call TFDT_TEN_set, TFDT_MLINE_set,
' TFDT_CIRCLE_set or TFDT_ARC_set, or in region mode to write outline rows to RinTbl1. Between
' blocks the form keeps the previous position in BX, BY and the pending polyline vertices in
' MLINE, with their count in BB, so blocks must arrive in order. A move, a break in the line or an
' arc hands the pending vertices on first, and each setter call is followed by an update of PD_Tbl
' and PdKind.
Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' RinW and RinDC seed StRinW and StRinDC the first time a full circle is met while StRinDC is
	''' still zero; nothing in this file assigns them.
	''' </summary>
	Dim RinW As Single
	Dim RinDC As Short
	''' <summary>
	''' CEX_CNT counts the mapping pairs stored in CEX_DC; while it is zero, CEX_MAXDC is reset to
	''' 5000.
	''' </summary>
	Dim CEX_CNT As Short
	''' <summary>
	''' CEX_DC(0, j) holds an original aperture code of type 15 and CEX_DC(1, j) the new code issued
	''' for it, so later points with the same original code reuse the new one.
	''' </summary>
	Dim CEX_DC(,) As Short
	''' <summary>
	''' CEX_MAXDC is the next code to hand out; it starts at 5000 and rises by one per new aperture,
	''' e.g. 5000, then 5001.
	''' </summary>
	Dim CEX_MAXDC As Short

	'__________________________________
	'          PGM. ﾊﾟﾗﾒｰﾀ
	' ARG. - rec  : 処理する記録 (String)
	'        X,Y  : 処理開始時の現在座標
	'        X,Y  : 処理終了時の現在座標
	'__________________________________
	Private Function BLOCK_BUNKAI2(ByRef X As Double, ByRef Y As Double, ByVal rec As String, ByRef ERR_RTN As Short) As Integer
		' rec; EOBがない12バイトのデータを扱いたい
		Dim d As Single
        Dim j As Integer

        On Error GoTo Err_Renamed
		ii = 0 : jj = 0
		' FS and LS are 1-based character positions that bound the field text still waiting for
		' KIRIDASI.
		Dim FS As Single = 1
		Dim LS As Single = 0

        Dim ASC_NO As Integer
        Dim k As Short
        Dim THE3 As Single
        Dim THE0 As Double
        Dim sx, sy As Single
        Dim the_r As Double
        Dim i_val As Double
        Dim dcd As Short
        Dim dl As Single
        Dim LI As Integer
        Dim YYY As Integer
        Dim n As Integer
        Dim TfEP, TfCNT As Integer


        ' A character whose CC entry is positive starts a new field. The text since the previous
        ' such letter goes to KIRIDASI while KSW still holds the previous letter's code, and only
        ' then does KSW switch. For X100Y200* where CC marks only X and Y, the X at 1 passes the
        ' empty range 1..0, the Y at 5 passes 2..4 ("100"), and 6..8 ("200") is passed after the
        ' loop.
        For n = FS To rec.Length
            ASC_NO = Asc(rec.Chars(n - 1))

            ' A negative code from Asc rejects the whole block with ERR_RTN = 1.
            If ASC_NO < 0 Then
                ERR_RTN = 1
                Return -1
            End If
            If CC(ASC_NO) > 0 Then
                LS = n - 1
                If KIRIDASI(X, Y, FS, LS, rec) = False Then
                    Return -1
                End If
                KSW = CC(ASC_NO)
                FS = n + 1
                ' A GSW of 4 ends the scan at once, and the rest of the block is left unread.
                If GSW = 4 Then Exit For
            End If
        Next n
        ' After a full pass n is rec.Length + 1, so LS = rec.Length - 1 drops the last character,
        ' the terminator. After an early exit FS is already past LS, so nothing more is parsed.
        LS = n - 2
        If FS <= LS Then
            If KIRIDASI(X, Y, FS, LS, rec) = False Then
                Return -1
			End If
		End If

		' With LP_SW checked, G36 set and LPDC at 2, the block only feeds KIRIDASI; no shape is
		' made and BX, BY are left unchanged.
		If LP_SW.Checked And G36 And LPDC = 2 Then Return 1

        ' This also returns before the position update at the end.
        If GSW = 4 Then Return 1

        ' MSW = 1 with pending vertices hands them to TFDT_MLINE_set and clears BB, again without
        ' moving BX and BY.
        If MSW = 1 And BB > 0 Then
            Call MAXMIN(3, BX1, BY1, BX2, BY2)
            TFDT_MLINE_set(0, 1)
            PdW = TpGet(EP_Save)
            Dim gyawin As Integer = 0
            ' PD_Tbl(0, 0) is read as the index of the last entry, with zero meaning empty. A new
            ' entry is added only when the table is empty or when TpGet for record EP_Save differs
            ' from that last entry. The same rule follows every setter call below.
            If PD_Tbl(0, 0) = 0.0 Then
                gyawin = 1
            Else
                If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                    gyawin = 1
                End If
            End If


            If gyawin = 1 Then 'Wine制約解除
                ' PdKind gets bit 0 for LPDC 1 and bit 1 otherwise, but bit 1 only while PdKind is
                ' 0 or 1; e.g. 0 becomes 1 for LPDC 1, then 3 for LPDC 2.
                If LPDC = 1 Then
                    If (PdKind Mod 2 = 0) Then
                        PdKind = PdKind + 1
                    End If
                Else
                    If (PdKind \ 2) = 0 Then
                        PdKind = PdKind + 2
                    End If
                End If
                PD_Tbl.Add(LPDC, PdW, MenFlg)
            End If


            BB = 0
            Return 1
        End If
        ' DSW 3 passes X, Y to TFDT_TEN_set; a negative D_code skips straight to the position
        ' update.
        If DSW = 3 Then

            If D_code < 0 Then GoTo DSW1GSW23_2

            Call TFDT_TEN_set(X, Y)
            ' With PP(3) = 1, the first DC_TBL entry whose code matches the new record's code is
            ' examined, and a type 15 entry is replaced by a type 0 aperture.
            If PP(3) = 1 Then
                For k = 1 To DC_TBL_MAX()
                    If TF_DT(EP_Save).DCD = DC_TBL(k).cd Then
                        Select Case DC_TBL(k).typ
                            Case 15
                                If CEX_CNT > 0 Then
                                    ' Searches CEX_DC for an earlier mapping of the same code; j
                                    ' ends at CEX_CNT when there is none.
                                    For j = 0 To CEX_CNT - 1
                                        Select Case CEX_DC(0, j)
                                            Case DC_TBL(k).cd
                                                Exit For
                                        End Select

                                    Next
                                    '最大径のコード記録用配列 CEX_DC を探し、
                                    'インポート記録より以前に登録されていたものであれば、
                                    'その径のコード番号に書き換える。
                                    'なかったときは新規に径を登録する
                                    If j < CEX_CNT Then
                                        DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.SetDCD(EP_Save, CEX_DC(1, j))
                                        ' Leaves the DC_TBL loop, so no new aperture is made for a
                                        ' code that is already mapped.
                                        Exit For
                                    End If
                                Else
                                    '課題No.114 径登録数不足
                                    '対策：「1000」-->「5000」に変更
                                    CEX_MAXDC = 5000
                                End If

                                '径登録処理
                                If GetCASize(DC_TBL(k).R(0), i_val, the_r) = 0 Then
                                    If i_val < the_r Then
                                        dl = the_r
                                    Else
                                        dl = i_val
                                    End If
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(Nothing)
                                    LI = DC_TBL_MAX()
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(LI, CEX_MAXDC)
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.Settyp(LI, 0)
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetR(LI, 0, dl)
                                    DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.SetDCD(EP_Save, CEX_MAXDC)
                                    ' Records the pair and advances the code, e.g. code 20 maps to
                                    ' 5000 and a later type 15 code 21 maps to 5001.
                                    CEX_DC(0, CEX_CNT) = DC_TBL(k).cd
                                    CEX_DC(1, CEX_CNT) = CEX_MAXDC
                                    CEX_CNT = CEX_CNT + 1
                                    CEX_MAXDC = CEX_MAXDC + 1

                                End If
                            Case Else
                        End Select
                        ' Only the first matching DC_TBL entry is examined.
                        Exit For
                    End If
                Next
            End If
            BX = X
            BY = Y

            ' MAXMIN(1) runs after BX and BY take the point's position, and LBX, LBY then copy LX,
            ' LY as at the block's end.
            Call MAXMIN(1, BX1, BY1, BX2, BY2)
            LBX = LX
            LBY = LY
            PdW = TpGet(EP_Save)
            Dim hantei As Integer = 0
            If PD_Tbl(0, 0) = 0.0 Then
                hantei = 1
            Else
                If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                    hantei = 1
                End If
            End If


            If hantei = 1 Then 'Wine制約解除
                If LPDC = 1 Then
                    If (PdKind Mod 2 = 0) Then
                        PdKind = PdKind + 1
                    End If
                Else
                    If (PdKind \ 2) = 0 Then
                        PdKind = PdKind + 2
                    End If
                End If
                PD_Tbl.Add(LPDC, PdW, MenFlg)
            End If
        End If
        ' In region mode, a move with nothing pending does nothing here.
        If GSW = 1 And DSW = 2 And BB = 0 And G36 = 1 Then
        Else
            ' In region mode, a move that follows pending vertices is turned into a draw, so the
            ' GSW 1, DSW 1 branch below joins it to the outline instead of flushing it.
            If GSW = 1 And DSW = 2 And BB > 0 And G36 = 1 Then
                DSW = 1
            End If
            '       レコードが最初(BB=0の時)
            If GSW = 1 And DSW = 2 And BB > 0 Then
                'GAP終了時に最後のMLINEを処理
                Call MAXMIN(3, BX1, BY1, BX2, BY2)
                ' Outside region mode the pending vertices go to TFDT_MLINE_set, and in both modes
                ' BB is cleared.
                If G36 = 0 Then
                    TFDT_MLINE_set(0, 1)

                    PdW = TpGet(EP_Save)
                    Dim sakit As Integer = 0
                    If PD_Tbl(0, 0) = 0.0 Then
                        sakit = 1
                    Else
                        If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                            sakit = 1
                        End If
                    End If


                    If sakit = 1 Then 'Wine制約解除
                        If LPDC = 1 Then
                            If (PdKind Mod 2 = 0) Then
                                PdKind = PdKind + 1
                            End If
                        Else
                            If (PdKind \ 2) = 0 Then
                                PdKind = PdKind + 2
                            End If
                        End If
                        PD_Tbl.Add(LPDC, PdW, MenFlg)
                    End If
                End If
                BB = 0
            End If
            If GSW = 1 And DSW = 1 Then
                If BB > 0 Then
                    ' The pending polyline continues only if its last vertex is the current
                    ' position BX, BY.
                    If MLINE(BB).x1 = BX And MLINE(BB).y1 = BY Then
                        d = Math.Sqrt((X - BX) * (X - BX) + (Y - BY) * (Y - BY))
                        ' Outside region mode each draw adds a vertex. In region mode a step
                        ' shorter than KETA overwrites the last vertex instead, e.g. with KETA
                        ' 0.01 a 0.005 step moves the end point.
                        If G36 = 0 Or d >= KETA Then
                            BB = BB + 1
                            ReDim Preserve MLINE(BB)
                        End If
                        MLINE(BB).x1 = X : MLINE(BB).y1 = Y : MLINE(BB).r = 0
                    Else
                        '    MLINEを出力して初期化を行わないと1つ前のMLINEデータと繋がってしまう
                        'MLINEを出力するためにはBX1等のデータが必要なため先にMAXMINを呼ぶ 
                        Call MAXMIN(3, BX1, BY1, BX2, BY2)
                        If G36 = 0 Then
                            TFDT_MLINE_set(0, 1)

                            PdW = TpGet(EP_Save)
                            Dim sako As Integer = 0
                            If PD_Tbl(0, 0) = 0.0 Then
                                sako = 1
                            Else
                                If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                                    sako = 1
                                End If
                            End If


                            If sako = 1 Then 'Wine制約解除
                                If LPDC = 1 Then
                                    If (PdKind Mod 2 = 0) Then
                                        PdKind = PdKind + 1
                                    End If
                                Else
                                    If (PdKind \ 2) = 0 Then
                                        PdKind = PdKind + 2
                                    End If
                                End If
                                PD_Tbl.Add(LPDC, PdW, MenFlg)
                            End If
                        Else
                            Dim YY As Integer
                            ' In region mode each pending segment becomes a type 0 row of RinTbl1,
                            ' with both ends scaled by 100000. A segment after the first whose
                            ' ends match within 0.0001 is skipped. The table grows by 200 rows
                            ' when RinLen reaches RinMax.
                            For YY = 1 To BB - 1
                                If YY <> 1 And System.Math.Abs(MLINE(YY).x1 - MLINE(YY + 1).x1) < 0.0001 And System.Math.Abs(MLINE(YY).y1 - MLINE(YY + 1).y1) < 0.0001 Then Continue For
                                If RinLen >= RinMax Then
                                    RinMax = RinMax + 200
                                    ReDimRinTbl1(True, RinMax, 6)
                                End If
                                RinTbl1(RinLen, 0) = 0
                                RinTbl1(RinLen, 1) = MLINE(YY).x1 * 100000
                                RinTbl1(RinLen, 2) = MLINE(YY).y1 * 100000
                                RinTbl1(RinLen, 3) = MLINE(YY + 1).x1 * 100000
                                RinTbl1(RinLen, 4) = MLINE(YY + 1).y1 * 100000
                                RinLen = RinLen + 1
                            Next
                            BB = 0
                        End If
                        d = Math.Sqrt((X - BX) * (X - BX) + (Y - BY) * (Y - BY))
                        ' And binds before Or, so a new two-vertex polyline from BX, BY to X, Y
                        ' starts when LPDC is 0, or when the step is positive and at least StRinW.
                        If LPDC = 0 Or d >= StRinW And d > 0 Then
                            ReDim Preserve MLINE(2)
                            BB = 2 : MLINE(1).x1 = BX : MLINE(1).y1 = BY
                            MLINE(2).x1 = X : MLINE(2).y1 = Y : MLINE(1).r = 0 : MLINE(2).r = 0
                        End If
                    End If
                Else
                    '    '■IF BB<=0 THEN (MLINEへの次のデータを持っていなかったとき)
                    '        'レコードがG36またはG37ならre_proに返っていく
                    '        'そうでないばあいは、次の要素が登録されているMLINE先頭座標と一致するかどうかCheck
                    '        '                      一致してなければ()
                    '        '                      一致していれば レコードの種類をBBに登録する
                    If rec <> "G36*" And rec <> "G37*" Then
                        d = Math.Sqrt((X - BX) * (X - BX) + (Y - BY) * (Y - BY))
                        ' A zero-length draw outside region mode calls TFDT_TEN_set when D_code is
                        ' positive and starts no polyline.
                        If G36 = 0 And d < 0.0001 Then
                            If D_code > 0 Then
                                Call TFDT_TEN_set(X, Y)
                            End If
                        Else
                            ' Otherwise a two-vertex polyline from BX, BY to X, Y is started; in
                            ' region mode this happens only for a step of at least StRinW.
                            If G36 = 0 Or (d >= StRinW And d > 0) Then
                                ReDim Preserve MLINE(2)
                                BB = 2 : MLINE(1).x1 = BX : MLINE(1).y1 = BY
                                MLINE(2).x1 = X : MLINE(2).y1 = Y : MLINE(1).r = 0 : MLINE(2).r = 0
                            End If
                        End If
                    End If
                End If
            End If
            ' For an arc draw, the pending vertices are flushed first and then the arc itself is
            ' handled.
            If (GSW = 2 Or GSW = 3) And DSW = 1 Then
                If BB > 0 Then
                    '■BBが0より大きいのは別のレコードのMoveを行いレコードセット中断後再開したとき。
                    '                         (LINE|ARC|CSC) G36

                    '■レコードがGECのまえにG36なしレコードがある場合
                    '    ●MLINEを出力し、BBを0に修正する。
                    If G36 = 0 Then
                        Call MAXMIN(3, BX1, BY1, BX2, BY2)

                        TFDT_MLINE_set(0, 1)

                        PdW = TpGet(EP_Save)
                        Dim sake As Integer = 0
                        If PD_Tbl(0, 0) = 0.0 Then
                            sake = 1
                        Else
                            If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                                sake = 1
                            End If
                        End If


                        If sake = 1 Then 'Wine制約解除
                            If LPDC = 1 Then
                                If (PdKind Mod 2 = 0) Then
                                    PdKind = PdKind + 1
                                End If
                            Else
                                If (PdKind \ 2) = 0 Then
                                    PdKind = PdKind + 2
                                End If
                            End If
                            PD_Tbl.Add(LPDC, PdW, MenFlg)
                        End If
                    Else
                        '無意味な線分を削除　開始と終了が一致するものを削除する
                        Dim j_s As Integer = 1
                        Dim i_s As Integer
                        For i_s = 1 To BB - 1
                            If i_s <> 1 And System.Math.Abs(MLINE(i_s).x1 - MLINE(i_s + 1).x1) < (StRinW) And System.Math.Abs(MLINE(i_s).y1 - MLINE(i_s + 1).y1) < (StRinW) Then Continue For
                            MLINE(j_s).x1 = MLINE(i_s).x1
                            MLINE(j_s).y1 = MLINE(i_s).y1
                            MLINE(j_s + 1).x1 = MLINE(i_s + 1).x1
                            MLINE(j_s + 1).y1 = MLINE(i_s + 1).y1

                            j_s = j_s + 1
                        Next i_s
                        BB = j_s

                        For i_s = 1 To BB - 1
                            If RinLen >= RinMax Then
                                RinMax = RinMax + 200
                                ReDimRinTbl1(True, 6, RinMax)
                            End If

                            RinTbl1(RinLen, 0) = 0
                            RinTbl1(RinLen, 1) = MLINE(i_s).x1 * 100000
                            RinTbl1(RinLen, 2) = MLINE(i_s).y1 * 100000
                            RinTbl1(RinLen, 3) = MLINE(i_s + 1).x1 * 100000
                            RinTbl1(RinLen, 4) = MLINE(i_s + 1).y1 * 100000
                            RinLen = RinLen + 1

                        Next '線群
                    End If
                    BB = 0
                End If

                R = Math.Sqrt((ii * ii + jj * jj))
                If R < 0.001 Then
                    '非円弧
                    '今終点が円弧の始点に一致しないとみなす
                    GoTo DSW1GSW23_2
                End If
                If PP(5) = 0 Then
                    x0 = BX + ii
                    y0 = BY + jj
                Else
                    sx = X - BX : sy = Y - BY
                    If GSW = 3 Then dcd = 1 Else dcd = -1
                    If sx < 0 Then
                        y0 = BY - Math.Abs(jj) * dcd
                        If sy > 0 Then
                            x0 = BX - Math.Abs(ii) * dcd
                        Else
                            x0 = BX + Math.Abs(ii) * dcd
                        End If
                    Else
                        y0 = BY + Math.Abs(jj) * dcd
                        If sy > 0 Then
                            x0 = BX - Math.Abs(ii) * dcd
                        Else
                            x0 = BX + Math.Abs(ii) * dcd
                        End If
                    End If

                End If
                ' When LX and LY did not change since the previous block, the arc goes to
                ' TFDT_CIRCLE_set as a full circle.
                If LBX = LX And LBY = LY Then
                    Call MAXMIN(2, BX1, BY1, BX2, BY2)
                    Call TFDT_CIRCLE_set()
                    TfEP = TF_IX(ACT_SOU_NO).EP
                    TfCNT = TF_IX(ACT_SOU_NO).CNT
                    ' The first circle fixes StRinDC and StRinW from RinDC and RinW, and later
                    ' circles keep them.
                    If StRinDC = 0 Then
                        StRinDC = RinDC
                        StRinW = RinW
                    End If
                    ' The record is read, edited and written back with SetAt. In region mode a
                    ' type 3 record with R above half of StRinW becomes type 10 with code StRinDC.
                    ' Its R(2) shrinks by half of StRinW for LPDC 1 and grows by it for LPDC 2;
                    ' e.g. StRinW 0.2 changes R(2) by 0.1. For LPDC 2 the index goes to SPEP and
                    ' the center, scaled by 100000, to XYSV.
                    Dim TDT As Common.TFDATA_MODULE.TFDATA = DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.GetAt(EP_Save)
                    If R > StRinW / 2 And LPDC = 1 And G36 = 1 And TDT.typ = 3 Then
                        TDT.typ = 10
                        TDT.DCD = CShort(StRinDC)
                        TDT.R(2) = TDT.R(2) - (StRinW / 2)
                    End If
                    If (R > StRinW / 2) And LPDC = 2 And G36 = 1 And TDT.typ = 3 Then
                        SPEP(0) = EP_Save : SPEP(1) = EP_Save
                        TDT.typ = 10
                        TDT.DCD = CShort(StRinDC)
                        TDT.R(2) = TDT.R(2) + (StRinW / 2)
                        XYSV(0) = TDT.R(0) * 100000
                        XYSV(1) = TDT.R(1) * 100000

                    End If
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.SetAt(EP_Save, TDT)
                    PdW = TpGet(EP_Save)
                    Dim sakiyome As Integer = 0
                    If PD_Tbl(0, 0) = 0.0 Then
                        sakiyome = 1
                    Else
                        If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                            sakiyome = 1
                        End If
                    End If


                    If sakiyome = 1 Then 'Wine制約解除
                        If LPDC = 1 Then
                            If (PdKind Mod 2 = 0) Then
                                PdKind = PdKind + 1
                            End If
                        Else
                            If (PdKind \ 2) = 0 Then
                                PdKind = PdKind + 2
                            End If
                        End If
                        PD_Tbl.Add(LPDC, PdW, MenFlg)
                    End If

                Else

                    ' Finds the angles of the start point (slot 0) and the end point (slot 2)
                    ' around the center, in radians in 0..2π. It takes the atan of sy over |sx|,
                    ' mirrors it for a negative sx and wraps it when negative; e.g. (-1, 1) gives
                    ' 3π/4 and (1, -1) gives 7π/4. A vertical offset gives π/2 or 3π/2, and an
                    ' exact 0 becomes 0.00001.
                    wx(0) = BX : wy(0) = BY
                    wx(5) = X : wy(5) = Y
                    wx(2) = X : wy(2) = Y
                    For YYY = 0 To 2 Step 2
                        sx = wx(YYY) - x0
                        sy = wy(YYY) - y0
                        If sx = 0 Then
                            If wy(YYY) > y0 Then
                                THE(YYY) = Math.PI / 2 'RAD(90)
                            Else
                                THE(YYY) = Math.PI / 2 * 3 'RAD(270)
                            End If
                        Else
                            THE(YYY) = Math.Atan(sy / Math.Abs(sx))
                            If sx < 0 Then THE(YYY) = Math.PI - THE(YYY)
                            If THE(YYY) < 0 Then THE(YYY) = Math.PI * 2 + THE(YYY)
                            If THE(YYY) = 0 Then THE(YYY) = 0.00001
                        End If
                    Next YYY
                    ' MRsw flips GSW between 2 and 3, and because GSW is shared, the flip stays
                    ' for the blocks that follow.
                    If MRsw Then
                        If GSW = 2 Then GSW = 3 Else GSW = 2
                    End If
                    If GSW = 3 Then
                    Else
                        ' For GSW 2 the start and end angles are swapped before MAXMIN and
                        ' TFDT_ARC_set.
                        If GSW = 2 Then
                            the_r = THE(0) : THE(0) = THE(2) : THE(2) = the_r
                        End If
                    End If

                    Call MAXMIN(4, BX1, BY1, BX2, BY2)
                    If G36 = 0 Then
                        TFDT_ARC_set()

                        PdW = TpGet(EP_Save)
                        Dim sakiyomi As Integer = 0
                        If PD_Tbl(0, 0) = 0.0 Then
                            sakiyomi = 1
                        Else
                            If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                                sakiyomi = 1
                            End If
                        End If


                        If sakiyomi = 1 Then 'Wine制約解除
                            If LPDC = 1 Then
                                If (PdKind Mod 2 = 0) Then
                                    PdKind = PdKind + 1
                                End If
                            Else
                                If (PdKind \ 2) = 0 Then
                                    PdKind = PdKind + 2
                                End If
                            End If
                            PD_Tbl.Add(LPDC, PdW, MenFlg)
                        End If
                    Else
                        ' In region mode the arc becomes a type 1 row of RinTbl1, holding the
                        ' center and R scaled by 100000.
                        If RinLen >= RinMax Then
                            RinMax = RinMax + 200
                            ReDimRinTbl1(True, RinMax, 6)
                        End If

                        sx = X - BX : sy = Y - BY
                        dl = Math.Sqrt((sx * sx + sy * sy))
                        ' Arcs spanning less than 1 degree or more than 359 degrees are dropped,
                        ' and only the position is updated.
                        i_val = Math.Abs(THE(2) - THE(0))
                        If i_val < Common.UnitUtility.ToRadian(1) Or i_val > Common.UnitUtility.ToRadian(359) Then
                            GoTo DSW1GSW23_2
                        End If

                        '始まり角度と終り角度の小さい方から大きい方へ描画している場合
                        If THE(2) > THE(0) And GSW = 3 Or THE(2) < THE(0) And GSW = 2 Then
                            THE3 = (6.28318530717958 - Math.Abs(THE(2) - THE(0)))
                        Else
                            THE3 = Math.Abs(THE(2) - THE(0))
                        End If
                        RinTbl1(RinLen, 0) = 1
                        RinTbl1(RinLen, 1) = x0 * 100000
                        RinTbl1(RinLen, 2) = y0 * 100000
                        RinTbl1(RinLen, 3) = R * 100000
                        ' For GSW 2 the earlier swap is undone, so the row keeps the true start
                        ' and end angles with column 6 set to 1; GSW 3 stores 0.
                        If GSW = 2 Then
                            THE0 = THE(0)
                            THE(0) = THE(2)
                            THE(2) = THE0
                            RinTbl1(RinLen, 6) = 1
                        Else
                            RinTbl1(RinLen, 6) = 0
                        End If
                        ' Angles are stored in hundredths of a degree. When the start exceeds the
                        ' end it is lowered by 36000, e.g. 350 and 10 degrees become -1000 and
                        ' 1000.
                        RinTbl1(RinLen, 4) = THE(0) * 180 / Math.PI * 100 '終始角度
                        RinTbl1(RinLen, 5) = THE(2) * 180 / Math.PI * 100 '終始角度

                        If RinTbl1(RinLen, 4) > RinTbl1(RinLen, 5) Then
                            RinTbl1(RinLen, 4) = RinTbl1(RinLen, 4) - 36000 '終始角度
                        End If
                        'ネスト用CNC線群の本数
                        RinLen = RinLen + 1
                    End If
                End If
            End If
        End If
DSW1GSW23_2:
        ' Every path that reaches here makes the block's end point the new BX, BY and saves LX, LY
        ' for the full-circle test of the next arc.
        BX = X : BY = Y
        LBX = LX : LBY = LY

        Return 1
' Any runtime error ends the block and returns -1.
Err_Renamed:
        Return -1
    End Function

    Private Function BLOCK_BUNKAI(ByVal rec As String, ByRef X As Single, ByRef Y As Single, ByRef BLOCK_SW As Byte, ByRef DD_ZAN As String, ByRef ERR_RTN As Short, ByRef EOBSW As Short, ByRef EOB_ARI_SW As Short, ByRef EOB_ADD_SW As Short) As Integer
        Dim j, k_s As Integer
        Dim str1 As String
        On Error GoTo Err_Renamed
        ' Each pass finds the next EOB at or after j and hands the text up to and including that
        ' terminator to BLOCK_BUNKAI2.
        For j = 0 To rec.Length
            k_s = (rec.IndexOf(EOB, j))
            ' With BLOCK_SW 0 the progress bar DO_ING is advanced by j, and pending window
            ' messages are processed.
            If BLOCK_SW = 0 Then
                DO_ING.Value = DO_ING.Value + j
                My.Application.DoEvents()
            End If
            If k_s = -1 Then

                ' With BLOCK_SW 1, the text after the last terminator is kept in DD_ZAN for the
                ' caller.
                If BLOCK_SW = 1 Then
                    DD_ZAN = rec.Substring(j)
                End If
                ' EOBSW is ByRef and counts failed searches across calls. The first failure
                ' retries from the same j with a line feed, and the second with a carriage return,
                ' since j - 1 cancels the step of Next.
                EOBSW = EOBSW + 1
                Select Case EOBSW
                    Case 1
                        EOB = vbLf
                        j = j - 1
                        Continue For
                    Case 2
                        EOB = vbCr
                        j = j - 1
                        Continue For
                    Case Else
                        ' If no terminator has been found, "*" is appended and the whole text is
                        ' parsed as one block, with DD_ZAN cleared and BLOCK_SW set to 0.
                        If EOB_ARI_SW = False Then
                            EOB = "*"
                            EOB_ADD_SW = 1
                            rec = rec & "*"
                            str1 = rec
                            k_s = rec.Length
                            DD_ZAN = ""
                            BLOCK_SW = 0
                            If BLOCK_BUNKAI2(X, Y, str1, ERR_RTN) = -1 Then
                                Return -1
                            Else
                                Exit For
                            End If

                        Else
                            ' Otherwise EOB is reset from TX_IN(0).Text and 0 is returned, leaving
                            ' any remainder in DD_ZAN.
                            EOB = TX_IN(0).Text
                            Return 0
                        End If
                End Select

            End If
            ' EOB_ARI_SW records that a terminator was found, and KSW 8 is the field code given to
            ' any text before the block's first letter.
            EOB_ARI_SW = 1
            KSW = 8

            str1 = rec.Substring(j, k_s - j + 1)

            If BLOCK_BUNKAI2(X, Y, str1, ERR_RTN) = -1 Then
                Return -1
            End If

            ' Next adds one, so the next scan starts just past the terminator; a terminator at 11
            ' gives 12. A terminator at the end ends the loop, as no block follows it.
            j = k_s
            If j + 1 >= rec.Length Then Exit For
        Next
        ' A buffer ending in "*" leaves no remainder.
        If rec.Last = "*" Then
            DD_ZAN = ""
        End If
        Return 1
Err_Renamed:
        ' Resume Next carries on with the statement after the one that failed, so an error does
        ' not end the split.
        Resume Next
    End Function


End Class
