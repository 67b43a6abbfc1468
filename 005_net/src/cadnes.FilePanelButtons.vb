' Backs the OK and Cancel buttons of the form's file panels (F3D4, F3D5, F3D6 and F3D9 to F3D12).
' Each OK handler picks a file by option button or dialog, reads it and shows the next step.
' Reading goes through shared routines: InputType is set first, OpenInput opens the file, and
' GetRecode returns one record at a time with a status in its argument that the code treats as
' failure or end when nonzero. Results pass between handlers through form-level fields such as
' Fnm, Outnm, OUTFNAME and LISTNAME, so _Cmd3_0 sets LISTNAME before _Cmd12_0 or _Cmd12_2 uses it.
' Cancel buttons call MenuUnlock and hide their panel.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Imports System.IO
Imports Common
Imports Common.DialogUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility

Partial Friend Class cadnes
	Inherits System.Windows.Forms.Form
	'-----------------------------------------------------------------------
	' NAME       FORM1.FRM (for Form/VB3)
	' FUNCTION   A FORM module contains a form form which described
	'            itself to the user of your program.
	' DESC.      An application which has more than one form will have
	'            a separate FORM module for each form. A form module
	'            contains an interface to a user, in this case a form's
	'            buttons, entryfields etc.
	'-----------------------------------------------------------------------
	
    Dim i As Short
    Dim h As Short

    ''' <summary>
    ''' Takes the circuit file either from Cnv (Opt3(0)) or from an open dialog. It accepts the file
    ''' only when its first record reads without error and starts with "CADNES", then stores it in
    ''' OUTFNAME and moves on to panel F3D2 with Opt4(1) selected.
    ''' </summary>
    Private Sub _Cmd14_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd14_0.Click
        On Error GoTo ErrHand1
        Dim s As String
        Dim rc As Short
        Dim Dirnm As String

        If Opt3(0).Checked Then
            s = Trim(Cnv)
        Else
            Dim ofd As New OpenFileDialogEX
            ofd.Filter = ResourcesGetFilter(4238)

            Dirnm = Trim(CSYS.path)
            ' Drops the first two characters of the configured path, so "C:\WORK" becomes "\WORK"
            ' as the dialog's starting folder.
            Dirnm = VB.Right(Dirnm, Len(Dirnm) - 2)
            ofd.InitialDirectory = Dirnm
            ofd.CheckFileExists = True
            ofd.ShowReadOnly = False

            ofd.ShowDialog()

            ' An empty file name means the dialog was closed without a choice; the handler returns
            ' with the panel still shown.
            If ofd.FileName = "" Then Exit Sub

            s = ofd.FileName

        End If

        s = Trim(s)

        ' InputType must be set before OpenInput, which reads the file in that mode.
        InputType = INPUT_CIRCIT
        OpenInput(s)

        Dirnm = ""
        rc = 0
        Dirnm = GetRecode(rc)

        ' Rejects a file whose first record fails or does not begin with CADNES, so "CADNES NET"
        ' passes but "NET LIST" does not.
        If rc <> 0 Or VB.Left(Dirnm, 6) <> "CADNES" Then
            MsgBox(ResourcesGetString(4725), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
            Exit Sub
        End If

        F3D4.Visible = False
        OUTFNAME = s
        Opt4(1).Checked = True
        Lbl1.Text = ResourcesGetString(3244) + OUTFNAME
        F3D2.Left = 96
        F3D2.Top = 72
        F3D2.Visible = True

        Exit Sub

ErrHand1:
        ' Error 32755 leaves quietly, and 53, Visual Basic's file-not-found error, gets its own
        ' message; other errors show their text, and only that last path reaches MenuUnlock.
        If Err.Number = 32755 Then
            Exit Sub
        ElseIf Err.Number = 53 Then
            MsgBox(ResourcesGetString(4723), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
            Exit Sub
        Else
            MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
        End If

        MenuUnlock()

    End Sub
	''' <summary>
	''' Cancel of panel F3D4 releases the menu lock and hides the panel without reading anything.
	''' </summary>
	Private Sub _Cmd14_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd14_1.Click
		
		MenuUnlock()
		F3D4.Visible = False
		
	End Sub
	
	''' <summary>
	''' Decides the file that the later sort or conversion works on and stores it in Fnm. With opt66
	''' the current net table is first written to WORK.DAT. Opt7, Opt5 or Opt6 then pick a dialog
	''' file, Tmp or Cnv, and if none of these is set Fnm keeps the WORK.DAT name.
	''' </summary>
	Private Sub _Cmd7_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_0.Click
		
        On Error GoTo ErrorLine2
        Dim n As Integer
        Dim wdr As StreamWriter
		Dim s As String

        F3D5.Visible = False
		
        If opt66.Checked Then
            Fnm = TEMP_DIR + "WORK.DAT"
            ' After a "CADNES" header, one line is written per entry ONet(1) to ONet(Dcnt), with
            ' fields trimmed and joined by single spaces: Sig "A1 ", Ref "U3" and Tan "7" give "A1
            ' U3 7". With Dcnt zero only the header is written.
            wdr = New StreamWriter(Fnm)
            wdr.WriteLine("CADNES")

            For n = 1 To Dcnt
                s = Trim(ONet(n).Sig) + " " + _
                    Trim(ONet(n).Ref) + " " + _
                    Trim(ONet(n).Tan)
                wdr.WriteLine(s)

            Next n

            wdr.Close()
            wdr.Dispose()
        End If

        If Opt7.Checked Then

            With New OpenFileDialogEX
                .Filter = ResourcesGetFilter(4240)
                s = Trim(CSYS.path)
                .InitialDirectory = s
                .CheckFileExists = True
                .ShowReadOnly = False

                .ShowDialog()


                ' An empty name jumps to ErrorLine1, which resets the cursor and unlocks the menu.
                If .FileName = "" Then GoTo ErrorLine1

                Fnm = .FileName
            End With

        ElseIf Opt5.Checked Then

            Fnm = Tmp

        ElseIf Opt6.Checked Then

            Fnm = Cnv

        End If

        ' With Sortlp 1 the user confirms, and a Yes runs Srt before falling through to
        ' ErrorLine1. Otherwise tyucnv is set to 1 and panel F3D1 is shown at (53, 0) without
        ' calling MenuUnlock.
        If Sortlp = 1 Then
            Select Case MsgBox(Fnm + vbCr + ResourcesGetString(2853) + vbCr + ResourcesGetString(4367), MsgBoxStyle.YesNo, ResourcesGetString(5359))
                Case MsgBoxResult.No
                Case Else
                    Srt()
            End Select
        Else
            tyucnv = 1
            F3D1.Top = 0
            F3D1.Left = 53
            F3D1.Visible = True

            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

ErrorLine1:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        MenuUnlock()

        Exit Sub

ErrorLine2:
        If Err.Number = 32755 Then
            ' Error 32755 resumes at ErrorLine1, so the cursor and menu lock are still reset.
            Resume ErrorLine1
        Else
            MenuUnlock()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(ResourcesGetString(878), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            ' Any open work file is released and the procedure ends here.
            CloseWriter(wdr)
            Exit Sub
        End If

    End Sub
	Private Sub _Cmd7_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_1.Click
		
		MenuUnlock()
		F3D5.Visible = False
		
	End Sub
	
	''' <summary>
	''' Copies the file named in Label1(0) to the one in Label1(1) line by line, dropping blank
	''' lines and control characters other than tab. With UniAlg set, a line holding none of "(",
	''' ")" or "-" has each space turned into "_". rc records that at least one line changed, so the
	''' closing message can say so.
	''' </summary>
	Private Sub _d_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _d_0.Click
		
		On Error GoTo ErrorLine
		Dim j As Short
		Dim rc As Byte
		Dim Fnminp As String
        Dim InFnm, FnmOut As String
		Dim s1 As String
        Dim lwc, lwq1, lwq2 As Short
        Dim ifp As StreamWriter
		
        InFnm = Label1(0).Text
		FnmOut = Label1(1).Text
		
        If GetFileSize(InFnm, -1) < 1 Then
            MsgBox(InFnm + ResourcesGetString(6686), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
        Else

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            InputType = INPUT_CADNES
            OpenInput(InFnm)
            ifp = New StreamWriter(FnmOut)

            rc = 0
            j = 0

            ' The outer loop builds one line per pass from the records GetRecode returns. The
            ' inner loop stops at CR or LF, so a CRLF pair yields an empty line that is skipped
            ' through EndDo1.
            Do Until GetIndex() > GetLength
                Fnminp = ""

                ' Both loops end on GetIndex passing GetLength, not on the status placed in j.
                Do Until GetIndex() > GetLength
                    s1 = GetRecode(j)

                    If s1 = vbCr Or s1 = vbLf Then Exit Do
                    If s1 = vbTab Or s1 >= " " Then Fnminp = Fnminp & s1
                Loop
                If Fnminp = "" Then GoTo EndDo1
                If UniAlg Then
                    lwq1 = InStr(Fnminp, "(")
                    lwq2 = InStr(Fnminp, ")")
                    lwc = InStr(Fnminp, "-")
                    ' InStr returns 0 when a character is absent, so the sum is 0 only if none of
                    ' the three occurs. "NET A B" becomes "NET_A_B", while "GND (1)" stays as it
                    ' is.
                    If (lwq1 + lwq2 + lwc) = 0 Then
                        s1 = Fnminp
                        Fnminp = ""
                        ' lwq1 is reused as the character index once the bracket test is done.
                        For lwq1 = 1 To Len(s1)
                            If Mid(s1, lwq1, 1) = " " Then
                                Fnminp = Fnminp & "_"
                                rc = 1
                            Else
                                Fnminp = Fnminp & Mid(s1, lwq1, 1)
                            End If
                        Next lwq1
                    End If
                End If

                ifp.WriteLine(Fnminp)
EndDo1:
            Loop

            ifp.Close()
            ifp.Dispose()

            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' With UniAlg the message depends only on whether any space was replaced; without it
            ' the output name is reported.
            If UniAlg Then
                If rc Then
                    MsgBox(ResourcesGetString(3129), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
                Else
                    MsgBox(ResourcesGetString(3128), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
                End If

            Else
                MsgBox(FnmOut + ResourcesGetString(1452), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

        MenuUnlock()

        F3D12.Visible = False


        Exit Sub

ErrorLine:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        MsgBox(ResourcesGetString(2576) & CStr(Err.Number) & " " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        ' ifp is still Nothing if the error came before the writer was created, which CloseWriter
        ' allows.
        CloseWriter(ifp)

        MenuUnlock()

        F3D12.Visible = False

    End Sub
    ''' <summary>
    ''' Closes a writer left open by an error path. Nothing is ignored, and an IOException from
    ''' Close is swallowed so the caller's own cleanup can continue.
    ''' </summary>
    Private Sub CloseWriter(ByVal w As StreamWriter)
        If w Is Nothing Then Exit Sub
        Try
            w.Close()
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' Cancel of panel F3D12 only unlocks the menu and hides the panel; nothing is written.
    ''' </summary>
    Private Sub _d_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _d_1.Click
		
		MenuUnlock()
		
		F3D12.Visible = False
	End Sub
	
	''' <summary>
	''' Writes a numbered listing of a chosen file to Netlist.txt in PUT_DIR and passes it to Wpad.
	''' Opt12(0) to Opt12(2) pick Tmp, Cnv or PUT_DIR's E_ERROR.ER as the source. Opt12(3) opens a
	''' dialog filtered by CSYS.Ext and replaces that choice.
	''' </summary>
	Private Sub _Cmd19_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd19_0.Click
		
		Dim sFnm As String = ""
		On Error GoTo ErrLine1
		h = 0
		
		F3D11.Visible = False
		
		If Opt12(0).Checked = True Then
			sFnm = Tmp
			
		ElseIf Opt12(1).Checked = True Then 
			sFnm = Cnv
			
		ElseIf Opt12(2).Checked = True Then 
			sFnm = PUT_DIR & "E_ERROR.ER"
			
		End If

		If Opt12(3).Checked = True Then
			
            Dim sFilterExt As String = "*." & Trim(CSYS.Ext) & ResourcesGetFilter(770)
            Dim Ofd As New OpenFileDialogEX
            Ofd.Filter = ResourcesGetString(2182) + sFilterExt

            Dim Dirnm As String
            Dirnm = Trim(CSYS.path)
            Dirnm = VB.Right(Dirnm, Len(Dirnm) - 2)
            Ofd.InitialDirectory = Dirnm
            Ofd.CheckFileExists = True
            Ofd.ShowReadOnly = False

            Ofd.ShowDialog()


            If Ofd.FileName = "" Then
                MenuUnlock()
                Exit Sub
            Else
                sFnm = Ofd.FileName
            End If

		End If
		
		
		If GetFileSize(sFnm, -1) < 1 Then
			MsgBox(ResourcesGetString(2344), MsgBoxStyle.OkOnly, ResourcesGetString(5970))
			MenuUnlock()
			Exit Sub
		End If
		
        Dim rc As Byte
        rc = 1
		
		InputType = INPUT_CIRCIT
		OpenInput(sFnm)
		
        Dim sTemp As String
        Dim lp1ns As Short = 1
        ' The file is first read as a circuit. If its first record has the full input length, the
        ' file is opened again as a netlist; otherwise it is opened again as a circuit.
        sTemp = GetRecode(lp1ns)
		
        Dim k As Integer
        k = Len(sTemp)
        If k = GetLength Then
            InputType = INPUT_NETLIST
        Else
            InputType = INPUT_CIRCIT
        End If

        OpenInput(sFnm)

        Dim InFnm As String
        InFnm = Trim(PUT_DIR & "Netlist.txt")
        Dim oRptFile As ReportOut = New ReportOut(InFnm, False)

        Dim s As String
        s = sFnm & ResourcesGetString(455) & SetDate()

        ' The report's first line is the source name, a resource string and SetDate's text.
        oRptFile.WriteLine(s)

        Dim l As Integer
        l = 0

        Do
            ' The status goes into the form field i. A nonzero status ends the loop after writing
            ' that final record, if it is not empty. Numbering starts at 00001, so "A", "B" and a
            ' closing "C" come out as "00001 A", "00002 B" and "00003 C".
            sTemp = GetRecode(i)

            If i Then
                If sTemp <> "" Then oRptFile.WriteLine(VB6.Format(l + 1, "00000") & " " & sTemp)
                Exit Do
            End If
            l = l + 1
            s = VB6.Format(l, "00000") & " " & sTemp
            oRptFile.WriteLine(s)
        Loop
		
		System.Windows.Forms.Cursor.Current = Cursors.Default
		oRptFile.Close()

        Wpad(InFnm)

        MenuUnlock()

		Exit Sub
		
ErrLine1: 
        ' Error 53, and any error other than 32755 after its number and text are shown, resume at
        ' the next statement; 32755 unlocks the menu and leaves.
        If Err.Number = 53 Then Resume Next
        If Err.Number = 32755 Then
            MenuUnlock()
            Exit Sub
        Else
            MsgBox(ResourcesGetString(897) & CStr(Err.Number) & "  " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Resume Next
        End If
		
    End Sub
	Private Sub _Cmd19_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd19_1.Click
		
		MenuUnlock()
		F3D11.Visible = False
	End Sub
	
    ''' <summary>
    ''' Yes saves the CSYS settings as record 1 of PUT_DIR's SYSADM file through FileAccessor, and
    ''' No closes without saving. Cancel returns with panel F3D6 still shown.
    ''' </summary>
    Private Sub _Cmd9_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd9_0.Click
        Dim l As Short

        l = MsgBox(ResourcesGetString(5224), MsgBoxStyle.YesNoCancel, ResourcesGetString(1588))
        If l = MsgBoxResult.Cancel Then
            Exit Sub
        ElseIf l = MsgBoxResult.Yes Then

            Dim CSYSFILE As String = PUT_DIR & "SYSADM"
            Dim oFile As New FileAccessor
            oFile.Open(CSYSFILE)
            oFile.PutData(CSYS, 1)
            oFile.Close()


        End If

		
		MenuUnlock()
		
		F3D6.Visible = False

    End Sub
	Private Sub _Cmd9_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd9_1.Click
		MenuUnlock()
		F3D6.Visible = False
		
	End Sub
	
	''' <summary>
	''' Fixes the output name Outnm, either the current one after an overwrite check (Opt11(0)) or
	''' one from a save dialog. It refuses the name when it equals the input Fnm, then derives
	''' LISTNAME from Fnm before showing panel F3D10.
	''' </summary>
	Private Sub _Cmd3_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd3_0.Click
		
        On Error GoTo ErrLine1
        Dim lwc As Integer
		Dim s As String
        Dim ii As Short
        Dim Dirnm, s1, s2 As String

        If Opt11(0).Checked = True Then
            lwc = GetFileSize(Outnm, -1)
            ' Only an existing file of at least one byte triggers the overwrite question; No keeps
            ' the panel open.
            If lwc > 0 Then
                If MsgBox(Outnm + ResourcesGetString(1473) + vbCr + ResourcesGetString(2861), MsgBoxStyle.YesNo, ResourcesGetString(5361)) = MsgBoxResult.No Then Exit Sub
            End If
        Else
            ' Dirnm first carries the filter text and is then reused for the starting folder.
            Dirnm = "*." & Trim(CSYS.Ext) & ResourcesGetFilter(770)

            With New SaveFileDialogEX
                .Filter = ResourcesGetString(2182) + Dirnm

                Dirnm = Trim(CSYS.path)
                Dirnm = VB.Right(Dirnm, Len(Dirnm) - 2)
                .InitialDirectory = Dirnm
                .CheckPathExists = True
                .OverwritePrompt = True
                .Title = ResourcesGetString(3142)
                .ShowDialog()

                If .FileName = "" Then Exit Sub

                Outnm = .FileName

            End With

        End If

        ' The comparison ignores case; the output may not be the input file itself.
        If UCase(Fnm) = UCase(Outnm) Then
            MsgBox(ResourcesGetString(3895), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
            Exit Sub
        End If

        F3D9.Visible = False

        Label14.Text = Fnm
        Label15.Text = Outnm

        s = Fnm

        ' Scans back to the last \ or /; s1 keeps the folder with its trailing separator and s2
        ' the bare file name.
        ii = Len(s)
        Do Until ii < 1
            If Mid(s, ii, 1) = "\" Or Mid(s, ii, 1) = "/" Then Exit Do
            ii = ii - 1
        Loop

        s1 = VB.Left(s, ii)
        s2 = VB.Right(s, Len(s) - ii)

        ' Replaces the extension after the last dot with .LST, or appends it when there is none:
        ' "C:\W\NET.CIR" gives "C:\W\NET.LST" and "NET" gives "NET.LST". A dot in the folder is
        ' not seen, because s2 holds just the file name.
        ii = Len(s2)

        Do Until ii < 1
            If Mid(s2, ii, 1) = "." Then Exit Do
            ii = ii - 1
        Loop

        If ii Then
            s2 = VB.Left(s2, ii - 1) & ".LST"
        Else
            s2 = s2 & ".LST"
        End If

        LISTNAME = s1 & s2
        Label16.Text = ResourcesGetString(4306) + LISTNAME

        F3D10.Left = 96
        F3D10.Top = 72
        F3D10.Visible = True

        Exit Sub
ErrLine1:
        If Err.Number = 53 Then Resume Next
        If Err.Number = 32755 Then Exit Sub
        MsgBox(ResourcesGetString(3143) + ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))

    End Sub
	Private Sub _Cmd3_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd3_1.Click
		MenuUnlock()
		F3D9.Visible = False
	End Sub
	
	''' <summary>
	''' Checks both files before opening the Signal dialog. Fnm's first record must start with
	''' "CADNES", and LISTNAME's must be exactly "CADNES CHECK LIST" after trimming.
	''' </summary>
	Private Sub _Cmd12_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd12_0.Click
		
		Dim rc As Short
        On Error GoTo ErrLine1
		Dim s As String
		
		s = Trim(Fnm)
		If GetFileSize(s, -1) < 1 Then
			MsgBox(ResourcesGetString(3237), MsgBoxStyle.OkOnly, ResourcesGetString(2372))
			Exit Sub
		Else
			InputType = INPUT_NETLIST
			OpenInput(s)
			s = GetRecode(rc)
			s = Trim(s)
            If rc <> 0 Or VB.Left(s, 6) <> "CADNES" Then
                MsgBox(ResourcesGetString(3241), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
                Exit Sub
            End If
		End If
		
        s = Trim(LISTNAME)

        If GetFileSize(s, -1) < 1 Then
            MsgBox(ResourcesGetString(4309), MsgBoxStyle.OkOnly, ResourcesGetString(2372))
            Exit Sub
        Else
            InputType = INPUT_NETLIST
            OpenInput(s)
            s = GetRecode(rc)
            s = Trim(s)
            If rc <> 0 Or s <> "CADNES CHECK LIST" Then
                MsgBox(ResourcesGetString(4308), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
                Exit Sub
            End If
        End If
		
		
		Dim lp1ns As Short
		' Every later nonblank record must hold exactly two fields split by spaces, so "A1  SIG"
		' passes while "A1" and "A1 SIG X" fail. The record returned with a nonzero status ends
		' the loop unchecked.
		Do 
			s = GetRecode(rc)
			If rc Then Exit Do
			s = Trim(s)
			If s <> "" Then
				lp1ns = InStr(s, " ")
				If lp1ns < 1 Then
					System.Windows.Forms.Cursor.Current = Cursors.Default
					MsgBox(ResourcesGetString(4307), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
					Exit Sub
				End If
				s = VB.Right(s, Len(s) - lp1ns)
				s = Trim(s)
				If InStr(s, " ") Then 'The Trimメソッドは、文字列の先行および後続の空白を除去します。空白はすべて削除されます。
					System.Windows.Forms.Cursor.Current = Cursors.Default
					MsgBox(ResourcesGetString(4307), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
					Exit Sub
				End If
			End If
		Loop 
		
		F3D10.Visible = False
        ' A failing record exits before this point, so Signal opens only after the whole list has
        ' passed.
        Signal.ShowDialog()
        Exit Sub
		
ErrLine1: 
        If Err.Number = 53 Then Resume Next
        MsgBox(ResourcesGetString(896) + CStr(Err.Number) & "  " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		
    End Sub
	Private Sub _Cmd12_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd12_1.Click
		MenuUnlock()
		F3D10.Visible = False

    End Sub

    ''' <summary>
    ''' Lets the user replace LISTNAME with another list file, starting in the current list's
    ''' folder; cancelling or an empty name keeps the old one.
    ''' </summary>
    Private Sub _Cmd12_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd12_2.Click
        Dim lp1ns As Short

        Dim ifd As New OpenFileDialogEX
        ifd.Filter = ResourcesGetFilter(4251)

        Dim InFnmPath As String = Trim(LISTNAME)
        lp1ns = Len(InFnmPath)

        ' Keeps the folder of LISTNAME including its \ or /; with no separator the initial
        ' folder is empty.
        Do Until lp1ns < 1
            If Mid(InFnmPath, lp1ns, 1) = "\" Or Mid(InFnmPath, lp1ns, 1) = "/" Then Exit Do
            lp1ns = lp1ns - 1
        Loop

        InFnmPath = VB.Left(InFnmPath, lp1ns)
        ifd.InitialDirectory = InFnmPath

        ifd.FileName = ""
        ifd.ShowReadOnly = False
        ifd.CheckFileExists = True

        Dim res As System.Windows.Forms.DialogResult = ifd.ShowDialog()

        If res = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        If ifd.FileName = "" Then
            Exit Sub
        End If

        ' The new name is shown on Label16 with the same prefix that _Cmd3_0 uses.
        LISTNAME = ifd.FileName
        Label16.Text = ResourcesGetString(4306) + LISTNAME

    End Sub

End Class
