' Drives the main CAD form's background work from timers. Timer1 is a one-shot state machine keyed
' on the shared timer1_sw: it polls work files under PUT_DIR and POST_DIR until an outside step
' has finished, then runs the follow-up, such as unlocking the menu, importing a board or cleaning
' up a simulation. A state that must keep waiting re-enables Timer1 and exits, while most finished
' states fall through to set timer1_sw to -1 and clear flgWait, so a caller must set timer1_sw
' before it enables Timer1. Errors are routed by the last line label passed to recoveries for each
' step. The other timers scroll a rotating message, blink a signal block or a selected item, and
' call Key_Read.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility
Imports Common.Declare_System
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Each tick first stops Timer1, so the selected state runs once; the timer restarts only where
	''' a branch sets Enabled again before leaving.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim MSG_NO As Short
		Dim S1 As String = ""
		Dim SIMxx As Integer
		Dim BRD_FILE_NAME As String
		Dim CAD_FILE_NAME As String
		Dim SIMa As String
		Dim BRD_FILE_NAME_WK As String = ""
		Dim KCODE1 As Integer
		Dim SSS_FileName As String
		Dim CAD_FILE As String = ""
		Dim CR_FLG As Short
		Dim FLG As Short
		Dim nRtn As Integer
		Dim TermRtn, MsgRtn As Single
		Dim ii As Integer
		Dim lRet As Integer
		
		Dim nextzero As Short
		
		Dim rctbx() As RecTbl
		Dim sim_pinx() As String
		
		Dim DI_Ax As DirectoryInfo
		
		Dim CBFILE As String
		
		''DXFファイル用
		Dim CPERM2 As String
		
		' The handler below checks Err.Number 5 first, then the last line label passed (Erl), then
		' Err.Number 53; any other error resumes at the next statement.
		On Error GoTo ERR_Renamed
10:		Timer1.Enabled = False
		
		
		Select Case timer1_sw
			Case 0 'DO NOTHING
			Case 1 'UN_DO END
				UN_DO_DO_SW = 0
			Case 2 'カーソル矢印
				work_dw.P1.Cursor = WCursor
				
			Case 3 'LAYER MODE END
				' State 3 waits while nwww.www still has content; if FileLen fails at label 39,
				' the handler resumes at label 40 and unlocks the menu anyway.
				BRD_FILE_NAME = PUT_DIR & "nwww.www"
39:				If FileLen(BRD_FILE_NAME) > 0 Then
					Timer1.Enabled = True
					Exit Sub
				End If
40:				Call MENU_LOCK_OFF()
				
			Case 4 'IMPLEMANTATION
				
			Case 5 'IMPLEMANTATION END
				'基板チェック後の処理
				FileOpen(1, PUT_DIR & "IMTOAZ.TXT", OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
				' The whole of IMTOAZ.TXT is read as one string; while it is empty the timer keeps
				' polling.
				SIMa = InputString(1, CInt(LOF(1)))
				FileClose(1)
				If Len(SIMa) = 0 Then
					Timer1.Enabled = True
					Exit Sub
				End If
				WindowState = System.Windows.Forms.FormWindowState.Normal
				' Input shorter than MENU_PROP ends the tick with Timer1 off and timer1_sw
				' unchanged, skipping the reset at the end of the handler.
				If Len(SIMa) < MENU_PROP Then
					Exit Sub
				End If
				' Unsaved board data (TFDT_UPDATE_SW(0) > 0) is offered for saving before menu
				' item a1(4) runs; IMPLEM_IN_SW is 1 only for the duration of that click call.
				If TFDT_UPDATE_SW(0) > 0 Then
					CAD_FILE_NAME = vbLf & vbCr & vbLf & vbCr
					MsgRtn = MSGBOXF(ResourcesGetString(2139), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, ResourcesGetString(3065))
					If MsgRtn = MsgBoxResult.Yes Then
						Call PCB_SAVE(0, " ")
					End If
					TFDT_UPDATE_SW(0) = 0
				End If
				IMPLEM_IN_SW = 1
				a1_Click(a1(4), New System.EventArgs())
				IMPLEM_IN_SW = 0
				
			Case 6
				work_dw.P1.Focus()
			' State 7 mirrors state 3 with FILPP.TXT; a failing FileLen at label 77 resumes at
			' label 78 and calls CPART_TO_MAIN.
			Case 7 'LAYER MODE END
				
75:				BRD_FILE_NAME = PUT_DIR & "FILPP.TXT"
77:				If FileLen(BRD_FILE_NAME) > 0 Then
					Timer1.Enabled = True
					Exit Sub
				End If
78:				Call CPART_TO_MAIN()
				
			Case 8 'KEIKAKU
				' State 8 only picks the next state and always re-polls: with COMP_SW = 1 it moves
				' to 9 once SSS.ZIP exists; otherwise it lifts a POST subfolder into POST_DIR and
				' moves to MENU_VIEW3_2 once any *.NNN file is present.
				If COMP_SW = 1 Then
					If Common.FileUtility.GetFileExists(PUT_DIR & "SSS.ZIP") Then
						timer1_sw = 9
					Else
						timer1_sw = 8
					End If
				Else
					If GetDirectoryExists(POST_DIR & "POST") = True Then
						DirectoryMove(POST_DIR & "POST", POST_DIR)
					End If
					If InnerFiles(POST_DIR, "*.NNN") Is Nothing Then
						timer1_sw = 8
					Else
						timer1_sw = MENU_VIEW3_2
					End If
				End If
				Timer1.Enabled = True
				Exit Sub
				
			Case 9 ''##### DXF  CHECK WAIT
				SSS_FileName = PUT_DIR & "SSS.ZIP"
				' CR_FLG becomes 1 when the user declines to replace COMP_FILE_NAME, which skips
				' both the rename and the completion message; if the existence check fails at
				' label 95, the handler resumes at the rename.
				CR_FLG = 0
95:				If Common.FileUtility.GetFileExists(COMP_FILE_NAME) Then
					MsgRtn = MSGBOXF(ResourcesGetString(4729), MsgBoxStyle.YesNo, ResourcesGetString(4016))
					If MsgRtn = DialogResult.No Then
						MsgRtn = MSGBOXF(ResourcesGetString(4014), MsgBoxStyle.OkOnly, ResourcesGetString(4015))
						CR_FLG = 1
						GoTo 97
					End If
					Call FileDelete(COMP_FILE_NAME)
				End If
				
96:				Rename(SSS_FileName, COMP_FILE_NAME)
				
97:				TermRtn = TerminateProcess(pHandle, ii)
				' Whichever choice was made, the view returns to normal and POST_DIR is emptied
				' before the menu is unlocked.
				Call NORMAL_VIEW()
				
98:				Call DirectoryAllClear(POST_DIR)
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				
				If CR_FLG = 0 Then MsgRtn = MSGBOXF(ResourcesGetString(5212), MsgBoxStyle.OkOnly, ResourcesGetString(4017))
				Call MENU_LOCK_OFF()
				
			Case 10 ''##### DXF  CHECK WAIT   2001/09/14
				SSS_FileName = PUT_DIR & "SSS.ZIP"
				TermRtn = TerminateProcess(pHandle, ii)
				Call NORMAL_VIEW()
				
				' The first POST_DIR file whose extension is not exactly .NNN (case-sensitive
				' here, unlike the copy loop below) is the file checked; if there is none,
				' CAD_FILE is POST_DIR alone.
				For Each D_Info As FileInfo In Common.FileUtility.InnerFiles(POST_DIR, "*.*")
					If D_Info.Extension <> ".NNN" Then
						CAD_FILE = D_Info.Name
						Exit For
					End If
				Next D_Info
				CAD_FILE = POST_DIR & CAD_FILE
				
				' Only a COM_VCMPGetCrypt result of 1 lets the import go on; any other value
				' clears POST_DIR, shows message 1396 and unlocks the menu.
				If COM_VCMPGetCrypt(CAD_FILE) <> 1 Then
					Call DirectoryAllClear(POST_DIR)
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
					MsgBox(ResourcesGetString(1396), MsgBoxStyle.OkOnly, ResourcesGetString(5841))
					Call MENU_LOCK_OFF()
					Exit Sub
				End If
				SSS_FileName = POST_DIR & "NAME.NNN"
				FileOpen(1, SSS_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
				Input(1, BRD_FILE_NAME_WK)
				FileClose(1)
				
				' The first field of NAME.NNN names the board; if it holds a dot, the last four
				' characters are cut, so BRD1.PCB becomes BRD1.
				MSG_NO = InStr(1, BRD_FILE_NAME_WK, ".", CompareMethod.Binary)
				If MSG_NO > 0 Then
					BRD_FILE_NAME_WK = VB.Left(BRD_FILE_NAME_WK, VB.Len(BRD_FILE_NAME_WK) - 4)
				End If
				
				' IsPlainFileName refuses names that would add path parts under PCB_DIR, and a
				' refused name takes the same abort path as a failed check.
				If Not IsPlainFileName(BRD_FILE_NAME_WK) Then
					Call DirectoryAllClear(POST_DIR)
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
					MsgBox(ResourcesGetString(1396), MsgBoxStyle.OkOnly, ResourcesGetString(5841))
					Call MENU_LOCK_OFF()
					Exit Sub
				End If
				
				CR_FLG = 0
				DI_Ax = New DirectoryInfo(POST_DIR)
				For Each D_Info As FileInfo In DI_Ax.GetFiles()
					
					' Every other POST_DIR file is copied to PCB_DIR\name\name plus its own
					' extension, replacing any existing file; a copy failure at label 113 or 114
					' clears POST_DIR, shows the error and unlocks the menu in the handler.
					If D_Info.Extension.ToUpper <> ".NNN" Then
						
						If (PayViewer And 64) <> 0 Then
							CPERM2 = PCB_DIR & BRD_FILE_NAME_WK & "\" & BRD_FILE_NAME_WK & D_Info.Extension
							My.Computer.FileSystem.GetFileInfo(CPERM2).Delete()
113:						My.Computer.FileSystem.CopyFile(D_Info.FullName, CPERM2, True)
							
						Else
							CBFILE = PCB_DIR & BRD_FILE_NAME_WK & "\" & BRD_FILE_NAME_WK & D_Info.Extension
							My.Computer.FileSystem.GetFileInfo(CBFILE).Delete()
114:						My.Computer.FileSystem.CopyFile(D_Info.FullName, CBFILE, True)
							
						End If
						
					End If
				Next D_Info
				
				If (PayViewer And 64) <> 0 Then
					SSS_FileName = PCB_DIR & BRD_FILE_NAME_WK & "\" & BRD_FILE_NAME_WK & ".PCB"
				Else
					SSS_FileName = PCB_DIR & BRD_FILE_NAME_WK & "\" & BRD_FILE_NAME_WK & ".PCB"
				End If
				
118:			CAD_FILE_NAME = ChangeExtention(SSS_FileName, "TSK")
119:			Call FileDelete(CAD_FILE_NAME)
				
				' A delete failure for the .TSK file at label 119 is skipped; B_FILE_NAME_WK hands
				' the .PCB path to ONE_P, and the flgWait set here is cleared again when the
				' handler reaches its end.
				B_FILE_NAME_WK = SSS_FileName
				MENU_code = 1
				flgWait = 1 'メニュー実行中フラグON
				' As the board list opens one: ONE_P loads the board and closes in its Load.
				ShowForm(ONE_P, 0, Me)
				BoardType = 0
				Call SetJunction(0)
				Call MENU_LOCK_OFF()
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				
			Case 11 ''##### DXF  CHECK WAIT
				
			Case 12 'INTERFACE END 2006/06/01
				BRD_FILE_NAME = PUT_DIR & "netinter.txt"
				' State 12 keeps polling as long as netinter.txt exists, then calls CNET_TO_MAIN.
				If My.Computer.FileSystem.GetFileInfo(BRD_FILE_NAME).Exists = True Then
					Timer1.Enabled = True
					Exit Sub
				Else
					Call CNET_TO_MAIN()
				End If
				
			Case 21 '回路図形状入力
				work_dw.P1.Focus()
			Case 27 'AUTO SIMULATION 実行中
				BRD_FILE_NAME = PUT_DIR & "Sim1_in.tmp"
				' State 27 reads the first line of Sim1_in.tmp as a command only while the file is
				' longer than one byte and GetExitCodeProcess for PID gives 259; otherwise,
				' including a missing file (error 53 sets SIMxx to 0), control drops to the
				' cleanup at label 343.
				SIMxx = FileLen(BRD_FILE_NAME)
				If SIMxx > 1 Then
					lRet = OpenProcess(&H1F0FFF, 1, CInt(PID))
					nRtn = GetExitCodeProcess(lRet, KCODE1)
					System.Windows.Forms.Application.DoEvents()
					
					
					nRtn = CloseHandle(lRet)
					If KCODE1 = 259 Then
						FLG = FreeFile()
						FileOpen(FLG, BRD_FILE_NAME, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
						S1 = LineInput(FLG)
						FileClose(FLG)
						
						' END goes to cleanup; Input sets Simf to 0; a %DEL line deletes pins; any
						' other text, such as the NON written below, sets Simf to 1.
						If UCase(S1) = "END" Then
							GoTo 343
						End If
						If S1 = "Input" Then
							Simf = 0
						Else
							BRD_FILE_NAME = Trim(S1)
							If VB.Left(BRD_FILE_NAME, 4) = "%DEL" Then
								Simf = 0
								If BRD_FILE_NAME = "%DEL" Then
									'全削除
									crctb = 0
									ReDim SimPin(0)
									ReDim rctb(0)
								Else
									If Len(BRD_FILE_NAME) < 8 Then
									Else
										' The five-character "%DEL " prefix is stripped, and lines
										' shorter than 8 characters are ignored. The name before
										' the first comma goes to SIMa, and the rest, taken as one
										' string, is tried on a second pass, so "%DEL R1,R2"
										' removes R1 and then R2.
										BRD_FILE_NAME = Trim(VB.Right(BRD_FILE_NAME, Len(BRD_FILE_NAME) - 5))
										
										'最初の１つの部品データ取出し
										FLG = InStr(BRD_FILE_NAME, ",")
										If FLG > 1 Then
											SIMa = Trim(VB.Left(BRD_FILE_NAME, FLG - 1))
											If FLG < Len(BRD_FILE_NAME) Then
												BRD_FILE_NAME = Trim(VB.Right(BRD_FILE_NAME, Len(BRD_FILE_NAME) - FLG))
											Else
												BRD_FILE_NAME = ""
											End If
										Else
											SIMa = BRD_FILE_NAME
											BRD_FILE_NAME = ""
										End If
										
										ReDim rctbx(crctb - 1)
										ReDim sim_pinx(crctb - 1)
										' Each pass snapshots rctb and SimPin, finds the first
										' index whose pin equals SIMa, and rebuilds both arrays
										' without it, keeping their order and lowering crctb by
										' one; an unknown name changes nothing.
										Do
											''配列の待避
335:										For MSG_NO = 0 To crctb - 1
												rctbx(MSG_NO) = rctb(MSG_NO)
												sim_pinx(MSG_NO) = SimPin(MSG_NO)
											Next
											''一致する端子を探す
											For MSG_NO = 0 To crctb - 1
												If SimPin(MSG_NO) = SIMa Then
													FLG = MSG_NO
													GoTo 337
												End If
											Next
											GoTo 340
											''見つかった?
337:										nextzero = 0
											For MSG_NO = 0 To crctb - 1
												If MSG_NO <> FLG Then
													rctb(nextzero) = rctbx(MSG_NO)
													SimPin(nextzero) = sim_pinx(MSG_NO)
													nextzero = nextzero + 1
												End If
											Next
											crctb = crctb - 1
											If crctb = 0 Then
												ReDim rctbx(0)
											End If
											
340:										If BRD_FILE_NAME <> "" Then
												SIMa = BRD_FILE_NAME
												BRD_FILE_NAME = ""
											Else
												Exit Do
											End If
										Loop
									End If
								End If
								
341:							BRD_FILE_NAME = PUT_DIR & "Sim1_in.tmp" 'sim内部処理開始ファイル
								FLG = FreeFile()
								FileOpen(FLG, BRD_FILE_NAME, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
								' Overwriting the command with NON marks it as consumed, so the
								' next tick takes the last branch and sets Simf to 1.
								PrintLine(FLG, "NON")
								FileClose(FLG)
							Else
								Simf = 1
							End If
						End If
						
342:					Call REDRAW_WIN()
						Timer1.Enabled = True
						Exit Sub
					End If
				End If
				
343:			BRD_FILE_NAME = VB.Left(B_FILE_NAME, Len(B_FILE_NAME) - 4)
				' The cleanup takes the board's base name from B_FILE_NAME by dropping the last
				' four characters and any folder, so X\BRD1.PCB gives BRD1, then deletes BRD1.dsn,
				' BRD1.pad and Sim1_file.tmp from PUT_DIR.
				MSG_NO = InStrRev(BRD_FILE_NAME, "\")
				CAD_FILE = VB.Right(BRD_FILE_NAME, Len(BRD_FILE_NAME) - MSG_NO)
				BRD_FILE_NAME = PUT_DIR & CAD_FILE & ".dsn"
				Call FileDelete(BRD_FILE_NAME)
				BRD_FILE_NAME = PUT_DIR & CAD_FILE & ".pad"
				Call FileDelete(BRD_FILE_NAME)
				BRD_FILE_NAME_WK = PUT_DIR & "Sim1_file.tmp"
				Call FileDelete(BRD_FILE_NAME_WK)
				' This path exits before the shared reset at the end, so timer1_sw keeps its value
				' while the simulation arrays are emptied and the window redrawn.
				MENU_code = 999
				Call DISP_SEL_INIT()
				Call MENU_NAME_DISP()
				Call MSG_DISP(999)
				Call MENU_LOCK_OFF()
				Timer1.Enabled = False
				ReDim SimPin(0)
				ReDim sim_pinx(0)
				crctb = 0
				ReDim rctb(0)
				ReDim rctbx(0)
				Call REDRAW_WIN()
				Exit Sub
				
			Case Else
		End Select
		
		timer1_sw = -1
		'ファイルの検索は基板生成でする('96.7.4)
		flgWait = 0 'メニュー実行中フラグOFF
		
		Exit Sub
		
ERR_Renamed: 
		' Error 5 from any step re-arms the timer and ends the tick, ahead of every label check.
		If Err.Number = 5 Then
			Timer1.Enabled = True
			Exit Sub
		End If
		If Erl() = 39 Then
			Resume 40
		End If
		If Erl() = 77 Then
			Resume 78
		End If
		If Erl() = 79 Then
			TermRtn = 0
			Resume Next
		End If
		If Erl() = 109 Or Erl() = 119 Then
			Resume Next
		End If
		If Erl() = 95 Then
			Resume 96
		End If
		If Erl() = 113 Or Erl() = 114 Then
			Call DirectoryAllClear(POST_DIR)
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox(Err.Description, MsgBoxStyle.OkOnly, ResourcesGetString(5841))
			Call MENU_LOCK_OFF()
			timer1_sw = -1
			flgWait = 0
			Exit Sub
		End If
		If Err.Number = 53 Then
			SIMxx = 0
			Resume Next
		End If
		Resume Next
	End Sub
	
	''' <summary>
	''' Accepts a non-empty name that has no character from Path.GetInvalidFileNameChars, which
	''' includes the directory separators, and is not made only of dots and spaces, so ".." and
	''' "A\B" are refused.
	''' </summary>
	Private Shared Function IsPlainFileName(ByVal name As String) As Boolean
		If String.IsNullOrEmpty(name) Then Return False
		If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return False
		If name.Length > 0 AndAlso name.Trim("."c, " "c).Length = 0 Then Return False
		Return True
	End Function
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		
		
		'サービス宣伝メッセージ
		If (PR_X = 0) Or (PR_X = 1500) Then
			' MSG_NO is not declared in this method; it cycles 0 to 3 over MSG_PR, and a new
			' message starts whenever PR_X is 0 or 1500.
			MSG_NO = MSG_NO + 1
			If MSG_NO > 3 Then
				MSG_NO = 0 'メッセージ数4
			End If
			OPRT.Text = MSG_PR(MSG_NO)
			PR_X = 1500
			PR_MAX = PixelsToTwipsX(sita.Width) - PixelsToTwipsX(OPRT.Width)
			DRAG_SW = 0
		End If
		
		If DRAG_SW = 1 Then
			DRAG_SW = 0
		End If
		
		' PR_X drops by 45 per tick from 1500; the 27th step reaches 285, which is below 300, so
		' PR_X resets to 1500 and the next tick shows the following message.
		PR_X = PR_X - 45
		If PR_X < 300 Then
			PR_X = 1500
			Exit Sub
		End If
		PR_Y = 700
		DRAG_SW = 1
		
	End Sub
	
	Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
		' While bits 1 and 4 of DSigCol are both set, each tick toggles cSigRPTbl between
		' CDISP_BLOCK mode 1 and 0, tracked in sSigRPTbl; once either bit clears, the timer stops
		' and leaves the block in mode 0.
		If ((DSigCol And 1) = 0) Or ((DSigCol And 4) = 0) Then
			Timer3.Enabled = False
			If sSigRPTbl = 1 Then
				sSigRPTbl = 0
				CDISP_BLOCK(0, cSigRPTbl, 0, 0, 1)
			End If
		Else
			If sSigRPTbl = 1 Then
				sSigRPTbl = 0
				CDISP_BLOCK(0, cSigRPTbl, 0, 0, 1)
			Else
				sSigRPTbl = 1
				CDISP_BLOCK(1, cSigRPTbl, 0, 0, 1)
			End If
		End If
	End Sub
	
	Private Sub Timer6_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer6.Tick
		
		
		' Timer6 stays stopped while Key_Read runs and is restarted afterwards, so its next
		' interval counts from the end of the read.
		Timer6.Enabled = False
		Call Key_Read()
		Timer6.Enabled = True
	End Sub
	
	Private Sub Timer7_Timer(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer7.Tick
		' The statics keep the last blink state and item across ticks; the one-element local rctb
		' hides the shared rctb used by Timer1_Tick.
		Static Blink_OLD As Integer
		Static Blink_SOU_NO_OLD As Integer
		Dim rctb(0) As RecTbl
		
		Timer7.Enabled = False
		
		' When the blinking item has changed, the previous item is redrawn with attribute 0 before
		' the new one is drawn.
		If (Blink_SOU_NO <> Blink_SOU_NO_OLD) And (Blink_SOU_NO_OLD > 0) Then
			rctb(0).fid = 0
			rctb(0).bsr = TF_IX(Blink_SOU_NO_OLD).SP
			rctb(0).ber = TF_IX(Blink_SOU_NO_OLD).EP
			DispData(1, rctb, 0, 0, 0, True, True, False, 0, -1, -1)
		End If
		rctb(0).fid = 0
		rctb(0).bsr = TF_IX(Blink_SOU_NO).SP
		rctb(0).ber = TF_IX(Blink_SOU_NO).EP
		If Not Blink_Lay Then 'lay消去中
			DispData(1, rctb, 0, 0, 0, True, True, False, 0, -1, -1)
			Blink_SOU_NO_OLD = 0
			Blink_OLD = 0
		Else
			' Xor 2 alternates the drawing attribute 0, 2, 0 and so on; only this branch re-arms
			' Timer7, so clearing Blink_Lay ends the blinking with the item drawn at 0 and the
			' statics reset.
			Blink_OLD = Blink_OLD Xor 2
			DispData(1, rctb, CShort(Blink_OLD), 0, 0, True, True, False, 0, -1, -1)
			Blink_SOU_NO_OLD = Blink_SOU_NO
			work_dw.RefreshPicture(0, True)
			Timer7.Enabled = True
		End If
	End Sub
	
	Private Sub yoko_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles yoko.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = PixelsToTwipsY(eventArgs.Y)
		' Of the converted mouse values only MENU_code matters: in menu state 999 each move
		' redisplays message 999.
		If MENU_code = 999 Then
			MSG_DISP(999)
		End If
	End Sub
End Class
