' Builds a board report dialog. On load it reads the board's ID file, fills the header labels and
' calls Tansi_cnt. Tansi_cnt walks the front and back part records and every pattern record to
' count parts, lands and pads. It also gathers distinct stack, line, circle, flash, pad and layer
' codes into fixed tables, then sorts them. PartCH and STCK share state with Tansi_cnt through
' class fields (Pix, PNo, Scode) that the caller must set before each call. When the first button
' is clicked, the tables filled at load are written into Work.txt under TEMP_DIR, one section per
' checked box, and the file is handed to Wpad; the second button closes the form.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary
Imports Common
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.ShellUtility
Imports Common.CollectionUtility
Imports Common.Declare_Nclstd
Imports Common.Structures_MODULE

Friend Class Breport
	Inherits System.Windows.Forms.Form
	'
	Private Bufend As Integer
	''' <summary>
	''' Index 0 counts parts taken from TF_IX(270), index 1 those from TF_IX(271), the front and
	''' back part ranges.
	''' </summary>
	Private PartCnt(1) As Integer
	''' <summary>
	''' The first index is 0 for records walked by PartCH through a part and 1 for pattern records
	''' walked in Tansi_cnt. The second index is 0 for land records (typ 13) and 1 for pad-type
	''' records (typ 2, 11, 12, 14). Labels and report rows add the two sources together.
	''' </summary>
	Private LandCnt(1, 1) As Integer
	Private StckCnt As Short
	''' <summary>
	''' Distinct land codes, up to 10000 slots (0 to 9999), filled by STCK and sorted ascending at
	''' the end of Tansi_cnt.
	''' </summary>
	Private StckTbl(9999) As Short
	Private StckCnt2 As Short
	''' <summary>
	''' Distinct triples per land: column 0 is the code, columns 1 and 2 are Dataf.L(0) and
	''' Dataf.L(1). Rows are sorted by column 1, then 2, then 0 so the stack section can group them
	''' by layer pair.
	''' </summary>
	Private StckTbl2(9999, 2) As Short
	Private PrtCNT As Short '部品数
	''' <summary>
	''' Distinct (part number, BF_IX flag) pairs seen by PartCH. Back-side numbers arrive negated,
	''' so the same number on both sides gives two entries.
	''' </summary>
	Private PnameTbl(9999) As Pname_Tbl
	Private Structure Pname_Tbl
		Dim PNo As Short
		Dim Hflg As Byte
	End Structure
	'
	Private Bname As String '基板名
	''' <summary>
	''' LineTbl, KTbl, PadTbl, FlashTbl and LayTbl each hold distinct values, with the count kept in
	''' the field just before them. Each insert is a linear search over the filled part, so arrival
	''' order only matters until the sorts in Tansi_cnt.
	''' </summary>
	Private LineCnt As Short
	Private LineTbl(9999) As Short
	Private KCnt As Integer
	Private KTbl(9999) As Integer
	Private PadCnt As Short
	Private PadTbl(9999) As Short
	Private FlashCnt As Short
	Private FlashTbl(9999) As Short
	Private LayCnt As Short
	Private LayTbl(9999) As Short
	''' <summary>
	''' Parts-list rows for report section 4, resized to 0..20000 there and filled from index 1.
	''' </summary>
	Private Ref_Tbl() As REF_WK_Renamed
	Private WK As REF_WK_Renamed
	Private PEP As Integer
	Private EP As Integer
	''' <summary>
	''' Pix, PNo and Scode pass data from Tansi_cnt to PartCH and on to STCK as fields rather than
	''' parameters, so they must be set before each of those calls.
	''' </summary>
	Private Pix As Integer
	Private L As Integer
	Private SP As Integer
	Private PSP As Integer
	Private PNo As Integer
	Private Scode As Short
	'
	Private Cmd1(1) As System.Windows.Forms.Button
	Private Check1(4) As System.Windows.Forms.CheckBox
	'
	Private Sub InitializeButtons()
		' Binds the designer controls into arrays so GetSelectedIndex can resolve the clicked
		' button and loops can index the check boxes; Breport_InitString writes through these
		' arrays, so this must run first.
		Cmd1(0) = _Cmd1_0
		Cmd1(1) = _Cmd1_1
		Check1(0) = _Check1_0
		Check1(1) = _Check1_1
		Check1(2) = _Check1_2
		Check1(3) = _Check1_3
		Check1(4) = _Check1_4
	End Sub
	'****************************************************************
	'       機能      : 文字列を指定文字数単位で保存
	'       返り値    : String  : 1/部品配置数,2/物理層数の切り捨て後
	'       機能説明  : 文字列を指定文字数単位で保存
	'       備考      : 無
	'****************************************************************
	Function MojiSepN(ByRef st As String, ByRef Slen As Short, ByRef MOJI As String, ByRef num As String) As String
		' Splits a trailing run of digits from the trimmed string into num and puts the leading
		' part in MOJI. It returns a sort key exactly Slen characters long: letters on the left,
		' spaces, digits on the right. For "R12" with Slen 15 the key is "R", twelve spaces, "12";
		' "R2" gives "R", thirteen spaces, "2", so R2 sorts before R12 as text.
		On Error GoTo ERR_Renamed
		Dim i As Short
		Dim j As Short
		Dim StrT As String
		Dim L As Short
		Dim flgn As Short
		' The return value defaults to the untrimmed input, so every early exit below (empty text,
		' too long, no trailing digits, no room to pad) hands back st unchanged.
		MojiSepN = st
		StrT = Trim(st)
		L = Len(StrT)
		If L = 0 Or Slen <= 0 Then
			MOJI = ""
			num = ""
			Exit Function
		End If

		' Text longer than Slen is not split: MOJI gets the whole trimmed text and num is empty.
		If L > Slen Then
			MOJI = StrT
			num = ""
			Exit Function
		End If

		flgn = 0
		' Scans from the end; a character between "/" and ":" is a digit 0 to 9, and j finishes on
		' the first digit of the trailing run.
		For i = L To 1 Step -1
			If Mid(StrT, i, 1) > "/" And Mid(StrT, i, 1) < ":" Then
				flgn = 1
				j = i
			Else
				Exit For
			End If
		Next 
		If flgn <> 0 Then
			' When the whole text is digits it is right-aligned in Slen columns, e.g. "42" with
			' Slen 15 becomes 13 spaces then "42".
			If j = 1 Then
				num = StrT
				MOJI = ""
				MojiSepN = Space(Slen - Len(num)) & StrT
				Exit Function
			End If
			MOJI = Strings.Left(StrT, j - 1)
			num = Strings.Right(StrT, L - j + 1)
			' Since L is at most Slen here, this holds only when Slen equals L, leaving no room
			' for padding.
			If Slen <= Len(num) + Len(MOJI) Then
				Exit Function
			End If
			MojiSepN = MOJI & Space(Slen - Len(MOJI) - Len(num)) & num
		Else
			MOJI = StrT
			num = ""
		End If

		Exit Function
ERR_Renamed: 
		' Overflow (error 6) leaves the text unsplit in MOJI; the function returns whatever value
		' had been set before the error.
		If Err.Number = 6 Then 'オーバーフロー
			MOJI = StrT
			num = ""
		Else
		End If
	End Function
	'*******************************************************
	'   機能      : 各種数量カウント
	'   返り値    : なし
	'   機能説明  :
	'   備考      : 無
	'******************************************************
	Private Sub Tansi_cnt()
		Dim i As Short
		Dim j As Short
		Dim LastIx As Short
		Dim Gap As Short
		Dim Lim As Short
		Dim Pair As Short
		Dim Swaps As Short
		Dim Tmp As Short
		Dim Work1 As PUB1
		Work1.Initialize()
		On Error GoTo ERR_Renamed
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' Counters and table lengths reset here, so running again recounts from scratch; stale
		' table entries past each count are simply overwritten as new ones arrive.
		PartCnt(0) = 0
		PartCnt(1) = 0
		LandCnt(0, 0) = 0
		LandCnt(0, 1) = 0
		LandCnt(1, 0) = 0
		LandCnt(1, 1) = 0
		StckCnt = 0
		StckCnt2 = 0
		PrtCNT = 0
		LineCnt = 0
		KCnt = 0
		PadCnt = 0
		LayCnt = 0
		FlashCnt = 0
		'
		If TF_IX(270).flg = 1 And TF_IX(270).SP < TF_IX(270).EP Or (TF_IX(271).flg = 1 And TF_IX(271).SP < TF_IX(271).EP) Then
			For i = 270 To 271
				If TF_IX(i).flg = 0 Or TF_IX(i).SP = TF_IX(i).EP Then  'レコードが有効でないか、または接続してない場合
				Else '>>1281  部品の処理  <<
					L = CInt(TF_IX(i).SP)
					Do While L < TF_IX(i).EP
						'   レコードが有効かどうか調べる
						Select Case TF_DT(L).flg '       フラグを調べる
							Case 0
							Case Else
							'           ｸﾞﾙｰﾌﾟｺｰﾄﾞは無視する
							If TF_DT(L).IID = 9 Then
								' A group record (IID 9) carries in R(0) the index to continue
								' from, so the walk jumps there. Continue Do then tests that index
								' against EP again.
								L = CInt(TF_DT(L).R(0))
								Continue Do
							End If
							'           部品のとき
							If TF_DT(L).typ = 17 Then
								' For a part record (typ 17), R(7) indexes BF_IX for the part, and
								' its B_NO is negated for the back side. Pix and PNo must be set
								' here because PartCH reads them from fields.
								PartCnt(i - 270) += 1
								Pix = CInt(TF_DT(L).R(7))
								PNo = BF_IX(Pix).B_NO  '部品番号
								If i = 271 Then PNo = -PNo
								Call PartCH(i, Work1) '8/21-2 データ取り込み
							End If
						End Select
						L += 1
					Loop
				End If
			Next 
		End If
		' Part counts and part-owned land counts are final at this point; the pattern pass below
		' only adds to LandCnt(1, ...).
		Lbl2(0).Text = Trim(Str(PartCnt(0)))
		Lbl2(1).Text = Trim(Str(PartCnt(1)))
		Lbl2(2).Text = Trim(Str(PartCnt(0) + PartCnt(1)))
		Lbl2(3).Text = Trim(Str(LandCnt(0, 0)))
		Lbl2(6).Text = Trim(Str(LandCnt(0, 1)))

		' Indices 256 to 271 are skipped so part ranges are not counted as pattern; 1 to 255, 272
		' and 273 are walked.
		For i = 1 To 273 '>>1291  パターン処理  <<
			If i > 255 And i < 272 Then '>>1301  部品情報以外の処理  <<
			Else
				Select Case TF_IX(i).flg
					Case 0
					Case Else 'パターン以外の処理
					SP = CInt(TF_IX(i).SP)
					EP = CInt(TF_IX(i).EP)
					Do While SP < EP
						'  レコードが有効かどうか調べる
						Select Case TF_DT(SP).flg '     フラグを調べる
							Case 0
							Case Else
							'                   ｸﾞﾙｰﾌﾟｺｰﾄﾞは無視する
							If TF_DT(SP).IID = 9 Then
								SP = CInt(TF_DT(SP).R(0))
								Continue Do
							End If
							'
							If TF_DT(SP).typ = 13 Then '>>1351  ランドの処理  <<
								' For a land, GETFIELD_TFDT fills Work1 with the layer pair that
								' STCK stores next to the code placed in Scode.
								GETFIELD_TFDT(TF_DT(SP), Work1)
								Scode = TF_DT(SP).DCD
								Call STCK(Work1)
								LandCnt(1, 0) = LandCnt(1, 0) + 1
							End If
							' One record can match several of the checks below; for example typ 11
							' is both a pad and a layer entry. Each GoTo label only skips the
							' insert of its own check, never the later checks.
							If TF_DT(SP).typ < 11 And TF_DT(SP).typ <> 2 Then  '>>1371  線の処理  <<
								Scode = TF_DT(SP).DCD
								For j = 0 To LineCnt - 1
									If LineTbl(j) = Scode Then GoTo 11
								Next 

								LineTbl(LineCnt) = Scode
								LineCnt = LineCnt + 1
							End If
11: 
							' Records with IID 3 and typ 1 feed the overlapping-circle table.
							If TF_DT(SP).IID = 3 And TF_DT(SP).typ = 1 Then '>>1381  重複円の処理  <<
								Scode = TF_DT(SP).DCD
								For j = 0 To KCnt - 1
									If KTbl(j) = Scode Then GoTo 12
								Next 

								KTbl(KCnt) = Scode
								KCnt += 1
							End If
12: 
							' The layer table stores the record's L value rather than its code.
							If TF_DT(SP).typ <> 13 And TF_DT(SP).typ < 16 Then '>>1391  層の処理  <<
								Scode = TF_DT(SP).L
								For j = 0 To LayCnt - 1
									If LayTbl(j) = Scode Then GoTo 13
								Next 

								LayTbl(LayCnt) = Scode
								LayCnt += 1
							End If
13: 
							' Pattern pads also count into LandCnt(1, 1), and their codes go to
							' FlashTbl, whereas PartCH puts part pad codes into PadTbl.
							If TF_DT(SP).typ = 2 Or TF_DT(SP).typ = 11 Or TF_DT(SP).typ = 12 Or TF_DT(SP).typ = 14 Then '>>1401  パッドの処理 <<
								LandCnt(1, 1) = LandCnt(1, 1) + 1
								Scode = TF_DT(SP).DCD
								For j = 0 To FlashCnt - 1
									If FlashTbl(j) = Scode Then GoTo 14
								Next 

								FlashTbl(FlashCnt) = Scode
								FlashCnt = FlashCnt + 1
							End If
						End Select
14: 
						SP += 1
					Loop 'パターン以外の処理
				End Select
			End If
		Next 
		' Comb sort: each pass divides the gap by 1.3, rounding down but never below 1, and
		' sorting stops after a gap-1 pass with no swaps. With 5 entries LastIx is 4 and the gaps
		' run 3, 2, 1, 1 and so on. The same pattern repeats for each table below.
		If StckCnt > 1 Then 'スタックテーブルのソート
			LastIx = StckCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If StckTbl(j) > StckTbl(Pair) Then
						Tmp = StckTbl(j)
						StckTbl(j) = StckTbl(Pair)
						StckTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		If LineCnt > 1 Then '線テーブルのソート
			LastIx = LineCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If LineTbl(j) > LineTbl(Pair) Then
						Tmp = LineTbl(j)
						LineTbl(j) = LineTbl(Pair)
						LineTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		If KCnt > 1 Then '重複円テーブルのソート
			LastIx = KCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If KTbl(j) > KTbl(Pair) Then
						Tmp = KTbl(j)
						KTbl(j) = KTbl(Pair)
						KTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		If PadCnt > 1 Then 'パッドテーブルのソート
			LastIx = PadCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If PadTbl(j) > PadTbl(Pair) Then
						Tmp = PadTbl(j)
						PadTbl(j) = PadTbl(Pair)
						PadTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		If LayCnt > 1 Then '層テーブルのソート
			LastIx = LayCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If LayTbl(j) > LayTbl(Pair) Then
						Tmp = LayTbl(j)
						LayTbl(j) = LayTbl(Pair)
						LayTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		If FlashCnt > 1 Then 'フラッシュテーブルのソート
			LastIx = FlashCnt - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If FlashTbl(j) > FlashTbl(Pair) Then
						Tmp = FlashTbl(j)
						FlashTbl(j) = FlashTbl(Pair)
						FlashTbl(Pair) = Tmp
						Swaps += 1
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		' Rows are swapped as whole triples, ordered by column 1, then column 2, then column 0,
		' which is the grouping the stack section of the report relies on.
		If StckCnt2 > 1 Then 'スタックテーブルのソート
			LastIx = StckCnt2 - 1
			Gap = LastIx
			Do 
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = LastIx - Gap
				For j = 0 To Lim
					Pair = j + Gap
					If StckTbl2(j, 1) > StckTbl2(Pair, 1) Then
						For i = 0 To 2
							Tmp = StckTbl2(j, i)
							StckTbl2(j, i) = StckTbl2(Pair, i)
							StckTbl2(Pair, i) = Tmp
						Next 
						Swaps += 1
					ElseIf StckTbl2(j, 1) = StckTbl2(Pair, 1) Then 
						If StckTbl2(j, 2) > StckTbl2(Pair, 2) Then
							For i = 0 To 2
								Tmp = StckTbl2(j, i)
								StckTbl2(j, i) = StckTbl2(Pair, i)
								StckTbl2(Pair, i) = Tmp
							Next 
							Swaps += 1
						ElseIf StckTbl2(j, 2) = StckTbl2(Pair, 2) Then 
							If StckTbl2(j, 0) > StckTbl2(Pair, 0) Then
								For i = 0 To 2
									Tmp = StckTbl2(j, i)
									StckTbl2(j, i) = StckTbl2(Pair, i)
									StckTbl2(Pair, i) = Tmp
								Next 
								Swaps += 1
							End If
						End If
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1
		End If
		' Pattern counts go to labels 4 and 7; the totals of both sources go to labels 5 and 8.
		Lbl2(4).Text = Trim(Str(LandCnt(1, 0)))
		Lbl2(7).Text = Trim(Str(LandCnt(1, 1)))
		Lbl2(5).Text = Trim(Str(LandCnt(0, 0) + LandCnt(1, 0)))
		Lbl2(8).Text = Trim(Str(LandCnt(0, 1) + LandCnt(1, 1)))
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
ERR_Renamed: 
		' Error 53 (file not found) resumes at the next statement. Any other error ends the count
		' with a message, leaving the counts as far as they got.
		If Err.Number = 53 Then 'ファイルが見つからない
			Bufend = 0
			Resume Next
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		j = MsgBox(ResourcesGetString(4149) & Err.Number & ": " & ErrorToString, , (ResourcesGetString(1562)))
	End Sub
	'*******************************************************
	' 機能       : 部品対応テーブルに格納
	'       返り値    : なし
	'       機能説明  : 部品対応テーブルに格納
	'       備考      : 無
	'*******************************************************
	Private Sub PartCH(ByRef m As Short, ByRef Dataf As PUB1)
		Dim i As Short
		' Each (part number, flag) pair is recorded once; a repeat jumps straight to the record
		' walk, which still runs for every part instance.
		For i = 0 To PrtCNT - 1
			If PnameTbl(i).PNo = PNo And PnameTbl(i).Hflg = BF_IX(Pix).flg Then GoTo P_CH_X
		Next 

		PnameTbl(PrtCNT).PNo = PNo
		PnameTbl(PrtCNT).Hflg = BF_IX(Pix).flg
		PrtCNT = PrtCNT + 1
P_CH_X: 
		' m is 270 or 271, so m - 270 picks the front or back range of this part's records in
		' BTF_DT.
		PSP = CInt(BF_IX(Pix).SP(m - 270)) '開始ポイント
		PEP = CInt(BF_IX(Pix).EP(m - 270)) '終了ポイント
PTX: 
		'* 8/21-4 改修
		Do While PSP < PEP
			If BTF_DT(PSP).flg <> 0 Then 'レコードが有効な場合
				If BTF_DT(PSP).IID = 9 Then
					' For a group record, the loop jumps to R(0) and re-enters the loop head
					' through PTX so the new PSP is tested against PEP.
					PSP = CInt(BTF_DT(PSP).R(0))
					GoTo PTX
				End If
				If BTF_DT(PSP).typ = 13 Then '>>ランドの処理 <<
					GETFIELD_TFDT(BTF_DT(PSP), Dataf)
					Scode = BTF_DT(PSP).DCD
					Call STCK(Dataf)
					LandCnt(0, 0) = LandCnt(0, 0) + 1
				End If
				' Unlike the pattern pass, typ 7 is also left out of the line table here.
				If BTF_DT(PSP).typ < 11 And BTF_DT(PSP).typ <> 2 And BTF_DT(PSP).typ <> 7 Then '>>線の処理<<
					Scode = BTF_DT(PSP).DCD
					For i = 0 To LineCnt - 1
						If LineTbl(i) = Scode Then GoTo 11
					Next 

					LineTbl(LineCnt) = Scode
					LineCnt += 1
				End If
11: 
				If BTF_DT(PSP).typ = 2 Or BTF_DT(PSP).typ = 11 Or BTF_DT(PSP).typ = 12 Or BTF_DT(PSP).typ = 14 Then '>>パッドの処理<<
					Scode = BTF_DT(PSP).DCD
					For i = 0 To PadCnt - 1
						If PadTbl(i) = Scode Then GoTo 12
					Next 

					PadTbl(PadCnt) = Scode
					PadCnt += 1
12: 
					' A typ 2 pad counts as a land only when R(7) > -1 and its layer L matches a
					' Pcnv entry (1 to Pcnv(0).PNo) whose L_ZOK is 2 or 12. The search stops at
					' the first matching Pcnv entry. Types 11, 12 and 14 always count.
					If BTF_DT(PSP).typ = 2 Then
						If BTF_DT(PSP).R(7) > -1 Then
							Scode = BTF_DT(PSP).L
							For i = 1 To Pcnv(0).PNo
								If Pcnv(i).LNO = Scode Then
									If Pcnv(i).L_ZOK = 2 Or Pcnv(i).L_ZOK = 12 Then
										LandCnt(0, 1) = LandCnt(0, 1) + 1
									End If
									Exit For
								End If
							Next 
						End If
					Else
						LandCnt(0, 1) = LandCnt(0, 1) + 1
					End If
				End If
				If BTF_DT(PSP).typ <> 13 And BTF_DT(PSP).typ < 16 Then '>>層の処理<<
					Scode = BTF_DT(PSP).L
					For i = 0 To LayCnt - 1
						If LayTbl(i) = Scode Then GoTo 14
					Next 

					LayTbl(LayCnt) = Scode
					LayCnt += 1
				End If
			End If
14: 
			PSP += 1
		Loop
	End Sub
	' 機能       : スタックテーブルに格納する
	'       返り値    : なし
	'       機能説明  : スタックテーブルに格納す
	'       備考      : 無
	'*******************************************************
	Private Sub STCK(ByRef Dataf As PUB1)
		Dim i As Short
		' The caller sets Scode, and Dataf must already hold the record's fields from
		' GETFIELD_TFDT. The code enters StckTbl once and the triple enters StckTbl2 once, so one
		' code used on two layer pairs gives two StckTbl2 rows.
		For i = 0 To StckCnt - 1
			If StckTbl(i) = Scode Then GoTo 31
		Next 

		StckTbl(StckCnt) = Scode
		StckCnt += 1
31: 
		For i = 0 To StckCnt2 - 1
			If StckTbl2(i, 0) = Scode And StckTbl2(i, 1) = Dataf.L(0) And StckTbl2(i, 2) = Dataf.L(1) Then Exit Sub
		Next 

		StckTbl2(StckCnt2, 0) = Scode
		StckTbl2(StckCnt2, 1) = Dataf.L(0)
		StckTbl2(StckCnt2, 2) = Dataf.L(1)
		StckCnt2 = StckCnt2 + 1
	End Sub
	' 機能       : レポートデータ作成・データをファイルに書き込む(文字列の作成)
	'       返り値    : なし
	'       機能説明  : レポートデータ作成・データをファイルに書き込む
	'       備考      : 無
	'****************************************************************
	Private Sub Cmd1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd1_0.Click, _Cmd1_1.Click
		Dim K0 As Integer
		Dim FILE_NAME As String
		Dim Lno1 As Short
		Dim Gap As Short
		Dim i As Integer
		Dim Lim As Short
		Dim CmdIndex As Short
		Dim PIdx As Integer
		Dim m As Integer
		Dim DataItem As Long
		Dim flln As String
		Dim k2 As Short
		Dim Stno2 As Short
		Dim flg2 As String
		Dim Bf_info As System.IO.FileInfo
		Dim fno As FileUtility.ReportOut
		Dim cnt As Integer
		Dim ex As String
		Dim ws As String
		Dim PrevNm As String
		Dim Stno As Short
		Dim Stno1 As Short
		Dim RefNm As String
		Dim StkNo As Integer
		Dim Ptr As Integer
		Dim fl As String
		Dim st As String
		Dim Swaps As Short
		Dim Lno2 As Short
		Dim SjLen As Integer
		'
		CmdIndex = GetSelectedIndex(eventSender, Cmd1)
		st = ""
		flg2 = ""
		ws = ""
		On Error GoTo ERR_Renamed
		If CmdIndex = 1 Then
			Call JOURNAL_PUT(ResourcesGetString(4151), -1, -1)
			MENU_code = 999
			MSG_DISP(999)
			MENU_NAME_DISP()
			
			Me.Close()
			Exit Sub
		End If

		' With no box checked, nothing is written and no message is shown.
		For i = 0 To 4
			If Check1(i).Checked = True Then GoTo MAKE_RPT
		Next 
		Exit Sub
MAKE_RPT: 
		' PCNV_Sort runs before section 0 reads Pcnv. The old output file is deleted so ReportOut
		' starts empty, and flln wraps the path in quotes for Wpad.
		PCNV_Sort()
		FILE_NAME = Trim(TEMP_DIR & "Work.txt")
		flln = """" + FILE_NAME + """"
		Bf_info = New System.IO.FileInfo(FILE_NAME)
		Bf_info.Delete()
		fno = New FileUtility.ReportOut(FILE_NAME, False)

		If Check1(0).Checked = True Then '>>1101 プリント  <<
			'                   プリント文の書き出し
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(273) & Bname & "]   " & GetDate())
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(274) & Bname)
			fno.WriteLine(ResourcesGetString(246) + Trim(PCB_ID.m(2))) 'ユーザー名
			fno.WriteLine(ResourcesGetString(305) + Trim(PCB_ID.m(3))) '設計者
			fno.WriteLine(ResourcesGetString(278) + Trim(PCB_ID.m(4))) '基板製造番号
			fno.WriteLine(ResourcesGetString(304) + Trim(PCB_ID.m(5))) '設計管理番号
			fno.WriteLine(ResourcesGetString(235) + Trim(PCB_ID.m(6))) 'コメント１
			fno.WriteLine(ResourcesGetString(236) + Trim(PCB_ID.m(7))) 'コメント２
			fno.WriteLine(ResourcesGetString(277) + Trim(Format(PCB_ID.s(2), "0")) + "mm") '最大長
			fno.WriteLine(ResourcesGetString(285) + Str(PCB_ID.s(1)) + ResourcesGetString(528)) '物理層数
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(23)) '部品数
			' Nstring right-aligns counts to 4 columns, e.g. 7 becomes "   7".
			DataItem = PartCnt(0)
			Call Nstring(DataItem, st)
			fno.WriteLine(Chr(9) + ResourcesGetString(87) + st) '表部品数
			DataItem = PartCnt(1)
			Call Nstring(DataItem, st)
			fno.WriteLine(Chr(9) + ResourcesGetString(88) + st) '裏部品数
			DataItem = PartCnt(0) + PartCnt(1)
			Call Nstring(DataItem, st)
			fno.WriteLine(Chr(9) + ResourcesGetString(103) + st) '合  計
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(22)) 'ランド数
			' Land table: row one holds part-owned lands and pads, row two pattern lands and pads,
			' row three their sums. The pad column of the sum row uses fixed spaces instead of a
			' caption.
			DataItem = LandCnt(0, 0)
			Call Nstring(DataItem, st)
			fl = Chr(9) + ResourcesGetString(111) + st
			DataItem = LandCnt(0, 1)
			Call Nstring(DataItem, st)
			fl += Chr(9) + ResourcesGetString(6169) + st
			fno.WriteLine(fl)
			DataItem = LandCnt(1, 0)
			Call Nstring(DataItem, st)
			fl = Chr(9) + ResourcesGetString(104) + st
			DataItem = LandCnt(1, 1)
			Call Nstring(DataItem, st)
			fl += Chr(9) + ResourcesGetString(4039) + st
			fno.WriteLine(fl)
			DataItem = LandCnt(0, 0) + LandCnt(1, 0)
			Call Nstring(DataItem, st)
			fl = Chr(9) + ResourcesGetString(11) + st '合  計
			DataItem = LandCnt(0, 1) + LandCnt(1, 1)
			Call Nstring(DataItem, st)
			fl += Chr(9) + "               " + st
			fno.WriteLine(fl)
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(1268)) '部品コード毎の使用数
			' Stno starts at 99 so the first Pcnv entry opens a group header. A new header is
			' written whenever PNo differs from the previous entry.
			Stno = 99
			For i = 1 To Pcnv(0).PNo
				Stno1 = Pcnv(i).PNo
				If Stno1 <> Stno Then
					Stno = Pcnv(i).PNo
					fl = "[P" & Trim(Str(Stno1)) & " "
					st = ""
					For m = 1 To PL_TBL(0).PNo
						If Stno1 = PL_TBL(m).PNo Then
							Select Case PL_TBL(m).P_ZOK
								Case 0
									st = ResourcesGetString(1856) '表
								Case 1
									' P_ZOK 1 gets a different caption when the part code is 1.
									If Stno1 = 1 Then
										st = ResourcesGetString(6399) '表 + 裏
									Else
										st = ResourcesGetString(3745) '全層部品
									End If
								Case 2
									st = ResourcesGetString(3468) '裏
								Case 3
									st = ResourcesGetString(3183) '同層部品
								Case Else
									st = ResourcesGetString(2870) 'その他の部品
							End Select
							Exit For
						End If
					Next 
					fno.WriteLine("")
					fno.WriteLine(fl + st + "]")
					fno.WriteLine(ResourcesGetString(5961)) 'コード リンク桁数 層名
				End If
				' fl ends up as a single space before the code.
				fl = ""
				st = ""
				fl += st & " "
				K0 = Pcnv(i).LNO
				st = Trim(Str(K0))
				' The code is padded on the right to 4 characters, e.g. 12 becomes "12" followed
				' by two spaces.
				DataItem = 4 - Len(st)
				If DataItem > 0 Then st += Space(DataItem) '上位スペース
				fl += st ' 設計コード（番）
				' The code indexes TF_IX to get its layer number, which in turn gives the layer
				' name.
				K0 = TF_IX(K0).L_ZOK ' 番に対応した層番号
				st = ""
				flg2 = "" ' スケール
				st = DataSetLibrary.DataSet.Instance().Atr.LayerName(K0)
				st += flg2

				' Padding counts Shift-JIS bytes, so a double-byte character takes two of the 22
				' columns and names line up in fixed-width text; longer names are not cut.
				SjLen = GetSJisCodeBytes(st)
				If SjLen < 22 Then
					st += StrDup(22 - SjLen, " "c)
				End If
				fl += st

				' Layer numbers 121 to 140 and 141 to 320 each get their own trailing caption;
				' other numbers get none.
				If K0 > 120 And K0 < 321 Then
					If K0 > 140 Then
						fl += ResourcesGetString(6616)
					Else
						fl += ResourcesGetString(6617)
					End If
				End If
				fno.WriteLine(fl)
			Next 
		End If

		If Check1(1).Checked = True Then '>>1141  使用スタックの書き出し  <<
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(258) & Bname & "]   " & GetDate())
			fno.WriteLine("")
			' The 999 sentinels force a row header on the first StckTbl2 entry.
			Lno1 = 999
			Lno2 = 999
			fl = ""
			fno.WriteLine(Space(5) & ResourcesGetString(7397)) ' 使 用 ス テ ッ プ
			For i = 0 To StckCnt2 - 1
				' Because StckTbl2 is sorted by layer pair, each pair forms one run. Its row
				' starts with the two layer numbers and units, padded to 13, and the codes follow,
				' right-aligned in 3 columns.
				If StckTbl2(i, 1) <> Lno1 Or StckTbl2(i, 2) <> Lno2 Then
					If fl <> "" Then
						fno.WriteLine(fl)
					End If
					Lno1 = StckTbl2(i, 1)
					Lno2 = StckTbl2(i, 2)
					fl = "    " + Str(Lno1) + ResourcesGetString(4464) + "-" + Trim(Str(Lno2)) + ResourcesGetString(4464) + " "
					If Len(fl) < 13 Then
						fl += Space(13 - Len(fl))
					End If
				End If
				st = Trim(Str(StckTbl2(i, 0)))
				If Len(st) < 3 Then
					st = Space(3 - Len(st)) + st
				End If
				fl += " " + st
				' Once a row passes 70 characters it is written and continued on a line indented
				' 15 spaces.
				If Len(fl) > 70 Then
					fno.WriteLine(fl)
					fl = Space(15)
				End If
			Next 
			If Trim(fl) <> "" Then
				fno.WriteLine(fl)
			End If
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(7)) ' ステップ
			' Each land code is looked up in ST_TABL entries 1 to ST_TABL(0).SCD. When absent only
			' a caption line is written; otherwise m keeps the matching index for the detail
			' lines.
			For i = 0 To StckCnt - 1
				fno.WriteLine("")
				StkNo = StckTbl(i)
				For m = 1 To ST_TABL(0).SCD
					If StkNo = ST_TABL(m).SCD Then GoTo A
				Next 
				fno.WriteLine(ResourcesGetString(237) + Trim(Str(StkNo)) + ResourcesGetString(1278)) 'ｽﾃｯﾌﾟ
				Continue For
A: 
				If ST_TABL(m).NTH <> 0 Then
					st = " NTH"
				Else
					st = ""
				End If
				fno.WriteLine(ResourcesGetString(237) + Trim(Str(StkNo)) + "】" & st) 'ｽﾃｯﾌﾟ

				' The eight detail lines print DC entries in the order 2, 0, 4, 5, 6, 3, 1, 7,
				' each as a 4-column code from DCstring followed by its size from DSstring.
				K0 = ST_TABL(m).DC(2)
				Call DCstring(K0, st)
				fl = ResourcesGetString(615) + st '(Ｘ移動量
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(0)
				Call DCstring(K0, st)
				fl = ResourcesGetString(616) + st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(4)
				Call DCstring(K0, st)
				fl = ResourcesGetString(482) + st '(スケール /X
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(5)
				Call DCstring(K0, st)
				fl = ResourcesGetString(481) + st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(6)
				Call DCstring(K0, st)
				fl = ResourcesGetString(480) + st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(3)
				Call DCstring(K0, st)
				fl = ResourcesGetString(504) + st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(1)
				Call DCstring(K0, st)
				fl = ResourcesGetString(505) + st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)

				K0 = ST_TABL(m).DC(7)
				fl = ResourcesGetString(457)
				Call DCstring(K0, st)
				fl += "        " & st
				Call DSstring(K0, st)
				fno.WriteLine(fl + " " + st)
			Next 
		End If

		If Check1(2).Checked = True Then '>>1221  使用線幅の書き出し  <<
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(260) & Bname & "]   " & GetDate())
			fno.WriteLine("")

			fno.WriteLine(ResourcesGetString(3258) & ResourcesGetString(391)) ' 線 分
			fl = ""
			cnt = 0
			' Four "code -- size" pairs per row; a partly filled row is written after the loop.
			For i = 0 To LineCnt - 1
				K0 = LineTbl(i)
				Call DCstring(K0, st)
				fl += "  " + st
				Call DSstring(K0, st)
				fl += " -- " + st
				cnt = cnt + 1
				If cnt = 4 Then
					fno.WriteLine(fl)
					cnt = 0
					fl = ""
				End If
			Next 
			If cnt > 0 Then fno.WriteLine(fl)
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(5517) & ResourcesGetString(391)) '重複円
			fl = ""
			cnt = 0
			For i = 0 To KCnt - 1
				K0 = KTbl(i)
				Call DCstring(K0, st)
				fl += "  " + st
				Call DSstring(K0, st)
				fl += " -- " + st
				cnt = cnt + 1
				If cnt = 4 Then
					fno.WriteLine(fl)
					cnt = 0
					fl = ""
				End If
			Next 
			If cnt > 0 Then fno.WriteLine(fl)
			fno.WriteLine("")
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(211)) 'フラッシュコード
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(391))
			fl = ""
			cnt = 0
			For i = 0 To FlashCnt - 1
				K0 = FlashTbl(i)
				Call DCstring(K0, st)
				fl += "  " + st
				Call DSstring(K0, st)
				fl += " -- " + st
				cnt = cnt + 1
				If cnt = 4 Then
					fno.WriteLine(fl)
					cnt = 0
					fl = ""
				End If
			Next 
			If cnt > 0 Then fno.WriteLine(fl)
			fno.WriteLine("")
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(215)) 'パッド
			fno.WriteLine(ResourcesGetString(443))
			fl = ""
			cnt = 0
			For i = 0 To PadCnt - 1
				K0 = PadTbl(i)
				' DSstring overwrites the DCstring result, so each pad entry shows its size text
				' only, six per row.
				Call DCstring(K0, st)
				Call DSstring(K0, st)
				fl += " " + st
				cnt = cnt + 1
				If cnt = 6 Then
					fno.WriteLine(fl)
					cnt = 0
					fl = ""
				End If
			Next 
			If cnt > 0 Then fno.WriteLine(fl)
		End If

		If Check1(3).Checked = True Then '>>1231  使用層の書き出し   <<
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(259) & Bname & "]   " & GetDate())
			fno.WriteLine("")
			fno.WriteLine(ResourcesGetString(596))
			fl = ""
			cnt = 0
			For i = 0 To LayCnt - 1
				K0 = LayTbl(i)
				Call DCstring(K0, st)
				fl += "  " + st
				' LayTbl holds L values, and TF_IX(L).L_ZOK gives the layer number whose name is
				' shown in parentheses, padded to 22 Shift-JIS bytes, three per row.
				K0 = TF_IX(K0).L_ZOK '  番に対応した層番号
				st = ""
				flg2 = "" ' スケール
				st = DataSetLibrary.DataSet.Instance().Atr.LayerName(K0)
				st += flg2

				SjLen = GetSJisCodeBytes(st)
				If SjLen < 22 Then
					st += StrDup(22 - SjLen, " "c)
				End If
				fl += "(" & st & ")"
				cnt = cnt + 1
				If cnt = 3 Then
					fno.WriteLine(fl)
					cnt = 0
					fl = ""
				End If
			Next 
			If cnt > 0 Then fno.WriteLine(fl)
		End If
		If Check1(4).Checked = True Then '>>1241  部品表の書き出し   <<
			cnt = 0
			PrevNm = ""
			' Rows are filled from index 1 up to cnt; index 0 stays unused.
			ReDim Ref_Tbl(20000)
			For DataItem = 270 To 271 '表・裏部品をｽｷｬﾝ
				If TF_IX(DataItem).flg = 0 Or TF_IX(DataItem).SP = TF_IX(DataItem).EP Then  'レコードが有効でないか、または接続してない場合
				Else
					Ptr = CInt(TF_IX(DataItem).SP)
					Do While Ptr < TF_IX(DataItem).EP
						'  レコードが有効かどうかを調べる
						Select Case TF_DT(Ptr).flg
							Case 0
							Case Else
							If TF_DT(Ptr).IID = 9 Then
								Ptr = CInt(TF_DT(Ptr).R(0))
								Continue Do
							End If
							' Only records with IID 11 or 12 contribute; all others skip to X1 and
							' advance.
							If TF_DT(Ptr).IID <> 11 And TF_DT(Ptr).IID <> 12 Then GoTo X1
							If TF_DT(Ptr).typ = 17 Then '>>1253  部品の処理   <<
								cnt = cnt + 1
								PIdx = CInt(TF_DT(Ptr).R(7))
								ex = ""
								ex = BF_IX(PIdx).B_NM_String
								Ref_Tbl(cnt).pnm = ex
								' The sort key PNM2 is computed once per run of consecutive equal
								' names and copied for the rest. Since MojiSepN with width 50
								' depends only on the name, the copy equals a fresh computation.
								If PrevNm = ex Then
									Ref_Tbl(cnt).PNM2 = Ref_Tbl(cnt - 1).PNM2
								Else
									Ref_Tbl(cnt).PNM2 = MojiSepN(ex, 50, flg2, ws)
									PrevNm = ex
								End If
								GETFIELD_TFDT(TF_DT(Ptr), WW1(0))
								RefNm = ""
								' The reference name is built from up to 15 character codes in
								' WW1(0).c, ending at the first zero.
								For i = 0 To 14
									If WW1(0).c(i) = 0 Then Exit For
									RefNm += Chr(WW1(0).c(i))
								Next 
								Ref_Tbl(cnt).ref1 = RefNm
								Ref_Tbl(cnt).ref2 = MojiSepN(RefNm, 15, flg2, ws)
								Ref_Tbl(cnt).flg = " "
							End If
						End Select
X1: 
						Ptr += 1
					Loop
				End If
			Next 

			' With no part rows the file is closed and Wpad is not called, even if other sections
			' were written.
			If cnt = 0 Then
				fno.Close()
				MsgBox(ResourcesGetString(3622), , ResourcesGetString(1562)) ' "ATRレコードがありません.....作成できません"
				Exit Sub
			End If

			fno.WriteLine(ResourcesGetString(783) & "     ") ' 部品パターン接続 及び 部品配列表
			fno.WriteLine("     ")
			ex = Trim(B_FILE_NAME)
			' Drops the last four characters of the board file name, such as an extension with its
			' dot.
			ex = Strings.Left(ex, Len(ex) - 4)
			fno.WriteLine(ResourcesGetString(272) & ex) ' 基板名
			fno.WriteLine(ResourcesGetString(256) & SetDate())
			fno.WriteLine("     ")
			fno.WriteLine(ResourcesGetString(164))

			' The same comb sort runs over rows 1 to cnt, ordered by PNM2 then ref2. Names with
			' numeric suffixes therefore sort by number (see MojiSepN), and equal names end up
			' adjacent.
			Gap = cnt
			Do
				Gap = Int(Gap / 1.3)
				If Gap < 1 Then Gap = 1
				Swaps = 0
				Lim = cnt - Gap
				For i = 1 To Lim
					m = i + Gap
					If Ref_Tbl(i).PNM2 > Ref_Tbl(m).PNM2 Then
						WK = Ref_Tbl(i)
						Ref_Tbl(i) = Ref_Tbl(m)
						Ref_Tbl(m) = WK
						Swaps += 1
					ElseIf Ref_Tbl(i).PNM2 = Ref_Tbl(m).PNM2 Then 
						If Ref_Tbl(i).ref2 > Ref_Tbl(m).ref2 Then
							WK = Ref_Tbl(i)
							Ref_Tbl(i) = Ref_Tbl(m)
							Ref_Tbl(m) = WK
							Swaps += 1
						End If
					End If
				Next 
			Loop Until Swaps = 0 And Gap = 1

			PrevNm = ""
			flg2 = ""
			m = 0
			For i = 1 To cnt
				' Each new name opens a 100-dash separator and a row of three spaces plus the
				' name, padded to 20 columns, then two spaces and the run length right-aligned in
				' 4: 26 columns in all. Continuation rows start with 26 spaces so references line
				' up, five per row at most.
				If PrevNm = Ref_Tbl(i).pnm Then
					If m = 5 Then
						m = 0
						fno.WriteLine(flg2)
						flg2 = Space(26)
					End If
				Else
					If Trim(flg2) <> "" Then
						fno.WriteLine(flg2)
					End If
					Stno2 = 1
					m = 0
					' The run length counts following rows with the same name, relying on the sort
					' having made equal names adjacent.
					For k2 = i + 1 To cnt
						If Ref_Tbl(i).pnm = Ref_Tbl(k2).pnm Then
							Stno2 = Stno2 + 1
						Else
							Exit For
						End If
					Next 
					fno.WriteLine(StrDup(100, "-"))
					flg2 = "   " & Ref_Tbl(i).pnm
					If Len(flg2) >= 20 Then
						flg2 += " "
					Else
						flg2 += Space(20 - Len(flg2))
					End If
					ws = Trim(Str(Stno2))
					If Len(ws) < 4 Then
						ws = Space(4 - Len(ws)) & ws
					End If
					flg2 += "  " & ws
				End If
				m = m + 1
				' References longer than 12 characters get one trailing space; shorter ones are
				' padded to 13.
				ws = Ref_Tbl(i).ref1
				If Len(ws) > 12 Then
					ws += " "
				Else
					ws += Space(13 - Len(ws))
				End If
				flg2 += " " & Ref_Tbl(i).flg & " " & ws
				PrevNm = Ref_Tbl(i).pnm
			Next 
			fno.WriteLine(flg2)
		End If
		fno.Close()
		fno = Nothing
		' Wpad gets the quoted path only after the file is closed.
		Call Wpad(flln)

		Exit Sub
ERR_Renamed: 
		' Error 53 resumes at the next statement. Any other error closes the file if it is open
		' and shows the error number, without calling Wpad.
		If Err.Number = 53 Then 'ファイルが見つからない
			Bufend = 0
			Resume Next
		End If

		If Not fno Is Nothing Then fno.Close()
		i = MsgBox(ResourcesGetString(4150) & Err.Number & ": " & ErrorToString, , (ResourcesGetString(1562)))
		Exit Sub
	End Sub
	'*******************************************************
	'       機能      : 数字を4桁の文字列に変換する
	'       返り値    : なし
	'       機能説明  : 数字を4桁の文字列に変換
	'       備考      : 無
	'*******************************************************
	Private Sub Nstring(ByRef k As Long, ByRef st As String)
		Dim i As Short
		' Right-aligns the value in 4 columns. Text of 4 or more characters, e.g. 12345, is
		' returned as it is.
		st = Trim(Str(k))
		i = Len(st)
		If i > 3 Then Exit Sub
		st = Space(4 - i) + st
	End Sub
	'*******************************************************
	'       機能      : dcodeを4桁文字列に変換
	'       返り値    : なし
	'       機能説明  :
	'       備考      : 無
	'*******************************************************
	Private Sub DCstring(ByRef DC As Short, ByRef st As String)
		Dim i As Short
		' Right-aligns in 4 columns; longer text such as -1234 (5 characters) becomes 4 spaces.
		st = Trim(Str(DC))
		i = Len(st)
		If i > 4 Then
			st = Space(4)
			Exit Sub
		End If
		st = Space(4 - i) + st
	End Sub
	'*****************************************************
	'       機能      : dcodeから座標へのポインタを求め
	'       返り値    : 座標を返す
	'       機能説明  :
	'       備考      : 無
	'*****************************************************
	Private Sub DSstring(ByRef DC As Short, ByRef st As String)
		' Does a linear search of DC_TBL entries 1 to DC_TBL_MAX() for the code; when it is absent
		' the result is 13 spaces.
		Dim i As Short
		Dim j As Short
		Dim R2 As Double
		Dim R1 As Double
		'
		For i = 1 To DC_TBL_MAX()
			If DC = DC_TBL(i).cd Then GoTo A
		Next 
		st = Space(13)
		Exit Sub
A: 
		' The type modulo 16 picks the format. 0 or 8 prints one value, 15 prints the two sizes
		' COM_GETCASIZE derives from R(0), and anything else prints R(0),R(1). For example, R(0)
		' 0.2 and R(1) 1.5 give "0.200,1.500", 11 characters, padded to 14.
		j = DC_TBL(i).typ Mod 16
		If j = 0 Or j = 8 Then 'コードと座標
			st = Trim(Format(DC_TBL(i).R(0), "0.000"))
		ElseIf j = 15 Then 
			COM_GETCASIZE(CLng(DC_TBL(i).R(0)), R1, R2)
			st = Trim(Format(R1, "0.000")) + "," + Trim(Format(R2, "0.000"))
		Else
			st = Trim(Format(DC_TBL(i).R(0), "0.000")) + "," + Trim(Format(DC_TBL(i).R(1), "0.000"))
		End If
		i = Len(st)
		If i > 13 Then
			Exit Sub
		End If
		st += Space(14 - i)
		Exit Sub
	End Sub
	' 機能       : DialogBoxにデータ取り込み
	'       返り値    : なし
	'       機能説明  : DialogBoxにデータ取り込み
	'       備考      : 無
	'****************************************************************
	Private Sub Breport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'
		Dim fullpath As String
		'
		On Error GoTo ERR_Renamed
		'
		Call InitializeButtons()
		' InitializeButtons must run before this, since the caption setup writes through the Cmd1
		' and Check1 arrays.
		Call Breport_InitString()
		
		Call SetCharset(Me)
		
		' Places the dialog along the bottom edge of MIRACLE_1, centred horizontally.
		Me.Top = MIRACLE_1.Top + MIRACLE_1.Height - Me.Height
		Me.Left = MIRACLE_1.Left + (MIRACLE_1.Width - Me.Width) / 2
		
		' The ID file sits beside the board file, with the last three characters of its name
		' replaced by "PID". When it is absent, PCB_ID keeps what it already held.
		fullpath = Strings.Left(B_FILE_NAME, Len(B_FILE_NAME) - 3) & "PID"
		If GetFileExists(fullpath) Then
			DataSetLibrary.DataSet.ActiveBoardFile().Pid.LoadWork(fullpath, PCB_ID)
		End If
		' 基板名称取得
		Bname = Trim(PCB_ID.m(1))
		
		Lb3(0).Text = ResourcesGetString(4186) & Bname '基板名：
		Lb3(1).Text = ResourcesGetString(2578) & Trim(PCB_ID.m(2)) 'ユーザー名
		Lb3(2).Text = ResourcesGetString(5895) & Trim(PCB_ID.m(3)) '設計者
		Lb3(3).Text = ResourcesGetString(4212) & Trim(PCB_ID.m(4)) '基板製造番号
		Lb3(4).Text = ResourcesGetString(5887) & Trim(PCB_ID.m(5)) '設計管理番号
		Lb3(5).Text = ResourcesGetString(1910) & Trim(PCB_ID.m(6)) 'コメント１
		Lb3(6).Text = ResourcesGetString(1912) & Trim(PCB_ID.m(7)) 'コメント２
		Lb3(7).Text = ResourcesGetString(4195) & Trim(Str(PCB_ID.s(2))) '最大長
		Lb3(8).Text = ResourcesGetString(5174) & Str(PCB_ID.s(1)) '物理層数
		
		' Tansi_cnt runs once here; later clicks write these tables without recounting.
		Check1(0).Checked = True '初期値として作成基準を選択
		Call Tansi_cnt()
		Exit Sub
ERR_Renamed: 
		If Err.Number = 53 Then 'ファイルが見つからない
			Bufend = 0
			Resume Next
		End If

		' Any other error shows a message, and End then stops the whole application, not just this
		' form.
		Dim NCount as Short = MsgBox(ResourcesGetString(4149) & Err.Number & ": " & ErrorToString, , (ResourcesGetString(1562)))
		'
		End
	End Sub
	
	Private Sub Breport_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim NCount as Short
		
		' Every close path restores the menu state here; the close button also does this before
		' Me.Close, so on that path the reset runs twice.
		MENU_code = 999
		NCount = 999
		Call MSG_DISP(NCount)
		Call MENU_NAME_DISP()
	End Sub
	
	Private Sub Breport_InitString()
		
		' On Error Resume Next lets a single caption assignment fail without stopping the rest.
		On Error Resume Next
		
		Text = ResourcesGetString(4147) ' 基板レポート
		
		Check1(0).Text = ResourcesGetString(2991) ' 作成基準
		Cmd1(0).Text = ResourcesGetString(5733) ' 表示・印刷
		Cmd1(1).Text = ResourcesGetString(5482) ' 終 了
		Check1(1).Text = ResourcesGetString(2997) ' 使用スタック
		Check1(2).Text = ResourcesGetString(3004) ' 使用線幅
		Check1(3).Text = ResourcesGetString(3001) ' 使用層
		Check1(0).Text = ResourcesGetString(2991)
		Lbl1(8).Text = ResourcesGetString(2260) ' パッド数
		Lb3(8).Text = ResourcesGetString(5174) ' 物理層数
		Lb3(7).Text = ResourcesGetString(4195) ' 基板最大長
		Lb3(6).Text = ResourcesGetString(1912)
		Lb3(5).Text = ResourcesGetString(1910)
		Lb3(4).Text = ResourcesGetString(5887)
		Lb3(3).Text = ResourcesGetString(4212) ' 基板製造番号
		Lb3(2).Text = ResourcesGetString(5895)
		Lb3(1).Text = ResourcesGetString(2578)
		Lb3(0).Text = ResourcesGetString(4186)
		
		Lbl1(7).Text = ResourcesGetString(3885)
		Lbl1(6).Text = ResourcesGetString(4038)
		Lbl1(5).Text = ResourcesGetString(6167)
		Lbl1(4).Text = ResourcesGetString(2786)
		Lbl1(0).Text = ResourcesGetString(3885)
		Lbl1(3).Text = ResourcesGetString(5801)
		Lbl1(2).Text = ResourcesGetString(5699)
		Lbl1(1).Text = ResourcesGetString(6397)
	End Sub
End Class
