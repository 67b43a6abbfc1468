' Serves as a menu-driven front end for net file conversion tasks. On load it reads the SYSADM
' settings record into CSYS, or rebuilds it with defaults, then cleans its path and derives the
' Tmp, Cnv and LISTNAME file names. Most menu handlers call MenuLock, copy those names into option
' labels, set shared mode flags (Sortlp, SFLG, UniAlg, tyucnv) and place and show a frame. The
' rest of the work is left to that frame's controls. Otherf reads a CADNES-headed text file of
' three-field records into pin and passes the list to ConvertPortal for output. Closing the form
' restores Dcnt from Dcnt_SV.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Partial Friend Class cadnes
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 
	
	''' <summary>
	''' Closing the form raises cadnes_FormClosed, which puts Dcnt back to Dcnt_SV.
	''' </summary>
	Public Sub Exit_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_Renamed.Click
		Me.Close()
	End Sub
	
	Public Sub FIldisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FIldisp.Click
		Dim Fnm1 As String
		
		' The labels come from Tmp and Cnv, which are set in cadnes_Load, so the form must have
		' loaded first; the first option is preselected.
		Call MenuLock()
		
		Fnm1 = Tmp
		Opt12(0).Text = UpgradeUtility.ResourcesGetString(2893) & UCase(Fnm1)
		Fnm1 = Cnv
		Opt12(1).Text = UpgradeUtility.ResourcesGetString(6047) & UCase(Fnm1)
		
		Opt12(0).Checked = True
		F3D11.Left = 96
		F3D11.Top = 72
		F3D11.Visible = True
	End Sub
	
	Private Sub cadnes_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Only KeyCode is tested, so Home with or without modifiers resets the window to the same
		' geometry cadnes_Load uses.
		If KeyCode = Keys.Home Then
			Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			Me.Left = 0
			Me.Top = 0
			Me.Height = 768
			Me.Width = 1023
		End If
	End Sub
	
	Private Sub cadnes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim AdminFile As FileAccessor
		Dim Nfname As String
		Dim Fname As String
		Dim Tname As String
		
		Dim i As Short
		Dim Gfg As Byte
		
		' Every error goes to dataerr and ends in Resume Next, so loading always continues past a
		' failing line; Gfg marks the path-cleaning stretch for that handler.
		On Error GoTo dataerr
		
		' The control arrays must be filled before anything indexes Opt12, Cmd11 and the others.
		d(0) = _d_0
		d(1) = _d_1
		Cmd1(0) = _Cmd1_0
		Cmd1(1) = _Cmd1_1
		Cmd3(0) = _Cmd3_0
		Cmd3(1) = _Cmd3_1
		Cmd7(0) = _Cmd7_0
		Cmd7(1) = _Cmd7_1
		Cmd9(0) = _Cmd9_0
		Cmd9(1) = _Cmd9_1
		Cmd11(0) = _Cmd11_0
		Cmd11(1) = _Cmd11_1
		Cmd12(0) = _Cmd12_0
		Cmd12(1) = _Cmd12_1
		Cmd12(2) = _Cmd12_2
		Cmd13(0) = _Cmd13_0
		Cmd13(1) = _Cmd13_1
		Cmd14(0) = _Cmd14_0
		Cmd14(1) = _Cmd14_1
		Cmd15(0) = _Cmd15_0
		Cmd15(1) = _Cmd15_1
		Cmd19(0) = _Cmd19_0
		Cmd19(1) = _Cmd19_1
		Opt4(0) = _Opt4_0
		Opt4(1) = _Opt4_1
		Opt12(0) = _Opt12_0
		Opt12(1) = _Opt12_1
		Opt12(2) = _Opt12_2
		Opt12(3) = _Opt12_3
		
		Call Cadnes_InitString()
		Call Common_Module.SetCharset(Me)
		Mst.Visible = False
		Sset.Visible = False
		
		' Mfl_Click loops Opt1 from 0 to Max_Model, so Opt1 needs 61 entries.
		Max_Model = 60
		
		Gfg = 0
		
		Fname = PathUtility.PUT_DIR & "SYSADM"
		
		AdminFile = New FileAccessor
		With AdminFile
			' The stored record is reused only when the file size equals Len(CSYS); any other size
			' deletes the file and writes defaults, and a file-not-found error 53 from the delete
			' is skipped by the handler.
			If (FileUtility.GetFileSize(Fname, -1) = Len(CSYS)) Then
				.Open(Fname)
				.GetData(CSYS, 1)
			Else
				Call FileUtility.FileDelete(Fname)
				CSYS.Syotai = 20
				CSYS.Outpt = 9.9
				CSYS.Ext = "NET"
				Nfname = PathUtility.NET_DIR
				CSYS.path = Nfname
				CSYS.Kname = UpgradeUtility.ResourcesGetString(4993)
				CSYS.Addres(0) = UpgradeUtility.ResourcesGetString(4218)
				CSYS.Addres(1) = ""
				CSYS.Listnm = "CHECK"
				CSYS.Errnm = ""
				For i = 0 To 6
					CSYS.Yobi(i) = 0
				Next 
				CSYS.Cadorg = 0
				CSYS.Sample = 9.9
				CSYS.Smode = 1
				CSYS.Frsp = 0
				CSYS.Sigcheck = 1
				For i = 0 To 9
					CSYS.Vcc(i) = ""
					CSYS.Gnd(i) = ""
				Next 
				.Open(Fname)
				.PutData(CSYS, 1)
			End If
			' Sample is set after the record is read or written, so the in-memory value follows
			' ExpEdt, not the stored one.
			If (ExpEdt = 0) Then
				CSYS.Sample = 9.9
			Else
				CSYS.Sample = 0
			End If
			.Close()
		End With
		
		' While Gfg is 1, error 75 clears Gfg and continues, and any other error resets CSYS.path
		' to NET_DIR.
		Gfg = 1
		Nfname = Trim(CSYS.path)
		Tname = ""
		' NUL characters are dropped wherever they appear, e.g. "D:\W\" followed by three NULs
		' becomes "D:\W\"; an empty result falls back to NET_DIR.
		For i = 1 To Len(Nfname)
			If (Mid(Nfname, i, 1) <> vbNullChar) Then
				Tname = Tname & Mid(Nfname, i, 1)
			End If
		Next 
		Nfname = Trim(Tname)
		If (Nfname = "") Then
			Nfname = PathUtility.NET_DIR
		End If
		CSYS.path = Nfname
		
		Gfg = 0
		
		Mojis = 1
		
		' Tmp and Cnv append directly to the path while LISTNAME inserts "\", e.g. path "D:\W\"
		' with Listnm "CHECK" gives "D:\W\TMPNET.TMP" and "D:\W\\CHECK".
		Tmp = Trim(CSYS.path) & "TMPNET.TMP"
		Cnv = Trim(CSYS.path) & "CNVNET.CNV"
		
		LISTNAME = Trim(CSYS.path) & "\" & Trim(CSYS.Listnm)
		
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Left = 0
		Me.Top = 0
		Me.Height = 768
		Me.Width = 1023
		' Out_FLG decides whether Othercv is usable and overrides Outpt in memory with 99 or 0.
		If (Out_FLG = 1) Then
			Othercv.Enabled = True
			CSYS.Outpt = 99
		Else
			Othercv.Enabled = False
			CSYS.Outpt = 0
		End If
		Exit Sub
		
dataerr: 
		If (Err.Number = 53) Then
			Resume Next ''元々　Dirモードのとき内部で処理される。(昔作を判断するため）
		End If
		
		If ((Gfg = 1) And (Err.Number = 75)) Then
			Gfg = 0
			Resume Next
		End If
		If Gfg = 1 Then
			CSYS.path = PathUtility.NET_DIR
			Resume Next
		End If
		' Any other error is reported, and loading then resumes at the next line.
		MsgBox("Cadnes Form Load Err= " & Err.Number & "  " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Resume Next
	End Sub
	
	Private Sub cadnes_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dcnt = Dcnt_SV
	End Sub
	
	Public Sub Hsort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Hsort.Click
		Dim Fnm1 As String
		
		Call MenuLock()
		
		' Sortlp 1 distinguishes this entry from Othercv_Click, which shows the same F3D5 frame
		' with Sortlp 2.
		Sortlp = 1
		
		Fnm1 = UCase(Tmp)
		Opt5.Text = Fnm1
		Fnm1 = UCase(Cnv)
		Opt6.Text = Fnm1
		
		Opt5.Checked = True
		F3D5.Left = 96
		F3D5.Top = 72
		F3D5.Visible = True
	End Sub
	
	Public Sub Lftocrfr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lftocrfr.Click
		Dim Index As Short = Lftocrfr.GetIndex(eventSender)
		Dim cd As DialogUtility.OpenFileDialogEX
		Dim sd As DialogUtility.SaveFileDialogEX
		Dim InputName As String
		Dim OutputName As String
		Dim fpos As Short
		Dim Filter As String
		
		On Error GoTo Dataerr
		' UniAlg is shared state taken from the menu index; any nonzero index selects the second
		' direction's prompts and titles.
		UniAlg = Index
		If (UniAlg <> 0) Then
			If (MsgBox(UpgradeUtility.ResourcesGetString(6634) & vbCr & UpgradeUtility.ResourcesGetString(1526), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No) Then
				Exit Sub
			End If
		Else
			If (MsgBox(UpgradeUtility.ResourcesGetString(2172) & vbCr & UpgradeUtility.ResourcesGetString(4368), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No) Then
				Exit Sub
			End If
		End If
		' The menu is locked only after the user confirms, so each later early exit must call
		' MenuUnlock.
		Call MenuLock()
		cd = New DialogUtility.OpenFileDialogEX
		cd.FileName = ""
		Filter = UpgradeUtility.ResourcesGetFilter(2171)
		cd.Filter = Filter
		cd.InitialDirectory = PathUtility.NET_DIR
		cd.CheckFileExists = True
		cd.ShowReadOnly = False
		cd.ReadOnlyChecked = True
		cd.FileName = ""
		If (UniAlg <> 0) Then
			cd.Title = UpgradeUtility.ResourcesGetString(1527)
		Else
			cd.Title = UpgradeUtility.ResourcesGetString(2577)
		End If
		cd.ShowDialog()
		InputName = Trim(cd.FileName)
		If (InputName = "") Then
			Call MenuUnlock()
			Exit Sub
		End If
		sd = New DialogUtility.SaveFileDialogEX
		sd.InitialDirectory = PathUtility.NET_DIR
		' This finds the last "\" or "/". If there is none, fpos ends at 0 and the whole input name is
		' kept.
		For fpos = Len(InputName) To 1 Step -1
			If (Mid(InputName, fpos, 1) = "\" Or Mid(InputName, fpos, 1) = "/") Then Exit For
		Next
		Filter = VB.Right(InputName, Len(InputName) - fpos)
		For fpos = Len(Filter) To 1 Step -1
			If (Mid(Filter, fpos, 1) = ".") Then Exit For
		Next
		' Example: "C:\in\board.txt" leaves "board.txt", the dot is at 6, giving "board.NET";
		' "README" (no dot, fpos 0) and ".cfg" (dot at 1) get ".NET" appended, giving "README.NET"
		' and ".cfg.NET".
		If (fpos < 2) Then
			Filter = Filter & ".NET"
		Else
			Filter = VB.Left(Filter, fpos - 1) & ".NET"
		End If
		sd.FileName = Filter
		Do
			sd.CheckPathExists = True
			sd.OverwritePrompt = True
			sd.Title = UpgradeUtility.ResourcesGetString(3629)
			sd.DefaultExt = ""
			sd.Filter = UpgradeUtility.ResourcesGetFilter(2173)
			sd.ShowDialog()
			' The chosen name is passed through cd.FileName before being read as OutputName.
			cd.FileName = sd.FileName
			OutputName = cd.FileName
			If (OutputName = "") Then
				Call MenuUnlock()
				Exit Sub
			End If
			' The comparison ignores case. The dialog repeats until the output differs from the
			' input.
			If (UCase(InputName) = UCase(OutputName)) Then
				MsgBox(UpgradeUtility.ResourcesGetString(3232), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Else
				Exit Do
			End If
		Loop
		Label1(0).Text = InputName
		Label1(1).Text = OutputName
		F3D12.Left = 0
		F3D12.Top = 0
		If (UniAlg <> 0) Then
			Label11(1).Text = UpgradeUtility.ResourcesGetString(1524)
			F3D12.Text = UpgradeUtility.ResourcesGetString(1525)
		Else
			Label11(1).Text = UpgradeUtility.ResourcesGetString(2574)
			F3D12.Text = UpgradeUtility.ResourcesGetString(2573)
		End If
		F3D12.Visible = True
		Exit Sub
		
Dataerr:
		' Error 32755 is the dialog cancel error; clearing both names lets the empty-name checks
		' that follow end the handler.
		If (Err.Number = 32755) Then
			cd.FileName = ""
			sd.FileName = ""
			Resume Next
		End If
		Call MenuUnlock()
		' Any other error unlocks the menu and ends the handler after the message.
		MsgBox(UpgradeUtility.ResourcesGetString(2575) & Err.Number & " " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
	End Sub
	
	Public Sub Mfl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mfl.Click
		Dim i As Short
		
		
		Call MenuLock()
		
		' tyucnv is reset, and every Opt1 choice from 0 to Max_Model is cleared before the frame
		' is used.
		tyucnv = 0
		F3D1.Top = 0
		F3D1.Left = 53
		F3D1.Visible = True
		
		For i = 0 To Max_Model
			Opt1(i).Checked = False
		Next 
	End Sub
	
	Public Sub Mst_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mst.Click
		Mset.ShowDialog()
	End Sub
	
	Public Sub Netin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Netin.Click
		Dim Fnm1 As String
		
		Call MenuLock()
		
		Fnm1 = Cnv
		Opt3(0).Text = UpgradeUtility.ResourcesGetString(6047) & UCase(Fnm1)
		Opt3(1).Checked = True
		
		F3D4.Top = 0
		F3D4.Left = 0
		F3D4.Visible = True
	End Sub
	
	''' <summary>
	''' Toggles the checked state of the Opt1 entry at Index.
	''' </summary>
	Private Sub Opt1_DblClick(ByRef Index As Short)
		If (Opt1(Index).Checked = True) Then
			Opt1(Index).Checked = False
		Else
			Opt1(Index).Checked = True
		End If
	End Sub
	
	Public Sub Othercv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Othercv.Click
		Dim Fnm1 As String
		
		Call MenuLock()
		
		Sortlp = 2
		
		Fnm1 = Tmp
		Fnm1 = UCase(Fnm1)
		Opt5.Text = Fnm1
		Fnm1 = Cnv
		Fnm1 = UCase(Fnm1)
		Opt6.Text = Fnm1
		
		opt66.Checked = True
		F3D5.Left = 96
		F3D5.Top = 72
		F3D5.Visible = True
		
		' Unlike Hsort_Click, this entry preselects opt66, enables Cmd11(0), relabels Cmd11(1) and
		' clears the count label.
		Cmd11(0).Enabled = True
		Cmd11(1).Text = UpgradeUtility.ResourcesGetString(1828)
		Label10.Text = ""
		
	End Sub
	
	''' <summary>
	''' Reads Fnm, which must start with a CADNES header. Each later non-blank record, after Tabsp,
	''' must split on single spaces into exactly three fields, e.g. "U1 3 VCC" becomes one PINLIST.
	''' A record with any other field count aborts the whole read through formaterr.
	''' </summary>
	Private Sub Otherf()
		Dim i As Integer
		Dim Gfg As Short
		Dim Phase As Short
		On Error GoTo dataerr
		
		Inputs.InputType = 0
		Call Inputs.OpenInput(Fnm)
		
		pin.Clear()
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Gfg = 0
		
		Dim st1 As String
		Dim st2 As String
		Dim st3 As String
		
		Dim Array1() As String
		
		Dim S1 As String
		Dim Sabun As String
		
		' GetRecode sets Gfg nonzero when no record can be read, so an unreadable or empty file
		' stops here.
		S1 = Inputs.GetRecode(Gfg)
		If (Gfg <> 0) Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			pin.Clear()
			MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If
		If S1 Like "CADNES*" = False Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			pin.Clear()
			MsgBox(UpgradeUtility.ResourcesGetString(4241), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If
		
		S1 = Inputs.GetRecode(Gfg)
		' The loop ends once GetRecode reports no further record through Gfg.
		While (Gfg = 0)
			If (Trim(S1) = "") Then GoTo endwhile
			
			S1 = Tabsp(S1)
			If (S1 = "") Then GoTo endwhile
			
			Array1 = Split(S1, " ")
			If (Array1.Length <> 3) Then
				GoTo formaterr
			End If
			st1 = Array1(0)
			st2 = Array1(1)
			st3 = Array1(2)
			
			pin.Add(New PINLIST(st1, st2, st3))
endwhile: 
			
			S1 = Inputs.GetRecode(Gfg)
		End While
		
		
		' A file with a header but no usable records writes nothing.
		If (pin.Count = 0) Then
			pin.Clear()
			MsgBox(UpgradeUtility.ResourcesGetString(4235), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		' Phase is 0 until this point, so only errors 53 raised while writing are skipped; earlier
		' ones reach the message.
		Phase = 2
		
		Sabun = Outnm & ".WRK"
		' The .WRK name is derived from Outnm before NetFileOut writes pin under Outnm.
		Call streams.WriteTest(Sabun, True)
		Call ConvertPortal.NetFileOut(tp, Outnm, pin)
		Call ConvertPortal.SetParamerter(tp, Dcnt, i)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' The count is shown before pin is cleared, because clearing empties it.
		Label10.Text = Str(pin.Count) & UpgradeUtility.ResourcesGetString(2969)
		pin.Clear()
		Exit Sub
		
formaterr: 
		MsgBox(UpgradeUtility.ResourcesGetString(4241), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
		
dataerr: 
		' Every error reaching this point except a skipped 53 is shown, and execution then resumes
		' at the next line.
		If (((Phase = 1) Or (Phase = 2)) And (Err.Number = 53)) Then
			Resume Next
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Sabun = UpgradeUtility.ResourcesGetString(2903) & ErrorToString
		MsgBox(Sabun, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1570))
		Resume Next
	End Sub
	
	Public Sub Pcnv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Pcnv.Click
		On Error GoTo err1
		
		' Any error raised while the dialog runs is shown in a message box instead of propagating.
		Pincnv.ShowDialog()
		Exit Sub
		
err1: 
		MsgBox(ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
	End Sub
	
	Public Sub Sck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sck.Click
		Call MenuLock()
		
		' SFLG 1 marks this check mode; unlike Sf_Click, the menu is locked before the
		' confirmation, so Cancel unlocks it.
		SFLG = 1
		
		If (MsgBox(UpgradeUtility.ResourcesGetString(6492) & vbCr & UpgradeUtility.ResourcesGetString(956), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3126)) = MsgBoxResult.Cancel) Then
			Call MenuUnlock()
			Exit Sub
		End If
		
		F3D8.Text = UpgradeUtility.ResourcesGetString(3127)
		Opt10(0).Text = Cnv
		F3D8.Left = 0
		F3D8.Top = 0
		F3D8.Visible = True
	End Sub
	
	Public Sub Sf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sf.Click
		' SFLG 0 selects plain mode, with no confirmation, on the same F3D8 frame placed at 96,72.
		SFLG = 0
		Call MenuLock()
		F3D8.Text = UpgradeUtility.ResourcesGetString(3140)
		Opt10(0).Text = Cnv
		F3D8.Left = 96
		F3D8.Top = 72
		F3D8.Visible = True
	End Sub
	
	Public Sub Sfl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sfl.Click
		' Autoflg is cleared before sousin opens, so that dialog starts in non-automatic mode.
		Autoflg = 0
		sousin.ShowDialog()
	End Sub
	
	Public Sub Slist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Slist.Click
		' Cnvlst is positioned before it is shown modally.
		Cnvlst.Left = 96
		Cnvlst.Top = 72
		Cnvlst.ShowDialog()
	End Sub
End Class
