' Drives the NC data import form. It shows and edits the NC read parameters held in FILE_LYOUT.NP,
' saves and loads them as .PRM files, and reads a chosen NC file into the byte buffer buf.
' ParaDisp copies FILE_LYOUT.NP into the controls and Ncpset copies the controls back, so Ncpset
' must run before parameters are written or used. Loading an NC file fills buf, sets Bufend, and
' resets Bufp and InType, so that getrec can hand out one record at a time. Bufend and fname stay
' set after a load, which is what lets Cmd0 later re-read the same file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Common
Imports Common.DXFLIB.Declarations
Imports Common.DXFDATA
Imports Common.CommonConstants
Imports Common.CAD.PublicModule
Imports Common.CADDRAW
Imports Common.DataBaseOperate
Imports Common.NCpara_MODULE
Imports cad_main有償版.mng_DXFDAT
Imports cad_main有償版.Cbl.BlockLib

Partial Friend Class NCIN
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns the next record and sets e to 1 once input is exhausted. With InType nonzero it
	''' reads a line from file number 1. Otherwise it scans buf from Bufp, drops zero bytes and ends
	''' a record at CR, LF or '*'. A CR LF pair therefore yields an empty record between them, which
	''' callers skip. At Bufend it returns the partly built text with e = 1, so a final record with
	''' no terminator is still delivered. For example, with bytes 'X1' and no terminator, the first
	''' call gives 'X1' with e = 1 and the next gives '' with e = 1.
	''' </summary>
	Function getrec(ByRef e As Short) As String
		'----- V6.0 機能追加
		On Error GoTo LABEL_getrec


		Dim c As Byte
		Dim CODE As String

		getrec = ""
		CODE = ""
		e = 0 'V6.0追加

		If InType <> 0 Then
			If EOF(1) Then
				e = 1
			Else
				e = 0
				CODE = LineInput(1)
			End If
			getrec = CODE
			Exit Function
		End If
AGAIN:
		If Bufp = Bufend Then
			e = 1
			getrec = CODE
			Exit Function
		End If
		c = buf(Bufp)
		Bufp = Bufp + 1
		If c = 0 Then GoTo AGAIN
		' 42 is '*', the same character Ncpset always stores as the end-of-block code.
		If c = 10 Or c = 13 Or c = 42 Then 'V6.0変更
			getrec = CODE
		Else
			CODE = CODE & Chr(c)
			GoTo AGAIN
		End If
LABEL_getrec:
		On Error GoTo 0
	End Function
	''' <summary>
	''' Loads every caption and the tooltip from the resource table; Label20(1) shows only the first
	''' four characters of its trimmed string.
	''' </summary>
	Private Sub NCIN_InitString()
		Me.Text = UpgradeUtility.ResourcesGetString(7702)
		F0.Text = UpgradeUtility.ResourcesGetString(7703)
		Label11.Text = UpgradeUtility.ResourcesGetString(7704)
		Label12.Text = UpgradeUtility.ResourcesGetString(7705)
		Label4.Text = UpgradeUtility.ResourcesGetString(7706)
		Cmd0.Text = UpgradeUtility.ResourcesGetString(7707)
		Label20(1).Text = VB.Left(Trim(UpgradeUtility.ResourcesGetString(77)), 4)
		F1.Text = UpgradeUtility.ResourcesGetString(344)
		F2.Text = UpgradeUtility.ResourcesGetString(2064)
		L5.Text = UpgradeUtility.ResourcesGetString(2059)
		Label1(0).Text = Trim(UpgradeUtility.ResourcesGetString(102))
		Label1(1).Text = UpgradeUtility.ResourcesGetString(3186)
		Label20(0).Text = Trim(UpgradeUtility.ResourcesGetString(456))
		Label5(0).Text = UpgradeUtility.ResourcesGetString(1595)
		Label5(1).Text = UpgradeUtility.ResourcesGetString(1596)
		Label6.Text = UpgradeUtility.ResourcesGetString(3206) + " X"
		Label7.Text = UpgradeUtility.ResourcesGetString(3206) + " Y"
		Label13.Text = UpgradeUtility.ResourcesGetString(2440)
		Label14.Text = UpgradeUtility.ResourcesGetString(2126)
		Label15(0).Text = UpgradeUtility.ResourcesGetString(5385)
		Label15(1).Text = UpgradeUtility.ResourcesGetString(3205)
		Cmd1(0).Text = UpgradeUtility.ResourcesGetString(5584)
		Cmd1(1).Text = UpgradeUtility.ResourcesGetString(5480)
		Cmd1(2).Text = UpgradeUtility.ResourcesGetString(2273)
		Cmd1(3).Text = UpgradeUtility.ResourcesGetString(2283)
		Cmd1(4).Text = UpgradeUtility.ResourcesGetString(7454)
		Label2.Text = UpgradeUtility.ResourcesGetString(3777)
		Cmd3(0).Text = UpgradeUtility.ResourcesGetString(7857)
		Cmd3(2).Text = UpgradeUtility.ResourcesGetString(230)
		Cmd3(1).Text = UpgradeUtility.ResourcesGetString(7856)
		Cmd3(3).Text = UpgradeUtility.ResourcesGetString(9001)
		Lb3.Text = UpgradeUtility.ResourcesGetString(9004)
		Lb4.Text = UpgradeUtility.ResourcesGetString(9005)
		Lb5.Text = UpgradeUtility.ResourcesGetString(9006)
		Lb6.Text = UpgradeUtility.ResourcesGetString(9007)
		TOOL_IN.Text = UpgradeUtility.ResourcesGetString(525)
		TOOL_CAN.Text = UpgradeUtility.ResourcesGetString(230)
		_Opt2_0.Text = UpgradeUtility.ResourcesGetString(9009)
		_Opt2_1.Text = UpgradeUtility.ResourcesGetString(9010)
		F201.Text = UpgradeUtility.ResourcesGetString(8770)
		Check1.Text = UpgradeUtility.ResourcesGetString(9180)
		ToolTip1.SetToolTip(Check1, UpgradeUtility.ResourcesGetString(9181))
		p(2).Text = UpgradeUtility.ResourcesGetString(5576) '↑ 
		p(3).Text = UpgradeUtility.ResourcesGetString(5342) '↓
	End Sub
	''' <summary>
	''' Copies FILE_LYOUT.NP into the controls. Each two-way choice is shown by coloring the
	''' selected button yellow (&amp;HFFFF&amp; in OLE order) and the other silver. Ncpset reads the
	''' choice back from that exact color, so the two methods must use the same value.
	''' </summary>
	Private Sub ParaDisp()
		If FILE_LYOUT.NP.T <> 0 Then
			p(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0) '(シルバー)
			p(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
		Else
			p(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
			p(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0) '(シルバー)
		End If

		If FILE_LYOUT.NP.ZA <> 0 Then
			p(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0) '(シルバー)
			p(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
		Else
			p(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
			p(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0) '(シルバー)
		End If

		' ZERO is only displayed here. Ncpset never reads it back, so its value carries over from
		' the loaded or current parameters.
		If FILE_LYOUT.NP.ZERO <> 0 Then
			ZERO_SP.Text = UpgradeUtility.ResourcesGetString(9039) '有り
		Else
			ZERO_SP.Text = UpgradeUtility.ResourcesGetString(2799) '無し

		End If

		box(0).Text = Str(FILE_LYOUT.NP.KETA(0))
		box(1).Text = Str(FILE_LYOUT.NP.KETA(1))

		' FMT 1 and 2 are shown with a leading space, which Ncpset trims off before matching. Any
		' other FMT, such as 3, leaves box(2) as it was.
		Select Case FILE_LYOUT.NP.FMT
			Case 0
				box(2).Text = UpgradeUtility.ResourcesGetString(1561) '無し     '"無し      "
			Case 1
				box(2).Text = " M05"
			Case 2
				box(2).Text = " G81"
		End Select

		TX_IN(0).Text = Trim(FILE_LYOUT.NP.EOB)
		TX_IN(1).Text = Trim(Str(FILE_LYOUT.NP.SC(0)))
		TX_IN(2).Text = Trim(Str(FILE_LYOUT.NP.SC(1)))
		TX_IN(3).Text = Trim(Str(FILE_LYOUT.NP.OF_Renamed(0)))
		TX_IN(4).Text = Trim(Str(FILE_LYOUT.NP.OF_Renamed(1)))

		Tx_lbl(0).Text = Trim(FILE_LYOUT.NP.LB(0))
		Tx_lbl(1).Text = Trim(FILE_LYOUT.NP.LB(1))

		F1.Visible = True
	End Sub
	''' <summary>
	''' Copies the controls back into FILE_LYOUT.NP. A choice reads as 0 only when its button is
	''' exactly yellow; any other color gives 1. Val turns non-numeric text into 0. A runtime error
	''' is reported in a message box, and the fields not yet copied keep their old values.
	''' </summary>
	Private Sub Ncpset()

		On Error GoTo LABEL_Ncpset


		If System.Drawing.ColorTranslator.ToOle(p(0).BackColor) = &HFFFF& Then
			FILE_LYOUT.NP.T = 0
		Else
			FILE_LYOUT.NP.T = 1

		End If

		If System.Drawing.ColorTranslator.ToOle(p(2).BackColor) = &HFFFF& Then
			FILE_LYOUT.NP.ZA = 0
		Else
			FILE_LYOUT.NP.ZA = 1

		End If

		FILE_LYOUT.NP.KETA(0) = Val(box(0).Text)
		FILE_LYOUT.NP.KETA(1) = Val(box(1).Text)

		Select Case Trim(box(2).Text)
			Case UpgradeUtility.ResourcesGetString(1561) '無し     '"無し      "
				FILE_LYOUT.NP.FMT = 0
			Case "M05"
				FILE_LYOUT.NP.FMT = 1
			Case "G81"
				FILE_LYOUT.NP.FMT = 2
			Case Else
				FILE_LYOUT.NP.FMT = 0
		End Select

		FILE_LYOUT.NP.EOB = Trim(TX_IN(0).Text)
		' Overrides the value just read, so EOB is always '*' whatever TX_IN(0) holds, matching
		' the record terminator getrec recognizes.
		FILE_LYOUT.NP.EOB = "*" 'V6.0改造  20100111

		FILE_LYOUT.NP.SC(0) = Val(TX_IN(1).Text)
		FILE_LYOUT.NP.SC(1) = Val(TX_IN(2).Text)
		FILE_LYOUT.NP.OF_Renamed(0) = Val(TX_IN(3).Text)
		FILE_LYOUT.NP.OF_Renamed(1) = Val(TX_IN(4).Text)

		FILE_LYOUT.NP.LB(0) = Trim(Tx_lbl(0).Text)
		FILE_LYOUT.NP.LB(1) = Trim(Tx_lbl(1).Text)

		Exit Sub
LABEL_Ncpset:
		MsgBox(Err.Number & ErrorToString(), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Ncpset ERROR")
		Exit Sub

	End Sub
	''' <summary>
	''' Writes every non-empty, trimmed record of the loaded NC file to Work.txt in the temporary
	''' folder, under a title line with the file name and date, then passes that file to
	''' ShellUtility.Wpad. It needs a prior successful load, which leaves fname and Bufend set.
	''' </summary>
	Private Sub Cmd0_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd0.Click
		Dim CODE As String
		Dim ERRZ As Short
		Dim WorkName As String

		If Bufend = 0 Or fname = "" Then Exit Sub

		' The file is read again, and Bufend is reset to the actual byte count so getrec stops at
		' the last byte.
		ReDim buf(Bufend)
		buf = My.Computer.FileSystem.ReadAllBytes(fname)
		Bufend = buf.Length
		InType = 0
		Bufp = 0
		WorkName = PathUtility.TEMP_DIR & "Work.txt"
		Dim FP As New FileUtility.ReportOut(WorkName, False)

		CODE = "　　＜＜　ドリルデータリスト　＞＞   " & fname & "   " & GetDate()
		Call FP.WriteLine(CODE)
		Call FP.WriteLine("")

Again:
		CODE = getrec(ERRZ)
		' Stops only when input is exhausted and nothing was collected. A final unterminated
		' record comes back with ERRZ = 1 but non-empty text, so it is still written.
		If ERRZ = 1 And CODE = "" Then GoTo Lbl_Exit
		CODE = Trim(CODE)
		If CODE = "" Then GoTo Again

		Call FP.WriteLine(CODE)
		GoTo Again


Lbl_Exit:
		' Releases the file bytes before the listing is shown.
		ReDim buf(0)
		FP.Close()

		Call ShellUtility.Wpad(WorkName)

	End Sub
	''' <summary>
	''' Handles the five command buttons by array index: 1 closes the form, 4 rewrites NCIN.PRM from
	''' the current controls, 2 saves and 3 loads a .PRM file, and any other index reads the NC file
	''' named in Lb1.
	''' </summary>
	Private Sub Cmd1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd1_0.Click, _Cmd1_1.Click, _Cmd1_2.Click, _Cmd1_3.Click, _Cmd1_4.Click
		Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, Cmd1)
		Dim NCP As NCpara_MODULE.NCpara
		Dim NCP_chk() As Single
		Dim FileName As String

		Dim PrmName As String

		ReDim NCP_chk(1)
		NCP_chk = New Single() {0, 0}

		NCP = New NCpara_MODULE.NCpara
		NCP.Initialize()

		On Error GoTo Cmd1_Err

		Select Case Index
			Case 1
				'終了
				NC_count = 0
				Call FileUtility.FileDelete(PathUtility.TEMP_DIR & "LOOP_NC.TXT")
				Me.Close()
				Exit Sub
			Case 4
				'初期化            
				If MsgBox(UpgradeUtility.ResourcesGetString(7593) & vbCrLf & UpgradeUtility.ResourcesGetString(1456), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
				Call Ncpset()
				PrmName = PathUtility.SYS_DIR & "NCIN.PRM"
				If FileLen(PrmName) > 0 Then Call FileUtility.FileDelete(PrmName)
				FILE_LYOUT.NP.FileNM(0) = ""
				Dim FA As New FileAccessor()

				Call FA.PutAllData(PrmName, FILE_LYOUT.NP)
				Exit Sub
			Case 2, 3
				If Index = 2 Then Call Ncpset() 'FILE SAVE PRM
				' Both dialogs are prepared, and the chosen name is copied into dlg, so
				' dlg.FileName holds the result for either direction. A blank name exits without
				' reading or writing.
				Dim dlg As New Common.DialogUtility.OpenFileDialogEX()
				Dim dlg2 As New Common.DialogUtility.SaveFileDialogEX()
				dlg.DefaultExt = "PRM"
				dlg2.DefaultExt = "PRM"
				If dlg.Multiselect Then
					dlg.FileName = ""
					dlg2.FileName = ""
				End If
				dlg.Reset()
				dlg2.Reset()
				dlg.Filter = "ＮＣ・パラメータ(*.PRM)|*.PRM| 全てのファイル|*.*"
				dlg2.Filter = "ＮＣ・パラメータ(*.PRM)|*.PRM| 全てのファイル|*.*"
				dlg.InitialDirectory = PathUtility.PARA_DIR
				dlg2.InitialDirectory = PathUtility.PARA_DIR
				If Index = 3 Then 'LOAD
					dlg.Title = "ＮＣ・パラメータの読込み"
					dlg.CheckFileExists = True
					dlg.CheckPathExists = True
					If dlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
						dlg2.FileName = dlg.FileName
					End If
				Else 'SAVE
					dlg2.Title = "ＮＣ・パラメータを保 存"
					dlg2.CheckPathExists = True
					dlg2.OverwritePrompt = True
					If dlg2.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
						dlg.FileName = dlg2.FileName
					End If
				End If
				FileName = dlg.FileName
				If Trim(FileName) = "" Then Exit Sub

				Dim FA As New FileAccessor()

				If Index = 3 Then 'LOAD PARA
					' Loads into a fresh NCpara rather than FILE_LYOUT.NP, so values can be
					' checked before they replace the current parameters.
					FA.GetAllData(FileName, NCP)
					If Trim(NCP.FileNM(0)) <> "" Then
						Lb1.Text = NCP.FileNM(0)
					End If
				Else
					' The NC file name shown in Lb1 is saved with the parameters and is restored
					' into Lb1 on load when non-empty.
					FILE_LYOUT.NP.FileNM(0) = Trim(Lb1.Text)
					FA.PutAllData(FileName, FILE_LYOUT.NP)
				End If

				If Index = 3 Then 'LOAD save時 要チェック 20090903 20100109
					' Out-of-range values are replaced by defaults. T, ZA and ZERO must be 0 or 1,
					' KETA(0) 2 to 5, KETA(1) 2 to 6, FMT 0 to 3, and each SC between 0.00000001
					' and 9000, else 1. For example, KETA(1) = 7 becomes 3. OF and LB are taken as
					' read.
					If NCP.T <> 0 And NCP.T <> 1 Then
						NCP.T = 0
					End If
					If NCP.ZA <> 0 And NCP.ZA <> 1 Then
						NCP.ZA = 0
					End If
					If NCP.ZERO <> 0 And NCP.ZERO <> 1 Then
						NCP.ZERO = 0
					End If
					If NCP.KETA(0) < 2 Or NCP.KETA(0) > 5 Then
						NCP.KETA(0) = 3
					End If
					If NCP.KETA(1) < 2 Or NCP.KETA(1) > 6 Then
						NCP.KETA(1) = 3
					End If
					If NCP.FMT <> 0 And NCP.FMT <> 1 And NCP.FMT <> 2 And NCP.FMT <> 3 Then
						NCP.FMT = 0
					End If
					If NCP.SC(0) < 0.00000001 Or NCP.SC(0) > 9000 Then
						NCP.SC(0) = 1
					End If
					If NCP.SC(1) < 0.00000001 Or NCP.SC(1) > 9000 Then
						NCP.SC(1) = 1
					End If
					FILE_LYOUT.NP = NCP
					Call ParaDisp()
				End If

				Exit Sub
		End Select

		' The buffer is filled, its cursor reset and the parameters taken from the controls before
		' NC_DATA_GET runs. Afterwards buf is released, and a Max of 0 is reported as a failed
		' read.
		fname = Trim(Lb1.Text)
		If Trim(fname) = "" Then
			MsgBox(UpgradeUtility.ResourcesGetString(7701), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If

		If FromTo_Check() Then Exit Sub

		' If the file cannot be opened, Cmd1_Err sets Bufend to 0 and resumes here, so a missing
		' file gets the same message as an empty one.
		Bufend = FileLen(fname)
		If Bufend = 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(7700), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If

		ReDim buf(Bufend)
		buf = My.Computer.FileSystem.ReadAllBytes(fname)
		InType = 0
		Bufp = 0

		Call Ncpset()

		Call NC_DATA_GET() 'NC登録場所

		ReDim buf(0)

		If Max = 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(7700), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, UpgradeUtility.ResourcesGetString(1562)) '読み込み失敗
			Exit Sub
		End If

		Call Set_ToolT()

		' The parameters of a successful read are stored as the standard parameter file in the
		' system folder, replacing any earlier copy.
		PrmName = PathUtility.SYS_DIR & "ＮＣ標準パラ.prm"
		Call FileUtility.FileDelete(PrmName)
		Dim FileAcc As New FileAccessor()
		FileAcc.PutAllData(PrmName, FILE_LYOUT.NP)

		' Lb1 is disabled after a load, so the name in it keeps matching fname and Bufend.
		Lb1.Enabled = False
		F2.Visible = True

		Exit Sub

' File-open errors zero Bufend; any other error is shown, and execution resumes at the next
' statement.
Cmd1_Err:
		If FileOpenError() Then
			Bufend = 0
			Resume Next
		End If

		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, UpgradeUtility.ResourcesGetString(1562))
		Resume Next
	End Sub

	'ファイルが開けなかったエラー(名前不正・無し・使用中・アクセス不可・パス無し)
	Private Function FileOpenError() As Boolean
		' Reads the current Err, so it is meaningful only inside an error handler. Cmd1_Err relies
		' on it to treat a file that cannot be opened as empty.
		Select Case Err.Number
			Case 52, 53, 55, 70, 75, 76
				Return True
		End Select
		Return False
	End Function
End Class
