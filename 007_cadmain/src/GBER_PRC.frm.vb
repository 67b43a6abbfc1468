' Handles file import setup for the form. It loads a table of layer number, file name and
' extension entries from a text file into LFIL, checks that table for duplicates, shows it in
' ListView1 and writes it back to SYSTEM.EXF. Put_View turns the displayed files in
' S_DT(1..DISP_MAX) into view layouts and entries in MIRACLE_1's layer lists. SET_ZOKU picks the
' layer number and attribute name for each S_DT slot. FILE_PASS supplies two working directories
' from SYSTEM.PAS.
Imports System.Math
Imports cad_main有償版.InterfaceModule
Imports DD_Module1
Imports Viewer_Module
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	
	'表示ファイル最大数
	
	'別作画ビューソート
	Private ADD_DISP As Boolean
	
	Public PROCESS_CMP As Boolean
	Public PROCESS_ERR As Boolean
	Private INS_SW As Short     '補正装置・挿入装置
	Private PROCESS_SW As Short
	Private Gin_ERR As Integer
	Private WKFlg As Short
	Private LAY_DEL As String
	Private BK_INDEX As Short          '(終点出力の白地判断用)
	Private first_sw As Short
	Private back_text As String
	Private MacroAddCnt As Integer  '5行目以降累積
	Private BK_code As Short
	Private Capcnt As Short
	Private GBData As String 'MakeGBDATA()で作成する文字列
	Private bm, bn, bo As Integer 'GBEdit()の分割位置
	Private Const MacroPre As String = "PELRANO_MACRO_"
	Private RinW_FLG As Boolean
	Private Kix As Integer
	Private CEX_MAX As Short
	
	'データテーブル
	'――（ ファイルテーブル ）――
	
	'ライン終点
	
	'セッテイング時のパス名
	
	'import 可能　番号と拡張子
	
	''作業中に設定を変更したか否か
	
	'読込元　X　Y位置　計算用
	
	'--------------------------------　リピート　テーブルサイズ用
	Private _RinTbl1() As Integer
	
	''' <summary>
	''' Sets the flat buffer's upper bound to (N+1)*(R+1), so it holds (N+1)*(R+1)+1 elements;
	''' Preserve=True keeps the existing values when it grows.
	''' </summary>
	Private Sub ReDimRinTbl1(ByVal Preserve As Boolean, ByVal N As Integer, ByVal R As Integer)
		If Preserve Then
			ReDim Preserve _RinTbl1(((N + 1) * (R + 1)))
		Else
			ReDim _RinTbl1(((N + 1) * (R + 1)))
		End If
	End Sub
	
	''Ｘ，Ｙタテ軸　対応　Ｎ、中の要素Ｒ
	''Ｎはタテの要素、中の数
	''NO 　中の並び順 ０から始まる。
	''X ,=0 横幅　　=1 左下位置　X
	
	Private _RinTbl2() As Integer
	
	''' <summary>
	''' Treats the flat buffer as rows of fixed width 7, whatever R was used for sizing: N=2, R=3
	''' maps to element 17. Sizing with R=6 gives upper bound 7*(N+1), which covers the largest
	''' index 7*N+6 of every row up to N.
	''' </summary>
	Private Property RinTbl2(ByVal N As Integer, ByVal R As Integer) As Integer
		Get
			RinTbl2 = _RinTbl2(((7 * N) + R))
		End Get
		Set(ByVal Value As Integer)
			_RinTbl2(((7 * N) + R)) = Value
		End Set
	End Property
	
	Private Sub ReDimRinTbl2(ByVal Preserve As Boolean, ByVal N As Integer, ByVal R As Integer)
		
		If Preserve Then
			ReDim Preserve _RinTbl2(((N + 1) * (R + 1)))
		Else
			ReDim _RinTbl2(((N + 1) * (R + 1)))
		End If
	End Sub
	
	
	
	'  'Label2   表面ＴＯＰ　裏面ＢＯＴ
	'区分　Ｔ０Ｐ　ＢＯT
	'区分　INDEX
	
	'画面表示配列化　ID CMD_IN(0)=イメージ
	'ファイルOpen
	
	Private Sub InitializeControls()
		
		' Fills the control arrays from the separately declared controls; any code that indexes
		' CMD_IN, MIR_SW, Cmd_EXT or the others needs this to have run first.
		CMD_IN(0) = _CMD_IN_0
		CMD_IN(1) = _CMD_IN_1
		Cmd_ASCII(0) = _Cmd_ASCII_0
		Cmd_ASCII(1) = _Cmd_ASCII_1
		CMD_L_S(0) = _CMD_L_S_0
		CMD_L_S(1) = _CMD_L_S_1
		CMD_L_S(2) = _CMD_L_S_2
		
		Opt2(0) = _Opt2_0
		Opt2(1) = _Opt2_1
		Opt2(2) = _Opt2_2
		Opt3(0) = _Opt3_0
		Opt3(1) = _Opt3_1
		Opt4(0) = _Opt4_0
		Opt4(1) = _Opt4_1
		
		MIR_SW(0) = _MIR_SW_0
		MIR_SW(1) = _MIR_SW_1
		MIR_SW(2) = _MIR_SW_2
		MIR_SW(3) = _MIR_SW_3
		MIR_SW(4) = _MIR_SW_4
		MIR_SW(5) = _MIR_SW_5
		MIR_SW(6) = _MIR_SW_6
		MIR_SW(7) = _MIR_SW_7
		MIR_SW(8) = _MIR_SW_8
		MIR_SW(9) = _MIR_SW_9
		MIR_XY(0) = _MIR_XY_0
		MIR_XY(1) = _MIR_XY_1
		MIR_XY(2) = _MIR_XY_2
		MIR_XY(3) = _MIR_XY_3
		MIR_XY(4) = _MIR_XY_4
		MIR_XY(5) = _MIR_XY_5
		MIR_XY(6) = _MIR_XY_6
		MIR_XY(7) = _MIR_XY_7
		MIR_XY(8) = _MIR_XY_8
		MIR_XY(9) = _MIR_XY_9
		
		Label5(0) = _Label5_0
		Label5(1) = _Label5_1
		Label6(0) = _Label6_0
		Label6(1) = _Label6_1
		
		Cmd_EXT(0) = Cmd_EXT_0
		Cmd_EXT(1) = Cmd_EXT_1
		Cmd_EXT(2) = Cmd_EXT_2
		Cmd_EXT(3) = Cmd_EXT_3
		Cmd_EXT(4) = Cmd_EXT_4
		Cmd_EXT(5) = Cmd_EXT_5
		Cmd_EXT(6) = Cmd_EXT_6
		Cmd_EXT(7) = Cmd_EXT_7
		Cmd_EXT(8) = Cmd_EXT_8
		
	End Sub
	
	
	Private Sub Put_View()
		
		'ファイル 表示　　　オープン時のフレームデータ設定
		'ASK 表示範囲 =MIRACLE_1.ASKN
		'　1反　板厚　96 9
		'ベース基板(0)で設定
		'    ASK表示
		'  _prt(0)では
		'   Fr(DISP_FR)=ステージ　＋下地
		'                     DISP_FR=0
		'                     HEN_FLGの設定
		'BUTSU レイヤー＋ゾク配置
		Dim LSNL As Integer
		Dim A_View As Integer
		Dim Lyno As Short
		Dim STR_SWK As String
		ADD_DISP = False
		' One file is labelled with its full file name (3). With several files, any two sharing a
		' name without extension switch every label to the extension (2), e.g. top.gbr and
		' top.drl; otherwise names without extension are used (1).
		If DISP_MAX = 1 Then
			A_View = 3
		Else
			A_View = 1
			For J1 As Integer = 1 To DISP_MAX
				For J2 As Integer = (J1 + 1) To DISP_MAX
					If GetFileNameNoExt(S_DT(J1).FIL) = GetFileNameNoExt(S_DT(J2).FIL) Then
						A_View = 2
						Exit For
					End If
				Next 
				If A_View <> 1 Then
					Exit For
				End If
			Next 
		End If
		
		For K1 As Integer = 1 To DISP_MAX
			Lyno = S_DT(K1).NO
			' Scans the existing layouts, whose count is kept in Vlay(0).LayOn(0), for one that
			' has this layer number in entries 1..255 and exactly one LayOn element equal to 1;
			' the first match is reused. A layout that has the number but fails the count check is
			' abandoned for the next one.
			For K2 As Integer = 1 To FileLyoutModule.Vlay(0).LayOn(0)
				For K3 As Integer = 1 To 255
					If FileLyoutModule.Vlay(K2).LayOn(K3) = Lyno Then
						If FileLyoutModule.Vlay(K2).LayOn.Count(Function(p) p = 1) = 1 Then
							LSNL = K2
							GoTo NEW_ADD
						Else
							Exit For
						End If
					End If
				Next 
			Next 
			
			' No layout matched: append one, grow the board's Vlay storage while keeping earlier
			' entries, and store the new count back as a Byte.
			LSNL = FileLyoutModule.Vlay(0).LayOn(0) + 1
			CType(DataSet.ActiveBoardFile(), BaseFile).Vlay.ReDimDatas(True, LSNL)
			FileLyoutModule.Vlay(0).LayOn(0) = CByte(LSNL)
			
			' The new layout starts with every layer entry at 1 and only this file's layer at 0.
			For K3 As Integer = 1 To 255
				FileLyoutModule.Vlay(LSNL).LayOn(K3) = 1
			Next 
			
			FileLyoutModule.Vlay(LSNL).LayOn(Lyno) = 0
			
			STR_SWK = ""
			Select Case A_View
				Case 1 ''FILE名
					STR_SWK = GetFileNameNoExt(S_DT(K1).FIL)
				Case 2 ''拡張子
					STR_SWK = GetFileExtention(S_DT(K1).FIL)
				Case 3
					
					STR_SWK = GetFileName(S_DT(K1).FIL)
			End Select
			If STR_SWK.Length > 20 Then
				STR_SWK = Strings.Left(STR_SWK, 20)
			End If
			FileLyoutModule.Vlay(LSNL).Pname = STR_SWK
			' ADD_DISP becomes True only when a new layout was appended.
			ADD_DISP = True
NEW_ADD: 
			' Both the reused and the new layout paths arrive here; the layer list item stores the
			' index of the LayerData just added, so these two adds must stay paired.
			LayerDatas.Add(New LayerData(GetFileName(S_DT(K1).FIL), Lyno, ColorTranslator.FromOle(TF_IX(Lyno).L_COL)))
			MIRACLE_1.LayerList.Items.Add(New ListViewItem(New String() {CStr(LayerDatas.Count - 1), CStr(0), "Color"}))
			MIRACLE_1.lstViewLay.Items.Add(FileLyoutModule.Vlay(LSNL).Pname)
		Next 
		' The bit with value 64 in PayViewer enables the Vsw output once the layouts are built.
		If (PayViewer And (CInt(2 ^ 6))) <> 0 Then
			'-------------------------------------------仮り　Vsw
			PutVswFile("")
		End If
		If MIRACLE_1._lay_lay.Checked = True Then
			Call MIRACLE_1.LL_to_LayerMode()
		End If
	End Sub
	
	
	
	''' <summary>
	''' Returns the length of the vector (X, Y) as a Single, e.g. X=3, Y=4 gives 5; within this
	''' class it hides the one-argument name, so System.Math.Sqrt is called by its full name.
	''' </summary>
	Private Function Sqrt(ByVal X As Single, ByVal Y As Single) As Single
		Return CSng(System.Math.Sqrt((X * X) + (Y * Y)))
	End Function
	
	''' <summary>
	''' Commits each open in-place edit to its label and hides the edit box; SV_LB2 and SV_LB4 hold
	''' the index being edited, with -1 meaning none. Returns True only when the LB4 value is
	''' rejected, which leaves that edit open and focused. The Lb2 edit is committed before that
	''' check, so it is kept even then.
	''' </summary>
	Private Function Set_Text() As Boolean
		Dim [TYPE] As Integer
		
		
		
		If SV_LB2 <> -1 Then
			Lb2(CShort(SV_LB2)).Text = Trim(Txt3.Text)
			Txt3.Visible = False
			SV_LB2 = -1
			
		End If
		
		
		If SV_LB4 <> -1 Then
			
			' Val gives 0 for non-numeric text, and 0 fails the 1 to 20 check.
			[TYPE] = CInt(Val(Txt2.Text))
			If Not Range([TYPE], 1, 20) Then
				MsgBox(ResourcesGetString(7850), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Txt2.Focus()
				Return True
			End If
			LB4(CShort(SV_LB4)).Text = Trim(Txt2.Text)
			Txt2.Visible = False
			SV_LB4 = -1
			
		End If
		Return False
	End Function
	
	
	Private Sub Disp_File_EXT()
		ListView1.Items.Clear()
		If LFIL.Count = 0 Then
			Exit Sub
		End If
		' Sorting is turned off so the last column, the entry's position in LFIL, follows
		' insertion order; Str adds a leading space to that number.
		ListView1.Sorting = SortOrder.None
		
		Dim N As Integer
		Dim Lv1 As System.Windows.Forms.ListViewItem
		
		N = 0
		For Each F As FILData In LFIL
			Lv1 = ListView1.Items.Add(CStr(F.LNO))
			Lv1.SubItems.Add(F.FNM)
			Lv1.SubItems.Add(F.EXT)
			
			Lv1.SubItems.Add(Str(N))
			
			N = N + 1
			
			
		Next 
	End Sub
	
	Private Sub FIL_EXT_PUT()
		Dim N As Integer
		Dim SFN As String
		
		If LFIL.Count = 0 Then
			Exit Sub
		End If
		' After a Yes, overwrites SYSTEM.EXF with one "number , name , extension" line per entry,
		' the form FIL_EXT_GET parses, and then clears HEN_FLG.
		If MsgBox(ResourcesGetString(7458), MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.No Then
			Exit Sub
		End If
		
		SFN = PathUtility.SYS_DIR & "SYSTEM.EXF"
		
		' ＣＡＰからのIMPORTファイル作成
		
		Dim Fs As New IO.StreamWriter(SFN)
		
		
		For Each F As FILData In LFIL
			Fs.WriteLine(F.LNO.ToString.Trim & " , " & F.FNM.Trim & " , " & F.EXT.Trim)
			
		Next 
		
		Fs.Close()
		Fs.Dispose()
		HEN_FLG = 0
	End Sub
	
	''' <summary>
	''' Rebuilds LFIL from a text file. LFIL is cleared first, so a file of 5 bytes or less leaves
	''' it empty and leaves ListView1 unchanged. Error 62 resumes silently and any other error
	''' resumes after a message, in both cases at the next statement.
	''' </summary>
	Private Sub FIL_EXT_GET(ByVal fn As String)
		Dim N As Integer
		On Error GoTo L1
		
		
		LFIL.Clear()
		
		
		If GetFileSize(fn, -1) <= 5 Then Exit Sub
		Dim Fnm As String
		Dim Ext As String
		Dim Tempr As String
		Dim StrSV As String
		Dim FIS As System.IO.StreamReader
		Dim NO As Byte
		Dim QN As Integer
		
		NO = 0
		
		Dim ST_str As String
		
		FIS = New System.IO.StreamReader(fn, Encode)
		
		
		Do While FIS.Peek <> -1
			
			StrSV = ""
			Fnm = ""
			Ext = ""
			Tempr = ""
			StrSV = FIS.ReadLine
			StrSV = Trim(StrSV)
			
			If StrSV = "" Then
				GoTo NEXT_LINE
			End If
			
			'１
			N = InStr(StrSV, ",")
			
			'&みつかった　それ以前は無視　　　　　空白は無視
			If N >= 2 Then
				' A line needs a first comma at position 2 or later that is not its last
				' character, and the text before it is the number. Example: "3 , top , gbr" splits
				' into "3 " and "top , gbr", whose comma at 5 gives name "top" and extension
				' "gbr", stored as FILData("top", "gbr", 3).
				If N <> Len(StrSV) Then
					
					Fnm = Strings.Left(StrSV, N - 1) '２
					
					StrSV = Strings.Right(StrSV, Len(StrSV) - N) '２  パス名　以下の続きを取得
					
					StrSV = Trim(StrSV)
					
					N = InStr(StrSV, ",") '　＊＊ 2
					
					' A trailing second comma means the rest is only an extension, and the name
					' stays empty.
					If N = Len(StrSV) Then
						Ext = Strings.Left(StrSV, Len(StrSV) - 1)
					ElseIf N < 1 Then
						
						' With no second comma, the extension comes from the file name. Without
						' one, text that starts with a dot becomes the extension, and any other
						' text becomes the name with an empty extension.
						Ext = GetFileExtention(StrSV)
						
						If Ext = "" Then
							'ピリオド（テ゛イク゛ット　形式 なし
							If Strings.Left(StrSV, 1) = "." And Len(StrSV) > 1 Then
								Ext = Strings.Right(StrSV, Len(StrSV) - 1)
								
							Else
								Tempr = Trim(StrSV)
								If Tempr = "" And Ext = "" Then
									GoTo NEXT_LINE
								Else
									GoTo LINE_CONTINUE
								End If
							End If
						Else
							' When an extension is found, the name is the text before the last
							' dot, and a line whose dot is the first character is dropped.
							N = InStrRev(StrSV, ".")
							If N > 0 Then
								If N <> 1 Then
									Tempr = Strings.Left(StrSV, N - 1)
								Else
									GoTo NEXT_LINE  '最初が‘別口
								End If
							End If
							
						End If
						
					Else
						' Three fields: the second is the name, and the extension runs up to a
						' third comma if there is one, staying empty when that comma comes first.
						Tempr = Strings.Left(StrSV, N - 1)
						
						StrSV = Strings.Right(StrSV, Len(StrSV) - N) '２  パス名　以下の続きを取得
						StrSV = Trim(StrSV)
						
						N = InStr(StrSV, ",")
						If N < 1 Then
							Ext = Trim(StrSV)
						Else
							If N <> 1 Then
								Ext = Strings.Left(StrSV, N - 1)
							End If
						End If
						
					End If
LINE_CONTINUE: 
					Fnm = Trim(Fnm)
					Tempr = Trim(Tempr)
					Ext = Trim(Ext)
					
					' CByte raises an error for numbers over 255, and the handler resumes past
					' this statement, so that line is not added.
					LFIL.Add(New FILData(Tempr, Ext, CByte(Val(Fnm))))
				End If
			End If
			NO = NO + 1
NEXT_LINE: 
		Loop
		
		FIS.Close()
		FIS.Dispose()
		Disp_File_EXT()
		Exit Sub
L1: 
		If Err.Number = 62 Then
			'  &なら　拡張子格納しない
			Resume Next
		End If
		
		MsgBox(Str(Err.Number) & ": " & ErrorToString(), , "FIL_EXT error")
		Resume Next
		
		
	End Sub
	
	''' <summary>
	''' Returns True when two LFIL entries share a layer number, a file name or an extension, after
	''' one message naming each kind found; fewer than two entries always pass. Strings must match
	''' exactly, case included, so "gbr" and "GBR" differ. Example: (1,a,gbr) and (2,b,gbr) set only
	''' FLAG3.
	''' </summary>
	Private Function FIL_EXT_CHECK() As Boolean
		Dim Ix As Byte
		Dim LNo_sv As List(Of Byte)
		Dim Fnm_sv As List(Of String)
		Dim Ext_sv As List(Of String)
		Dim FLag1 As Byte
		Dim FLag2 As Byte
		Dim FLAG3 As Byte
		Dim Msgst As String
		If LFIL.Count < 2 Then
			Return False
		End If
		
		Dim Ret As Boolean = True
		FLag1 = 0
		FLag2 = 0
		FLAG3 = 0
		
		LNo_sv = New List(Of Byte)
		Fnm_sv = New List(Of String)
		Ext_sv = New List(Of String)
		For Each F As FILData In LFIL
			If LNo_sv.IndexOf(F.LNO) <> -1 Then
				FLag1 = 1
			End If
			
			If Fnm_sv.IndexOf(F.FNM) <> -1 Then
				FLag2 = 1
			End If
			
			If Ext_sv.IndexOf(F.EXT) <> -1 Then
				FLAG3 = 1
			End If
			
			LNo_sv.Add(F.LNO)
			Fnm_sv.Add(F.FNM)
			Ext_sv.Add(F.EXT)
			
		Next
		
		Ix = FLag1 + FLag2 + FLAG3
		
		If Ix > 0 Then
			Msgst = ""
			If FLag1 <> 0 Then
				Msgst = ResourcesGetString(594)
			End If
			
			If FLag2 <> 0 Then
				Msgst = Msgst & " " & ResourcesGetString(9167)
			End If
			
			If FLAG3 <> 0 Then
				Msgst = Msgst & " " & ResourcesGetString(9168)
			End If
			
			MsgBox(Msgst & "  " & ResourcesGetString(9169), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
			
			Return True
		End If
		
		
		Return False
	End Function
	
	''' <summary>
	''' Fills FIL_PAS(0) and FIL_PAS(1), so the caller's array needs at least two elements. Without
	''' SYSTEM.PAS both become GBR_DIR. Otherwise the file's first two lines are used, and each one
	''' naming a directory that doesn't exist is replaced by GBR_DIR on its own.
	''' </summary>
	Private Sub FILE_PASS(ByRef FIL_PAS() As String)
		Dim SFN As String
		
		
		If GetFileExists(PathUtility.SYS_DIR & "SYSTEM.PAS") = False Then
			FIL_PAS(0) = PathUtility.GBR_DIR
			FIL_PAS(1) = FIL_PAS(0)
			
			Exit Sub
		End If
		
		
		SFN = PathUtility.SYS_DIR & "SYSTEM.PAS"
		Dim Li As New IO.StreamReader(SFN, Encode)
		
		FIL_PAS(0) = Li.ReadLine
		
		FIL_PAS(1) = Li.ReadLine
		
		Li.Close()
		Li.Dispose()
		
		If GetDirectoryExists(FIL_PAS(0)) = False Then
			FIL_PAS(0) = PathUtility.GBR_DIR
		End If
		
		If GetDirectoryExists(FIL_PAS(1)) = False Then
			FIL_PAS(1) = PathUtility.GBR_DIR
		End If
		
	End Sub
	
	
	''' <summary>
	''' Chooses the layer number and attribute name for S_DT(k). Slots 1..k-1 must be filled first,
	''' because numbers they already use are skipped, and k itself is kept when no number qualifies.
	''' </summary>
	Private Sub SET_ZOKU(ByVal k As Integer)
		Dim J1 As Integer
		
		S_DT(k).NO = CShort(k)
		
		' For board types below 2, the first free number whose TF_IX entry has flg 1 and SP not
		' below EP is taken.
		If BoardType < 2 Then
			For J1 = 1 To 255
				If TF_IX(J1).flg = 1 And TF_IX(J1).SP >= TF_IX(J1).EP Then
					'      K = 1 To  k = 6
					For J2 As Integer = 1 To k - 1
						If J1 = S_DT(J2).NO Then GoTo Nextling
					Next 
					
					S_DT(k).NO = CShort(J1)
					Exit For
					
				End If
Nextling: 
			Next 
			'NO GOOD SETVOL
			If BoardType = 0 Then
				' The attribute name gets a leading space; board type 0 maps the number through
				' LAY_Zno, and other types go through LayerZoku.
				S_DT(k).ZOKNM = " " & DataSet.Instance.Atr.LayerName(FILE_LYOUT.LAY_Zno(S_DT(k).NO))
			Else
				S_DT(k).ZOKNM = " " & DataSet.Instance.Atr.LayerName(FILE_LYOUT.LayerZoku(S_DT(k).NO))
			End If
		Else
			' For other board types the test is flg 0 or SP not below EP.
			For J1 = 1 To 255
				If TF_IX(J1).flg = 0 Or TF_IX(J1).SP >= TF_IX(J1).EP Then
					
					For J2 As Integer = 1 To k - 1
						If J1 = S_DT(J2).NO Then GoTo Nextling2
					Next 
					
					S_DT(k).NO = CShort(J1)
					Exit For
					
				End If
Nextling2: 
			Next 
			
			If BoardType = 0 Then
				S_DT(k).ZOKNM = " " & DataSet.Instance.Atr.LayerName(FILE_LYOUT.LAY_Zno(S_DT(k).NO))
			Else
				S_DT(k).ZOKNM = " " & DataSet.Instance.Atr.LayerName(FILE_LYOUT.LayerZoku(S_DT(k).NO))
			End If
		End If
	End Sub
End Class
