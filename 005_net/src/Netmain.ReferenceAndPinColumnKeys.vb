' Edits and commits two values for each row of a scrolling grid of label rows, the Ref value shown
' in Lb3 and the Tan value shown in Lb4, plus a few small numeric boxes. Keys typed into the T3 or
' T4 box pass through until Enter. Enter fills a blank entry from the previous row by copying it
' or stepping it up or down, then pads or prefixes the text and validates it with CheckREF or
' CheckTAN. It then writes the value to TNet(Psave), ONet(Ptbl(Psave)) and the row label, and
' moves on by calling the label Click handlers. Kexe marks a pending edit (2 for Ref, 3 for Tan),
' and the Leave handlers commit that edit for the row saved in oldP and oldI. Hflg marks changes,
' so the error handlers know when to offer DiskSave.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles keys typed into T3 at row Index: printable keys pass through, Escape restores Svkey,
    ''' and Enter is consumed to autofill, pad, validate and commit the Ref value before moving to
    ''' another row or column.
    ''' </summary>
    Private Sub T3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = T3.GetIndex(eventSender)
        Dim ss As String
        Dim trf As Short
        Dim temp As Integer
        Dim number_s, number_ss As String
        Dim ref_no As Short
        ss = ""
        number_ss = ""
        number_s = ""

        On Error GoTo Key_Down_Error
        ' When kflg is set, a row whose Lb2, Lb3 and Lb4 labels are all blank is treated as empty
        ' and every key is discarded.
        If kflg <> 0 And Trim(Lb2(Index).Text) = "" And Trim(Lb3(Index).Text) = "" And Trim(Lb4(Index).Text) = "" Then
            KeyAscii = 0
            GoTo Key_Down_Exit
        End If

        ' Space marks an edit as pending, but the filter below still drops it because 32 is below
        ' 33.
        If KeyAscii = 32 Then
            Kexe = 2
        End If

        ' Hflg records that data may have changed; the error handler offers DiskSave only while it
        ' is nonzero.
        Hflg = 1
        ' Escape puts back the text saved in Svkey and clears Kexe so T3_Leave will not commit it;
        ' the Escape character itself is not marked handled.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            T3(Index).Text = Svkey
            Kexe = 0
            GoTo Key_Down_Exit
        ElseIf KeyAscii <> 8 And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 33 Or KeyAscii > 255) Then
            KeyAscii = 0
            GoTo Key_Down_Exit
        End If

        ' Kexe = 2 marks a pending Ref edit: T3_Leave commits only while it is nonzero, and
        ' T4_KeyDown ignores keys meanwhile.
        Kexe = 2

        ' Any accepted key other than Enter reaches the box unchanged after Sortf is cleared and
        ' Keyin is set.
        If KeyAscii <> System.Windows.Forms.Keys.Enter Then
            Sortf = 0
            Keyin = 1
            GoTo Key_Down_Exit
        End If

        ' From here on Enter is consumed, so the box never receives it.
        KeyAscii = 0

        ' The first buffer row has no previous row to copy from, so only padding applies; a blank
        ' entry skips validation and storage and goes straight to row movement with Kexe still 2.
        If Psave = 1 Then   '©g
            ss = Trim(T3(Index).Text)
            If ss = "" Then GoTo Key_Next
            Call MojiSep(ss, number_s, number_ss)
            'zero suffix set
            If Npara.RefZeroflg = 1 Then
                ' Padding inserts zeros between the two parts MojiSep returns until the trailing
                ' part reaches RefZerolen, here only if the leading part plus SigZerolen fits
                ' Sig_Len(1); e.g. "R5" with RefZerolen 3 splits into "R" and "5", trf is 2, and
                ' the result is "R005".
                Call MojiSep(ss, number_s, number_ss)
                If number_ss <> "" Then
                    If Len(number_ss) < Npara.RefZerolen Then
                        If (Len(number_s) + Npara.SigZerolen) <= Sig_Len(1) Then
                            trf = Npara.RefZerolen - Len(number_ss)
                            ss = number_s & New String("0"c, trf) & number_ss
                        End If
                    End If
                End If
            End If
            T3(Index).Text = ss
        ElseIf Trim(T3(Index).Text) = "" Then
            If Npara.I_Mode(1) = 0 Then
                T3(Index).Text = TNet(Psave - 1).Ref
            Else
                ss = Trim(TNet(Psave - 1).Ref)
                Call MojiSep(ss, number_s, number_ss)
                ' Only the last four digits are stepped; extra leading digits move into the prefix
                ' so the value fits a Short, e.g. "AB123456" becomes prefix "AB12" and tail
                ' "3456".
                trf = Len(number_ss)
                If trf > 4 Then
                    number_s = number_s & Strings.Left(number_ss, trf - 4)
                    number_ss = Strings.Right(number_ss, 4)
                End If
                If Npara.I_Mode(1) = 1 Then
                    ' I_Mode(1) = 1 increments and reformats to the tail's width, so "AB123456"
                    ' gives "AB123457"; a result of 16 or more characters falls back to a plain
                    ' copy.
                    ref_no = CShort(Val(number_ss) + 1)
                    ss = number_s & Format(ref_no, New String("0"c, Len(number_ss)))
                    If Len(ss) < 16 Then
                        T3(Index).Text = ss
                    Else
                        T3(Index).Text = TNet(Psave - 1).Ref
                    End If
                Else
                    ' Any other mode decrements, and a result of zero or below keeps the previous
                    ' value, so "R01" is copied as "R01".
                    ref_no = CShort(Val(number_ss) - 1)
                    If ref_no <= 0 Then
                        T3(Index).Text = TNet(Psave - 1).Ref
                    Else
                        T3(Index).Text = number_s & Format(ref_no, New String("0"c, Len(number_ss)))
                    End If
                End If
                ss = T3(Index).Text
                'zero suffix set
                If Npara.RefZeroflg = 1 Then
                    Call MojiSep(ss, number_s, number_ss)
                    If number_ss <> "" Then
                        If Len(number_ss) < Npara.RefZerolen Then
                            trf = Npara.RefZerolen - Len(number_ss)
                            ss = number_s & New String("0"c, trf) & number_ss
                        End If
                    End If
                End If
                T3(Index).Text = ss
            End If
        Else
            ' Typed text whose leading part is empty takes the previous row's leading part when
            ' Moji_Mode(1) is 1; e.g. previous "R12" and typed "15" give "R15".
            ss = Trim(T3(Index).Text)
            Call MojiSep(ss, number_s, number_ss)
            If number_s = "" And Npara.Moji_Mode(1) = 1 Then
                ss = Trim(TNet(Psave - 1).Ref)
                Call MojiSep(ss, number_s, number_ss)
                ss = number_s & T3(Index).Text
            End If
            'zero suffix set
            If Npara.RefZeroflg = 1 Then
                ' Padding applies to the typed or prefixed text, so "R5" becomes "R005" when
                ' RefZerolen is 3.
                Call MojiSep(ss, number_s, number_ss)
                If number_ss <> "" Then
                    If Len(number_ss) < Npara.RefZerolen Then
                        trf = Npara.RefZerolen - Len(number_ss)
                        ss = number_s & New String("0"c, trf) & number_ss
                    End If
                End If
            End If
            T3(Index).Text = ss
        End If

        ' When CheckREF returns True, the box stays open with Kexe still 2 and nothing stored, so
        ' the entry can be corrected.
        If CheckREF(Index) = True Then GoTo Key_Down_Exit '“d˜b”ÍˆÍƒ`ƒFƒbƒN
        Kexe = 0


        '****** ON-LINE data Ref change *******************************
        If Ptbl(Psave) > Bufend Then
            ' A buffer row whose Ptbl entry is beyond Bufend has no record to update, so the entry
            ' is cleared and nothing is stored.
            T3(Index).Text = ""
            GoTo Key_Down_Exit
        Else
            ' TNet is indexed by the buffer row Psave, ONet by Ptbl(Psave) and the label by the
            ' visible row Isave; all three receive the same trimmed text.
            TNet(Psave).Ref = Trim(T3(Index).Text)
            temp = Ptbl(Psave)
            ' Dcount is called with the ONet index before that ONet record is written.
            Call Dcount(temp)
            ONet(temp).Ref = Trim(T3(Index).Text)
            Lb3(Isave).Text = Trim(T3(Index).Text)
            T3(Index).Visible = False
        End If

Key_Next:
        '************** key down -> next *************************
        If Key <> 0 Then
            ' With Key nonzero, Enter moves to the next row's Ref. At the last visible row the
            ' window scrolls down one record instead of changing Isave.
            If Isave = Hcnt - 1 Then
                Bufp = Bufp + 1
                Scrol = 0
                ' The scroll value is proportional to Bufp: with Bufend 110, Hcnt 10 and a usable
                ' range of 100, Bufp 51 gives 50*100/100 = 50. Scrol is cleared while VS1 and the
                ' ADisp redraw are updated.
                VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                Call ADisp()
                Scrol = 1
            Else
                Isave = Isave + 1
            End If

            ' If the new row has no Lb1 text, the cursor stays on the previous row.
            If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1
            Call Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
        Else
            ' With Key zero, Enter moves across to the Tan column of the same row.
            Call Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
        End If

        GoTo Key_Down_Exit

Key_Down_Error:
        ' A runtime error shows its number, offers to save when Hflg marks changes, then falls
        ' through to the exit code.
        MsgBox(UpgradeUtility.ResourcesGetString(3828) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            Dim ans As Microsoft.VisualBasic.MsgBoxResult
            ans = MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359))
            If ans = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If

Key_Down_Exit:
        ' The possibly zeroed key is written back, and zero marks the event handled so the box
        ' ignores it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves with an edit pending, commits it as Enter does, but for the row saved in
    ''' oldP and oldI, with the box indexed by that row rather than by the sender.
    ''' </summary>
    Private Sub T3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T3.Leave
        Dim Index As Short = T3.GetIndex(eventSender)
        Dim temp As Integer

        On Error GoTo Makki
        If Kexe = 0 Then
            T3(Index).Visible = False
            Exit Sub
        End If

        ' Psave and Isave are reset from oldP and oldI before any lookup.
        Psave = oldP
        Isave = oldI

        '****** ON-LINE data Ref change *******************************
        If Ptbl(Psave) > Bufend Then
            T3(Index).Text = ""
            T3(Isave).Visible = False
            Kexe = 0
            Exit Sub
        End If
        ' On a failed CheckREF, focus returns to the box; Kexe is cleared, so the next Leave hides
        ' the box without checking again.
        If CheckREF(Isave) = True Then
            T3(Isave).Visible = True
            T3(Isave).Focus()
            Kexe = 0
            Exit Sub
        End If

        TNet(Psave).Ref = Trim(T3(Isave).Text)
        temp = Ptbl(Psave)
        Call Dcount(temp)
        ONet(temp).Ref = Trim(T3(Isave).Text)
        Lb3(Isave).Text = Trim(T3(Isave).Text)
        T3(Isave).Visible = False
        Kexe = 0
        Exit Sub

Makki:
        ' Same error report and save offer as the KeyPress handler, then the handler ends.
        MsgBox(UpgradeUtility.ResourcesGetString(3828) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            Dim ans As Microsoft.VisualBasic.MsgBoxResult
            ans = MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359))
            If ans = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
        Exit Sub


    End Sub
    ''' <summary>
    ''' Navigation and function keys for T4, ignored while any edit is pending: arrows move between
    ''' rows and columns, F1, F2 and Space step the previous row's Tan, and F5 clears the current
    ''' Tan.
    ''' </summary>
    Private Sub T4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles T4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = T4.GetIndex(eventSender)
        Dim ns As Double
        Dim s, ss, s3 As String
        Dim temp As Integer
        Dim ch As String
        s = ""
        ss = ""
        s3 = ""

        If Kexe <> 0 Then Exit Sub

        ' With kflg set and both T2 and T4 blank at this row, the handler returns without acting.
        If kflg <> 0 And Trim(T2(Index).Text) = "" And Trim(T4(Index).Text) = "" Then
            KeyCode = 0
            Exit Sub
        End If

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Left
                ' Left returns to the Ref column of the current row.
                Call Lb3_Click(Lb3.Item(Isave), New System.EventArgs())

            Case System.Windows.Forms.Keys.Up
                ' Up at the top visible row scrolls back one record unless Bufp is already 1;
                ' returning to Bufp 1 sets VS1 to 1 instead of using the formula.
                If Isave = 0 Then
                    If Bufp = 1 Then Exit Sub
                    Bufp = Bufp - 1
                    Call ADisp()
                    Scrol = 0
                    If Bufp = 1 Then
                        VS1.Value = 1
                    Else
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    End If
                    Scrol = 1
                Else
                    Isave = Isave - 1
                End If
                ' The box at the new row is hidden, and DoEvents runs before Lb4_Click opens the
                ' Tan column there.
                T4(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Call Lb4_Click(Lb4.Item(Isave), New System.EventArgs())

            Case System.Windows.Forms.Keys.Down
                ' Down at the bottom row scrolls only while Bufp is at most Bufend - Hcnt, so the
                ' window stops at the last record.
                If Isave = Hcnt - 1 Then
                    If Bufp > Bufend - Hcnt Then Exit Sub
                    Bufp = Bufp + 1
                    Scrol = 0
                    VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    Call ADisp()
                    Scrol = 1
                Else
                    Isave = Isave + 1
                End If
                T4(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Call Lb4_Click(Lb4.Item(Isave), New System.EventArgs())

            Case System.Windows.Forms.Keys.F1, System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Space
                ' Stepping applies only on a row after the first whose box is still empty, and it
                ' needs a non-empty Tan on the previous row.
                If Psave = 1 Or Trim(T4(Index).Text) <> "" Then Exit Sub
                Hflg = 1
                ss = Trim(TNet(Psave - 1).Tan)
                If ss = "" Then Exit Sub
                Call MojiSep(ss, s, s3)
                ' F2 and Space step up. Without a numeric tail, a final letter A–Y or a–y becomes
                ' the next letter ("LN" gives "LO"), while Z, z and other characters leave the box
                ' unchanged. A numeric tail is incremented at its width, so "T09" gives "T10".
                If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.Space Then
                    If s3 = "" Then
                        ch = Strings.Right(ss, 1)
                        If (Asc(ch) >= Asc("A") And Asc(ch) < Asc("Z")) Or (Asc(ch) >= Asc("a") And Asc(ch) < Asc("z")) Then
                            ch = Chr(Asc(ch) + 1)
                            ss = Strings.Left(ss, Len(ss) - 1) & ch
                        Else
                            GoTo Func_Key_Down_Exit
                        End If
                    Else
                        ns = Val(s3) + 1
                        ss = s & Format(ns, New String("0"c, Len(s3)))
                    End If

                    ' A result of 16 or more characters falls back to a copy of the previous Tan.
                    If Len(ss) < 16 Then
                        T4(Index).Text = ss
                    Else
                        T4(Index).Text = TNet(Psave - 1).Tan
                    End If
                Else
                    ' F1 steps down: a final letter B–Z or b–z becomes the previous letter, and a
                    ' numeric tail that would reach zero or below ends the handler with nothing
                    ' filled.
                    If s3 = "" Then
                        ch = Strings.Right(ss, 1)
                        If (Asc(ch) > Asc("A") And Asc(ch) <= Asc("Z")) Or (Asc(ch) > Asc("a") And Asc(ch) <= Asc("z")) Then
                            ch = Chr(Asc(ch) - 1)
                            ss = Strings.Left(ss, Len(ss) - 1) & ch
                        Else
                            GoTo Func_Key_Down_Exit
                        End If
                        T4(Index).Text = ss
                    Else
                        ns = Val(s3) - 1
                        If ns <= 0 Then
                            Exit Sub
                        Else
                            T4(Index).Text = s & Format(ns, New String("0"c, Len(s3)))
                        End If
                    End If
                End If

                ' A True result from CheckTAN leaves the stepped value uncommitted.
                If CheckTAN(Index) = True Then Exit Sub 'ŒÌŽÐƒ`ƒFƒbƒN20050206
                Kexe = 0

                '****** ON-LINE data Tan change *******************************
                TNet(Psave).Tan = Trim(T4(Index).Text)
                ' The stepped value is written to TNet, ONet(Ptbl(Psave)) and Lb4. The cursor then
                ' moves down one row, and at the bottom row the window scrolls with the same VS1
                ' formula.
                temp = Ptbl(Psave)
                Call Dcount(temp)
                ONet(temp).Tan = Trim(T4(Index).Text)
                Lb4(Isave).Text = Trim(T4(Index).Text)
                T4(Index).Visible = False
                System.Windows.Forms.Application.DoEvents()

                Kexe = 0
                '************** key down -> next TEL *************************
                If Isave = Hcnt - 1 Then
                    Bufp = Bufp + 1
                    Scrol = 0
                    VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    Call ADisp()
                    Scrol = 1
                Else
                    Isave = Isave + 1
                End If

                If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1
                ' Key nonzero keeps the cursor in the Tan column; otherwise it goes to the Lb2
                ' column of the next row.
                If Key <> 0 Then
                    Call Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
                Else
                    Call Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
                End If

            Case System.Windows.Forms.Keys.F5
                ' F5 clears the Tan in TNet, ONet and Lb4 only when the box has text, then always
                ' returns to the Ref column.
                ss = Trim(T4(Index).Text)
                If ss <> "" Then

                    TNet(Psave).Tan = ""
                    temp = Ptbl(Psave)
                    ONet(temp).Tan = ""
                    Lb4(Isave).Text = ""

                    T4(Index).Visible = False
                    Hflg = 1
                End If
                Call Lb3_Click(Lb3.Item(Isave), New System.EventArgs())

        End Select
Func_Key_Down_Exit:

    End Sub
    ''' <summary>
    ''' Enter handling for Tan, parallel to T3_KeyPress: Kexe 3, I_Mode(2) and Moji_Mode(2), no zero
    ''' padding, a limit of under 8 characters, and an error handler that ends the application.
    ''' </summary>
    Private Sub T4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = T4.GetIndex(eventSender)
        Dim ns As Double
        Dim s As String
        Dim ss As String
        Dim number_ss As String
        Dim temp As Integer

        ss = ""
        s = ""
        number_ss = ""

        ' on error ‚±‚Ì•“ü‘O‚É‹L’q
        On Error GoTo Key_Down_Error

        ' With kflg set, a row whose three labels are blank takes no keys.
        If kflg <> 0 And Trim(Lb2(Index).Text) = "" And Trim(Lb3(Index).Text) = "" And Trim(Lb4(Index).Text) = "" Then

            KeyAscii = 0
            GoTo Key_Down_exit
        End If

        Hflg = 1

        ' Space sets Kexe, but the filter below drops it because 32 is below 33.
        If KeyAscii = System.Windows.Forms.Keys.Space Then
            Kexe = 3
        End If

        ' Escape restores Svkey and cancels the pending edit.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            T4(Index).Text = Svkey
            Kexe = 0
            GoTo Key_Down_exit

        ElseIf KeyAscii <> 8 And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 33 Or KeyAscii > 255) Then
            KeyAscii = 0
            GoTo Key_Down_exit
        End If

        ' Kexe = 3 marks a pending Tan edit for T4_Leave and blocks T4_KeyDown.
        Kexe = 3

        If KeyAscii <> System.Windows.Forms.Keys.Enter Then
            Sortf = 0
            Keyin = 1
            GoTo Key_Down_exit
        End If

        KeyAscii = 0
        ' On the first row, Enter commits the typed text unchanged.
        If Psave <> 1 Then
            If Trim(T4(Index).Text) = "" Then
                ' A blank entry takes the previous row's Tan, copied when I_Mode(2) is 0.
                ' Otherwise the whole numeric tail is stepped as a Double, with no four-digit cut;
                ' e.g. "T07" becomes "T08".
                If Npara.I_Mode(2) = 0 Then
                    T4(Index).Text = TNet(Psave - 1).Tan
                Else
                    ss = Trim(TNet(Psave - 1).Tan)
                    Call MojiSep(ss, s, number_ss)
                    If Npara.I_Mode(2) = 1 Then
                        ns = Val(number_ss) + 1
                        ss = s & Format(ns, New String("0"c, Len(number_ss)))
                        ' A result of 8 or more characters falls back to a copy.
                        If Len(ss) < 8 Then
                            T4(Index).Text = ss
                        Else
                            T4(Index).Text = TNet(Psave - 1).Tan
                        End If
                    Else
                        ' Decrementing to zero or below keeps the previous value.
                        ns = Val(number_ss) - 1
                        If ns <= 0 Then
                            T4(Index).Text = TNet(Psave - 1).Tan
                        Else
                            T4(Index).Text = s & Format(ns, New String("0"c, Len(number_ss)))
                        End If
                    End If
                End If
            Else   'LINEˆÈŠOƒL[–¼Å‰‚ÌüˆÊ"_"“ü‚ê‚é
                ss = Trim(T4(Index).Text)
                Call MojiSep(ss, s, number_ss)
                ' An empty leading part takes the previous Tan's leading part when Moji_Mode(2) is
                ' 1, e.g. previous "T12" and typed "5" give "T5".
                If s = "" And Npara.Moji_Mode(2) = 1 Then
                    ss = Trim(TNet(Psave - 1).Tan)
                    Call MojiSep(ss, s, number_ss)
                    T4(Index).Text = s & T4(Index).Text
                End If
            End If
        End If

        ' A True result from CheckTAN keeps the box open with Kexe still 3.
        If CheckTAN(Index) = True Then GoTo Key_Down_exit '“d˜b”ÍˆÍƒ`ƒFƒbƒN

        Kexe = 0

        '****** ON-LINE data Tan change **********************************
        If Ptbl(Psave) > Bufend Then
            ' A row mapped beyond Bufend has no record, so the entry is cleared.
            T4(Index).Text = ""
            GoTo Key_Down_exit
        End If

        ' The commit writes to TNet by Psave, to ONet by Ptbl(Psave) and to Lb4 by Isave.
        TNet(Psave).Tan = Trim(T4(Index).Text)
        temp = Ptbl(Psave)
        Call Dcount(temp)
        ONet(temp).Tan = Trim(T4(Index).Text)
        Lb4(Isave).Text = Trim(T4(Index).Text)
        T4(Index).Visible = False

        ' At the bottom row the scroll bar moves by one step and is made visible, rather than
        ' being recomputed from Bufp.
        If Isave = Hcnt - 1 Then
            Bufp = Bufp + 1
            Scrol = 0
            VS1.Value = VS1.Value + 1
            VS1.Visible = True
            Call ADisp()
            Scrol = 1
        Else
            Isave = Isave + 1
        End If

        ' A row without Lb1 text is not entered; the cursor stays on the previous row.
        If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1

        ' Key nonzero stays in the Tan column; otherwise the next row's Lb2 column opens.
        If Key <> 0 Then
            Call Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
        Else
            Call Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
        End If

        GoTo Key_Down_exit


Key_Down_Error:
        ' After a confirmed DiskSave, Henkou.txt in PUT_DIR is deleted and rewritten with "1".
        MsgBox(UpgradeUtility.ResourcesGetString(5415) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            Dim ans As Microsoft.VisualBasic.MsgBoxResult
            ans = MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359))
            If ans = MsgBoxResult.Yes Then
                DiskSave()
                ss = PathUtility.PUT_DIR & "Henkou.txt"
                FileUtility.FileDelete(ss)
                FileUtility.ReportWriter(ss, "1")
            End If
        End If

        ' netinter.txt is deleted and End terminates the application, so an error here never
        ' returns to the form.
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt")

        End

Key_Down_exit:
        ' Zeroed keys are marked handled so the box ignores them.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits a pending Tan edit when focus leaves, using oldP and oldI as T3_Leave does.
    ''' </summary>
    Private Sub T4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T4.Leave
        Dim Index As Short = T4.GetIndex(eventSender)
        Dim temp As Integer


        On Error GoTo Makki
        If Kexe = 0 Then
            T4(Index).Visible = False
            Exit Sub
        End If


        Psave = oldP
        Isave = oldI

        '****** ON-LINE data Tan change *******************************
        If Ptbl(Psave) > Bufend Then
            T4(Index).Text = ""
            T4(Isave).Visible = False
            Kexe = 0
            Exit Sub
        End If

        ' A failed CheckTAN refocuses the box but leaves Kexe set, so every later Leave runs the
        ' check again until it passes.
        If CheckTAN(Isave) = True Then  'ŒÌŽÐƒ`ƒFƒbƒN
            T4(Isave).Visible = True
            T4(Isave).Focus()
            Exit Sub
        End If


        TNet(Psave).Tan = Trim(T4(Isave).Text)
        temp = Ptbl(Psave)
        Call Dcount(temp)
        ONet(temp).Tan = Trim(T4(Isave).Text)
        Lb4(Isave).Text = Trim(T4(Isave).Text)
        T4(Isave).Visible = False
        Kexe = 0
        Exit Sub

Makki:
        ' Reports the error and offers DiskSave when Hflg is set.
        MsgBox(UpgradeUtility.ResourcesGetString(5415) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            Dim ans As Microsoft.VisualBasic.MsgBoxResult
            ans = MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359))
            If ans = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Accepts only digits, backspace, Enter, code 16 and Escape. Escape restores Svkey and still
    ''' passes through, while Enter is consumed without further action.
    ''' </summary>
    Private Sub T6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            T6.Text = Svkey
        ElseIf KeyAscii <> 8 And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And KeyAscii <> System.Windows.Forms.Keys.Escape And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Enter Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub T6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T6.Leave

    End Sub


    ''' <summary>
    ''' Accepts only digits and the same control keys, with no Escape restore; Enter is consumed and
    ''' moves focus to _SSCommand4_0.
    ''' </summary>
    Private Sub T66_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T66.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii <> 8 And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And KeyAscii <> System.Windows.Forms.Keys.Escape And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Enter Then
            KeyAscii = 0
            _SSCommand4_0.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts any character; Enter is consumed and moves focus to T66 when Check1(1) is checked,
    ''' otherwise to _SSCommand4_0.
    ''' </summary>
    Private Sub T67_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T67.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            KeyAscii = 0
            If Check1(1).Checked = True Then
                T66.Focus()
            Else
                _SSCommand4_0.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On Enter, assigns the typed number to SGRP2 of every TNet and ONet record whose trimmed Sig
    ''' equals the current row's Lb2 text, then redraws.
    ''' </summary>
    Private Sub T8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T8.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim ns, i As Short
        Dim s As String

        On Error GoTo Key_Down_Error
        ' The blank-row test uses row Isave, since the sender here has no index.
        If kflg <> 0 And Trim(Lb2(Isave).Text) = "" And Trim(Lb3(Isave).Text) = "" And Trim(Lb4(Isave).Text) = "" Then
            KeyAscii = 0
            GoTo Key_Down_exit
        End If

        Hflg = 1

        ' Kexe is set before the key is examined, so even a dropped key leaves an edit marked
        ' pending.
        Kexe = 3

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            T8.Text = Svkey
            Kexe = 0
            GoTo Key_Down_exit

        ElseIf KeyAscii <> 8 And KeyAscii <> System.Windows.Forms.Keys.Enter And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
            GoTo Key_Down_exit
        End If

        ' Digits and backspace reach the box after Sortf is cleared.
        If KeyAscii <> System.Windows.Forms.Keys.Enter Then
            Sortf = 0
            GoTo Key_Down_exit
        End If

        T8.Text = Trim(T8.Text)
        ' More than three characters, or a value outside 0 to 250, ends the handler with Enter
        ' unconsumed, Kexe still 3 and nothing assigned; "250" is accepted and "251" is not.
        If Len(T8.Text) > 3 Then GoTo Key_Down_exit

        ns = CShort(Val(T8.Text))
        If ns < 0 Or ns > 250 Then GoTo Key_Down_exit

        If Ptbl(Psave) > Bufend Then
            T8.Text = ""
            GoTo Key_Down_exit
        End If

        KeyAscii = 0
        ' Lb2's text, untrimmed, is compared with each trimmed Sig. For example, Lb2 "S3" and T8
        ' "12" set SGRP2 to 12 on every record with Sig "S3" in both TNet (1 to Tend) and ONet (1
        ' to Dcnt).
        s = Lb2(Isave).Text
        For i = 1 To Tend
            If Trim(TNet(i).Sig) = s Then
                TNet(i).SGRP2 = ns
            End If
        Next
        For i = 1 To Dcnt
            If Trim(ONet(i).Sig) = s Then
                ONet(i).SGRP2 = ns
            End If
        Next


        Kexe = 0
        T8.Visible = False
        ' ADisp redraws the rows so they show the new grouping.
        Call ADisp()
        GoTo Key_Down_exit

Key_Down_Error:
        ' Resume Next continues with the statement after the one that failed, so the loops and
        ' exit code still run.
        MsgBox(UpgradeUtility.ResourcesGetString(1520) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Resume Next

Key_Down_exit:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
