' Reads a check list of signal renames and writes it out as a grouped report. _Cmd1_0_Click checks
' the file header and splits each later line into an old and a new signal name. It puts each pair
' in V when the old name starts with a CSYS.Vcc prefix, in G when it starts with a CSYS.Gnd
' prefix, and in s otherwise. It then calls ListOut, which writes the groups picked by the option
' buttons to Netlist.txt under PUT_DIR and opens that file with Wpad. The list path is held in the
' shared LISTNAME, which Cmd2_Click can change.
Option Strict Off
Option Explicit On
Imports Common.UpgradeUtility
Imports Common.PathUtility
Friend Class Cnvlst
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Vcnt, Gcnt and Scnt hold the number of pairs read into each group; ListOut turns them into
	''' the last index to print, and each new read resets them to zero.
	''' </summary>
	Private Vcnt As Short
	Private Gcnt As Short
	Private Scnt As Short
	''' <summary>
	''' V and G have fixed slots 0 to 200, so each holds up to 201 pairs.
	''' </summary>
	Private V(200) As Common.CNVLIST
	Private G(200) As Common.CNVLIST
	''' <summary>
	''' s is sized when a read starts, grows while reading, and is cut back to one slot after the
	''' report is written.
	''' </summary>
	Private s() As Common.CNVLIST
	Private Cmd1(1) As System.Windows.Forms.Button
	
	Private Sub Cnvlst_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim temp As String

        '[ｺﾝﾄﾛｰﾙ配列(Cmd1)]
        Cmd1(0) = Me._Cmd1_0
        ' Cmd1 must be filled before Cnvlst_InitString runs, because that routine sets the
        ' captions of both elements.
        Cmd1(1) = Me._Cmd1_1

        '文字列設定
        Call Cnvlst_InitString()

        'フォントの設定
        Call SetCharset(Me)

        'ラベル等の設定
        temp = Trim(LISTNAME)
        Lb1.Text = UCase(temp)

        ' Opt5 is the default choice and includes every group in the report.
        Opt5.Checked = True

        Me.Top = 0
        Me.Left = 0
        Me.Width = 649
        Me.Height = 262

    End Sub
    Private Sub ListOut()

        Dim i, cnt As Short
        Dim oflg As Byte
        Dim lfname, buf As String
        Dim reportplot As Common.FileUtility.ReportOut
        Dim w2 As String

        On Error GoTo ListOutERR

        w2 = Trim(LISTNAME)

        lfname = Trim(PUT_DIR + "Netlist.txt")
        reportplot = New Common.FileUtility.ReportOut(lfname, False)
        ' oflg is set only once the report is open, so the error handler closes the report only
        ' when it really exists.
        oflg = 1
        reportplot.WriteLine(ResourcesGetString(1167) & w2 & Space(5) & SetDate())

        ' Opt3 or Opt5 selects the V and G sections, and Opt4 or Opt5 selects the s section.
        If Vcnt > 0 And (Opt3.Checked Or Opt5.Checked) Then
            ' When SCheck1 is checked, pairs whose old and new names are the same are dropped by
            ' shifting the kept pairs down in place. For example, with (VCC1,VCC1), (VCC2,P5V) and
            ' (VCC3,VCC3), only V(0)=(VCC2,P5V) is kept, Vcnt becomes 0, and one line is printed.
            ' If no pair is kept, the whole section is skipped.
            If SCheck1.Checked Then
                cnt = 0
                For i = 0 To Vcnt - 1
                    If Trim(V(i).OldSig) = Trim(V(i).newsig) Then
                    Else
                        V(cnt).OldSig = V(i).OldSig
                        V(cnt).newsig = V(i).newsig
                        cnt = cnt + 1
                    End If
                Next
                If cnt = 0 Then
                    GoTo ListOut2ok
                End If
                Vcnt = cnt - 1
            Else
                ' Without the filter, the count becomes the last index, so all Vcnt entries are
                ' printed.
                Vcnt = Vcnt - 1
            End If

            reportplot.WriteLine(" ")
            reportplot.WriteLine(Space(18) & ResourcesGetString(6622))

            cnt = Vcnt
            For i = 0 To cnt
                buf = "        " & Trim(V(i).OldSig) & " ---> " & Trim(V(i).newsig)
                reportplot.WriteLine(buf)
            Next
        End If

ListOut2ok:
        If Gcnt > 0 And (Opt3.Checked Or Opt5.Checked) Then
            If SCheck1.Checked Then
                cnt = 0
                For i = 0 To Gcnt - 1
                    If Trim(G(i).OldSig) = Trim(G(i).newsig) Then
                    Else
                        G(cnt).OldSig = G(i).OldSig
                        G(cnt).newsig = G(i).newsig
                        cnt = cnt + 1
                    End If
                Next
                If cnt = 0 Then
                    GoTo ListOut3ok
                End If
                Gcnt = cnt - 1
            Else
                Gcnt = Gcnt - 1
            End If

            reportplot.WriteLine(" ")
            reportplot.WriteLine(Space(18) & ResourcesGetString(6620))

            cnt = Gcnt
            For i = 0 To cnt
                buf = "        " & Trim(G(i).OldSig) & " ---> " & Trim(G(i).newsig)
                reportplot.WriteLine(buf)
            Next
        End If

ListOut3ok:
        If Scnt > 0 And (Opt4.Checked Or Opt5.Checked) Then
            If SCheck1.Checked Then
                cnt = 0
                For i = 0 To Scnt - 1
                    If Trim(s(i).OldSig) = Trim(s(i).newsig) Then
                    Else
                        s(cnt).OldSig = s(i).OldSig
                        s(cnt).newsig = s(i).newsig
                        cnt = cnt + 1
                    End If
                Next
                If cnt = 0 Then
                    GoTo ListOut4ok
                End If
                Scnt = cnt - 1
            Else
                Scnt = Scnt - 1
            End If

            reportplot.WriteLine(" ")
            reportplot.WriteLine(Space(18) & ResourcesGetString(6621))

            cnt = Scnt
            For i = 0 To cnt
                buf = "        " & Trim(s(i).OldSig) & " ---> " & Trim(s(i).newsig)
                reportplot.WriteLine(buf)
            Next
        End If

ListOut4ok:

        reportplot.Dispose()

        ' oflg is cleared first, so an error in MenuUnlock or Wpad does not close the report a
        ' second time.
        oflg = 0
        MenuUnlock()
        Wpad(lfname)
        Exit Sub

ListOutERR:
        ' Error 53 resumes at the next statement, so the report carries on.
        If Err.Number = 53 Then
            Resume Next
        End If
        If oflg Then
            reportplot.Close()
            reportplot.Dispose()
        End If
        MsgBox("ListOut : " & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))


    End Sub

    '文字列設定
    Private Sub Cnvlst_InitString()
        ' A failing resource lookup skips only that one caption.
        On Error Resume Next
        Me.Text = ResourcesGetString(3132)
        F3D2.Text = ResourcesGetString(3657)
        Cmd1(0).Text = ResourcesGetString(4360)
        Opt5.Text = ResourcesGetString(3333)
        Opt4.Text = ResourcesGetString(2854)
        Opt3.Text = ResourcesGetString(6545)
        Cmd1(1).Text = ResourcesGetString(6876)
        F3D4.Text = ResourcesGetString(3135)
        Cmd2.Text = ResourcesGetString(2927)
        SCheck1.Text = ResourcesGetString(7879)
    End Sub

    Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd2.Click
        Dim dlg As Common.DialogUtility.OpenFileDialogEX
        Dim fname As String

        On Error GoTo Cmd2ERR

        dlg = New Common.DialogUtility.OpenFileDialogEX
        dlg.InitialDirectory = Trim(CSYS.path)
        dlg.Filter = ResourcesGetFilter(3134)
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.ReadOnlyChecked = True
        dlg.FileName = ""
        dlg.Title = ResourcesGetString(3136)
        dlg.ShowDialog()
        fname = Trim(dlg.FileName)
        ' An empty name means no file was chosen, so LISTNAME keeps its old value.
        If fname = "" Then
            Exit Sub
        End If
        LISTNAME = fname
        Lb1.Text = UCase(fname)
        Exit Sub

Cmd2ERR:
        ' Error 32755 blanks the file name and resumes, so fname is read as empty and the sub
        ' exits.
        If Err.Number = 32755 Then
            dlg.FileName = ""
            Resume Next
        End If
        MsgBox(ResourcesGetString(3137) & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(2891))
        fname = ""
    End Sub

    Private Sub _Cmd1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_0.Click
        Dim sts, i, pos, maxcnt As Short
        Dim newsig, oldsig As String
        Dim buf As String
        Dim wk As String

        On Error GoTo Cmd1ERR

        buf = Trim(LISTNAME)
        ' A size below 1 stops the sub before the file is opened.
        If Common.FileUtility.GetFileSize(buf, -1) < 1 Then
            MsgBox(ResourcesGetString(2344), MsgBoxStyle.OkOnly, ResourcesGetString(5970))
            Exit Sub
        End If

        maxcnt = 3000
        ' ReDim s(3000) gives slots 0 to 3000.
        ReDim s(maxcnt)
        Inputs.InputType = 0
        Inputs.OpenInput(buf)
        sts = 0
        buf = Inputs.GetRecode(sts)
        buf = Trim(buf)
        ' The first record must be exactly CADNES CHECK LIST, and a status of 1 on that first read
        ' is also treated as a format error.
        If sts = 1 Or Not (buf = "CADNES CHECK LIST") Then
        Else
            GoTo ReadStart
        End If

FormatErr:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox(ResourcesGetString(4249), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
        Exit Sub

ReadStart:
        Vcnt = 0
        Gcnt = 0
        Scnt = 0

ReadNext:
        buf = Inputs.GetRecode(sts)
        If sts <> 0 Then
            GoTo ReadEnd
        End If
        buf = Trim(buf)
        If buf = "" Then
            GoTo ReadNext
        End If
        ' A line splits at its first space. For example, "VCC1 P5V" gives pos 5, oldsig "VCC1" and
        ' newsig "P5V". A line with no space, or with a second word after the new name, is a
        ' format error and nothing is listed.
        pos = InStr(buf, " ")
        If pos = 0 Then
            GoTo FormatErr
        End If
        oldsig = Microsoft.VisualBasic.Left(buf, pos - 1)
        newsig = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
        newsig = Trim(newsig)
        pos = InStr(newsig, " ")
        If pos > 0 Then
            GoTo FormatErr
        End If

        For i = 0 To 9
            wk = Trim(CSYS.Vcc(i))
            If wk = "" Then
            ElseIf InStr(oldsig, wk) = 1 Then
                If Vcnt > 200 Then
                    GoTo GndOver
                End If
                V(Vcnt).OldSig = oldsig
                V(Vcnt).newsig = newsig
                Vcnt = Vcnt + 1
                GoTo ReadNext
            End If
        Next

        For i = 0 To 9
            wk = Trim(CSYS.Gnd(i))
            If wk = "" Then
            ElseIf InStr(oldsig, wk) = 1 Then
                If Gcnt > 200 Then
                    GoTo GndOver
                End If
                G(Gcnt).OldSig = oldsig
                G(Gcnt).newsig = newsig
                Gcnt = Gcnt + 1
                GoTo ReadNext
            End If
        Next

        ' s grows by 1000 slots once Scnt passes maxcnt. For example, at Scnt 3001 it is resized
        ' to 0 through 4000, and the existing pairs are kept.
        If Scnt > maxcnt Then
            maxcnt = maxcnt + 1000
            ReDim Preserve s(maxcnt)
        End If
        s(Scnt).OldSig = oldsig
        s(Scnt).newsig = newsig
        Scnt = Scnt + 1
        GoTo ReadNext

GndOver:
        ' After the overflow message, control falls through to ReadEnd, so the pairs read so far
        ' are still listed.
        MsgBox(ResourcesGetString(4304), MsgBoxStyle.OkOnly, ResourcesGetString(1570))

ReadEnd:
        ListOut()
        ' Only s is shrunk here, because V and G have fixed sizes.
        ReDim s(0)
        Exit Sub

Cmd1ERR:
        If Err.Number = 53 Then
            MsgBox(ResourcesGetString(4702), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub
        End If
        buf = ResourcesGetString(4268) & ErrorToString()
        MsgBox(buf, MsgBoxStyle.OkOnly, ResourcesGetString(1570))
        ' Other errors are shown, and reading then stops.
        Exit Sub
    End Sub

    Private Sub _Cmd1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_1.Click
        Me.Close()
    End Sub

End Class
