' Handles the net form's text-entry boxes and its periodic backup. When the T8 box loses focus, it
' checks a group number from 1 to 250 (blank means 0) and writes it to every TNet and ONet entry
' with the selected signal name, then redraws through NetDef.Adisp. Timer1 counts ticks while Hflg
' is set, Dcnt is at least 3 and ExpEdt is 0. From the fifth such tick it rewrites NET_BACK.NET
' from the complete ONet rows, and every SYS_PARA(4) ticks it passes that file to AUTO_SAVE.
' AUTO_SAVE creates the next three-digit backup folder, fills it through SAVE_BACK_FILE and keeps
' about 100 folders by removing the oldest. The key handlers filter characters, enforce length
' limits chosen by option buttons, zero-pad numbers and move focus on Enter.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Threading
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

	' AUTO セーブテーブル登録
	' CANCEL
	' RAD ATRMODE
	' RAD SpecialMode

	Private Sub T8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T8.Leave
		' Ng is the group value to apply; 0 clears the group.
		Dim Ng As Short
		Dim j As Short
		Dim sigName As String

		On Error GoTo ERR_Renamed
		' A nonzero Kexe marks an edit in progress; with none, the box is only hidden.
		If Kexe = 0 Then
			T8.Visible = False
			Exit Sub
		End If
		' Psave and Isave take the row and control index recorded when the edit began; TNet, T4
		' and Lb2 are indexed with them below.
		Psave = oldP
		Isave = oldI
		' A row whose Ptbl entry lies beyond Bufend is abandoned: the box is cleared, its T4
		' control hidden and the edit ended without changing any net.
		If NetDef.Ptbl(Psave) > NetDef.Bufend Then
			T8.Text = ""
			T4(Isave).Visible = False
			Kexe = 0
			Exit Sub
		End If

		T8.Text = VB.Trim(T8.Text)
		' Blank input sets SGRP2 of the edited row to 0 directly, and Ng = 0 then also flows to
		' every matching net below.
		If T8.Text = "" Then
			NetDef.TNet(Psave).SGRP2 = 0
			Ng = 0
		Else
			' Text longer than three characters is refused before Val is called. T8 stays visible
			' and focused and Kexe stays set, so the next Leave repeats the check.
			If Len(T8.Text) > 3 Then
				T8.Visible = True
				T8.Focus()
				Exit Sub
			End If
			' Val reads only the leading number, so "abc" gives 0 and "12x" gives 12. Both 0 and
			' anything over 250 are refused the same way as overlong text.
			Ng = Val(T8.Text)
			If Ng < 1 Or Ng > 250 Then
				T8.Visible = True
				T8.Focus()
				Exit Sub
			End If
		End If

		' パラメータ修正全ネットにも適用
		sigName = Lb2(Isave).Text
		' The signal name comes from the Lb2 label of the edited row and is compared with each
		' trimmed Sig. One edit therefore regroups every TNet (1..Tend) and ONet (1..Dcnt) entry
		' with that signal; for example, "12" sets SGRP2 = 12 on all of them.
		For j = 1 To NetDef.Tend
			If VB.Trim(NetDef.TNet(j).Sig) = sigName Then
				NetDef.TNet(j).SGRP2 = Ng
			End If
		Next 
		For j = 1 To NetDef.Dcnt
			If VB.Trim(NetDef.ONet(j).Sig) = sigName Then
				NetDef.ONet(j).SGRP2 = Ng
			End If
		Next 

		' Kexe is cleared to end the edit before Adisp redraws with the new values.
		Kexe = 0
		NetDef.Adisp()
		Exit Sub
ERR_Renamed: 
		' Shows the error number and text; Resume Next then continues at the statement after the
		' failing one.
		MsgBox(UpgradeUtility.ResourcesGetString(1520) & CStr(Err.Number) & ": " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Resume Next
	End Sub


	''' <summary>
	''' On Enter, the trimmed text must be at most seven characters. Accepted text closes F7 and
	''' re-enables F1, F2 and F11, and nonblank text is then passed to TANset. A True result shows a
	''' message; otherwise focus moves to L4.
	''' </summary>
	Private Sub Tan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tan.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim bf As String

		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			Tan.Text = ""
		ElseIf KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 33 Or KeyAscii > &HFF) Then 
			KeyAscii = 0
		ElseIf KeyAscii = 13 Then 
			bf = VB.Trim(Tan.Text)
			' Overlong text leaves F7 open and the buttons unchanged so the entry can be
			' corrected.
			If Len(bf) > 7 Then
				MsgBox(bf & UpgradeUtility.ResourcesGetString(612), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5971))
				GoTo EventExitSub
			End If

			F7.Visible = False
			F1.Enabled = True
			F2.Enabled = True
			F11.Enabled = True
			F11.Enabled = True

			' Blank input still closes F7 and re-enables the buttons, but skips TANset.
			If bf = "" Then
				GoTo EventExitSub
			End If
			If TANset(bf) = True Then
				MsgBox(UpgradeUtility.ResourcesGetString(4752) & bf & UpgradeUtility.ResourcesGetString(1478), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5971))
				GoTo EventExitSub
			End If
			L4.Focus()
		End If
EventExitSub: 
		' A zeroed code is marked Handled so the box never receives it; other keys pass through
		' unchanged.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim netp() As NETPARA_MODULE.NETPARA
		Dim j As Integer
		Dim Ng As Integer

		On Error GoTo Timer1_Err

		Dim buf As String
		' The timer is stopped while the work runs so a slow save cannot overlap the next tick. It
		' is restarted at the end, including after errors, because the handler resumes.
		Timer1.Enabled = False

		buf = PathUtility.NET_DIR & "NET_BACK.NET"

		If Hflg = 0 Then
		ElseIf Dcnt < 3 Or ExpEdt <> 0 Then 
		Else
			' AutoBK_Time is not reset here, so once it reaches 5 every later qualifying tick
			' rewrites the file. AutoBK_Time2 paces the folder backups.
			AutoBK_Time += 1
			AutoBK_Time2 += 1
			If AutoBK_Time < 5 Then
			Else
				' netp is sized for all Dcnt rows; index 0 is reserved for a header record and
				' rows are packed from index 1.
				ReDim_UTILITY.DoReDim(netp, Dcnt, False)
				Ng = 1
				For j = 1 To Dcnt
					' Rows lacking a Sig, Ref or Tan value, or with flg = 2, are skipped, so netp
					' receives only complete rows.
					If VB.Trim(ONet(j).Sig) = "" Or VB.Trim(ONet(j).Ref) = "" Or VB.Trim(ONet(j).Tan) = "" Then
					Else
						If ONet(j).flg <> 2 Then
							netp(Ng).flg = ONet(j).flg
							netp(Ng).IID = 6
							netp(Ng).STYP = ONet(j).STYP
							netp(Ng).SFLG = ONet(j).SFLG
							netp(Ng).GRP_String = ONet(j).GRP
							netp(Ng).clr = ONet(j).clr
							netp(Ng).SIG_String = ONet(j).Sig
							netp(Ng).ref_String = ONet(j).Ref
							netp(Ng).X = ONet(j).X
							netp(Ng).Y = ONet(j).Y
							netp(Ng).TSYU = ONet(j).TSYU
							netp(Ng).MAXV = ONet(j).MAXV
							netp(Ng).PR_TN = ONet(j).PR_TN
							netp(Ng).TAN_String = ONet(j).Tan
							netp(Ng).MINL = ONet(j).MINL
							netp(Ng).MAXL = ONet(j).MAXL
							netp(Ng).W_DC = ONet(j).W_DC
							netp(Ng).seq = ONet(j).seq
							netp(Ng).SATR_String = ONet(j).SATR
							netp(Ng).PSWAPG = ONet(j).PSWAPG
							netp(Ng).SGRP2 = ONet(j).SGRP2
							netp(Ng).UseVia = ONet(j).UseVia
							Ng += 1
						End If
					End If
				Next j
				' Ng now counts the copied rows. For example, Dcnt = 5 with two rows skipped ends
				' the loop at 4, giving 3.
				Ng -= 1
				' In the header record, X carries the row count and SFLG ends up as Sortf,
				' overwriting the 0 set just above.
				netp(0).X = Ng
				netp(0).Y = 0.0#
				netp(0).flg = 1
				netp(0).IID = 6
				netp(0).STYP = 0
				netp(0).SFLG = 0
				netp(0).TSYU = 0
				netp(0).MAXV = 0
				netp(0).PR_TN = 0
				netp(0).MINL = -1
				netp(0).MAXL = -1
				netp(0).W_DC = 0
				netp(0).seq = 0
				netp(0).SFLG = Sortf

				' With no rows, the previous NET_BACK.NET is left as it is. Otherwise the array is
				' cut to the header plus Ng rows, the old file deleted and the new one written by
				' SaveWork.
				If Ng <> 0 Then
					ReDim_UTILITY.DoReDim(netp, Ng, True)
					FileUtility.FileDelete(buf)
					CType(DataSetLibrary.DataSet.ActiveBoardFile().Nets, DataSetLibrary.FilePackage.NetsCollection).SaveWork(buf, netp)
				End If
			End If
		End If

		' This check sits outside the condition above, but AutoBK_Time2 only grows inside it. buf
		' always holds the NET_BACK.NET path here.
		If AutoBK_Time2 >= SYS_PARA(4) Then
			AutoBK_Time2 = 0
			If buf <> "" Then AUTO_SAVE(buf)
		End If

		' Releases the row array until the next tick.
		ReDim netp(0)

		Timer1.Enabled = True ' ADD 20121018 SYSTEM_OVER VUP10 FREEZE
		Exit Sub

Timer1_Err: 
		' Error 53 and every other error both resume at the next statement, so a failed delete,
		' save or AUTO_SAVE does not stop the timer.
		If Err.Number = 53 Then
			Resume Next
		End If
		Resume Next
	End Sub

	'-----------------**************************************-------------------
	'-----------------          自動セーブ処理          -------------------
	'-----------------**************************************-------------------
	Public Sub AUTO_SAVE(ByRef net_name As String)
		' Backups are numbered subfolders 001..999 of NET_BACK_NAME. Each call creates the next
		' folder, copies the data files into it, and then removes one old folder when more than
		' 100 exist.
		Dim s As String
		Dim j As Short, k As Short
		Dim mo As Boolean
		Dim backDir As String
		Dim SS As Short
		Dim delpls As Single
		Dim bmsg As Short

		s = ""
		' A backup is made only when USER_NO is at most 1.
		If USER_NO > 1 Then Exit Sub

		' mouse_move_lock_sw guards against re-entry while a backup runs. It is set here and
		' cleared at the end, or when an error stops the backup.
		If mouse_move_lock_sw = 1 Then Exit Sub

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		mouse_move_lock_sw = 1
		On Error GoTo AUTO_SAVE_Err

		bmsg = BMSG_NO

		'----- 自動セーブ用フォルダーの存在チェック -----
		backDir = NET_BACK_NAME
		' The backup root is created on first use.
		If FileUtility.GetDirectoryExists(backDir) = False Then
			MkDir(backDir)
		End If
		backDir = backDir & "\"

		mo = False

		' Searches from 999 downward for the highest existing folder. Names are padded to three
		' digits, so 7 becomes "007". If no folder exists, the loop ends with s empty.
		SS = 999
		Do 
			'------ ファイル名は３ケタにする  071-------
			s = CStr(SS)
			For j = 1 To 2
				If Len(s) = 3 Then Exit For
				s = "0" & s
			Next 
			'------------------------------------------------------
			s = backDir & s
			If FileUtility.GetDirectoryExists(s) = True Then
				Exit Do
			End If
			s = ""
			SS = SS - 1
		Loop While SS >= 1

		If Len(s) > 0 Then
			' If 999 already exists, numbering wraps: the first free number from 001 upward is
			' used, and mo records the wrap for the cleanup below.
			If SS = 999 Then
				s = ""
				For SS = 1 To 998
					'------ ファイル名は３ケタにする -------
					s = CStr(SS)
					For j = 1 To 2
						If Len(s) = 3 Then Exit For
						s = "0" & s
					Next 
					'------------------------------------------------------

					s = backDir & s
					If FileUtility.GetDirectoryExists(s) = False Then Exit For
					s = ""
				Next 
				mo = True
			Else
				' In the normal case the new folder is one above the highest; for example, 042
				' gives 043.
				s = CStr(SS + 1)
				For j = 1 To 2
					If Len(s) = 3 Then Exit For
					s = "0" & s
				Next 
				s = backDir & s
			End If
		Else
			' When no backup folder exists yet, numbering starts at 001.
			s = CStr(1)
			For j = 1 To 2
				If Len(s) = 3 Then Exit For
				s = "0" & s
			Next 
			s = backDir & s
		End If
		'----- フォルダーの生成 -----

		MkDir(s)
		'----- データのセーブ -----

		SAVE_BACK_FILE(s & "\" & PCname & "_Back", net_name) '← 現在のネットをセーブ

		' k counts the existing folders, including the new one, and delpls keeps the lowest
		' existing number.
		k = 0 'ADDLFA0 2008/07/09

		For SS = 1 To 999 'ACVERSION
			s = CStr(SS)
			For j = 1 To 2
				If Len(s) = 3 Then Exit For
				s = "0" & s
			Next 
			s = backDir & s

			If FileUtility.GetDirectoryExists(s) = True Then

				k = k + 1 'ADDLFA0 2008/07/09
				If k = 1 Then delpls = SS 'ADDLFA0 2008/07/09

			End If
		Next 'ACVERSION

		' Over 100 folders means one is removed. Without a wrap, the lowest number goes; for
		' example, with 001..101 present, 001 is deleted.
		If k > 100 Then 'ADDLFA0 2008/07/09
			' 古いセーブファイルを削除してUP
			If mo = False Then

				s = CStr(delpls)

				For j = 1 To 2
					If Len(s) = 3 Then Exit For
					s = "0" & s
				Next 
				s = backDir & s

			Else

				' After a wrap, the oldest folder is the bottom of the high block. Scanning down
				' from 999 to the first gap, the folder just above the gap is deleted; with
				' 001..051 and 949..999 present, 948 is the gap and 949 is removed.
				For SS = 999 To delpls + 1 Step -1
					s = CStr(SS)
					For j = 1 To 2
						If Len(s) = 3 Then Exit For
						s = "0" & s
					Next 
					s = backDir & s
					If FileUtility.GetDirectoryExists(s) = False Then
						s = CStr(SS + 1)
						For j = 1 To 2
							If Len(s) = 3 Then Exit For
							s = "0" & s
						Next 
						s = backDir & s
						Exit For
					End If
				Next 
			End If
			FileUtility.ForceRemoveDirectory(s) ' フォルダ削除の実行
		End If
		'********************************************
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Clearing the lock lets the next call run.
		mouse_move_lock_sw = 0
		Exit Sub

AUTO_SAVE_Err: 
		' On error, the cursor and lock are reset before the error is raised again to the caller,
		' so a failed backup does not block later ones.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		mouse_move_lock_sw = 0
		Err.Raise(Err.Number, Err.Source, Err.Description)
	End Sub

	''' <summary>
	''' Copies each existing data file, named by appending a fixed extension directly to
	''' PathUtility.PCB_DIR, to PASS plus the same extension. The net file comes from net_name
	''' instead and is saved as PASS.NET. Missing files are skipped. With no handler here, a failed
	''' copy reaches the caller's handler. The function always returns 0.
	''' </summary>
	Public Function SAVE_BACK_FILE(ByRef PASS As String, ByRef net_name As String) As Long
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".1PR") Then FileCopy(PathUtility.PCB_DIR & ".1PR", PASS & ".1PR")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".APT") Then FileCopy(PathUtility.PCB_DIR & ".APT", PASS & ".APT")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".CCK") Then FileCopy(PathUtility.PCB_DIR & ".CCK", PASS & ".CCK")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".CDT") Then FileCopy(PathUtility.PCB_DIR & ".CDT", PASS & ".CDT")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".CIX") Then FileCopy(PathUtility.PCB_DIR & ".CIX", PASS & ".CIX")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".CLY") Then FileCopy(PathUtility.PCB_DIR & ".CLY", PASS & ".CLY")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".COL") Then FileCopy(PathUtility.PCB_DIR & ".COL", PASS & ".COL")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".CSZ") Then FileCopy(PathUtility.PCB_DIR & ".CSZ", PASS & ".CSZ")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".DR2") Then FileCopy(PathUtility.PCB_DIR & ".DR2", PASS & ".DR2")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".DR3") Then FileCopy(PathUtility.PCB_DIR & ".DR3", PASS & ".DR3")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".DRC") Then FileCopy(PathUtility.PCB_DIR & ".DRC", PASS & ".DRC")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".EXT") Then FileCopy(PathUtility.PCB_DIR & ".EXT", PASS & ".EXT")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".GAP") Then FileCopy(PathUtility.PCB_DIR & ".GAP", PASS & ".GAP")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".GPR") Then FileCopy(PathUtility.PCB_DIR & ".GPR", PASS & ".GPR")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".HPR") Then FileCopy(PathUtility.PCB_DIR & ".HPR", PASS & ".HPR")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".JNL") Then FileCopy(PathUtility.PCB_DIR & ".JNL", PASS & ".JNL")
		If FileUtility.GetFileExists(net_name) Then FileCopy(net_name, PASS & ".NET")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".NPR") Then FileCopy(PathUtility.PCB_DIR & ".NPR", PASS & ".NPR")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PAI") Then FileCopy(PathUtility.PCB_DIR & ".PAI", PASS & ".PAI")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PCB") Then FileCopy(PathUtility.PCB_DIR & ".PCB", PASS & ".PCB")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PDT") Then FileCopy(PathUtility.PCB_DIR & ".PDT", PASS & ".PDT")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PID") Then FileCopy(PathUtility.PCB_DIR & ".PID", PASS & ".PID")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PLC") Then FileCopy(PathUtility.PCB_DIR & ".PLC", PASS & ".PLC")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PLY") Then FileCopy(PathUtility.PCB_DIR & ".PLY", PASS & ".PLY")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PPR") Then FileCopy(PathUtility.PCB_DIR & ".PPR", PASS & ".PPR")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PRP") Then FileCopy(PathUtility.PCB_DIR & ".PRP", PASS & ".PRP")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".PTN") Then FileCopy(PathUtility.PCB_DIR & ".PTN", PASS & ".PTN")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".REF") Then FileCopy(PathUtility.PCB_DIR & ".REF", PASS & ".REF")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".SIG2") Then FileCopy(PathUtility.PCB_DIR & ".SIG2", PASS & ".SIG2")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".SLK") Then FileCopy(PathUtility.PCB_DIR & ".SLK", PASS & ".SLK")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".SRF") Then FileCopy(PathUtility.PCB_DIR & ".SRF", PASS & ".SRF")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".STK") Then FileCopy(PathUtility.PCB_DIR & ".STK", PASS & ".STK")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".SWP") Then FileCopy(PathUtility.PCB_DIR & ".SWP", PASS & ".SWP")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".VAL") Then FileCopy(PathUtility.PCB_DIR & ".VAL", PASS & ".VAL")
		If FileUtility.GetFileExists(PathUtility.PCB_DIR & ".VSW") Then FileCopy(PathUtility.PCB_DIR & ".VSW", PASS & ".VSW")


		Return 0
	End Function

	' *****************************************************************************************
	'  機能      : データ入力
	'  返り値    : なし
	' *****************************************************************************************

	Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
		' Enter in Txt2(0) moves focus to Txt2(1). In either box, Enter is then swallowed so the
		' box does not receive it.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Txt2.GetIndex(eventSender)
		If Index = 0 And KeyAscii = System.Windows.Forms.Keys.Enter Then Txt2(1).Focus()
		If KeyAscii = System.Windows.Forms.Keys.Enter Then KeyAscii = 0 'データ間同一修正
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	' *****************************************************************************************
	'  機能      : データ入力
	'  返り値    : なし
	' *****************************************************************************************

	Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Txt3.GetIndex(eventSender)
		' Enter is swallowed; every other key passes through.
		If KeyAscii = System.Windows.Forms.Keys.Enter Then KeyAscii = 0 'データ間同一修正
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Txt5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt5.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Txt5.GetIndex(eventSender)
		Dim S1 As String
		Dim ZZ As String
		Dim S2 As String
		Dim i As Short

		'NET NUMのNUMの表示をFORMATに合わせて作る。

		S1 = ""
		ZZ = ""
		S2 = ""
		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			Txt5(Index).Text = ""
		ElseIf Index = 1 AndAlso KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 33 Or KeyAscii > &HFF) Then 'SS1
			KeyAscii = 0
		ElseIf KeyAscii = 13 Then 
			S2 = VB.Trim(Txt5(Index).Text)
			If S2 = "" Then GoTo EventExitSub
			' The limits are 30 characters for Opt3(0), 15 for Opt3(1) and 7 for Opt3(2);
			' Txt5_Leave and Txt6 use the same limits.
			If Opt3(0).Checked = True And Len(S2) > 30 Then
				MsgBox(S2 & UpgradeUtility.ResourcesGetString(471), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
				GoTo EventExitSub
			ElseIf Opt3(1).Checked = True And Len(S2) > 15 Then 
				MsgBox(S2 & UpgradeUtility.ResourcesGetString(608), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
				GoTo EventExitSub
			ElseIf Opt3(2).Checked = True And Len(S2) > 7 Then 
				MsgBox(S2 & UpgradeUtility.ResourcesGetString(570), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
				GoTo EventExitSub
			End If

			'ADD 「ゼロで始まる零埋め最小桁数」指定 ''12/04/03
			'※「SigZeroflg」は０を許さない初期設定で、形式指定をしている場合はセットされない
			If (Opt3(0).Checked = True) And (NetDef.Npara.SigZeroflg = 1) Then
				' MojiSep fills S1 and ZZ, and zeros are inserted between them until ZZ reaches
				' SigZerolen. For example, S1 = "N", ZZ = "7" and SigZerolen = 4 give "N0007".
				' Opt3(2) gets no padding.
				Call NetDef.MojiSep(S2, S1, ZZ)
				If ZZ <> "" And Len(ZZ) < NetDef.Npara.SigZerolen Then
					i = NetDef.Npara.SigZerolen - Len(ZZ)
					S2 = S1 & StrDup(i, "0") & ZZ
					Txt5(Index).Text = S2
				End If
			End If
			' The same padding applies for Opt3(1), using RefZeroflg and RefZerolen.
			If (Opt3(1).Checked = True) And (NetDef.Npara.RefZeroflg = 1) Then
				Call NetDef.MojiSep(S2, S1, ZZ)
				If ZZ <> "" And Len(ZZ) < NetDef.Npara.RefZerolen Then
					i = NetDef.Npara.RefZerolen - Len(ZZ)
					S2 = S1 & StrDup(i, "0") & ZZ
					Txt5(Index).Text = S2
				End If
			End If
			'ADD END 12/04/03
			If Index = 0 Then
				Txt5(1).Focus()
			ElseIf Txt5(0).Text = "" Then 
				Txt5(0).Focus()
			Else
				SSCommand6(0).Focus()
			End If
		End If
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' On leaving the box, the same limits are checked. Overlong text shows the message, with a
	''' different caption than on Enter, and returns focus to the box; blank or valid text leaves
	''' freely.
	''' </summary>
	Private Sub Txt5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt5.Leave
		Dim Index As Short = Txt5.GetIndex(eventSender)
		Dim S2 As String
		S2 = VB.Trim(Txt5(Index).Text)
		If S2 = "" Then Exit Sub
		If Opt3(0).Checked = True And Len(S2) > 30 Then
			MsgBox(S2 & UpgradeUtility.ResourcesGetString(471), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5971))
		ElseIf Opt3(1).Checked = True And Len(S2) > 15 Then 
			MsgBox(S2 & UpgradeUtility.ResourcesGetString(608), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5971))
		ElseIf Opt3(2).Checked = True And Len(S2) > 7 Then 
			MsgBox(S2 & UpgradeUtility.ResourcesGetString(570), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5971))
		Else
			Exit Sub
		End If
		Txt5(Index).Focus()
	End Sub

	''' <summary>
	''' Applies the same length limits, driven by Opt5. On Enter, valid text moves focus to
	''' SSCommand7(0), while overlong text shows a message and keeps focus on Txt6. No characters
	''' are filtered.
	''' </summary>
	Private Sub Txt6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt6.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim bf As String

		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			Txt6.Text = ""
		ElseIf KeyAscii = 13 Then 
			bf = VB.Trim(Txt6.Text)
			If bf = "" Then GoTo EventExitSub
			If Opt5(0).Checked = True And Len(bf) > 30 Then
				MsgBox(bf & UpgradeUtility.ResourcesGetString(471), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			ElseIf Opt5(1).Checked = True And Len(bf) > 15 Then 
				MsgBox(bf & UpgradeUtility.ResourcesGetString(608), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			ElseIf Opt5(2).Checked = True And Len(bf) > 7 Then 
				MsgBox(bf & UpgradeUtility.ResourcesGetString(570), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Else
				SSCommand7(0).Focus()
				GoTo EventExitSub
			End If
			Txt6.Focus()
		End If
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

End Class
