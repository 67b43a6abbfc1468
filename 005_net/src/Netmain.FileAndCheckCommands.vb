' Handles the net-list form's file and check buttons: exporting the net table to a fixed-column
' text file, loading net data from a .NET file (plus an optional .COL colour file) or from other
' sources, running checks and compaction, writing a sorted net-list report, and sorting. All of
' them work on the form's shared state: ONet(1..Dcnt) is the working table, TNet and Ptbl mirror
' it for display, and Kexe, Disp and kflg gate or prompt before an action. Handlers that change
' the table usually finish with YUUKOU_Set and AllDisp and set Hflg to 1. Button-array clicks
' forward their index to one dispatcher; index 4 opens a popup frame beside the button and
' disables F1 and F2, and the other indices close it and re-enable them.
Option Strict Off
Option Explicit On

Imports net.DlgMessage
Imports net.DlgProgress
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

#Region "収録配置チェックＣｍｄ１３"
	''' <summary>
	''' Writes one line per ONet entry whose flg is not 2: Sig padded to 32 characters, a space, Ref
	''' padded to 16, a space, then the trimmed Tan. Names longer than the pad width are written in
	''' full, so those lines lose column alignment. Does nothing while Kexe is nonzero.
	''' </summary>
	Private Sub Cmd13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd13.Click

		On Error GoTo Err_Renamed

		If Kexe <> 0 Then Exit Sub

		F1.Enabled = True
		F2.Enabled = True
		FINOUT.Visible = False

		If Dcnt = 0 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(3621), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If

		If MsgBox(Common.UpgradeUtility.ResourcesGetString(3292), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub

		Dim r As New Common.DialogUtility.SaveFileDialogEX

		Dim s As String = Common.UpgradeUtility.ResourcesGetFilter(2181)
		With r
			.Filter = s
			.FileName = ""
			.CheckPathExists = True
			.OverwritePrompt = True
			.Title = Common.UpgradeUtility.ResourcesGetString(3631)
			.ShowDialog()
		End With
		If r.FileName = "" Then Exit Sub

		Dim fili As String = r.FileName
		' Any existing file is removed before the StreamWriter creates a new one; the dialog's
		' OverwritePrompt has already asked the user.
		Common.FileUtility.FileDelete(fili)

		Dim fp As New IO.StreamWriter(fili)

		Dim L, i, z As Integer
		Dim W, SigName As String
		z = 0
		For L = 1 To Dcnt

			If ONet(L).flg <> 2 Then

				SigName = ONet(L).Sig
				If Len(SigName) < 32 Then
					SigName = SigName & Space(32 - Len(SigName))
				End If
				W = ONet(L).Ref
				If Len(W) < 16 Then
					W = W & Space(16 - Len(W))
				End If
				fp.WriteLine(SigName & " " & W & " " & Trim(ONet(L).Tan))
				z = z + 1
			End If
		Next
		fp.Close()
		fp.Dispose()

		' z counts written lines, so Dcnt - z is the number of flg = 2 entries skipped. Example:
		' Dcnt 10 with 2 skipped shows a message for 2, then one reporting 8 written.
		If z < Dcnt Then
			MsgBox(Str(Dcnt - z) & Common.UpgradeUtility.ResourcesGetString(2971), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5359))
		End If
		s = Str(z) & Common.UpgradeUtility.ResourcesGetString(2970)
		' The extra leading text is added only when every entry was written.
		If z = Dcnt Then s = Common.UpgradeUtility.ResourcesGetString(3258) & s
		MsgBox(s, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5359))
		Exit Sub
Err_Renamed:
		' Error 53 (file not found) resumes at the next line, so a missing file does not stop the
		' export. 32755 is the common dialog's cancel error and ends the handler quietly.
		If Err.Number = 53 Then Resume Next
		If Err.Number = 32755 Then Exit Sub
		MsgBox("epalnet " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		' fp is still Nothing if the error came before the writer was created.
		If fp IsNot Nothing Then
			fp.Close()
			fp.Dispose()
		End If
	End Sub
#End Region

#Region "家具データ入力Cmd2"
	Private Sub _Cmd2_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_0.Click
		Cmd2_Sub(0)
	End Sub

	Private Sub _Cmd2_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_1.Click
		Cmd2_Sub(1)
	End Sub

	Private Sub _Cmd2_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_2.Click
		Cmd2_Sub(2)
	End Sub

	Private Sub _Cmd2_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_3.Click
		Cmd2_Sub(3)
	End Sub

	Private Sub _Cmd2_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_4.Click
		Cmd2_Sub(4)
	End Sub

	Private Sub _Cmd2_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_5.Click
		Cmd2_Sub(5)
	End Sub

	''' <summary>
	''' Index 4 shows the FINOUT popup; 3 only closes it; 1 runs the cadnes dialog; 5 uses
	''' EasyNetIn; 0 loads a .NET file. Every other index opens a file dialog and hands the result
	''' to CADNES_IN. A nonempty Fnm with index 0 skips both the confirmation and the dialog.
	''' </summary>
	Private Sub Cmd2_Sub(ByVal Index As Integer, Optional ByVal Fnm As String = "")
		Dim r As New Common.DialogUtility.OpenFileDialogEX
		Dim fili As String
		Dim STR0 As String = ""
		Dim L, Maxset As Integer
		Dim i As Short
		Dim Ret As Integer
		Dim LNT As Integer
		Dim Chk As Short
		Dim SIG_SAV() As SIG_Zoku
		Dim Fcmd As String
		Dim z, Lend As Integer
		Dim s As String

		Dim Tmp_FNM As String

		On Error GoTo Err_Renamed

		If Index = 4 Then
			F1.Enabled = False
			F2.Enabled = False
			FINOUT.Top = Cmd2(4).Top
			' Converts to twips and back so the popup's left edge sits at the button's right edge.
			FINOUT.Left = System.Math.Round(Compatibility.VB6.TwipsToPixelsX(Compatibility.VB6.PixelsToTwipsX(Cmd2(4).Left) + Compatibility.VB6.PixelsToTwipsX(Cmd2(4).Width)))
			FINOUT.Visible = True
			FINOUT.BringToFront()
			Exit Sub
		End If

		F1.Enabled = True
		F2.Enabled = True
		FINOUT.Visible = False
		If Index = 3 Then Exit Sub

		If Index = 1 Then
			Click_Renamed = 0
			Reset_Renamed()
			Dcnt_SV = Dcnt
			cadnes.ShowDialog()
			YUUKOU_Set()
			AllDisp()
			AddAllNetColor(&HFFFFFF)
			Exit Sub
		End If

		If Index = 5 Then
			EasyNetIn()
			If Easy_F = True Then Exit Sub
			YUUKOU_Set()
			AllDisp()
			Net_File_Name_Set()
			AddAllNetColor(&HFFFFFF)
			L0.Text = Str(Dcnt)
			Hflg = 1
			Exit Sub
		End If

		If Index = 0 Then

			If Fnm = "" Then
				' Replacing loaded data is confirmed only when nets already exist.
				If Dcnt > 0 Then
					If MsgBox(Common.UpgradeUtility.ResourcesGetString(2936), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub
				End If

				s = Common.UpgradeUtility.ResourcesGetFilter(4125)

				With r
					.Filter = s
					s = Common.PathUtility.PCB_DIR
					' Trims the starting folder to end at "\PCB". Example: "C:\X\PCB\abc" gives i
					' = 5 and keeps 8 characters, "C:\X\PCB". A match at position 1 is ignored.
					i = InStr(s, "\PCB\")
					If i > 1 Then s = Microsoft.VisualBasic.Left(s, i + 3)
					.InitialDirectory = s
					.FileName = ""
					.CheckFileExists = True
					.CheckPathExists = True
					.ShowReadOnly = False
					.Title = Common.UpgradeUtility.ResourcesGetString(7209)
					.ShowDialog()
				End With
				If r.FileName = "" Then Exit Sub
				Tmp_FNM = r.FileName
			Else
				Tmp_FNM = Fnm
			End If
			Net_Name = Tmp_FNM
			Net_File_Name_Set()
			' Drops the last four characters (a dot plus a three-letter extension) to get the base
			' name used for both ".NET" and ".COL".
			Tmp_FNM = Microsoft.VisualBasic.Left(Tmp_FNM, VB.Len(Tmp_FNM) - 4)

			Lend = 0
			ReDim SIG_SAV(0)

			' Takes a trimmed snapshot of the current Sig, Ref, Tan and STYP values so the STYP
			' values can be carried onto the new data once the user agrees.
			If 0 < Dcnt Then

				ReDim SIG_SAV(Dcnt)
				For LNT = 1 To Dcnt
					Lend = Lend + 1
					SIG_SAV(Lend).Sig = Trim(ONet(LNT).Sig)
					SIG_SAV(Lend).Ref = Trim(ONet(LNT).Ref)
					SIG_SAV(Lend).Tan = Trim(ONet(LNT).Tan)
					SIG_SAV(Lend).STYP = CByte(Trim(ONet(LNT).STYP))
				Next
			End If

			Fcmd = Tmp_FNM & ".NET"

			' A negative result aborts the load. A nonzero result clears TEMP_DIR, copies the file
			' there, runs DATACV_VER on that folder and reads the copy, which is deleted after
			' loading. The copy step is skipped when the file already lies in TEMP_DIR, so the
			' source folder is never cleared.
			Ret = Common.Declare_Nclstd.DATACV_CHKVER(Fcmd, 2)
			If Ret < 0 Then Exit Sub
			If Ret <> 0 Then
				Dim Tmp_PATH As String = Common.PathUtility.TEMP_DIR
				If InStr(Fcmd, Tmp_PATH) < 1 Then
					Common.FileUtility.DirectoryClear(Tmp_PATH, "*.*")
					STR0 = Tmp_PATH & Common.FileUtility.GetFileName(Fcmd)
					Microsoft.VisualBasic.FileSystem.FileCopy(Fcmd, STR0)
					Common.Declare_Nclstd.DATACV_VER(Tmp_PATH)
					Fcmd = STR0
				End If
			End If

			ReDim NetT(0)
			' A file no larger than one NetT record counts as empty: Dcnt becomes 0 and capacity
			' falls back to Hcnt. If the size call raises error 53, the handler sets Bufend to 0
			' and resumes here, which takes the same empty path.
			Bufend = Common.FileUtility.GetFileSize(Fcmd, -1)
			If Bufend <= Len(NetT(0)) Then
				Bufend = Hcnt
				Dcnt = 0
				NetT(0).SFLG = 0
				NetT(0).X = 0
			Else
				CType(DataSetLibrary.DataSet.ActiveBoardFile.Nets, DataSetLibrary.FilePackage.NetsCollection).LoadWork(Fcmd, NetT)
				' NetT(0) holds header data, such as the SFLG read into Sortf, so the records
				' occupy indices 1..UBound.
				Dcnt = UBound(NetT)
				Bufend = UBound(NetT) + 1
			End If

			If Ret <> 0 Then Common.FileUtility.FileDelete(STR0)

			Sortf = NetT(0).SFLG

			L0.Text = Str(Dcnt)

			' Capacity is the record count plus Msize spare slots, and never less than Hcnt +
			' Msize. Example: 100 records give Bufend = 101 + Msize. Maxset keeps this value for
			' restoring later.
			Bufend = Bufend + Msize
			If Bufend < Hcnt + Msize Then Bufend = Hcnt + Msize
			ReDim ONet(Bufend)
			Maxset = Bufend
			NcopyT()

			' Each loaded entry takes STYP from the first saved entry with the same trimmed Ref
			' and Tan. Entries without a match keep their loaded STYP.
			If Dcnt > 0 And Lend > 0 Then
				If MsgBox(Common.UpgradeUtility.ResourcesGetString(8547), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.Yes Then
					For LNT = 1 To Dcnt
						Dim tRef As String = Trim(ONet(LNT).Ref)
						Dim tTan As String = Trim(ONet(LNT).Tan)
						For z = 1 To Lend
							If tRef = SIG_SAV(z).Ref And tTan = SIG_SAV(z).Tan Then
								ONet(LNT).STYP = SIG_SAV(z).STYP
								Exit For
							End If
						Next
					Next
				End If
				ReDim SIG_SAV(0)
			End If

			YUUKOU_Set()


			ReDim NetT(0)
			' Tclear receives the unused slot range Dcnt+1..Bufend.
			z = Dcnt + 1
			Tclear(z, Bufend)

			ReDim TNet(Bufend)
			ReDim Ptbl(Bufend)

			' TNet becomes a copy of ONet, and Ptbl becomes the identity mapping 0..Bufend.
			For LNT = 0 To Bufend
				TNet(LNT) = ONet(LNT)
				Ptbl(LNT) = LNT
			Next
			Tend = Dcnt

			Dim Fcol As String = Tmp_FNM & ".COL"
			' Lend is reused here to hold the .COL file size. A file shorter than one NetCol
			' record gives a default table of Msize entries with Coln = 1.
			Lend = Common.FileUtility.GetFileSize(Fcol, -1)
			If Lend < Len(NetCol(0)) Then
				Coln = 1
				ColEnd = Msize
				ReDim NetCol(ColEnd)
			Else
				LoadNetColor(Fcol)
			End If
			' Bufend is restored to the ONet capacity saved in Maxset before colours and the
			' scroll range use it.
			Bufend = Maxset
			AddAllNetColor(&HFFFFFF)

			' Scrol stays 0 while the scroll bar and display are reset, and becomes 1 after Adisp.
			Scrol = 0

			VS1.Minimum = 1
			VS1.Maximum = 32767 + VS1.LargeChange - 1
			VS1.SmallChange = 1
			Chk = VS1.SmallChange * 5
			VS1.Minimum = 1
			' The final scroll range covers every ONet slot, 1..Bufend.
			VS1.Maximum = Bufend

			Bufp = 1
			Kexe = 0
			kflg = 0
			Tend = Dcnt
			Disp = 0
			Delf = 0
			Adisp()
			Scrol = 1

			Hflg = 1
			Exit Sub
		End If
		''WNetファイルオープン
		s = Common.UpgradeUtility.ResourcesGetFilter(7210)
		r.Filter = s
		r.FileName = ""
		r.CheckFileExists = True
		r.CheckPathExists = True
		r.ShowReadOnly = False
		r.Title = Common.UpgradeUtility.ResourcesGetString(7211)
		r.ShowDialog()
		If r.FileName = "" Then Exit Sub  'キャンセルのときは何もしない

		Tmp_FNM = r.FileName

		' i holds the Yes/No answer, which is passed to CADNES_IN with the chosen file.
		i = MsgBox(Common.UpgradeUtility.ResourcesGetString(7212), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(569))

		CADNES_IN(Tmp_FNM, i)
		Exit Sub
Err_Renamed:
		If Err.Number = 53 Then Bufend = 0 : Resume Next
		If Err.Number = 32755 Then Exit Sub
		MsgBox("CMD2: " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		' Other errors are shown and execution continues with the next line, so a load can finish
		' with partial data.
		Resume Next

	End Sub
#End Region

#Region "回路表示　変更Cmd5"
	Private Sub _Cmd5_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_0.Click
		Cmd5_Sub(0)
	End Sub

	Private Sub _Cmd5_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_1.Click
		Cmd5_Sub(1)
	End Sub

	Private Sub _Cmd5_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_2.Click
		Cmd5_Sub(2)
	End Sub

	Private Sub _Cmd5_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_3.Click
		Cmd5_Sub(3)
	End Sub

	Private Sub _Cmd5_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_4.Click
		Cmd5_Sub(4)
	End Sub

	Private Sub _Cmd5_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_5.Click
		Cmd5_Sub(5)
	End Sub

	Private Sub _Cmd5_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd5_6.Click
		Cmd5_Sub(6)
	End Sub

	''' <summary>
	''' Needs at least one net. Index 4 shows the FCHECK popup and 3 only closes it; 0, 1 and 6 run
	''' checks or displays; 2 resets the display after confirmation; 5 compacts the table.
	''' </summary>
	Private Sub Cmd5_Sub(ByVal Index As Integer)

		If Dcnt < 1 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(7272), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If

		If Index = 4 Then
			F1.Enabled = False
			F2.Enabled = False
			FCHECK.Top = Cmd5(4).Top
			FCHECK.Left = System.Math.Round(Compatibility.VB6.TwipsToPixelsX(Compatibility.VB6.PixelsToTwipsX(Cmd5(4).Left) + Compatibility.VB6.PixelsToTwipsX(Cmd5(4).Width)))
			FCHECK.Visible = True
			Exit Sub
		End If

		F1.Enabled = True
		F2.Enabled = True
		FCHECK.Visible = False
		If Index = 3 Then Exit Sub

		Select Case Index
			Case 0
				Daburi(1)
			Case 1 'Disp_Parts
				Disp_Parts()
			Case 2

				' Confirmation is asked only when Disp or kflg is nonzero before the full display
				' is rebuilt.
				If Disp <> 0 Or kflg <> 0 Then
					If MsgBox(Common.UpgradeUtility.ResourcesGetString(5196), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5971)) = MsgBoxResult.No Then Exit Sub
				End If
				YUUKOU_Set()
				AllDisp()

				Hflg = 1
				MsgBox(Common.UpgradeUtility.ResourcesGetString(3569), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5358))

			Case Is = 5

				If Dcnt = 0 Then Exit Sub
				If MsgBox(Common.UpgradeUtility.ResourcesGetString(9338), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5358)) <> MsgBoxResult.Yes Then Exit Sub
				Dim L, z, i As Integer
				' Compaction first requires at least one entry with flg = 0, otherwise it stops
				' with a message. It then shifts entries with nonzero flg down in order. Example:
				' flg values 1,0,2,0 keep entries 1 and 3 as new 1 and 2, and Dcnt becomes 2.
				' Slots past the new Dcnt keep their old contents.
				z = 1
				For L = 1 To Dcnt
					If ONet(L).flg = 0 Then
						z = 0
						Exit For
					End If
				Next
				If z <> 0 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(9339), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5358))
					Exit Sub
				End If
				z = 1
				For L = 1 To Dcnt
					If ONet(L).flg <> 0 Then
						ONet(z) = ONet(L)
						z = z + 1
					End If
				Next
				Dcnt = z - 1
				L0.Text = Trim(Str(Dcnt))
				AllDisp()
				Hflg = 1
			Case 6
				Disp_Parts_2()
			Case Else

		End Select
	End Sub
#End Region

#Region "回路表示　変更Cmd3  リストの出力"
	''' <summary>
	''' Copies TNet entries with a nonempty Sig into Wnet and sorts them. The report file is then
	''' written with one group per signal, listing Ref(Tan) pairs, and opened in REPORT.exe.
	''' </summary>
	Private Sub Cmd3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd3.Click

		On Error GoTo Err_Renamed

		Dim L, z, zz, SL, SL_N, i, k, cnt As Integer
		Dim fp1 As String
		Dim fili, SigName, NET2 As String
		Dim Chk As Short
		Dim swp As WNETPARA
		Dim STR0 As String

		Click_Renamed = 0
		If Tend < 1 Or Kexe <> 0 Then Exit Sub
		Reset_Renamed()

		If Disp <> 0 Or kflg <> 0 Then
			If MsgBox(Common.UpgradeUtility.ResourcesGetString(3279) & vbCr & Common.UpgradeUtility.ResourcesGetString(3283) & vbCr & Common.UpgradeUtility.ResourcesGetString(10119), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5971)) = MsgBoxResult.No Then Exit Sub
		End If
		' fili holds the MsgBox result as a string. Yes adds a header line with PCname and the
		' date.
		fili = MsgBox(Common.UpgradeUtility.ResourcesGetString(5820) & vbCr & Common.UpgradeUtility.ResourcesGetString(5821), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5358))

		fp1 = Trim(Common.PathUtility.TEMP_DIR & "Netlist.txt")
		' The quoted path is the argument later given to the report viewer.
		STR0 = Chr(34) & fp1 & Chr(34)
		Common.FileUtility.FileDelete(STR0)

		Dim rp As New Common.FileUtility.ReportOut(fp1, False)

		If fili = MsgBoxResult.Yes Then
			rp.WriteLine(Common.UpgradeUtility.ResourcesGetString(8) & PCname & "】      " & SetDate())
			rp.WriteLine("")
		End If

		SL = 2
		SigName = ""

		L = 0
		ReDim Wnet(Tend)
		For i = 1 To Dcnt
			If TNet(i).Sig Is Nothing Or TNet(i).Sig = "" Then GoTo NEXT_L
			L = L + 1
			Wnet(L).Sig = TNet(i).Sig
			Wnet(L).Ref = TNet(i).Ref
			Wnet(L).ref2 = Refcnv2(TNet(i).Ref)
			Wnet(L).Tan = TNet(i).Tan
			Wnet(L).Tan2 = Refcnv2(TNet(i).Tan)

			' The sort key Sig2 is built only when Sig changes; consecutive entries with the same
			' Sig copy the previous key. Its prefix comes from STYP: 2 or 40–69 gives "0", 1 or
			' 10–39 gives "1", and anything else gives "2". The ascending sort therefore lists the
			' "0" group first. Example: STYP 45 gives "0" + Refcnv2(Sig).
			If TNet(i).Sig <> SigName Then
				NET2 = Refcnv2(TNet(i).Sig)

				Select Case TNet(i).STYP
					Case 0
						NET2 = "2" & NET2
					Case 1, 10 To 39
						NET2 = "1" & NET2
					Case 2, 40 To 69
						NET2 = "0" & NET2
					Case Else
						NET2 = "2" & NET2
				End Select

				Wnet(L).Sig2 = NET2

				SigName = TNet(i).Sig
				NET2 = Trim(SigName)
				' SL is the longest trimmed signal name, at least 2. Entries start in column SL_N
				' = SL + 1.
				If Len(NET2) > SL Then SL = Len(NET2)
			Else
				Wnet(L).Sig2 = Wnet(L - 1).Sig2
			End If
NEXT_L:
		Next

		SL_N = SL + 1
		' Comb sort ordered by Sig2, then Styp, then ref2, then Tan2. The gap shrinks by a factor
		' of 1.3 each pass (L = 10 gives 7, 5, 3, 2, 1), and passes at gap 1 repeat until none
		' swaps.
		z = L
ReSort:
		z = Int(z / 1.3)
		If z < 1 Then z = 1
		cnt = 0
		For k = 1 To L - z
			zz = k + z
			If Wnet(k).Sig2 > Wnet(zz).Sig2 Then
				swp = Wnet(k)
				Wnet(k) = Wnet(zz)
				Wnet(zz) = swp
				cnt = cnt + 1
			ElseIf Wnet(k).Sig2 = Wnet(zz).Sig2 Then
				If Wnet(k).Styp > Wnet(zz).Styp Then
					swp = Wnet(k)
					Wnet(k) = Wnet(zz)
					Wnet(zz) = swp
					cnt = cnt + 1
				ElseIf Wnet(k).Styp = Wnet(zz).Styp Then
					If Wnet(k).ref2 > Wnet(zz).ref2 Then
						swp = Wnet(k)
						Wnet(k) = Wnet(zz)
						Wnet(zz) = swp
						cnt = cnt + 1
					ElseIf Wnet(k).ref2 = Wnet(zz).ref2 Then
						If Wnet(k).Tan2 > Wnet(zz).Tan2 Then
							swp = Wnet(k)
							Wnet(k) = Wnet(zz)
							Wnet(zz) = swp
							cnt = cnt + 1
						End If
					End If
				End If
			End If
		Next
		If cnt <> 0 Or z <> 1 Then GoTo ReSort

		Dim Sigs, z2 As String
		SigName = ""
		Sigs = ""
		For i = 1 To L
			If Trim(Wnet(i).Sig) = "" Then GoTo NEXT_I


			' A new signal first ends the previous line with ";", then starts a line with the
			' padded name.
			If (Wnet(i).Sig <> SigName) Then

				SigName = Wnet(i).Sig
				If Sigs <> "" Then rp.WriteLine(Sigs & ";")

				z2 = Trim(SigName)
				Sigs = z2 & Space(SL_N - Len(z2))

			End If

			' Once a line passes 90 characters it is written with a trailing "," and continues on
			' a line indented by SL_N spaces.
			If Len(Sigs) > 90 Then
				rp.WriteLine(Sigs & ",")
				Sigs = Space(SL_N)
			End If
			Sigs = Sigs & Trim(Wnet(i).Ref) & "(" & Trim(Wnet(i).Tan) & ") "
NEXT_I:
		Next

		' Flushes the last signal's line.
		rp.WriteLine(Sigs & ";")
		rp.Close()

		' ShellOrZero returns 0 when the report viewer could not be started. The paths are passed quoted
		' so that spaces survive.
		If ShellOrZero(Chr(34) & Common.PathUtility.EXE_DIR & "REPORT.exe" & Chr(34) & " " & STR0, AppWinStyle.NormalFocus) = 0 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(2827) & STR0 & Common.UpgradeUtility.ResourcesGetString(411), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
		End If
		Exit Sub
Err_Renamed:
		' Errors 5 and 53 are skipped silently; any other error is reported, then execution
		' resumes.
		If Err.Number = 5 Or Err.Number = 53 Then Resume Next
		MsgBox(Common.UpgradeUtility.ResourcesGetString(2190) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Resume Next
	End Sub

	''' <summary>
	''' Returns Shell's process id, or 0 when Shell throws for any reason.
	''' </summary>
	Private Function ShellOrZero(ByVal PathName As String, ByVal Style As AppWinStyle) As Integer
		Try
			Return Shell(PathName, Style)
		Catch ex As Exception
			Return 0
		End Try
	End Function
#End Region

#Region "回路表示　変更Cmd4"
	''' <summary>
	''' Needs at least two nets and Kexe = 0. The prompt wording depends on whether Disp or kflg is
	''' set; on Yes, Netsort(0) runs and the full display is redrawn.
	''' </summary>
	Private Sub Cmd4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd4.Click

		Click_Renamed = 0
		If Dcnt < 2 Or Kexe <> 0 Then Exit Sub
		Reset_Renamed()


		If Disp <> 0 Or kflg <> 0 Then
			If MsgBox(Common.UpgradeUtility.ResourcesGetString(5194), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5358)) = MsgBoxResult.No Then Exit Sub
		Else
			If MsgBox(Common.UpgradeUtility.ResourcesGetString(4368), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5358)) = MsgBoxResult.No Then Exit Sub
		End If

		Netsort((0))

		AllDisp()
		Hflg = 1

	End Sub
#End Region


#Region "端子入れ替えリストＰｉｎＳｗａｐＬｉｓｔ"
	''' <summary>
	''' Each PinSwapList button forwards its array index to PinSwapList_Sub.
	''' </summary>
	Private Sub _PinSwapList_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _PinSwapList_0.Click
		PinSwapList_Sub(0)
	End Sub

	Private Sub _PinSwapList_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _PinSwapList_1.Click
		PinSwapList_Sub(1)
	End Sub

	Private Sub _PinSwapList_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _PinSwapList_2.Click
		PinSwapList_Sub(2)
	End Sub

	Private Sub _PinSwapList_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _PinSwapList_3.Click
		PinSwapList_Sub(3)
	End Sub
#End Region
End Class
