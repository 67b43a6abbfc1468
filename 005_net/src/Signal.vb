' Restores original signal names in a net file using a conversion library. The Load handler reads
' "old new" name pairs from the file named by LISTNAME into snm, then rewrites each line of Fnm
' into Outnm, replacing a leading new name with its old name. Names with no match are kept as they
' are and also written to E_ERROR.ER under PUT_DIR. The first button is enabled only when that log
' got entries; it copies the log into Netlist.txt and opens it with REPORT.exe.
Imports VB = Microsoft.VisualBasic
Imports Common

Friend Class Signal
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Number of filled snm entries; lookups scan only indices 0 to Scnt - 1.
	''' </summary>
	Dim Scnt As Short
	''' <summary>
	''' Number of unmatched names written to E_ERROR.ER in the current load; nonzero enables the
	''' first button.
	''' </summary>
	Dim Ecnt As Short
	''' <summary>
	''' Conversion table with indices 0 to 5500; a library with more pairs raises an index error
	''' that reaches LOADERR.
	''' </summary>
	Dim snm(5500) As CNVLIST
	Dim Cmd1(1) As System.Windows.Forms.Button
	
	Private Sub Signal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim b As Short
		Dim sw As System.IO.StreamWriter
		Dim esw As System.IO.StreamWriter
		Dim sn As Short
		Dim N As Short
		Dim ct As Short
		Dim oldstr As String
		Dim Work As String
		Dim libnm As String
		Dim oldstr2 As String
		Dim Work2 As String = ""
		Dim ernm As String
		
		On Error GoTo LOADERR
		
		' The array must be filled before Signal_InitString, which sets the button captions
		' through it.
		Cmd1(0) = _Cmd1_0
		Cmd1(1) = _Cmd1_1
		
		Signal_InitString()
		
		'-- 言語設定 --
		Call SetCharset(Me)
		
		'-- フォームの初期化 --
		Me.Top = 0
		Me.Left = 0
		Me.Height = 341
		Me.Width = 657
		F3D1.Top = 0
		F3D1.Left = 0

		libnm = Trim(LISTNAME)

		L1.Text = ResourcesGetString(3244) & Fnm
		L2.Text = ResourcesGetString(3632) & Outnm
		L3.Text = ResourcesGetString(4245) & libnm

		If FileUtility.GetFileExists(libnm) = False Then
			MsgBox(ResourcesGetString(4246), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
			Me.Close()
			Exit Sub
		End If
		If FileUtility.GetFileSize(libnm, -1) < 1 Then
			MsgBox(ResourcesGetString(4252), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
			Me.Close()
			Exit Sub
		End If

		InputType = 1 'Library File
		OpenInput(libnm)
		
		' GetRecode sets N nonzero when no record is returned, which ends each read loop.
		N = 0 : Scnt = 0

		Work = GetRecode(N)
		Work = Trim(Work)
		
		' The library's first record must be exactly this header, or the form closes without
		' converting.
		If N <> 0 Or Work <> "CADNES CHECK LIST" Then
			MsgBox(ResourcesGetString(4248), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
			Me.Close()
			Exit Sub
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Do While True
			Work = GetRecode(N)
			If N <> 0 Then Exit Do
			Work = Trim(Work)
			If Work = "" Then GoTo _CONTINUE_
			' Every non-blank library line must hold exactly two space-separated tokens: old name
			' first, new name second.
			b = InStr(Work, " ")
			If b < 1 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				MsgBox(ResourcesGetString(4247), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
				Exit Sub

			End If
			snm(Scnt).OldSig = VB.Left(Work, b - 1)
			Work = VB.Right(Work, Len(Work) - b)
			Work = Trim(Work)
			If InStr(Work, " ") > 0 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				MsgBox(ResourcesGetString(4247), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
				Exit Sub

			End If
			snm(Scnt).newsig = Work
			Scnt = Scnt + 1

_CONTINUE_:
		Loop 

		If Not FileUtility.GetFileExists(Fnm) Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox(ResourcesGetString(3238), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
			Me.Close()
			Exit Sub
		End If
		If FileUtility.GetFileSize(Fnm, -1) < 1 Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox(ResourcesGetString(3239), MsgBoxStyle.OkOnly, ResourcesGetString(5970))
			Me.Close()
			Exit Sub
		End If

		
		InputType = 1
		OpenInput(Fnm)
		
		Work = GetRecode(N)
		Work = Trim(Work)

		If N <> 0 Or Work = "" Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox(ResourcesGetString(3241), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
			Exit Sub

		End If

		' A first line containing a space is already data, so a fixed header is written instead
		' and that line is converted too. A first line without a space is copied out as the
		' header.
		If InStr(Work, " ") > 0 Then
			sn = 1
			oldstr = "CADNES,NETCNV"
		Else
			sn = 0
			oldstr = Work
		End If

		sw = New System.IO.StreamWriter(Outnm)
		
		sw.WriteLine(oldstr)
		
		ernm = PUT_DIR & "E_ERROR.ER"
		Dim fSize As Integer = 0
		fSize = FileUtility.GetFileSize(ernm, -1)
		esw = New System.IO.StreamWriter(ernm)
		
		oldstr = ""
		Ecnt = 0
		' Jumps into the loop body so the first line, already in Work, is converted before the
		' next record is read.
		If sn <> 0 Then GoTo _LOOP_NX
		
		Do While True
			Work = GetRecode(N)
			If N <> 0 Then Exit Do
			Work = Trim(Work)
			If Work = "" Then GoTo _CONTINUE_NX
_LOOP_NX:
			b = InStr(Work, " ")
			If b < 1 Then
				sw.Close()
				sw.Dispose()
				esw.Close()
				esw.Dispose()
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				MsgBox(ResourcesGetString(4236), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
				Exit Sub

			End If
			oldstr2 = VB.Left(Work, b - 1)
			Work = VB.Right(Work, Len(Work) - b)
			Work = Trim(Work)

			' Consecutive lines with the same name reuse the previous result in Work2, so a name
			' is looked up and logged once per run. With the pair "A1 X1", the lines "X1 p3" and
			' "X1 p4" become "A1 p3" and "A1 p4".
			If oldstr2 = oldstr Then
				oldstr2 = Work2
			Else
				oldstr = oldstr2
				For ct = 0 To Scnt - 1
					If oldstr2 = Trim(snm(ct).newsig) Then
						oldstr2 = Trim(snm(ct).OldSig)
						Work2 = oldstr2
						GoTo _SRCHNDX_NX
					End If
				Next ct 

				' No pair matched, so the name is logged and written out unchanged; for example,
				' "Z9 p1" stays "Z9 p1".
				Ecnt = Ecnt + 1
				esw.WriteLine(oldstr2)
				Work2 = oldstr2
			End If
_SRCHNDX_NX:
			sw.WriteLine(oldstr2 & " " & Work)
_CONTINUE_NX:
		Loop 
		
		sw.Close()
		sw.Dispose()
		esw.Close()
		esw.Dispose()
		
		' A nonzero Short counts as True here.
		If Ecnt Then
			Cmd1(0).Enabled = True
		Else
			Cmd1(0).Enabled = False
			L4.Visible = True
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
LOADERR: 
		' On error 53 (file not found) execution continues at the next statement; any other
		' error ends the load.
		If Err.Number = 53 Then
			Resume Next
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(3145))
		If Not sw Is Nothing Then
			sw.Close()
			sw.Dispose()
		End If
		If Not esw Is Nothing Then
			esw.Close()
			esw.Dispose()
		End If
		Exit Sub

	End Sub
	
	Private Sub Signal_InitString()
		Me.Text = ResourcesGetString(3139) ' "信号名復旧"
		Cmd1(0).Text = ResourcesGetString(5115) ' "無変換デ－タ表示・印刷"
		Cmd1(1).Text = ResourcesGetString(5480) '"終 了"
		L4.Text = ResourcesGetString(3271)
	End Sub
	
	'-- [無変換デ－タ表示・印刷] --
	Private Sub _Cmd1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_0.Click
		
		On Error GoTo CMD1DRAG
		
		Dim a As Short
		Dim rcd As String
		Dim opened As Byte
		Dim sw As System.IO.StreamWriter
		Dim Work As String
		Dim CMDNM As String
		
		' Nothing is shown when the load logged no names, or the log file is missing or empty.
		Work = PUT_DIR & "E_ERROR.ER"
		If FileUtility.GetFileSize(Work, -1) < 1 Then
			MsgBox(ResourcesGetString(4310), MsgBoxStyle.OkOnly, ResourcesGetString(5970))
			Exit Sub
		End If

		
		InputType = 0 'Network File
		OpenInput(Work)
		
		rcd = Trim(PUT_DIR & "Netlist.txt")
		CMDNM = """" & rcd & """"
		FileUtility.FileDelete(CMDNM)

		sw = New System.IO.StreamWriter(rcd)
		' Tells the error handler whether sw is open and must be closed.
		opened = 1

		' The report starts with a caption and the current date from NetDef.SetDate, followed by
		' the logged names with blank lines dropped.
		sw.WriteLine(ResourcesGetString(1168) & NetDef.SetDate())

		a = 0
		Do While True
			Work = GetRecode(a)
			If a Then Exit Do
			If Trim(Work) = "" Then GoTo _CONTINUE_
			sw.WriteLine(Work)
_CONTINUE_:
		Loop 
		
		sw.Close()
		sw.Dispose()
		
		opened = 0
		Call MenuUnlock()
		' The quoted path lets REPORT.exe receive a path containing spaces. Shell returns zero
		' when no process was started.
		If Shell(EXE_DIR & "REPORT.exe " & CMDNM, 1) = 0 Then
			MsgBox(ResourcesGetString(2827) & CMDNM & ResourcesGetString(411), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
		End If

		Exit Sub
CMD1DRAG: 
		If Err.Number = 53 Then
			Resume Next
		End If
		If opened <> 0 Then
			sw.Close()
			sw.Dispose()
		End If
		MsgBox("Cmd1 : " & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
		MenuUnlock()

	End Sub

	''' <summary>
	''' Closes the form and then releases the menu lock.
	''' </summary>
	Private Sub _Cmd1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_1.Click
		Me.Close()
		MenuUnlock()
	End Sub
End Class
