' Supports the pattern-input commands. It converts layer list entries to and from two-line "number
' CRLF name" text, and it toggles the net and pin display commands. It also picks net branches
' near a point and totals their lengths, and it copies edited signal properties into the board
' nets. GetBranch fills the shared BranchTbl, BranchCnt and BranchInx. DispBranch draws that
' state, and StrConduction appends a snapshot of it and of RP_TBL to ConTb. DisConduction loads
' each saved snapshot into the same globals so it can be drawn, then restores the live state.
' ClrConduction empties the list.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Partial Module mdlPTN_Input

	''' <summary>
	''' Turns the legacy pointer code into a Cursor and passes it to the overload that takes a
	''' cursor.
	''' </summary>
	Public Sub SetMousePointer(ByVal p As Vb6MousePointer)
		SetMousePointer(UpgradeUtility.ToCursor(p))
	End Sub
	''' <summary>
	''' Reads entry TOP_SOU_NO + ix of ACT_SOU_NAME and splits it at the first colon into two lines,
	''' so "3:Signal" becomes "3" CRLF "Signal". With no colon, Left(w, -1) fails and is skipped, so
	''' the result is the line break followed by the whole entry.
	''' </summary>
	Public Function GetLayerNameBI(ByVal ix As Short) As String
		Dim w As String
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
			w = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NAME(DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO + ix)
			Dim kk As Short = InStr(1, w, ":")
			Dim s1 As String = Left(w, kk - 1)
			Dim s2 As String = Right(w, Len(w) - kk)
			GetLayerNameBI = s1 & Chr(13) & Chr(10) & s2
	End Function
	''' <summary>
	''' Returns Val of the text before the first colon, so "12:Top" gives 12. With no colon the Left
	''' call is skipped, so w keeps the whole entry and Val reads only its leading digits, which is
	''' 0 for "Top".
	''' </summary>
	Public Function GetLayerNoBI(ByVal ix As Short) As Short
		Dim k As Short
		Dim w As String
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
			w = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NAME(DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO + ix)
			k = InStr(1, w, ":")
			w = Left(w, k - 1)
			GetLayerNoBI = Val(w)
	End Function
	''' <summary>
	''' Reverses GetLayerNameBI and GetLayerNameNO by taking Val of the first line. "5" CRLF "Inner"
	''' gives 5, and text without a line break is read whole.
	''' </summary>
	Public Function GetLayerNoBT(ByRef bt As String) As Short
		Dim k As Short
		Dim w As String
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
		k = InStr(1, bt, Chr(13) & Chr(10))
		If k = 0 Then k = Len(bt) + 1
		w = Left(bt, k - 1)
		GetLayerNoBT = Val(w)
	End Function
	''' <summary>
	''' Builds the same two-line form from a layer number, taking the name from the current
	''' dataset's Atr for LAY_Zno.
	''' </summary>
	Public Function GetLayerNameNO(ByVal NO As Short) As String
		Dim kk As String
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
		kk = CStr(NO)
		With DataSetLibrary.DataSet.Instance().Atr
			GetLayerNameNO = kk + Chr(13) & Chr(10) + .GetLayerNameFromNo(NO, LAY_Zno)
		End With
	End Function

#Region "その他NET、コンダクション ロジック"
	''' <summary>
	''' Subcommand 3 is a two-click move. The first left click picks a point and, if crctb holds a
	''' selection, records the anchor in xmove/ymove and sets fmove. The second click moves the nets
	''' and draws them at the final offset. A right click outside a move restores the menu.
	''' </summary>
	Private Sub Debug_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		Dim iNET As Integer
		Dim sx As Single
		Dim sy As Integer
		Select Case PTN_SubCmd
			Case 3
				If crctb <> 0 Then DispData(crctb, rctb, 3, 0, 0, True, True, True, 0, -1, -1)
				If fmove = True Then
					' After the native move, each net row from 0 to NETS(0).X is read back through
					' GetNetTable and stored again, so NETS matches the moved data.
					DataSetLibrary.DataSet.Instance().CppFacade.CppNetMoveAll()
					ReDim_UTILITY.DoReDim(S_NETS, 1, False)
						For iNET = 0 To DataSetLibrary.FilePackage.BoadFileModule.NETS(0).X
							GetNetTable(iNET, S_NETS)
							DataSetLibrary.FilePackage.BoadFileModule.SetNETS(iNET, S_NETS(0))
						Next iNET
					DispData(crctb, rctb, 5, xmvpr - xmove, ymvpr - ymove, False, True, True, 0, -1, -1)
					fmove = False
				Else
					If Button = 2 Then
						Call RestoreMenu()
					Else
						Call PickPnt(X, Y, sx, sy)
						If crctb = 0 Then
							Beep()
						Else
							Call DispData(crctb, rctb, 2, 0, 0, True, True, True, 0, -1, -1)
							xmove = CInt(X)
							ymove = CInt(Y)
							' 99999 marks that no preview has been drawn yet, so the first
							' MouseMove skips the draw at the old offset.
							xmvpr = 99999
							fmove = True
						End If
					End If
				End If
			Case 4
		End Select
	End Sub
	''' <summary>
	''' While a move is active, it draws again at the last offset before drawing at the new one. The
	''' offset is the cursor position minus the anchor saved on the first click.
	''' </summary>
	Private Sub Debug_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)
		Select Case PTN_SubCmd
			Case 3
				If fmove = False Then Exit Sub
				If xmvpr <> 99999 Then
					DispData(crctb, rctb, 5, xmvpr - xmove, ymvpr - ymove, False, True, True, 0, -1, -1)
				End If
				xmvpr = CInt(X)
				ymvpr = CInt(Y)
				DispData(crctb, rctb, 5, xmvpr - xmove, ymvpr - ymove, False, True, True, 0, -1, -1)
			Case 4
		End Select
	End Sub
	''' <summary>
	''' Picks a font family and charset from the user's default locale ID and replaces obj with the
	''' new Font, keeping its size, style and unit.
	''' </summary>
	Public Sub SetProperFont(ByRef obj As Object)
		On Error GoTo L0
		Dim sys_lang As Integer
		sys_lang = GetUserDefaultLCID()
		Select Case sys_lang
			Case 1028 'Language=Chinese(Tranditional)
				obj = New System.Drawing.Font("新細明體", obj.Size, obj.Style, obj.Unit, CByte(136))
			' Japanese keeps the current font. Errors are ignored at L0.
			Case 1041  'Language=Japanese
			Case 1042 'Language=Korean
				obj = New System.Drawing.Font("굴림", obj.Size, obj.Style, obj.Unit, CByte(129))
			Case 2052 'Language=Chinese(Simplified)
				obj = New System.Drawing.Font("宋体", obj.Size, obj.Style, obj.Unit, CByte(134))
			Case Else
				' The last Font argument is the GDI character set. Other locales ask for an empty
				' family name with set 1.
				obj = New System.Drawing.Font("", obj.Size, obj.Style, obj.Unit, CByte(1))
		End Select
		Exit Sub
L0:
		Err.Number = Err.Number
	End Sub
	''' <summary>
	''' Xor flips NET_SBTN between 0 and 1. A 1 shows frmSig and a 0 closes it.
	''' </summary>
	Public Sub SetSNetCmd()
		NET_SBTN = NET_SBTN Xor 1
		If NET_SBTN = 1 Then
			WindowShow(frmSig, MIRACLE_1)
		Else
			frmSig.Close()
		End If
	End Sub
	''' <summary>
	''' Flips NET_VGDSP between 0 and 1 and passes the value it had before the flip to DispVGPin.
	''' Any other value leaves both unchanged.
	''' </summary>
	Public Sub SetVGPinCmd()
		Dim Disp As Short
			Select Case DataSetLibrary.FilePackage.FileLyoutModule.NET_VGDSP
				Case 0
					DataSetLibrary.FilePackage.FileLyoutModule.NET_VGDSP = 1
					Disp = 0
					DispVGPin(Disp)
				Case 1
					DataSetLibrary.FilePackage.FileLyoutModule.NET_VGDSP = 0
					Disp = 1
					DispVGPin(Disp)
			End Select
	End Sub
	Public Sub SetPNetCmd()
			' NET_PBTN is forced to 0 when another menu is active, so entering from any other menu
			' always turns the command on.
			If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code <> 179 Then NET_PBTN = 0
			NET_PBTN = NET_PBTN Xor 1
			' Turning on clears the signal selection, enters subcommand 51 and saves the menu and
			' message codes. Turning off puts those saved codes back.
			If NET_PBTN = 1 Then
				DataSetLibrary.FilePackage.FileLyoutModule.NET_DSP = 0
				Call DispNet(1)
				crats = 0
				DataSetLibrary.FilePackage.FileLyoutModule.NET_SIG = ""
				DataSetLibrary.FilePackage.FileLyoutModule.NET_SIG_C = 0
				DataSetLibrary.FilePackage.FileLyoutModule.ReDimNetSig2(0, False)
				DataSetLibrary.FilePackage.FileLyoutModule.NET_SIG2(0) = ""
				PTN_SubCmd = 51
				Pre_MENU_code = DataSetLibrary.FilePackage.FileLyoutModule.MENU_code
				DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 179
				Pre_MESS_code = BMSG_NO
			Else
				DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = Pre_MENU_code
				Call MENU_NAME_DISP()
				Call MSG_DISP(Pre_MESS_code)
			End If
			' Menu 59 is set only long enough for MENU_NAME_DISP to show its name, and 179 is
			' restored at once so the command state is unchanged.
			If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 179 Then
				svMenu = DataSetLibrary.FilePackage.FileLyoutModule.MENU_code
				DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 59
				Call MENU_NAME_DISP()
				DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = svMenu
				Call MSG_DISP(172)
				Call SetMousePointer(WCursor)
				Call SetNetDisp()
			End If
	End Sub
	''' <summary>
	''' Returns the total length of the branches toggled on so far for signal SN. Branches are
	''' picked again only when SN differs from the cached BranchName. Otherwise each call toggles
	''' the branch nearest (X, Y). With lengths 10 and 5, clicking branch 1 returns 5, then clicking
	''' branch 0 returns 15, then clicking branch 1 again returns 10.
	''' </summary>
	Public Function GetBranch(ByVal X As Double, ByVal Y As Double, ByRef rc() As RP0_TBL, ByVal ct As Integer, ByVal SN As String) As Single
		Dim min(1), len(1) As Single
		GetBranch = 0
		Dim ix As Integer
		Dim i As Integer
		Dim ii As Integer
		Dim bd As TBranchPTN
		bd.Initialize()
		If mdlPTN_Input.BranchName = "" And SN = "" Then
			mdlPTN_Input.BranchCnt = 0
			ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl, 0, False)
			mdlPTN_Input.BranchInx.Clear()
		End If
		If mdlPTN_Input.BranchName <> SN Then
			mdlPTN_Input.BranchCnt = 0
			ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl, 0, False)
			mdlPTN_Input.BranchInx.Clear()
			mdlPTN_Input.BranchName = SN
			mdlPTN_Input.BranchCnt = DataSetLibrary.DataSet.Instance().CppFacade.CppPickBranch(rc, ct, X, Y)
			' On a failed pick BranchName is already set to SN and the table is empty. Later calls
			' with the same SN do not pick again and return 0.
			If mdlPTN_Input.BranchCnt <= 0 Then Exit Function
			ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl, mdlPTN_Input.BranchCnt - 1, False)
			For i = 0 To mdlPTN_Input.BranchCnt - 1
				ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl(i).dt, 0, False)
				' Each branch is read in two steps. Mode 0 fills bd so dt can be sized from bd.ct,
				' and mode 1 then fills dt with ct points.
				PICK_BGet(0, i, bd, mdlPTN_Input.BranchTbl(i).dt)
				For ii = 0 To 1
					mdlPTN_Input.BranchTbl(i).TYP(ii) = bd.TYP(ii)
					mdlPTN_Input.BranchTbl(i).X(ii) = bd.X(ii)
					mdlPTN_Input.BranchTbl(i).Y(ii) = bd.Y(ii)
					mdlPTN_Input.BranchTbl(i).ntx(ii) = bd.ntx(ii)
					mdlPTN_Input.BranchTbl(i).rc(ii) = bd.rc(ii)
				Next
				mdlPTN_Input.BranchTbl(i).lng = bd.lng
				mdlPTN_Input.BranchTbl(i).ct = bd.ct
				If mdlPTN_Input.BranchTbl(i).ct > 0 Then
					ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl(i).dt, mdlPTN_Input.BranchTbl(i).ct - 1, False)
				Else
					ReDim_UTILITY.DoReDim(mdlPTN_Input.BranchTbl(i).dt, 0, False)
				End If
				PICK_BGet(1, i, bd, mdlPTN_Input.BranchTbl(i).dt)
			Next i
			Call PICK_BGet(9, 0, bd, mdlPTN_Input.BranchTbl(0).dt)
		End If
		' Only branches with points take part, and a distance must be below 99999 to count. If
		' none qualifies, ix stays -1 and the selection is unchanged.
		min(0) = 99999
		ix = -1
		For i = 0 To mdlPTN_Input.BranchCnt - 1
			If mdlPTN_Input.BranchTbl(i).ct > 0 Then
				len(1) = PICK_REC3(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, X, Y)
				If len(1) < min(0) Then
					min(0) = len(1)
					ix = i
				End If
			End If
		Next i
		If ix <> -1 Then
			If mdlPTN_Input.BranchInx.IndexOf(ix) <> -1 Then
				mdlPTN_Input.BranchInx.RemoveAt(BranchInx.IndexOf(ix))
			Else
				mdlPTN_Input.BranchInx.Add(ix)
			End If
		End If
		If mdlPTN_Input.BranchInx.Count > 0 Then
			Dim tlg As Single = 0
			For i = 0 To mdlPTN_Input.BranchInx.Count - 1
				tlg = tlg + mdlPTN_Input.BranchTbl(mdlPTN_Input.BranchInx(i)).lng
			Next
			GetBranch = tlg
		End If
	End Function
	''' <summary>
	''' A nonzero fg clears the temporary drawing and draws each selected branch in five DispTemp2
	''' passes before one redraw. A zero fg only clears the temporary drawing and does not redraw.
	''' </summary>
	Public Sub DispBranch(ByRef fg As Short)
		Dim i As Integer
		If mdlPTN_Input.BranchInx.Count = 0 Then Exit Sub
		If fg <> 0 Then
			WORK_DW.Disp.AfterDraw.DelTemp("")
			For Each i In mdlPTN_Input.BranchInx
				DispTemp2(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, 10, 0, -1, 0)
				DispTemp2(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, 2, 2, 0, 0)
				DispTemp2(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, 2, 2, 1, 0)
				DispTemp2(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, 1, 2, 0, 0)
				DispTemp2(mdlPTN_Input.BranchTbl(i).dt, 0, mdlPTN_Input.BranchTbl(i).ct - 1, 1, 2, 1, 0)
			Next
			WORK_DW.Disp.AfterDraw.ReDraw()
		Else
			WORK_DW.Disp.AfterDraw.DelTemp("")
		End If
	End Sub

	''' <summary>
	''' Copies properties from the edited wNETS rows into the board nets of each signal, then evens
	''' out colour and via use inside each signal. Signal(s).sid..eid gives the board NETS range of
	''' a signal. A fg of 0 also copies STYP.
	''' </summary>
	Public Sub SetSigProperty(ByRef wNETS() As NETPARA, ByRef Signal() As SigNam, ByRef cSignal As Integer, Optional ByRef fg As Short = 0)
		Dim cCnt(1) As Integer
		Dim cVal(1) As Integer
		Dim sSig As String = ""
		Dim s, cn As Integer

		NETSRT_NET(wNETS, wNETS(0).X, 2)

		Dim i As Integer = 1
		Dim sid As Integer = 1
		Dim eid As Integer = 1
		Dim SigText As String
		Dim RefText As String
		Dim ComText As String
		Dim sig As String
		Dim com As String

		For i = 1 To wNETS(0).X
			SigText = wNETS(i).SIG_String
			RefText = wNETS(i).ref_String
			ComText = wNETS(i).TAN_String
			' The signal range is looked up only when the signal text changes, which relies on the
			' sort above keeping rows of one signal together.
			If SigText <> sSig Then
				sSig = SigText
				For s = 0 To cSignal - 1
					If Signal(s).SIG = sSig Then
						sid = Signal(s).sid
						eid = Signal(s).eid
						Exit For
					End If
				Next s
				' For an unknown signal the loop ends with s = cSignal. Setting sid past eid
				' leaves an empty range, so later rows of that signal also change nothing.
				If s >= cSignal Then
					sid = eid + 1
					Continue For
				End If
			End If
			With DataSetLibrary.DataSet.ActiveBoardFile().Nets
				For s = sid To eid
					sig = DataSetLibrary.FilePackage.BoadFileModule.NETS(s).ref_String
					com = DataSetLibrary.FilePackage.BoadFileModule.NETS(s).TAN_String
					' Only the first board net with the same ref and TAN strings is updated.
					If sig <> RefText Or com <> ComText Then
						Continue For
					Else
						Dim v As NETPARA
						v = .GetAt(s)
						If fg = 0 Then v.STYP = wNETS(i).STYP
						v.GRP_String = wNETS(i).GRP_String
						v.PR_TN = wNETS(i).PR_TN
						' Both lengths at 0 are stored as -1 each.
						If wNETS(i).MINL = 0 And wNETS(i).MAXL = 0 Then
							v.MINL = -1
							v.MAXL = -1
						Else
							v.MINL = wNETS(i).MINL
							v.MAXL = wNETS(i).MAXL
						End If
						v.W_DC = wNETS(i).W_DC
						v.SATR_String = wNETS(i).SATR_String
						v.clr = wNETS(i).clr
						v.UseVia = wNETS(i).UseVia
						.SetAt(s, v)
						Exit For
					End If
				Next
			End With
		Next i
		Dim cc As Integer
		' If only some nets in a signal have a colour other than 255, or a nonzero UseVia, every
		' net in the signal gets the last value seen. With three nets coloured 255, 4 and 255, all
		' become 4. Signals where all or none of the nets carry a value are left unchanged.
		For s = 0 To cSignal - 1
			sid = Signal(s).sid
			eid = Signal(s).eid
			cn = eid - sid + 1
			cCnt(0) = 0
			cCnt(1) = 0
			For i = sid To eid
				If DataSetLibrary.FilePackage.BoadFileModule.NETS(i).clr <> 255 Then
					cCnt(0) = cCnt(0) + 1
					cVal(0) = DataSetLibrary.FilePackage.BoadFileModule.NETS(i).clr
				End If
				If DataSetLibrary.FilePackage.BoadFileModule.NETS(i).UseVia <> 0 Then
					cCnt(1) = cCnt(1) + 1
					cVal(1) = DataSetLibrary.FilePackage.BoadFileModule.NETS(i).UseVia
				End If
			Next i
			For cc = 0 To 1
				If cCnt(cc) <> 0 And cCnt(cc) <> cn Then
					With DataSetLibrary.DataSet.ActiveBoardFile().Nets
						For i = sid To eid
							Dim NP As NETPARA
							NP = .GetAt(i)
							Select Case cc
								Case 0
									NP.clr = CByte(cVal(0))
								Case 1
									NP.UseVia = CShort(cVal(1))
							End Select
							.SetAt(i, NP)

						Next
					End With
				End If
			Next cc
		Next s
	End Sub

	''' <summary>
	''' Shows saved conduction entries, all of them when id is -1 or only entry id otherwise.
	''' Entries with VFlg 0 are skipped. Each entry is loaded into RP_TBL and the branch globals for
	''' drawing, and cd holds the live values until they are put back at the end.
	''' </summary>
	Public Sub DisConduction(ByVal fg As Short, Optional ByVal id As Integer = -1)
		Dim bi, ei, i, ii As Integer
		Dim tb As RecTbl()
		Dim tmp As Short
		Dim cd As ConductionMulti
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
		If id = -1 Then
			bi = 0
			ei = CInt(ConCt - 1)
		Else
			bi = id
			ei = id
		End If
		For i = bi To ei
			If mdlPTN_Input.ConTb(i).VFlg <> 0 Then
				cd.RCnt = RP_TBL_CNT + 1
				ReDim cd.RTbl(RP_TBL_CNT)
				For ii = 0 To RP_TBL_CNT
					cd.RTbl(ii) = RP_TBL(ii)
				Next ii
				cd.BCNT = mdlPTN_Input.BranchCnt
				'UPGRADE_WARNING: 配列の上限を BranchCnt 1 引くとしてアップグレードしました。
				ReDim cd.BTbl(mdlPTN_Input.BranchCnt - 1)
				' The BranchInx list reference is kept, not copied. DispBranch only reads it
				' before the original is put back.
				cd.BInx = mdlPTN_Input.BranchInx
				For ii = 0 To mdlPTN_Input.BranchCnt - 1
					cd.BTbl(ii) = mdlPTN_Input.BranchTbl(ii)
				Next ii
				tmp = fg
				' For an entry with no rows the count becomes -1 but RP_TBL keeps its old array,
				' and no rows are copied.
				RP_TBL_CNT = mdlPTN_Input.ConTb(i).RCnt - 1
				If RP_TBL_CNT >= 0 Then
					ReDim RP_TBL(RP_TBL_CNT)
				End If
				For ii = 0 To mdlPTN_Input.ConTb(i).RCnt - 1
					RP_TBL(ii) = mdlPTN_Input.ConTb(i).RTbl(ii)
				Next ii
				' When fg is 1, the rows are repacked from p(0..6) into RecTbl and checked by
				' DRCSPC_DCK. A result of 1 clears VFlg, so this entry is neither drawn now nor
				' shown by later calls.
				If tmp = 1 Then
					ReDim tb(RP_TBL_CNT)
					For ii = 0 To RP_TBL_CNT
						tb(ii).fid = RP_TBL(ii).p(0)
						tb(ii).bsr = RP_TBL(ii).p(1)
						tb(ii).ber = RP_TBL(ii).p(2)
						tb(ii).psr = RP_TBL(ii).p(3)
						tb(ii).PER = RP_TBL(ii).p(4)
						tb(ii).cid = RP_TBL(ii).p(5)
						tb(ii).csr = RP_TBL(ii).p(6)
					Next ii
					If DRCSPC_DCK(DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ToArray(), CInt(RP_TBL_CNT + 1), tb) = 1 Then
						tmp = 2
						mdlPTN_Input.ConTb(i).VFlg = 0
					End If
				End If
				If tmp <> 2 Then
					Call CDISP_BLOCK(tmp, RP_TBL_CNT + 1, 0, 0, 0)
				End If
				mdlPTN_Input.BranchCnt = mdlPTN_Input.ConTb(i).BCNT
				mdlPTN_Input.BranchInx = mdlPTN_Input.ConTb(i).BInx
				If mdlPTN_Input.BranchCnt > 0 Then
					'UPGRADE_WARNING: 配列の上限を ConTb(i).BCNT 1 引くとしてアップグレードしました。
					ReDim mdlPTN_Input.BranchTbl(mdlPTN_Input.BranchCnt - 1)
				End If
				For ii = 0 To mdlPTN_Input.ConTb(i).BCNT - 1
					mdlPTN_Input.BranchTbl(ii) = mdlPTN_Input.ConTb(i).BTbl(ii)
				Next ii
				If tmp <> 2 Then
					Call DispBranch(tmp)
				End If
				RP_TBL_CNT = cd.RCnt - 1
				If RP_TBL_CNT >= 0 Then
					ReDim RP_TBL(RP_TBL_CNT)
				End If
				For ii = 0 To cd.RCnt - 1
					RP_TBL(ii) = cd.RTbl(ii)
				Next ii
				mdlPTN_Input.BranchCnt = cd.BCNT
				mdlPTN_Input.BranchInx = cd.BInx
				If mdlPTN_Input.BranchCnt > 0 Then
					ReDim mdlPTN_Input.BranchTbl(mdlPTN_Input.BranchCnt - 1)
				End If
				For ii = 0 To cd.BCNT - 1
					mdlPTN_Input.BranchTbl(ii) = cd.BTbl(ii)
				Next ii
			End If
		Next i
	End Sub
	'8-30
	Public Sub StrConduction()
		'UPGRADE_WARNING: On Error GoTo 0 で未解決の例外処理の前にコードが移動されました。
		On Error Resume Next
		' Appends a snapshot at index ConCt, growing ConTb while keeping the earlier entries. The
		' new entry starts with VFlg 1, so DisConduction will show it.
		ReDim Preserve mdlPTN_Input.ConTb(CInt(ConCt))
		mdlPTN_Input.ConTb(CInt(ConCt)).VFlg = 1
		mdlPTN_Input.ConTb(CInt(ConCt)).RCnt = RP_TBL_CNT + 1
		'UPGRADE_WARNING: 配列の上限を RP_TBL_CNT とするとしてアップグレードしました。
		ReDim mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).RTbl(RP_TBL_CNT)
		Dim i As Integer
		For i = 0 To RP_TBL_CNT
			mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).RTbl(i) = RP_TBL(i)
		Next i
		mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).BCNT = mdlPTN_Input.BranchCnt
		'UPGRADE_WARNING: 配列の上限を mdlPTN_Input.BranchCnt 1 引くとしてアップグレードしました。
		ReDim mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).BTbl(mdlPTN_Input.BranchCnt - 1)
		' BInx gets a copy of BranchInx, so later picks leave this saved entry as it is.
		mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).BInx = New List(Of Integer)(mdlPTN_Input.BranchInx)
		For i = 0 To mdlPTN_Input.BranchCnt - 1
			mdlPTN_Input.ConTb(CInt(mdlPTN_Input.ConCt)).BTbl(i) = mdlPTN_Input.BranchTbl(i)
		Next i
		mdlPTN_Input.ConCt = mdlPTN_Input.ConCt + 1
	End Sub

	''' <summary>
	''' Drops every entry and sets ConCt to 0. StrConduction's ReDim Preserve then builds ConTb
	''' again from index 0.
	''' </summary>
	Public Sub ClrConduction()
		Dim i As Integer
		For i = 0 To CInt(mdlPTN_Input.ConCt) - 1
			mdlPTN_Input.ConTb(i).RTbl = Nothing
			mdlPTN_Input.ConTb(i).BTbl = Nothing
		Next i
		mdlPTN_Input.ConCt = 0
		mdlPTN_Input.ConTb = Nothing
	End Sub
#End Region
End Module
