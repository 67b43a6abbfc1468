' Wires the designer controls into indexable arrays, restores the last settings when the form
' loads, and handles the buttons that pick, show and check the data file and the labels that
' assign column numbers. Loading tries the MIN parameter file first and falls back to
' Mount_IN.SYS, whose line order matches what Cmd2_Click writes. The check button splits the
' header line into KOSU fields and switches to the column panel. There, clicking a number label
' opens Txt2 over it, and Enter in Txt2 stores the value in Ktbl.
#Region "Dependencies"
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.CollectionUtility
Imports Common.ShellUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
#End Region

Partial Public Class Mount_In

    Dim Opt0(1) As RadioButton
    Dim Opt1(1) As RadioButton
    Dim Opt2(1) As RadioButton
    Dim Opt4(1) As RadioButton
    Dim Opt5(1) As RadioButton
    Dim Lbnum(5) As Label
    Dim Lbname(5) As Label
    Dim Cmd2(1) As Button
    Dim SSCommand1(3) As Button
    ''' <summary>
    ''' Every other handler reaches the controls through these arrays, so this must run before
    ''' anything else in Load.
    ''' </summary>
    Private Sub InitializeArray()
        Opt0(0) = Opt0_0
        Opt0(1) = Opt0_1
        Opt1(0) = _Opt1_0
        Opt1(1) = _Opt1_1
        Opt2(0) = _Opt2_0
        Opt2(1) = _Opt2_1
        Opt4(0) = _Opt4_0
        Opt4(1) = _Opt4_1
        Opt5(0) = _Opt5_0
        Opt5(1) = _Opt5_1

        Lbnum(0) = _Lbnum_0
        Lbnum(1) = _Lbnum_1
        Lbnum(2) = _Lbnum_2
        Lbnum(3) = _Lbnum_3
        Lbnum(4) = _Lbnum_4
        Lbnum(5) = _Lbnum_5
        Lbname(0) = _Lbname_0
        Lbname(1) = _Lbname_1
        Lbname(2) = _Lbname_2
        Lbname(3) = _Lbname_3
        Lbname(4) = _Lbname_4
        Lbname(5) = _Lbname_5

        Cmd2(0) = _Cmd2_0
        Cmd2(1) = _Cmd2_1

        SSCommand1(0) = _SSCommand1_0
        SSCommand1(1) = _SSCommand1_1
        SSCommand1(2) = _SSCommand1_2
        SSCommand1(3) = _SSCommand1_3

    End Sub
    ''' <summary>
    ''' FormClosed cannot cancel the close. Answering Cancel here only skips the save. Saving
    ''' passes Ovf 1, so ParaOut overwrites the MIN file without asking a second
    ''' time.
    ''' </summary>
    Private Sub Mount_In_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim mcon As MsgBoxResult

        If ParaUp > 0 Then
            mcon = MsgBox(Common.UpgradeUtility.ResourcesGetString(4885), MsgBoxStyle.OkCancel, Common.UpgradeUtility.ResourcesGetString(2273))
            If mcon <> MsgBoxResult.Cancel Then ParaOut("", 1)
        End If
        ' The menu code is reset and the display refreshed whether or not the save ran.
        MENU_code = 999

        MSG_DISP(MENU_code)
        MENU_NAME_DISP()

    End Sub

    Private Sub Mount_In_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ERR_STP
        Dim Fp As String
        Dim st As String
        Dim i As Integer


        ' The order matters here: the arrays must exist before Mount_IN_InitString captions them,
        ' and ParaRec needs its arrays allocated before ParaIn and ParaDsp index ITEMNO and Order.
        InitializeArray()
        ParaRec.Initialize()
        Mount_IN_InitString()

        SetCharset(Me)

        fnm = ""
        ' Mount.PRM holds the data file path saved by the last run; without that file, the file
        ' dialog opens at once.
        st = Trim(SYS_DIR & "Mount.PRM")
        If GetFileExists(st) Then
            FileOpen(1, st, OpenMode.Binary, OpenAccess.Read)
            FileGet(1, Mnt)
            FileClose(1)
            fnm = Trim(Mnt.FilePath)
        Else
            Fname_In()
        End If
        st = fnm
        If st = "" Then
            Lb1.Text = Common.UpgradeUtility.ResourcesGetString(4975)
        Else
            Lb1.Text = st
        End If

        Opt1(0).Checked = True
        For i = 0 To 5
            Ktbl(i) = 0
        Next

        ' Centres the form horizontally over MIRACLE_1. For example, a Left of 100 and a Width of
        ' 800 with a 400-wide form give Left 300; the centring is repeated once the size changes
        ' below.
        Top = MIRACLE_1.Top
        Left = MIRACLE_1.Left + (MIRACLE_1.Width - Width) / 2

        F4.Left = 0
        F4.Top = 0

        F0.Left = 0
        F0.Top = 0
        F1.Left = 0
        F1.Top = F0.Top + F0.Height + 4
        F2.Left = 0
        F2.Top = 0
        F1.Visible = True
        F2.Visible = False
        Width = F1.Width + 14
        Height = F0.Height + F1.Height + 40
        Left = MIRACLE_1.Left + (MIRACLE_1.Width - Width) / 2

        Opt1(0).Checked = True
        Opt4(0).Checked = True
        ' Sets the default column layout: part name 1, reference 2, X 3 (so Y is column 4), angle
        ' 5, side 6, and the last item unused.
        Ktbl(0) = 1
        Ktbl(1) = 2
        Ktbl(2) = 3
        Ktbl(3) = 5
        Ktbl(4) = 6
        Ktbl(5) = 0
        XY_OFF(0) = 0.0
        XY_OFF(1) = 0.0
        OFF_X.Text = Str(XY_OFF(0))
        OFF_Y.Text = Str(XY_OFF(1))
        ' A readable MIN file takes priority; otherwise the plain Mount_IN.SYS settings are used
        ' when that file exists.
        i = ParaIn()
        If i = 0 Then
            ParaDsp()
        Else
            st = SYS_DIR & "Mount_IN.SYS"
            If GetFileExists(st) Then
                Dim Fn As System.IO.StreamReader
                Fn = New System.IO.StreamReader(st, Encode)

                ' The lines are read in this order: the Opt0 choice, Opt4, Opt2, the Txt1 text,
                ' six column numbers, and finally Opt5. Any nonzero numeric value selects the
                ' second option.
                st = Fn.ReadLine()
                If Val(st) <> 0 Then
                    Opt0_1.Checked = True
                Else
                    Opt0_0.Checked = True
                End If
                st = Fn.ReadLine()
                If Val(st) <> 0 Then
                    _Opt4_1.Checked = True
                Else
                    _Opt4_0.Checked = True
                End If
                st = Fn.ReadLine()
                If Val(st) <> 0 Then
                    _Opt2_1.Checked = True
                Else
                    _Opt2_0.Checked = True
                End If
                st = Fn.ReadLine()
                st = Trim(st)
                ' Cmd2_Click writes "#####" in place of an empty Txt1, so this line never comes
                ' back blank.
                If st = "#####" Then
                    Txt1.Text = ""
                Else
                    Txt1.Text = st
                End If
                For i = 0 To 5
                    st = Fn.ReadLine()
                    Ktbl(i) = Val(st)
                    Lbnum(i).Text = Trim(st)
                Next
                st = Fn.ReadLine()
                st = Trim(st)
                If Val(st) <> 0 Then
                    _Opt5_1.Checked = True
                End If
LineNext:
                Fn.Close()
                Fn.Dispose()
            End If
        End If

        ' Checking the options above raised CheckedChanged, which set ParaUp, so it is cleared
        ' here to mark the freshly loaded settings as unchanged.
        ParaUp = 0
        ' Bit 64 of PayViewer shows the sixth item and PartCheck1. When the bit is clear, Ktbl(5)
        ' is forced to 0 so that column is never read.
        If (PayViewer And 64) <> 0 Then
            F8.Visible = True
            Lbname(5).Visible = True
            Lbnum(5).Visible = True
            PartCheck1.Visible = True
        Else
            Ktbl(5) = 0
            F8.Visible = False
            Lbname(5).Visible = False
            Lbnum(5).Visible = False
            PartCheck1.Visible = False
        End If

        ' LOOP_NC.TXT works as a queue: its first line is the count of remaining entries and the
        ' next line is the file to load. An entry such as "2,a.txt" loads a.txt once its first two
        ' characters are cut.
        Fp = TEMP_DIR & "LOOP_NC.TXT"
        If GetFileExists(Fp) Then
            Dim work() As String
            work = ReportALReader(Fp)
            NC_count = CShort(work(0))
            Fp = work(1)
            If Strings.Left(Fp, 2) = "2," Then
                Fp = Strings.Right(Fp, Len(Fp) - 2)
                fnm = Trim(Fp)
                Get_Head()
                ToolTip1.SetToolTip(Lb1, Fp)
                Lb1.Text = Fp
            End If
        Else
            NC_count = 0
        End If

        F4.Visible = False

        Exit Sub
ERR_STP:
        ' Error 53 (file not found) continues at the next statement, and error 62 (input past end
        ' of file) jumps to LineNext so the reader still gets closed. Any other error is shown and
        ' skipped.
        If Err.Number = 53 Then Resume Next
        If Err.Number = 62 Then
            Resume LineNext
        End If

        i = MsgBox(Common.UpgradeUtility.ResourcesGetString(2502) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub

    Private Sub LbNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Lbnum_0.Click, _Lbnum_1.Click, _Lbnum_2.Click, _Lbnum_3.Click, _Lbnum_4.Click, _Lbnum_5.Click
        Dim Fn As Integer
        ' A click on a number label lays Txt2 over it with its text selected. SaveP records which
        ' slot is being edited, and both Cmd2 buttons stay disabled until Txt2_KeyPress closes the
        ' editor.
        Fn = GetSelectedIndex(sender, Lbnum)
        SaveP = Fn
        Cmd2(0).Enabled = False
        Cmd2(1).Enabled = False
        Txt2.Top = Lbnum(Fn).Top
        Txt2.Left = Lbnum(Fn).Left
        Txt2.Height = Lbnum(Fn).Height
        Txt2.Width = Lbnum(Fn).Width
        Txt2.Text = Trim(Lbnum(Fn).Text)
        Txt2.SelectionStart = 0
        Txt2.SelectionLength = Len(Txt2.Text)
        Txt2.Visible = True
        Txt2.Focus()
    End Sub

    Private Sub _Opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opt0_0.CheckedChanged, Opt0_1.CheckedChanged, _Opt2_0.CheckedChanged, _Opt2_1.CheckedChanged, _Opt4_0.CheckedChanged, _Opt4_1.CheckedChanged, _Opt1_1.CheckedChanged, _Opt1_0.CheckedChanged, _Opt5_0.CheckedChanged, _Opt5_1.CheckedChanged
        ParaUp = 1
    End Sub

    Private Sub _SSCommand1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSCommand1_0.Click, _SSCommand1_1.Click, _SSCommand1_2.Click, _SSCommand1_3.Click
        Dim Fn As Integer
        Dim i, w1, w2, w3 As Integer
        Dim Trm As String
        Dim st, Fp As String
        Dim c(20) As String
        Dim work(10) As String
        Fn = GetSelectedIndex(sender, SSCommand1)

        On Error GoTo ERR_STP

        ' Button 0 checks the file and its header, button 1 closes the form, button 2 picks a file
        ' and button 3 shows the file through Wpad.
        Select Case Fn
            Case 0  'S_TRANS
                If fnm = "" Then
                    i = MsgBox(Common.UpgradeUtility.ResourcesGetString(2498), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                If GetFileSize(fnm) = 0 Then
                    i = MsgBox(Common.UpgradeUtility.ResourcesGetString(2347), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                If Opt1(0).Checked = False And Opt1(1).Checked = False Then Exit Sub
                ' Opt4(0) selects comma-separated fields and the other option selects spaces;
                ' Cmd2_Click parses rows with the same choice.
                If Opt4(0).Checked = True Then Trm = "," Else Trm = " "
                Get_Head()
                st = Head
                For i = 0 To 20
                    c(i) = ""
                Next
                Fp = Trim(st)
                w3 = 1
                ' Counts the header fields into w3, trimming each remainder so that with a space
                ' delimiter a run of spaces counts as one break. For example, "PN REF  X Y ANG"
                ' gives 5 fields. Only the first 20 fields are kept in c, and an empty header
                ' still counts as 1.
                Do
                    Fp = Trim(Fp)
                    i = InStr(1, Fp, Trm)
                    If i < 1 Then
                        If w3 <= 20 Then c(w3) = Fp
                        Exit Do
                    Else
                        If w3 <= 20 Then c(w3) = Strings.Left(Fp, i - 1)
                        w3 = w3 + 1
                        Fp = Strings.Right(Fp, Len(Fp) - i)
                    End If
                Loop
                KOSU = CShort(w3)
                ' A header with fewer than four fields is refused, and the column panel stays
                ' closed.
                If KOSU < 4 Then
                    i = MsgBox(Common.UpgradeUtility.ResourcesGetString(6568), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                For i = 0 To 5
                    Lbnum(i).Text = Trim(Str(Ktbl(i)))
                    ' Slots still at 0 get the &HC000 background, the same colour Txt2_KeyPress
                    ' gives a slot cleared to 0.
                    If Ktbl(i) = 0 Then Lbname(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                Next
                ParaUp = 0
                F0.Visible = False
                F1.Visible = False
                F4.Visible = False
                F2.Visible = True

            Case 1 'EXIT
                ' Closing the form raises FormClosed, which offers to save when ParaUp is set.
                JOURNAL_PUT(Common.UpgradeUtility.ResourcesGetString(2513), -1, -1)
                MENU_code = 999
                MSG_DISP(MENU_code)
                MENU_NAME_DISP()
                Me.Close()

            Case 2 'FILE.
                ' The header is reloaded after the choice, so LbHRecode shows the first line of
                ' the new file.
                Fname_In()
                Get_Head()

            Case 3 'FILE_DISP
                If fnm = "" Then
                    i = MsgBox(Common.UpgradeUtility.ResourcesGetString(3571), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                Wpad(fnm)
        End Select

        Exit Sub
ERR_STP:
        ' Error 53 continues at the next statement; any other error is reported with the handler's
        ' name, and execution carries on at the next statement.
        If Err.Number = 53 Then Resume Next
        MsgBox("SSCommand1 " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub
    Private Sub Txt1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
        Dim Moji As Short
        Moji = Asc(e.KeyChar)
        If Moji = 13 Then
            Moji = 0
            Txt3.Focus()
        Else
            ParaUp = 1
        End If
    End Sub
    Private Sub Txt2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim k As Integer
        Dim Moji As Short
        Dim st As String
        Dim Num As Long
        Moji = Asc(e.KeyChar)
        ' Only digits, Backspace (8), Enter (13) and code 16 get through; every other key is
        ' replaced by Chr(0) and dropped.
        If Moji <> 8 And Moji <> 13 And Moji <> 16 Then
            If Moji < 48 Or Moji > 57 Then
                e.KeyChar = Chr(0)
                Exit Sub
            End If
        End If

        If Moji = 13 Then '処理	
            st = Trim(Txt2.Text)
            ' An empty entry closes the editor without changing the slot.
            If st = "" Then
            Else
                ' More than two characters keeps the editor open with its text unchanged, which
                ' limits column numbers to 99.
                If Len(st) > 2 Then
                    Exit Sub
                End If
                Num = Val(st)
                ' A column beyond the header's field count is refused and the editor stays open;
                ' with a KOSU of 6, typing 7 is rejected.
                If Num > KOSU Then
                    k = MsgBox(Common.UpgradeUtility.ResourcesGetString(6571) & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                Lbnum(SaveP).Text = Trim(Str(Num))
                Ktbl(SaveP) = CShort(Num)
                ' A value of 0 clears the slot and gives it the &HC000 background; any other value
                ' gives &HFF00.
                If Num = 0 Then
                    Lbname(SaveP).BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                Else
                    Lbname(SaveP).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
                ParaUp = 1
            End If
        Else
            ' Any key other than Enter leaves the editor open.
            Exit Sub
        End If
' Reached by falling through after a stored or empty entry; this hides Txt2 and enables the Cmd2
' buttons again.
ESC_STP:
        Txt2.Visible = False
        Cmd2(0).Enabled = True
        Cmd2(1).Enabled = True
    End Sub


    Private Sub Mount_IN_InitString()

        ' If a resource or control raises an error, the message is shown and the remaining
        ' captions are still set.
        On Error GoTo Err_ExitSub

        Text = Common.UpgradeUtility.ResourcesGetString(2501)
        Opt4(0).Text = Common.UpgradeUtility.ResourcesGetString(6463)
        Opt4(1).Text = Common.UpgradeUtility.ResourcesGetString(2510)
        F4.Text = Common.UpgradeUtility.ResourcesGetString(4162)
        F3.Text = Common.UpgradeUtility.ResourcesGetString(2438)
        Opt2(0).Text = Common.UpgradeUtility.ResourcesGetString(5919)
        Opt2(1).Text = Common.UpgradeUtility.ResourcesGetString(5917)
        Cmd2(0).Text = Common.UpgradeUtility.ResourcesGetString(4364)
        Cmd2(1).Text = Common.UpgradeUtility.ResourcesGetString(6511)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(6572)
        Label1.Text = Common.UpgradeUtility.ResourcesGetString(2439)
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(6570)

        Lbname(0).Text = Common.UpgradeUtility.ResourcesGetString(6303)
        Lbname(1).Text = Common.UpgradeUtility.ResourcesGetString(3806)
        Lbname(2).Text = Common.UpgradeUtility.ResourcesGetString(4600)
        Lbname(3).Text = Common.UpgradeUtility.ResourcesGetString(5823)
        Lbname(4).Text = Common.UpgradeUtility.ResourcesGetString(6481)

        ToolTip1.SetToolTip(Lbnum(0), Common.UpgradeUtility.ResourcesGetString(3574))
        ToolTip1.SetToolTip(Lbnum(1), Common.UpgradeUtility.ResourcesGetString(3574))
        ToolTip1.SetToolTip(Lbnum(2), Common.UpgradeUtility.ResourcesGetString(3574))
        ToolTip1.SetToolTip(Lbnum(3), Common.UpgradeUtility.ResourcesGetString(3574))
        ToolTip1.SetToolTip(Lbnum(4), Common.UpgradeUtility.ResourcesGetString(3574))

        F1.Text = Common.UpgradeUtility.ResourcesGetString(3245)
        Opt1(0).Text = Common.UpgradeUtility.ResourcesGetString(5670)
        SSCommand1(0).Text = Common.UpgradeUtility.ResourcesGetString(4361)
        SSCommand1(1).Text = Common.UpgradeUtility.ResourcesGetString(5480)
        SSCommand1(2).Text = Common.UpgradeUtility.ResourcesGetString(2374)
        SSCommand1(3).Text = Common.UpgradeUtility.ResourcesGetString(2378)
        Opt1(1).Text = Common.UpgradeUtility.ResourcesGetString(6023)
        F6.Text = Common.UpgradeUtility.ResourcesGetString(8576)
        F7.Text = Common.UpgradeUtility.ResourcesGetString(8573)
        ' Opt4 and F4 each get a caption twice in this routine, and the later assignment is the
        ' one that stays.
        Opt4(0).Text = Common.UpgradeUtility.ResourcesGetString(8574)
        Opt4(1).Text = Common.UpgradeUtility.ResourcesGetString(8575)

        F9.Text = Common.UpgradeUtility.ResourcesGetString(9186)
        Opt5(0).Text = Common.UpgradeUtility.ResourcesGetString(9187)
        Opt5(1).Text = Common.UpgradeUtility.ResourcesGetString(9188)

        F4.Text = Common.UpgradeUtility.ResourcesGetString(6470)
        PartCheck1.Text = Common.UpgradeUtility.ResourcesGetString(10103)


        Exit Sub

Err_ExitSub:

        MsgBox(ErrorToString(), , "Mount-IN ERROR")
        Resume Next
    End Sub

End Class
