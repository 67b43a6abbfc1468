' Deletes the selected TF_DT records, clears the selection overlay, appends arc and point records
' to the active source, closes open mini windows and writes pointer record pairs. TFDT is a shared
' scratch record: the set routines fill it and pass it to TFDT_set, and BTFDT keeps its earlier
' contents around CF_TFDT_SET and CheckPTR. The TF_IX entry for ACT_SOU_NO supplies the write
' position (EP) and count (CNT), and SetEP_CNT stores them back after writing. SEL_SP(0) holds the
' number of selected ranges, and SEL_SP(i) to SEL_EP(i) bound range i.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.FilePackage
Imports Common


Partial Module DD_Module1
	
	'*************************************************************************************
	'*                                                                                   *
	'*      指定範囲のTFDATAを選択色(15)にする                                           *
	'*                                                                                   *
	'*************************************************************************************
	Public Sub SELECT_DATA_DEL(ByRef st As Short)
		
		Dim mode As Single
		Dim ik, BB As Single
		Dim RP_cnt, DL_FLGX, Nret As Short
		Dim CNT As Short
		Dim S_CNT, E_CNT As Double
		Dim O_CNT As Double
		st = 0
		
		' With no selected ranges nothing happens and st stays 0.
		If SEL_SP(0) = 0 Then Exit Sub
		
		RP_cnt = 999
		MSG_DISP(RP_cnt)
		
		If SOU_ALL_SEL_SW = 0 Then
			mode = MSGBOXF(UpgradeUtility.ResourcesGetString(6108), MsgBoxStyle.YesNo + MsgBoxStyle.Question, UpgradeUtility.ResourcesGetString(3723))
		Else
			Call SOU_PRC_MSG(mode)
		End If
		
		' mode is a Single holding the dialog result, so it can be compared with MsgBoxResult.No.
		' A No answer redraws with RP_cnt reset to 0 and deletes nothing.
		If mode = MsgBoxResult.No Then
			RP_cnt = 0
			Call CDISP_BLOCK(0, RP_TBL_CNT + 1, O_CNT, S_CNT, RP_cnt)
			Exit Sub
		End If
		
		' A flag of 2 from either check cancels the command before any record is touched.
		Call DEL_FLG_CHECK(DL_FLGX)
		If DL_FLGX = 2 Then
			'20150519
			Nret = 2
			COMMAND_CANCEL(Nret)
			Exit Sub
		End If
		
		Call CF_TFDT_SET(1, DL_FLGX)
		If DL_FLGX = 2 Then
			Call COMMAND_CANCEL(DL_FLGX)
			Exit Sub
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		If SOU_ALL_SEL_SW = 0 Then Call SELECT_DATA_clear(0)
		
		' When UCHI_FIND_SW is 88 the records are handed to SELECT_DATA_MOVE_OR_COPY instead of
		' being cleared here, and st stays 0.
		If UCHI_FIND_SW = 88 Then
			bid(0) = 0
			WX(9) = -1
			WY(9) = -1
			Call SELECT_DATA_MOVE_OR_COPY(0, ACT_SOU_NO, 0, 0)
		Else
			
			st = 1
			' Each range is walked inclusively; for example SEL_SP(ik)=5 and SEL_EP(ik)=7 visits
			' records 5, 6 and 7. A negative start skips the range.
			For ik = 1 To SEL_SP(0)
				
				BB = SEL_SP(ik)
				
				If BB >= 0 Then
					While True
						
						'====< 355 >======================================================
						TFDT = TF_DT(CInt(BB))
						'=================================================================
						
						If TFDT.flg = 1 Then
							' An IID 9 record, as CheckPTR writes, holds in R(0) the index where
							' the data continues. Continue While jumps there without the end
							' check, so a run split across pointer records is followed.
							If TFDT.IID = 9 Then
								BB = CSng(TFDT.R(0))
								Continue While
							End If
							' Records of typ 11 also have their Tfix entry reset through Setch
							' before the flag is cleared.
							If TF_DT(CInt(BB)).typ = 11 Then
								'====< 321 >======================================================
								DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).Setch(0, 0s)
								'=================================================================
							End If
							
							'====< 070702 >===================================================
							Call DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt, TfdtCollection).Setflg(CInt(BB), 0s)
							'=================================================================
							
							If TFDT.typ = 17 Then
								' Only the local copy is changed here; the stored flag was already
								' cleared by Setflg above.
								TFDT.flg = 0
								Call REF_NO_CHECK_SET(0, "")
							End If
							
						End If
						' The end check comes after processing, so the record at SEL_EP(ik) is
						' cleared too.
						If BB >= SEL_EP(ik) Then Exit While
						BB = BB + 1
					End While
				End If
				
			Next ik
			
			'=========================
			TFDT_UPDATE_SW(0) = 1
			'=========================
			
			Call UNDO_REG_DEL(SEL_SP(0))
			' After all ranges, the undo entry is registered with the range count and the block is
			' redrawn in mode 2.
			Call CDISP_BLOCK(2, RP_TBL_CNT + 1, O_CNT, S_CNT, CNT)
		End If
		
		Call DISP_SEL_INIT()
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Reset so that the next call asks through the message box again.
		SOU_ALL_SEL_SW = 0
		
	End Sub
	
	'*************************************************************************************
	'*      選択消去・選択取消し処理ルーチン                                             *
	'*************************************************************************************
	Public Sub SELECT_DATA_clear(ByRef Colormode As Short)
		Call work_dw.Disp.AfterDraw.DelItem("SELECT")
		
	End Sub
	
	'*************************************************************************************
	'*      円弧    作成・変更処理ルーチン                                               *
	'*************************************************************************************
	Public Sub TFDT_ARC_set()
		
		Dim J_FLG As Short
		Dim SP_WW, EP_WW As Single
		Dim SCNT As Short
		
		' A zero radius produces no arc.
		If R = 0 Then Exit Sub '2004/08/06追加
		
		' TFDT is saved because CF_TFDT_SET may change it. Restoring it afterwards discards
		' whatever that call left there.
		BTFDT = TFDT
		
		Call CF_TFDT_SET(1, J_FLG)
		
		If J_FLG = 2 Then
			Call COMMAND_CANCEL(J_FLG)
			Exit Sub
		End If
		
		TFDT = BTFDT '2001/03/05追加
		SP_WW = TF_IX(ACT_SOU_NO).EP
		SCNT = TF_IX(ACT_SOU_NO).CNT
		
		With TFDT
			
			.flg = 1
			
			' The first record stores the arc itself: centre x0,y0, radius R, and angles THE(0)
			' and THE(2).
			.IID = 2
			.L = ACT_SOU_NO
			.SGN = 99
			.RID = 2
			.typ = 4
			.POJ = CByte(PJ_sw)
			.GNO = 0
			.Lzok = 0
			.HZOK = 0
			.psg = 0
			.DCD = D_code
			.R(0) = x0
			.R(1) = y0
			.R(2) = R
			.R(3) = THE(0)
			.R(4) = THE(2)
			
			DO_ST(1) = SP_WW
			Call TFDT_set(SP_WW, SCNT, 0)
			
			' A second record (typ 5) reuses the other fields and stores the points WX(0),WY(0)
			' and WX(5),WY(5). So each arc takes two records, bracketed by DO_ST(1) and DO_EN(1).
			.RID = 4
			.typ = 5
			.R(0) = WX(0)
			.R(1) = WY(0)
			.R(2) = WX(5)
			.R(3) = WY(5)
			
			DO_EN(1) = SP_WW
			Call TFDT_set(SP_WW, SCNT, 0)
			
			'================================================================
			DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(CInt(ACT_SOU_NO), SP_WW, SCNT, 0)
			'================================================================
			
			If GBER_IN_SW = 0 Then Call UNDO_REG_ADD(1)
		End With
	End Sub
	
	'*************************************************************************************
	'*      点の作成・変更処理ルーチン                                                   *
	'*************************************************************************************
	Public Sub TFDT_TEN_set(ByRef X As Double, ByRef Y As Double)
		
		Dim J_FLG As Short
		Dim SP_WW As Single
		Dim SCNT As Short
		
		' Same save and restore as for arcs. A point needs one typ 2 record, so DO_ST(1) and
		' DO_EN(1) both get the same start position.
		BTFDT = TFDT
		Call CF_TFDT_SET(1, J_FLG)
		
		If J_FLG = 2 Then
			Call COMMAND_CANCEL(J_FLG)
			Exit Sub
		End If
		
		TFDT = BTFDT '2001/03/05追加
		SP_WW = TF_IX(ACT_SOU_NO).EP
		SCNT = TF_IX(ACT_SOU_NO).CNT
		
		With TFDT
			
			.flg = 1
			.IID = 2 '2001/03/01
			.L = ACT_SOU_NO
			.RID = 1 '保険
			'21/01/14
			.typ = 2
			.POJ = CByte(PJ_sw)
			.SGN = 99
			.GNO = 0
			.Lzok = 0
			.HZOK = 0
			.psg = 0
			.DCD = D_code
			.R(0) = X
			.R(1) = Y
			DO_ST(1) = SP_WW
			DO_EN(1) = SP_WW
			Call TFDT_set(SP_WW, SCNT, 0)
			'============================================
			DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(CInt(ACT_SOU_NO), SP_WW, SCNT, 0)
			'============================================
			
			If GBER_IN_SW = 0 Then Call UNDO_REG_ADD(1)
			
		End With
	End Sub
	
	'ミニウィンドウをアンロードする処理ルーチン
	Public Sub UNLOAD_MINI_FORM(ByRef m As Short)
		
		'色選択パレットが開かれてれば消す
		If mini_win_ON(11) = ShowStatus.Show Then COL_PAL.Close()
		
		'穴その他一覧ウィンドウが開かれてれば消す
		If mini_win_ON(12) = ShowStatus.Show Then HOLE_OTHR.Close()
		
		'１画面表示ウィンドウが開かれてれば消す
		If mini_win_ON(15) = ShowStatus.Show Then ONE_P.Close()
		
		'小型ステーションテーブルウィンドウが開かれてれば消す
		If mini_win_ON(8) = ShowStatus.Show Then STC_TBL.Close()
		
		'NCデーター確認ウィンドウが開かれてれば消す
		If mini_win_ON(20) = ShowStatus.Show Then NETF_LIST.Close()
		
		'部品データー検索ウィンドウが開かれてれば消す
		If mini_win_ON(21) = ShowStatus.Show Then CType(X_BUHIN_SRC, System.Windows.Forms.Form).Close()
		
		'定型パターン登録ウィンドウが開かれてれば消す
		If mini_win_ON(25) = ShowStatus.Show Then CType(frmPTN_PhLay, System.Windows.Forms.Form).Close()
		
		' Slots 26 and 34 both close the CUT form.
		If mini_win_ON(26) = ShowStatus.Show Then CType(CUT, System.Windows.Forms.Form).Close()
		
		If mini_win_ON(28) = ShowStatus.Show Then NET_VWIE.Close()
		
		If mini_win_ON(31) = ShowStatus.Show Then DISP_3D.Close()
		
		If mini_win_ON(34) = ShowStatus.Show Then CType(CUT, System.Windows.Forms.Form).Close()
		
		If mini_win_ON(37) = ShowStatus.Show Then frmPalette.Close()
		
		'2007/08/28 追加 三次元表示しているならば、それを消す
		If mini_win_ON(42) = ShowStatus.Show Then frm_3D.Close()
		
		' Only m=99 also closes mini (when BAI>1), AP_TBL with its flag reset, and frmRef
		' unconditionally.
		If m = 99 Then
			If BAI > 1 Then CType(mini, System.Windows.Forms.Form).Close()
			If mini_win_ON(10) = ShowStatus.Show Then
				mini_win_ON(10) = ShowStatus.Hide
				AP_TBL.Close()
			End If
			frmRef.Close()
		End If
		
	End Sub
	
	Private Sub CheckPTR(ByRef CNT As Short, ByRef WNO As Integer, ByRef fileAccess As FileAccessor)
		' The pair is written only when CNT reaches 99. It then resets CNT to 1, counting the
		' continuation record.
		If CNT <> 99 Then Return
		
		Dim TmpLen As Integer
		
		BTFDT = TFDT
		'書き込んだレコードのポインター
		TFDT.R(0) = WNO + 1
		' The record is encrypted for writing and decrypted again, so TFDT is readable when it is
		' reused for the second record.
		TFDT.flg = 1
		TFDT.IID = 9
		TmpLen = Len(TFDT)
		EnCryptBuf2(TmpLen, TFDT, 0s)
		fileAccess.PutData(TFDT, WNO)
		TmpLen = Len(TFDT)
		DeCryptBuf2(TmpLen, TFDT, 1s)
		
		'このレコードが書き込まれるレコード番号
		WNO = WNO + 1
		CNT = 0
		TFDT.flg = 1
		TFDT.IID = 10
		' Example: WNO=10 writes IID 9 at 10 pointing to 11, then IID 10 at 11 with R(0)=8,
		' leaving WNO=12.
		TFDT.R(0) = WNO - 3
		TmpLen = Len(TFDT)
		EnCryptBuf2(TmpLen, TFDT, 0s)
		fileAccess.PutData(TFDT, WNO)
		WNO = WNO + 1
		CNT = 1
		' The second record is not decrypted; restoring BTFDT replaces it anyway.
		TFDT = BTFDT
	End Sub
	
End Module
