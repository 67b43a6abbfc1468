' Hosts the gap table and pattern area editing dialog. It works on working copies (tgap/notgap for
' gap entries, tara/notara for areas) and leaves the board data (DRCG/noDRCG, ArDRC/nArDRC) alone
' until OK commits them. Loading and saving a file briefly swap file data into the board arrays,
' then restore the saved contents, so file I/O never alters the committed table. MENU_code 173
' selects pattern mode, which adds area data and a paired PTN file. menutp picks the caller: 0
' writes to the board file, while 1 and 2 copy one layer slice into DRCP and notify formDRC or
' formDRC2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common
Imports Common.Structures_MODULE
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form
	
	'Param buffer add 199611
	'ControlBox=yes •û–@‰ÁŒü199611
	'gap buffer add 199702
	'2000/9/25
	
	Private Sub cmdGet_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGet.Click
		
		' Loads a gap file (or a PTN plus its GAP in pattern mode) into the working copies only.
		' It backs up the board arrays, lets Gap.Load and GetPtnFile fill them, copies them into
		' tgap/tara through InitGap and InitAra, then puts the backups back.
		Dim Ybuff As Short
		'UPGRADE_NOTE: Œ^ buff ‚Ìƒf[ƒ^‚ª DIM ¬‚Æ“¯‚¶ƒ^ƒCƒv‚ÉŠù‚É‰Šú‰»‚³‚ê‚Ä‚¨‚èA’n‚Í State ‚ÉƒAƒNƒZƒX‚Å‚«‚Ü‚¹‚ñ B
		Dim buff As DRCGAP_MODULE.DRCGAP() = New DRCGAP_MODULE.DRCGAP() {}
		
		Dim Abuff() As AreaDRC = New AreaDRC() {}
		Dim Ofd As Common.DialogUtility.OpenFileDialogEX
		Dim L As Short
		Dim maxcnt As Short
		Dim J As Short
		
		Dim msg As String
		msg = ""
		
		On Error GoTo ErrHND
		
		
		' The board's current gap entries are saved here, because Gap.Load overwrites DRCG and the
		' dialog must not commit anything before OK.
		maxcnt = noDRCG
		'UPGRADE_WARNING: —z—ñ buff ‚Ì下ŒÀ‚ª 0 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		ReDim_UTILITY.DoReDim(buff, maxcnt - 1, False)
		For L = 0 To maxcnt - 1
			buff(L) = DRCG(L)
		Next L
		
		'UPGRADE_WARNING: —z—ñ Abuff ‚Ì下ŒÀ‚ª 0 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		If MENU_code = 173 Then
			Ybuff = nArDRC
			ReDim_UTILITY.DoReDim(Abuff, Ybuff - 1, False)
			For L = 0 To Ybuff - 1
				Abuff(L) = ArDRC(L)
			Next L
		End If
		
		Ofd = New Common.DialogUtility.OpenFileDialogEX
		With Ofd
			.FileName = ""
			.InitialDirectory = SYS_DIR
			
			.CheckFileExists = True
			.CheckPathExists = True
			.ShowReadOnly = False
			
			' Pattern mode opens a .ptn file, but the gap data is read from the GAP file of the
			' same name, so the chosen path is given a GAP extension before anything is read.
			If MENU_code = 173 Then
				.DefaultExt = "PTN"
				.Title = ResourcesGetString(7402) & ResourcesGetString(7404) 'PTN_opn
				.Filter = ResourcesGetFilter(7402) & "|*.ptn"
				If (.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
					Exit Sub
				End If
				.FileName = ChangeExtention(.FileName, "GAP")
110: 
				' A missing or empty GAP file stops the load before GetPtnFile or Gap.Load touch
				' the board arrays. The backups have not been restored yet, but nothing has
				' changed at this point either.
				If GetFileSize(.FileName, -1) = 0 Then
					' Scans from the end for the last backslash so only the file name is shown in
					' the message. For example, C:\d\a.GAP gives a.GAP. With no backslash, msg
					' stays empty.
					For J = Len(.FileName) To 1 Step -1
						If Mid(.FileName, J, 1) = "\" Then
							msg = VB.Right(.FileName, Len(.FileName) - J)
							Exit For
						End If
					Next J
					
					msg = ResourcesGetString(7405) & msg & ResourcesGetString(7409) & vbCrLf & ResourcesGetString(7410) 'PTN_300 PTN_401
					MsgBox(msg, MsgBoxStyle.Exclamation, ResourcesGetString(7411)) 'PTN_402
					Exit Sub
				End If
				GetPtnFile(.FileName, True)
			Else
				.DefaultExt = "GAP"
				.Title = ResourcesGetString(1836) ' GAP_opn
				.Filter = ResourcesGetFilter(1833)
				If (.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
					Exit Sub
				End If
			End If
			
			DataSet.ActiveBoardFile.Gap.Load(.FileName)
		End With
		
		' InitGap and InitAra must run while DRCG and ArDRC still hold the file contents, before
		' the restore below.
		InitGap()
		
		If gapid = 0 Then
			DispGap(-1)
		Else
			DispGapL()
		End If
		' In pattern mode the area squares are redrawn around reloading the area list. DispSqr(1)
		' runs before InitAra and DispSqr(2) after it.
		If MENU_code = 173 Then
			DispSqr(1)
			InitAra()
			DispAra(nara)
			DispSqr(2)
		End If
		
		'UPGRADE_WARNING: —z—ñ DRCG ‚Ì下ŒÀ‚ª ybuff ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		DataSet.ActiveBoardFile.Gap.GapReDim(maxcnt - 1, False)
		' Puts the backed-up entries back into DRCG, so the loaded file lives only in tgap until
		' OK.
		For L = 0 To noDRCG - 1
			DRCG(L) = buff(L)
		Next L
		If MENU_code = 173 Then
			nArDRC = Ybuff
			'UPGRADE_WARNING: —z—ñ ArDRC ‚Ì下ŒÀ‚ª nArDRC*4-1 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
			DataSet.ActiveBoardFile.PtnValues.ReDimArDRC(nArDRC - 1, False)
			For L = 0 To nArDRC - 1
				ArDRC(L) = Abuff(L)
			Next L
		End If
		Exit Sub
ErrHND: 
		' Error 2 ends the load quietly. Any other error resumes at the next statement.
		If Err.Number = 2 Then
			Exit Sub
		Else
			If Erl() = 100 Then
				Resume Next
			End If
			Resume Next
		End If
	End Sub
	
	''' <summary>
	''' Cancels the dialog. In pattern mode the area squares are redrawn from the committed ArDRC,
	''' so any preview of the edited areas is replaced. unlflg is set before closing.
	''' </summary>
	Private Sub cmdNG_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNG.Click
		
		If MENU_code = 173 Then
			DispDRCSqr(ArDRC, nArDRC, dArDRC)
		End If
		unlflg = True
		Me.Close()
	End Sub
	
	''' <summary>
	''' Commits the edits according to menutp. Case 0 writes the whole working table to the board
	''' file and keeps the form open. Cases 1 and 2 copy one layer of the selected entry into
	''' DRCP(prmid) and close the form.
	''' </summary>
	Private Sub cmdOK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		Dim L As Short
		Dim J As Short
		Dim ask As Boolean
		Dim msg As String
		UpdFlg = True
		Select Case menutp
			Case 0
				ask = False
				' The question is asked only when entry 0 differs between DRCG and tgap. A Yes
				' later makes formDRC re-apply the gaps after the commit.
				If CheckModify() Then
					If MENU_code = 173 Then
						msg = ResourcesGetString(7170)
					Else
						msg = ResourcesGetString(1837) 'GAP_main
					End If
					If MsgBox(ResourcesGetString(7418), MsgBoxStyle.YesNo, msg) = MsgBoxResult.Yes Then
						ask = True
					End If
				End If
				
				'UPGRADE_WARNING: —z—ñ DRCG ‚Ì下ŒÀ‚ª notgap ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
				DataSet.ActiveBoardFile.Gap.GapReDim(notgap - 1, False)
				' Each committed entry is a Clone of the working one, so later edits to tgap do
				' not reach DRCG through a shared object.
				For L = 0 To notgap - 1
					'UPGRADE_WARNING: オブジェクト tgap() のコピーを返すのプロパティが、クローン メソッドを実装するように更新されました。 このメソッドでオブジェクトのコピーが取得できる場合は、コードを更新してください。詳細は次をクリックしてください: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					DRCG(L) = CType(tgap(L).Clone, DRCGAP_MODULE.DRCGAP)
				Next L
				
				DataSet.ActiveBoardFile.Gap.Save("")
				
				' In pattern mode the working areas replace ArDRC and nArDRC is set to their count
				' before PutPtnFile writes them and SetAreaImply runs.
				If MENU_code = 173 Then
					DataSet.ActiveBoardFile.PtnValues.ReDimArDRC(notara - 1, False)
					For L = 0 To notara - 1
						ArDRC(L) = tara(L)
					Next L
					nArDRC = notara
					PutPtnFile(1, "", "")
					SetAreaImply()
				End If
				MapAll()
				If ask Then
					formDRC.ReflectGap()
				End If
			' Only layer curlay-1 of working entry ngap is copied. It covers indices 0..35 by
			' 0..10, the same ranges used everywhere in this form. For example, curlay 2 copies
			' tgap(ngap).gap(1, J, L).
			Case 1
				For J = 0 To 35
					For L = 0 To 10
						'UPGRADE_WARNING: 配列 DRCP に対する下位インデックスが 63 から 35 へ変更されました。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-5541-47AA-8620-D24AFCFF2812"'
						DRCP(prmid).gap(J, L) = tgap(ngap).gap(curlay - 1, J, L)
						'UPGRADE_WARNING: 配列 DRCP に対する下位インデックスが 63 から 35 へ変更されました。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-5541-47AA-8620-D24AFCFF2812"'
						DRCP(prmid).DCD(J, L) = tgap(ngap).DCD(curlay - 1, J, L)
					Next L
				Next J
				' The caller is told the edit ended, with UpdFlg still True, and the flag is
				' cleared before closing.
				formDRC.NotifyGapEnd(UpdFlg)
				UpdFlg = False
				Me.Close()
			Case 2
				For J = 0 To 35
					For L = 0 To 10
						'UPGRADE_WARNING: 配列 DRCP に対する下位インデックスが 63 から 35 へ変更されました。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-5541-47AA-8620-D24AFCFF2812"'
						DRCP(prmid).gap(J, L) = tgap(ngap).gap(curlay - 1, J, L)
						'UPGRADE_WARNING: 配列 DRCP に対する下位インデックスが 63 から 35 へ変更されました。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-5541-47AA-8620-D24AFCFF2812"'
						DRCP(prmid).DCD(J, L) = tgap(ngap).DCD(curlay - 1, J, L)
					Next L
				Next J
				formDRC2.NotifyGapEnd(UpdFlg)
				UpdFlg = False
				Me.Close()
		End Select
	End Sub
	''' <summary>
	''' Reads a parameter file of extension ARP, opening in the folder of B_FILE_NAME.
	''' </summary>
	Private Sub CmdPGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPGet.Click
		
		On Error GoTo ErrorHandler
		Dim ofd As Common.DialogUtility.OpenFileDialogEX
		Dim msg As String
		ofd = New Common.DialogUtility.OpenFileDialogEX
		With ofd
			.Title = ResourcesGetString(2283)
			.DefaultExt = ARP
			.InitialDirectory = GetFilePath(B_FILE_NAME)
			msg = ResourcesGetString(8265)
			.Filter = msg
			If (.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
				Exit Sub
			End If
			msg = (.FileName)
		End With
		If Len(msg) > 0 Then
			
			' ParaRead returns 0 on success. Only then are the values displayed and AutoUp set to
			' 1; any other result shows an error message.
			If ParaRead(msg) = 0 Then
				ParaDisp()
				AutoUp = 1
			Else
				MsgBox(ResourcesGetString(2375), , ResourcesGetString(1562)) 'PRM_err1
			End If
			
		End If
		Exit Sub
		
ErrorHandler: 
		If Err.Number = 2 Then
			Exit Sub
		Else
			Resume Next
		End If
	End Sub
	''' <summary>
	''' Writes the parameters to an ARP file.
	''' </summary>
	Private Sub CmdPPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPPut.Click
		
		On Error GoTo ErrorHandler
		Dim Msg As String = ""
		Dim Ofd As New Common.DialogUtility.SaveFileDialogEX
		With Ofd
			.Title = ResourcesGetString(2273)
			.DefaultExt = ARP
			.InitialDirectory = GetFilePath(B_FILE_NAME)
			Msg = ResourcesGetString(8265)
			.Filter = Msg
			' The suggested name is the board file name with an ARP extension.
			.FileName = ChangeExtention(B_FILE_NAME, ARP)
			If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
			Msg = .FileName
		End With
		
		If Len(Msg) > 0 Then
			' A True result from ParaWrite is treated as a failure and shown as an error.
			If ParaWrite(Msg) Then
				MsgBox(ResourcesGetString(3060), , ResourcesGetString(1562)) 'PRM_err2
			End If
		End If
		Exit Sub
		
ErrorHandler: 
		If Err.Number = 2 Then
			Exit Sub
		Else
			Resume Next
		End If
	End Sub
	
	''' <summary>
	''' Saves the working copies to a file without committing them. It backs up DRCG and ArDRC,
	''' loads tgap and tara into them for PutPtnFile and Gap.Save, then restores the backups.
	''' </summary>
	Private Sub cmdPut_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPut.Click
		
		Dim Ybuff As Short
		
		Dim buff() As DRCGAP_MODULE.DRCGAP = New DRCGAP_MODULE.DRCGAP() {}
		
		Dim Abuff() As AreaDRC = New AreaDRC() {}
		Dim Sfd As Common.DialogUtility.SaveFileDialogEX
		Dim L As Short
		Dim maxcnt As Short
		Dim J As Short
		Dim msg As String
		msg = ""
		
		On Error GoTo ErrHND
		
		
		Sfd = New Common.DialogUtility.SaveFileDialogEX
		With Sfd
			.FileName = ""
			.InitialDirectory = SYS_DIR
			
			If MENU_code = 173 Then
				.DefaultExt = "PTN"
				.Title = ResourcesGetString(7402) & ResourcesGetString(7403) 'PTN_sup
				.Filter = ResourcesGetFilter(7402) & "|*.ptn"
			Else
				.DefaultExt = "GAP"
				.Title = ResourcesGetString(1835) ' GAP_sup
				.Filter = ResourcesGetFilter(1833)
			End If
			
			If (.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
				Exit Sub
			End If
			
		End With
		
		
		' The board entries are backed up first, because the save below needs the working data to
		' sit in DRCG.
		maxcnt = noDRCG
		'UPGRADE_WARNING: —z—ñ buff ‚Ì下ŒÀ‚ª 0 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		ReDim_UTILITY.DoReDim(buff, maxcnt - 1, False)
		For L = 0 To maxcnt - 1
			'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
			buff(L) = DRCG(L)
		Next L
		
		'UPGRADE_WARNING: —z—ñ Abuff ‚Ì下ŒÀ‚ª 0 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		If MENU_code = 173 Then
			Ybuff = nArDRC
			ReDim_UTILITY.DoReDim(Abuff, Ybuff - 1, False)
			For L = 0 To Ybuff - 1
				'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
				Abuff(L) = ArDRC(L)
			Next L
		End If
		
		If MENU_code = 173 Then
			' The last three characters of the chosen name are replaced, which assumes a
			' three-letter extension. For example, C:\d\a.ptn becomes C:\d\a.GAP.
			Sfd.FileName = Microsoft.VisualBasic.Left(Sfd.FileName, Len(Sfd.FileName) - 3) & "GAP"
110: 
			' A non-empty GAP file already on disk needs OK before it is overwritten. Cancel
			' leaves the board arrays as they were.
			If GetFileSize(Sfd.FileName, -1) > 0 Then
				For J = Len(Sfd.FileName) To 1 Step -1
					If Mid(Sfd.FileName, J, 1) = "\" Then
						msg = VB.Right(Sfd.FileName, Len(Sfd.FileName) - J)
						Exit For
					End If
				Next J
				msg = ResourcesGetString(7405) & msg & ResourcesGetString(7406) & vbCrLf & ResourcesGetString(7407) 'PTN_300 PTN_301 PTN_302
				If MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, ResourcesGetString(7408)) = MsgBoxResult.Cancel Then 'PTN_303
					Exit Sub
				End If
			End If
			' ArDRC holds the working areas only for the PutPtnFile call. Its backed-up contents
			' are restored at the end.
			nArDRC = notara
			'UPGRADE_WARNING: —z—ñ ArDRC ‚Ì下ŒÀ‚ª nArDRC*4-1 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
			DataSet.ActiveBoardFile.PtnValues.ReDimArDRC(nArDRC - 1, False)
			For L = 0 To nArDRC - 1
				'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
				ArDRC(L) = tara(L)
			Next L
			PutPtnFile(1, Sfd.FileName, "")
		End If
		
		'UPGRADE_WARNING: —z—ñ DRCG ‚Ì下ŒÀ‚ª Notgap ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		DataSet.ActiveBoardFile.Gap.GapReDim(notgap - 1, False)
		' DRCG is filled with clones of the working entries so that Gap.Save writes the edited
		' table to the chosen file.
		For L = 0 To noDRCG - 1
			'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
			'UPGRADE_WARNING: オブジェクト tgap() のコピーを返すのプロパティが、クローン メソッドを実装するように更新されました。 このメソッドでオブジェクトのコピーが取得できる場合は、コードを更新してください。詳細は次をクリックしてください: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			DRCG(L) = CType(tgap(L).Clone, DRCGAP_MODULE.DRCGAP)
		Next L
		DataSet.ActiveBoardFile.Gap.Save(Sfd.FileName)
		
		'UPGRADE_WARNING: —z—ñ DRCG ‚Ì下ŒÀ‚ª maxcnt ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		DataSet.ActiveBoardFile.Gap.GapReDim(maxcnt - 1, False)
		' Restores the board entries backed up before the save.
		For L = 0 To noDRCG - 1
			'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
			DRCG(L) = buff(L)
		Next L
		If MENU_code = 173 Then
			nArDRC = Ybuff
			'UPGRADE_WARNING: —z—ñ ArDRC ‚Ì下ŒÀ‚ª nArDRC*4-1 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
			DataSet.ActiveBoardFile.PtnValues.ReDimArDRC(nArDRC - 1, False)
			For L = 0 To nArDRC - 1
				'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
				ArDRC(L) = Abuff(L)
			Next L
		End If
		
		Exit Sub
ErrHND: 
		' Error 2 ends the save quietly.
		If Err.Number = 2 Then
			Exit Sub
		Else
			If Erl() = 100 Then
				Resume Next
			End If
		End If
	End Sub
	Private Sub cmdfrCancel_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdfrCancel.Click
		fraReport.Visible = False
	End Sub
	
	''' <summary>
	''' Prints the reports ticked in the report frame. Both ticked prints everything with PrintAll;
	''' otherwise index 0 prints areas and index 1 prints gaps. Errors are skipped and the frame is
	''' then hidden.
	''' </summary>
	Private Sub cmdfrExec_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdfrExec.Click
		On Error Resume Next
		If (chkReport(0).CheckState And chkReport(1).CheckState) Then
			PrintAll()
		Else
			If chkReport(0).CheckState Then
				PrintAllAra(-1)
			End If
			If chkReport(1).CheckState Then
				PrintAllGap(-1)
			End If
		End If
		fraReport.Visible = False
	End Sub
	''' <summary>
	''' Pattern mode opens the report frame with areas pre-ticked and gaps unticked. Otherwise the
	''' gap report prints at once.
	''' </summary>
	Private Sub cmdReport_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
		If MENU_code = 173 Then
			chkReport(0).CheckState = System.Windows.Forms.CheckState.Checked
			chkReport(1).CheckState = System.Windows.Forms.CheckState.Unchecked
			fraReport.Visible = True
		Else
			PrintAllGap(-1)
		End If
	End Sub
	
	''' <summary>
	''' Copies the board areas into tara and fills the area number list, selecting the first area.
	''' </summary>
	Private Sub InitAra()
		Dim L As Short
		
		notara = nArDRC
		'UPGRADE_WARNING: —z—ñ tara ‚Ì下ŒÀ‚ª notara-1 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		ReDim_UTILITY.DoReDim(tara, notara, False)
		For L = 0 To notara - 1
			'UPGRADE_WARNING: Bound ‚Ì‚«‚ñalocal ‚Ì‘¶İ‚Ì’n‚É structure ‚ğƒƒ“ƒo[‚Ì‘ä“ü‚É— (ByVal .. As Structure) 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6031BDD6-0856-461F-8D4E-D5F1676CFAC3"'
			tara(L) = ArDRC(L)
		Next L
		updAno.Items.Clear()
		' Numbers are added from highest to lowest, so SelectedIndex notara-1 lands on "1". For
		' example, notara 3 gives items 3, 2, 1 and index 2 selects "1".
		For L = notara To 1 Step -1
			updAno.Items.Add((L).ToString)
		Next L
		' With no areas, nara is -1 and no list item is selected.
		If (notara = 0) Then
			nara = -1
		Else
			nara = 0
			updAno.SelectedIndex = notara - 1
		End If
		
		lblAno.Text = CStr(notara)
	End Sub
	
	''' <summary>
	''' Copies every board gap entry into tgap and lists their NO values. Any error is skipped
	''' because of On Error Resume Next.
	''' </summary>
	Private Sub InitGap()
		
		Dim L As Short
		Dim J As Short
		Dim K As Short
		Dim M As Short
		On Error Resume Next
		
		notgap = noDRCG
		'UPGRADE_WARNING: —z—ñ tgap ‚Ì下ŒÀ‚ª notgap-1 ‚É•ÏX‚³‚ê‚Ü‚µ‚½ 
		ReDim_UTILITY.DoReDim(tgap, notgap - 1, False)
		' Copies layer, NO and every element of the 64 by 36 by 11 gap and DCD grids one value at
		' a time.
		For L = 0 To notgap - 1
			tgap(L).layer = DRCG(L).layer
			tgap(L).NO = DRCG(L).NO
			For J = 0 To 63
				For K = 0 To 35
					For M = 0 To 10
						tgap(L).gap(J, K, M) = DRCG(L).gap(J, K, M)
						tgap(L).DCD(J, K, M) = DRCG(L).DCD(J, K, M)
					Next M
				Next K
			Next J
		Next L
		updCno.Items.Clear()
		updACno.Items.Clear()
		' Both lists are filled in reverse, so the last index, notgap-1, holds tgap(0). Setting it
		' with ngap 0 selects the first entry. For example, with 3 entries the items are NO of 2,
		' 1, 0.
		For L = notgap - 1 To 0 Step -1
			updCno.Items.Add((tgap(L).NO).ToString)
			updACno.Items.Add((tgap(L).NO).ToString)
		Next L
		ngap = 0
		updCno.SelectedIndex = notgap - 1
		lblCno.Text = CStr(notgap)
	End Sub
	
	''' <summary>
	''' Returns True at the first gap or DCD value that differs between DRCG(0) and tgap(0). Only
	''' entry 0 and its first layer values are checked. With layer 0 the loop does not run and the
	''' result is False.
	''' </summary>
	Private Function CheckModify() As Boolean
		Dim L As Short
		Dim J As Short
		Dim K As Short
		
		CheckModify = True
		For L = 0 To DRCG(0).layer - 1
			For J = 0 To 35
				For K = 0 To 10
					If DRCG(0).gap(L, J, K) <> tgap(0).gap(L, J, K) Then
						Exit Function
					End If
					If DRCG(0).DCD(L, J, K) <> tgap(0).DCD(L, J, K) Then
						Exit Function
					End If
				Next K
			Next J
		Next L
		CheckModify = False
	End Function
	''' <summary>
	''' Starts entry of a new item for one of four lists, chosen by control index: 0 PrSgList, 1
	''' SpSgList, 2 PrPtList, and any other index SpPtList.
	''' </summary>
	Private Sub CmdSgPt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSgPt.Click
		Dim Index As Short = CmdSgPt.GetIndex(eventSender)
		Select Case Index
			Case 0
				' Each list is capped at 50 items. A full list shows a message and leaves the
				' input state unchanged.
				If PrSgList.Items.Count >= 50 Then
					MsgBox(ResourcesGetString(8261) + ResourcesGetString(3086) + ResourcesGetString(6026), , ResourcesGetString(1562))
					Exit Sub
				Else
					SgPtLbl.Text = ResourcesGetString(8261) + ResourcesGetString(3086) + ResourcesGetString(1182)
				End If
			Case 1
				If SpSgList.Items.Count >= 50 Then
					MsgBox(ResourcesGetString(1932) + ResourcesGetString(3086) + ResourcesGetString(6026), , ResourcesGetString(1562))
					Exit Sub
				Else
					SgPtLbl.Text = ResourcesGetString(1932) + ResourcesGetString(3086) + ResourcesGetString(1182)
				End If
			Case 2
				If PrPtList.Items.Count >= 50 Then
					MsgBox(ResourcesGetString(8261) + ResourcesGetString(6286) + ResourcesGetString(6026), , ResourcesGetString(1562))
					Exit Sub
				Else
					SgPtLbl.Text = ResourcesGetString(8261) + ResourcesGetString(6286) + ResourcesGetString(1182)
				End If
			Case Else
				If SpPtList.Items.Count >= 50 Then
					MsgBox(ResourcesGetString(1932) + ResourcesGetString(6286) + ResourcesGetString(6026), , ResourcesGetString(1562))
					Exit Sub
				Else
					SgPtLbl.Text = ResourcesGetString(1932) + ResourcesGetString(6286) + ResourcesGetString(1182)
				End If
		End Select
		' SetKind records which list the typed text goes to. ItemSet 100 and the cleared text
		' fields prepare the input box, which is then shown and focused.
		SetKind = Index
		sv_txt = ""
		ItemSet = 100
		SetTxt.Text = ""
		SgPtLbl.Visible = True
		SetTxt.Visible = True
		SetTxt.Focus()
		
	End Sub
End Class
