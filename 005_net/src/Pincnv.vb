' Lets the user edit a pin netlist text file whose first line starts with "CADNES" and whose later
' lines each hold exactly three space-separated fields: signal, reference and terminal.
' _Cmd7_0_Click picks the file, and Tblset parses it into NetDef.pin with RCNT kept as the row
' count. Cmd1_Click then runs either Mojicnv, which renames a field by whole or partial match, or
' Pinchg, which moves a terminal's leading digits to its end. Every row changed sets Hflg, and on
' exit Cmd3_Click uses it to offer to rewrite the file from Sv1 and NetDef.pin. Cmd2_Click writes
' a numbered listing of the current rows to a separate text file and opens it.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class Pincnv
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of rows loaded by Tblset; every loop over NetDef.pin runs from 0 to RCNT - 1, so it
    ''' must match the collection's count.
    ''' </summary>
    Dim RCNT As Short
    ''' <summary>
    ''' Set to 1 by any successful change and read by Cmd3_Click to decide whether to offer saving;
    ''' Load resets it to 0.
    ''' </summary>
    Dim Hflg As Short
    Dim FDflg As Short
    ''' <summary>
    ''' Path of the netlist being edited; it is both read by Tblset and overwritten by Cmd3_Click.
    ''' </summary>
    Dim Infile As String
    Dim Ext As String
    ''' <summary>
    ''' Header line read by Tblset, kept so Cmd3_Click can write it back as the first line of the
    ''' saved file.
    ''' </summary>
    Dim Sv1 As String
    ''' <summary>
    ''' Match mode for Mojicnv: 6 replaces the first occurrence of the search text inside a field,
    ''' and any other value (Cmd1_Click sets 7) replaces only fields equal to it.
    ''' </summary>
    Dim Fl As Short
    ''' <summary>
    ''' Control arrays filled in Load from the designer controls, so the handlers can index the
    ''' radio buttons and buttons by number.
    ''' </summary>
    Dim Opt3D1(3) As System.Windows.Forms.RadioButton
    Dim OptMD(1) As System.Windows.Forms.RadioButton
    Dim Cmd7(1) As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' 初期処理
    Private Sub Pincnv_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ERROR_PINCNV_Load

        ' These assignments must come before Pincnv_InitString, which reaches the controls through
        ' the arrays; run earlier, the arrays would hold Nothing and its On Error Resume Next
        ' would quietly skip those captions.
        OptMD(0) = _OptMD_0
        OptMD(1) = _OptMD_1
        Opt3D1(0) = _Opt3D1_0
        Opt3D1(1) = _Opt3D1_1
        Opt3D1(2) = _Opt3D1_2
        Opt3D1(3) = _Opt3D1_3
        Cmd7(0) = _Cmd7_0
        Cmd7(1) = _Cmd7_1

        ' このフォームで使用する文字列を言語設定に応じて切り替える
        Call Pincnv_InitString()

        'アスキータイプ（固定）
        Call SetCharset(Me)
        ' Starts with only the file-selection frame F3D6 shown; the data frame F3D2 is revealed by
        ' _Cmd7_0_Click once a file loads.
        Me.Top = 0
        Me.Left = 0
        Me.Height = F3D2.Height + 20
        Me.Width = 698
        F3D6.Top = 0
        F3D6.Left = 0
        F3D6.Width = Me.Width - 5
        F3D6.Visible = True
        F3D2.Visible = False
        Hflg = 0
        ' Replaces the captions Pincnv_InitString gave these two options with the actual temporary
        ' and conversion file paths they load.
        Opt5(0).Text = NetDef.Tmp
        Opt5(1).Text = NetDef.Cnv
        Opt5(0).Checked = True

        Exit Sub
ERROR_PINCNV_Load:
        ' Resume Next continues with the statement after the failing one, so one bad control
        ' setting does not stop the rest of the setup.
        MsgBox(Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
        Resume Next
    End Sub
    ' 文字数チェック
    Private Function Mojichk(ByRef s As String) As Object
        Dim i As Short
        Dim ss As String
        ' Only the ends are trimmed, so a space inside the text is still checked and rejected.
        ' Empty text passes and returns 0.
        ss = Trim(s)
        If ss = "" Then
            Mojichk = 0
            Exit Function
        End If
        For i = 1 To Len(ss)
            ' Accepts only characters from "!" to "z" in ordinal order: the space, control
            ' characters, "{", "|", "}", "~" and anything non-ASCII make it show a warning and
            ' return 1.
            If Mid(ss, i, 1) < "!" Or Mid(ss, i, 1) > "z" Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(2873), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
                Mojichk = 1 : Exit Function
            End If
        Next
        Mojichk = 0
    End Function
    ''' <summary>
    ''' Applies the search text in Txt2 and replacement in Txt3 to one field of every row: koumoku 0
    ''' is the signal, 1 the reference, 2 the terminal. It then reports how many rows changed.
    ''' </summary>
    Private Sub Mojicnv(ByRef koumoku As Short)
        Dim ibase As Short
        Dim st As String
        Dim g As String
        Dim line As Short
        Dim posi As Short
        Dim i As Short
        Dim s1 As String
        Dim d1 As String
        Dim cnt As Short
        Dim s As String
        g = Trim(Txt2.Text)
        st = Trim(Txt3.Text)
        cnt = 0
        For i = 0 To RCNT - 1
            Select Case koumoku
                Case 0 ' 信号名変更
                    s = Trim(NetDef.pin(i).Sig)
                    ' Partial mode replaces only the first occurrence. For example, with s "VCC1",
                    ' g "CC" and st "DD": posi 2, s1 "V", and since 2+2-1=3 is less than 4, d1 is
                    ' the last 4-2-2+1=1 character "1", giving "VDD1".
                    If Fl = 6 Then  '   一部変更
                        posi = InStr(s, g)
                        If posi > 0 Then
                            line = Len(s) : ibase = Len(g)
                            If posi = 1 Then s1 = "" Else s1 = Strings.Left(s, posi - 1)
                            If posi + ibase - 1 >= line Then d1 = "" Else d1 = Strings.Right(s, line - posi - ibase + 1)
                            s = s1 & st & d1
                            ' A result longer than the field's limit (30 for signal, 15 for
                            ' reference, 7 for terminal) leaves that row unchanged and uncounted;
                            ' the jump lands just before Next, so the loop continues.
                            If Len(s) > 30 Then GoTo PINCNV_CONTINUE
                            NetDef.pin(i).SigChange(s)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    Else
                        ' Whole-match mode: the trimmed field must equal the search text exactly.
                        ' Because Cmd1_Click allows an empty Txt3, a match can set the field to an
                        ' empty string.
                        If s = g And Len(st) <= 30 Then
                            NetDef.pin(i).SigChange(st)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    End If
                Case 1 ' 参照変更
                    s = Trim(NetDef.pin(i).Ref)
                    If Fl = 6 Then  '   一部変更
                        posi = InStr(s, g)
                        If posi > 0 Then
                            line = Len(s) : ibase = Len(g)
                            If posi = 1 Then s1 = "" Else s1 = Strings.Left(s, posi - 1)
                            If posi + ibase - 1 >= line Then d1 = "" Else d1 = Strings.Right(s, line - posi - ibase + 1)
                            s = s1 & st & d1
                            If Len(s) > 15 Then GoTo PINCNV_CONTINUE
                            NetDef.pin(i).RefChange(s)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    Else
                        If s = g And Len(st) <= 15 Then
                            NetDef.pin(i).RefChange(st)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    End If
                Case 2 ' 端子番号変更
                    s = Trim(NetDef.pin(i).Tan)
                    If Fl = 6 Then  '   一部変更
                        posi = InStr(s, g)
                        If posi > 0 Then
                            line = Len(s) : ibase = Len(g)
                            If posi = 1 Then s1 = "" Else s1 = Strings.Left(s, posi - 1)
                            If posi + ibase - 1 >= line Then d1 = "" Else d1 = Strings.Right(s, line - posi - ibase + 1)
                            s = s1 & st & d1
                            If Len(s) > 7 Then GoTo PINCNV_CONTINUE
                            NetDef.pin(i).TanChange(s)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    Else
                        If s = g And Len(st) <= 7 Then
                            NetDef.pin(i).TanChange(st)
                            Hflg = 1 : cnt = cnt + 1
                        End If
                    End If
            End Select
PINCNV_CONTINUE:
        Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The count is also nonzero when some matches were skipped for length; only rows actually
        ' written are counted.
        If cnt Then
            s = Str(cnt) & Common.UpgradeUtility.ResourcesGetString(2972)
            MsgBox(s, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2542))
        Else
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4237), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2542))
        End If
    End Sub
    ' 末尾チェック
    Private Function Pchg(ByRef st As String, ByRef ans As Short) As String
        ' Returns the terminal with its leading digits moved to the end, setting ans to 0; ans
        ' stays -1 for values it rejects and becomes -2 on a runtime error.
        On Error GoTo ERROR_PINCNV_Pchg
        Dim g As String
        Dim posi As Short
        Dim i As Short
        Dim s As String
        Dim d As String
        Dim l As Short
        g = Trim(st)
        ans = -1
        l = Len(g)
        ' Rejects values shorter than two characters, values that do not start with a digit, and
        ' values that end with a digit. For example "12" and "3B5" are left alone.
        If l < 2 Then Pchg = "" : Exit Function
        If Strings.Left(g, 1) < "0" Or Strings.Left(g, 1) > "9" Then Pchg = "" : Exit Function
        ' The range test "/" < c < ":" is exactly the digits 0 to 9, the same test the loop below
        ' uses.
        If Strings.Right(g, 1) > "/" And Strings.Right(g, 1) < ":" Then Pchg = "" : Exit Function
        s = ""
        ' Walks the untrimmed argument, collecting consecutive leading digits into s and recording
        ' the last digit's position in posi.
        For i = 1 To l
            If Mid(st, i, 1) > "/" And Mid(st, i, 1) < ":" Then
                s = s & Mid(st, i, 1) : posi = i
            Else
                Exit For
            End If
        Next
        ' For "12AB": s "12", posi 2, d the last 4-2=2 characters "AB", so the result is "AB12".
        ' The length is unchanged, so the 7-character terminal limit still holds.
        d = Strings.Right(g, l - posi)
        ans = 0
        Pchg = d & s
        Exit Function
ERROR_PINCNV_Pchg:
        ans = -2
        Pchg = g
    End Function
    ' 末尾チェック
    Private Sub Pinchg()
        ' Reformats every row's terminal through Pchg, changing only the rows where ans is 0, then
        ' reports the count.
        Dim i As Short, ans As Short
        Dim s, d As String
        Dim cnt As Short
        cnt = 0
        For i = 0 To RCNT - 1
            s = Pchg(NetDef.pin(i).Tan, ans)
            If ans = 0 Then
                NetDef.pin(i).TanChange(s)
                Hflg = 1 : cnt = cnt + 1
            End If
        Next
        If cnt Then
            d = Str(cnt) & Common.UpgradeUtility.ResourcesGetString(2972)
            MsgBox(d, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2542))
        Else
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4237), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2542))
        End If
    End Sub
    ' 初期データセット
    Private Function Tblset() As Short
        ' Returns 0 when at least one row loaded and 1 on any failure, which makes _Cmd7_0_Click
        ' reopen the file dialog.
        On Error GoTo ERROR_PINCNV_Tblset
        Dim s As String
        Dim fc As Short
        Dim j As Short
        Dim ss As String
        Dim s1, s2, s3 As String

        ' An empty or missing file is refused before the input is opened.
        If Common.FileUtility.GetFileSize(Infile, -1) < 1 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2344), , Common.UpgradeUtility.ResourcesGetString(5970))
            Tblset = 1 : Exit Function
        End If

        Inputs.InputType = 1
        Call Inputs.OpenInput(Infile)

        ' 変換データクリア
        fc = 0
        ' Any previous rows are discarded first, so a failed reload leaves no stale data from an
        ' earlier file.
        NetDef.pin.Clear()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        RCNT = 0
        'テキストフォーマットの取り込み
        s = ""
        ' GetRecode sets fc nonzero when no record can be read; on the first call this means the
        ' file has no header line.
        s = Inputs.GetRecode(fc)                     '      1 レコード入力
        If fc Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2149), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
            Tblset = 1 : Exit Function
        End If
        ss = Trim(s)
        If Strings.Left(ss, 6) <> "CADNES" Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4241), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
            FileClose(1)
            Tblset = 1 : Exit Function
        End If
        ' Kept only after the "CADNES" prefix check passes, so a saved file always starts with a
        ' valid header.
        Sv1 = ss              '    CADNES                1

        ' Reads records until fc signals the end. Blank lines are skipped, and any other line must
        ' split into exactly three fields or the whole load fails.
        Do
            s = Inputs.GetRecode(fc)
            ' 終端なら
            If fc Then Exit Do
            ss = Trim(s)
            If ss = "" Then GoTo PINCNV_CONTINUE
            ' Fields are split at the first space, and the remainder is trimmed, so runs of spaces
            ' between fields are allowed. For example "GND  U1 7" gives "GND", "U1" and "7".
            j = InStr(ss, " ")
            If j < 2 Then GoTo ERROR_PINCNV_Tblset_FORMAT
            s1 = Trim(Strings.Left(ss, j - 1))
            If Len(ss) = j Then GoTo ERROR_PINCNV_Tblset_FORMAT
            ss = Strings.Right(ss, Len(ss) - j)
            ss = Trim(ss)
            j = InStr(ss, " ")
            If j < 2 Then GoTo ERROR_PINCNV_Tblset_FORMAT
            s2 = Trim(Strings.Left(ss, j - 1))
            If Len(ss) = j Then GoTo ERROR_PINCNV_Tblset_FORMAT
            ss = Strings.Right(ss, Len(ss) - j)
            s3 = Trim(ss)
            ' A space remaining in the third part means a fourth field, which counts as a format
            ' error.
            j = InStr(s3, " ")
            If j > 0 Then GoTo ERROR_PINCNV_Tblset_FORMAT

            NetDef.pin.Add(New Common.PINLIST(s1, s2, s3))
            RCNT = RCNT + 1

PINCNV_CONTINUE:

        Loop

        ' A file with a valid header but no data rows is treated as a failure, and the collection
        ' is emptied.
        If RCNT = 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2149), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
            Tblset = 1 : NetDef.pin.Clear()
        Else
            Lbl2.Text = Common.UpgradeUtility.ResourcesGetString(2156) & Str(RCNT)
            Tblset = 0
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Function

' On a format error, rows already parsed stay in NetDef.pin and RCNT keeps their count, but 1 is
' still returned.
ERROR_PINCNV_Tblset_FORMAT:
        MsgBox(Common.UpgradeUtility.ResourcesGetString(2896), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
        Tblset = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Function
' Runtime errors clear the rows, so a failed load leaves NetDef.pin empty.
ERROR_PINCNV_Tblset:
        MsgBox(Common.UpgradeUtility.ResourcesGetString(1040) & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
        NetDef.pin.Clear()
        Tblset = 1
    End Function
    Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim tx As String
        ' Enter moves focus on to Txt3 only when the text passes Mojichk; otherwise Mojichk shows
        ' its warning and focus stays here.
        If KeyAscii = 13 Then
            tx = Trim(Txt2.Text)
            If Mojichk(tx) = 0 Then
                Txt3.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then

            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Txt3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt3.Enter

        ' Selecting all the text on entry lets a new replacement be typed straight over the old
        ' one.
        Txt3.SelectionStart = 0
        Txt3.SelectionLength = Len(Txt3.Text)

    End Sub
    Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim tx As String
        ' Enter with valid replacement text moves focus to the execute button Cmd1.
        If KeyAscii = 13 Then
            tx = Trim(Txt3.Text)
            If Mojichk(tx) = 0 Then
                Cmd1.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then

            eventArgs.Handled = True
        End If
    End Sub

    ' このフォームで使用する文字列を言語設定に応じて切り替える
    Private Sub Pincnv_InitString()
        ' A missing resource or control only skips that caption, so the form still opens.
        On Error Resume Next

        Me.Text = Common.UpgradeUtility.ResourcesGetString(2890)
        F3D7.Text = Common.UpgradeUtility.ResourcesGetString(4305)

        ToolTip1.SetToolTip(OptMD(0), Common.UpgradeUtility.ResourcesGetString(4825))
        OptMD(0).Text = Common.UpgradeUtility.ResourcesGetString(6161)
        ToolTip1.SetToolTip(OptMD(1), Common.UpgradeUtility.ResourcesGetString(3325))
        OptMD(1).Text = Common.UpgradeUtility.ResourcesGetString(3306)

        Cmd3.Text = Common.UpgradeUtility.ResourcesGetString(5478)
        Cmd2.Text = Common.UpgradeUtility.ResourcesGetString(2157)
        Cmd1.Text = Common.UpgradeUtility.ResourcesGetString(4360)

        Opt3D1(3).Text = Common.UpgradeUtility.ResourcesGetString(5450)
        Opt3D1(2).Text = Common.UpgradeUtility.ResourcesGetString(5451)
        Opt3D1(1).Text = Common.UpgradeUtility.ResourcesGetString(3832)
        Opt3D1(0).Text = Common.UpgradeUtility.ResourcesGetString(3133)

        Lbl4.Text = Common.UpgradeUtility.ResourcesGetString(4863)
        Lbl3.Text = Common.UpgradeUtility.ResourcesGetString(4895)

        F3D6.Text = Common.UpgradeUtility.ResourcesGetString(4244)

        Cmd7(0).Text = Common.UpgradeUtility.ResourcesGetString(5862)

        Opt5(2).Text = Common.UpgradeUtility.ResourcesGetString(3671)
        Opt5(1).Text = Common.UpgradeUtility.ResourcesGetString(6045)
        Opt5(0).Text = Common.UpgradeUtility.ResourcesGetString(2888)
        Cmd7(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
    End Sub

    Private Sub _Cmd7_0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Cmd7_0.Enter

    End Sub

    '変更実行
    Private Sub Cmd1_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd1.Click
        ' ans 9 means no operation option is checked, and the click does nothing.
        Dim ans As Short
        Dim j As Short
        ans = 9
        For j = 0 To 3
            If Opt3D1(j).Checked Then ans = j : Exit For
        Next
        If ans = 9 Then Exit Sub

        ' Option 3 is the terminal reformat, which needs no search or replacement text. Options 0
        ' to 2 pass their index straight to Mojicnv as the field selector.
        If ans = 3 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Pinchg()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            ' OptMD(0) selects partial replacement (Fl 6); otherwise whole-field matching (Fl 7)
            ' is used.
            If OptMD(0).Checked Then Fl = 6 Else Fl = 7
            ' The search text is required and both texts must pass Mojichk, but the replacement
            ' may be empty.
            If Trim(Txt2.Text) = "" Then Txt2.Focus() : Exit Sub
            If Mojichk((Txt2.Text)) Then Txt2.Focus() : Exit Sub
            If Mojichk((Txt3.Text)) Then Txt3.Focus() : Exit Sub
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Call Mojicnv(ans)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub
    ' データ表示・印刷
    Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd2.Click
        ' Writes the current rows, including unsaved changes, to a listing file in the output
        ' folder and opens it with NetDef.Wpad. The netlist file itself is not touched.
        On Error GoTo ERROR_PINCNV_Cmd2_Click

        Dim i As Short
        Dim tx As String
        Dim no As Short
        Dim fno As Byte
        Dim bufn As String
        Dim strm As System.IO.StreamWriter

        fno = 1
        bufn = Trim(Common.PathUtility.PUT_DIR & "Netlist.txt")

        strm = New System.IO.StreamWriter(bufn)

        ' The first line combines the source path, a resource string and NetDef.SetDate().
        strm.WriteLine(Infile & Common.UpgradeUtility.ResourcesGetString(238) & NetDef.SetDate())

        tx = ""
        no = 1

        ' コレクション方式
        Dim lineStr As String

        For i = 0 To RCNT - 1
            Dim tmpList(4) As String
            tmpList(0) = Trim(NetDef.pin(i).Sig)
            tmpList(1) = " "
            tmpList(2) = Trim(NetDef.pin(i).Ref)
            tmpList(3) = " "
            tmpList(4) = Trim(NetDef.pin(i).Tan)

            lineStr = String.Concat(tmpList)
            ' Each row is numbered from 1 with five digits, for example "00001 GND U1 7".
            tx = VB6.Format(no, "00000") & " " & lineStr

            strm.WriteLine(tx)

            no = no + 1
        Next
        strm.Close()
        strm.Dispose()

        fno = 0
        NetDef.MenuUnlock()
        NetDef.Wpad(bufn)

        Exit Sub
ERROR_PINCNV_Cmd2_Click:
        ' Error 53 resumes at the next statement; any other error shows a message and ends the
        ' handler.
        If Err.Number = 53 Then
            Resume Next
        End If
        MsgBox(Common.UpgradeUtility.ResourcesGetString(1127) & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
    End Sub
    ' 終了
    Private Sub Cmd3_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd3.Click
        ' Saving happens only when Hflg shows a change. Either way, the rows are cleared and the
        ' form closes, so answering No discards the edits.
        Dim i As Integer

        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2155), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5361)) = MsgBoxResult.Yes Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Common.FileUtility.FileDelete(Infile)
                ' The file is deleted and rewritten in Tblset's format: the saved header, then one
                ' "signal reference terminal" line per row with single spaces.
                Dim sw As New System.IO.StreamWriter(Infile)
                sw.WriteLine(Sv1)
                For i = 0 To RCNT - 1
                    Dim tmpList(4) As String
                    tmpList(0) = Trim(NetDef.pin(i).Sig)
                    tmpList(1) = " "
                    tmpList(2) = Trim(NetDef.pin(i).Ref)
                    tmpList(3) = " "
                    tmpList(4) = Trim(NetDef.pin(i).Tan)

                    Dim strTmp As String

                    strTmp = String.Concat(tmpList)

                    sw.WriteLine(strTmp)
                Next
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                sw.Close()
                sw.Dispose()
            End If
        End If

        ' Clearing the shared collection keeps rows from this session out of the next use of
        ' NetDef.pin.
        NetDef.pin.Clear()

        Me.Close()
    End Sub

    '変換ファイルの設定(ファイル名)
    Private Sub _Cmd7_0_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd7_0.Click
        ' Chooses the netlist: the first two options use the fixed temporary or conversion file,
        ' and otherwise an open-file dialog is shown. The frame F3D2 is shown only after Tblset
        ' succeeds.
        On Error GoTo ERROR_PINCNV__0_Click

        Dim openFile As Common.DialogUtility.OpenFileDialogEX
        Dim NN As Integer

        F3D6.Visible = False

        If Opt5(0).Checked Then
            Infile = NetDef.Tmp
            GoTo OPT_SHORI
        End If
        ' 旧データ
        If Opt5(1).Checked Then
            Infile = NetDef.Cnv
            GoTo OPT_SHORI
        End If

' Also reached again whenever Tblset fails, so a bad fixed file falls back to asking for a file.
SHORI_CONTINUE:
        openFile = New Common.DialogUtility.OpenFileDialogEX
        openFile.Filter = Common.UpgradeUtility.ResourcesGetFilter(4239)
        openFile.InitialDirectory = Trim(NetDef.CSYS.path)
        openFile.CheckFileExists = True
        openFile.CheckPathExists = True
        openFile.FileName = ""
        openFile.Title = Common.UpgradeUtility.ResourcesGetString(4244)
        openFile.ShowDialog()
        NetDef.Fnm = Trim(openFile.FileName)

        ' An empty name from the dialog closes the form after NetDef.MenuUnlock().
        If NetDef.Fnm = "" Then
            NetDef.MenuUnlock()
            Me.Close()
            Exit Sub
        End If
        Infile = openFile.FileName

OPT_SHORI:


        ' ファイルの存在チェック
        NN = Common.FileUtility.GetFileSize(Infile, -1)
        ' A missing or empty file shows a message and brings back the selection frame without
        ' loading.
        If NN < 1 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2382) & Infile & Common.UpgradeUtility.ResourcesGetString(393), , Common.UpgradeUtility.ResourcesGetString(431))
            F3D6.Visible = True
            Exit Sub
        End If
        '求めた値をフォームの大きさにします
        F3D2.Top = 0
        F3D2.Left = 0
        F3D2.Width = Me.Width - 5
        F3D2.Visible = True
        F3D2.Text = Common.UpgradeUtility.ResourcesGetString(3588) & Infile

        ' Resets the operation and mode options before loading so each file starts with signal
        ' renaming in partial mode.
        _Opt3D1_0.Checked = True
        _OptMD_0.Checked = True

        ' テーブルに該当データをセット
        If Tblset() Then
            F3D2.Visible = False
            GoTo SHORI_CONTINUE
        End If

        Exit Sub
ERROR_PINCNV__0_Click:
        ' Error 53 forces NN to 0, so the size check that follows treats the file as absent.
        If Err.Number = 53 Then NN = 0 : Resume Next
        If Err.Number = 32755 Then Resume Next                'CANCEL
        MsgBox(Common.UpgradeUtility.ResourcesGetString(898) & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(431))
        Resume Next
    End Sub

    '******************************************************************************
    '機能      :キャンセルボタン用押下時のイベントプロシージャー
    '
    '返り値    :なし
    '
    Private Sub _Cmd7_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_1.Click
        Me.Close()
    End Sub

    '******************************************************************************
    '機能      :ラジオボタン０－３クリック時のイベントプロシージャー
    '
    '返り値    :なし
    '
    Private Sub _Opt3D1_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Opt3D1_0.CheckedChanged
        _Opt3D1_0_CheckedChanged_Sub(0)
    End Sub

    Private Sub _Opt3D1_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Opt3D1_1.CheckedChanged
        _Opt3D1_0_CheckedChanged_Sub(1)
    End Sub

    Private Sub _Opt3D1_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Opt3D1_2.CheckedChanged
        _Opt3D1_0_CheckedChanged_Sub(2)
    End Sub

    Private Sub _Opt3D1_3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Opt3D1_3.CheckedChanged
        _Opt3D1_0_CheckedChanged_Sub(3)
    End Sub

    ''' <summary>
    ''' Runs from every option's CheckedChanged, which fires on both checking and unchecking, and
    ''' does not read the Checked state. Index 3 hides the text-entry frame F3D3; the others show
    ''' it, clear both texts and focus Txt2.
    ''' </summary>
    Private Sub _Opt3D1_0_CheckedChanged_Sub(ByVal Index As Short)

        If Index = 3 Then
            F3D3.Visible = False
        Else
            F3D3.Visible = True
            Txt2.Text = ""
            Txt3.Text = ""
            Txt2.Focus()
        End If

    End Sub
End Class
