' Handles several panels of the Netmain form: a bulk-change panel (F17) that runs Allchange, a
' dictionary panel (F27) that lists, exports or deletes BK_Tbl entries and their .BNK files, a
' panel (F22) that clears PSWAPG, a search panel (F18) that steps through hits from Serch and
' highlights them in Lb1, and a color palette that hands a chosen color to NetCol, GRPcol_Set,
' Colset or W_COL. Each close path here hides its panel and re-enables F1, F11 and F14, and every
' close path except the F22 one also re-enables F2. Changes set Hflg, which the error handlers of
' the change and search routines read to offer DiskSave before deleting netinter.txt and ending
' the application. Adisp redraws the view after the bulk change, the PSWAPG reset, a search scroll
' and net color updates.
Imports Common
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility

Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

    '------------------ Private Variable Difinitionns ------------------

#Region "Netmain28 メソッド"

    ''' <summary>
    ''' Index 0 validates the F17 fields and runs Allchange for the checked Opt3 option; index 1
    ''' only closes the panel.
    ''' </summary>
    Private Sub SSCommand6_Sub(ByVal Index As Integer)
        Dim i As Byte
        Dim j As Short

        On Error GoTo Err_169

        Select Case Index
            Case 0 '確認ボタン
                ' Confirm needs one of the three Opt3 options and both Txt5 fields non-blank; a
                ' field holding only "*" or "%" is cleared and focused instead of being used.
                If Not Opt3(0).Checked And Not Opt3(1).Checked And Not Opt3(2).Checked Then Exit Sub
                If Trim(Txt5(0).Text) = "" Or Trim(Txt5(1).Text) = "" Then Exit Sub
                If Trim(Txt5(0).Text) = "*" Or Trim(Txt5(0).Text) = "%" Then
                    Txt5(0).Text = ""
                    Txt5(0).Focus()
                    Exit Sub
                End If
                If Trim(Txt5(1).Text) = "*" Or Trim(Txt5(1).Text) = "%" Then
                    Txt5(1).Text = ""
                    Txt5(1).Focus()
                    Exit Sub
                End If

                ' The loop stops at the first checked option, so i is 0, 1 or 2 here; the check
                ' above has already ensured one is checked.
                For i = 0 To 2
                    If Opt3(i).Checked Then Exit For
                Next i
                ' Allchange returns a count: zero shows message 466 and returns with F17 still
                ' open so the fields can be edited, while any other count closes the panel, sets
                ' Hflg, redraws and reports the count.
                j = Allchange(i)
                If j = 0 Then
                    Call MsgBox(ResourcesGetString(466), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                    Exit Sub
                Else
                    F17.Visible = False
                    F1.Enabled = True
                    F2.Enabled = True
                    F11.Enabled = True
                    F14.Enabled = True
                    Hflg = 1
                    Call Adisp()
                    Call MsgBox(Str(j) & ResourcesGetString(2968), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
                    ' Only option 0 resets Sortf to 0.
                    If Opt3(0).Checked Then Sortf = 0
                End If

            ' Case 1 does nothing itself and falls through to the shared close below.
            Case 1

        End Select

        ' The successful confirm path also reaches this point and repeats the same close steps,
        ' which has no further effect.
        F17.Visible = False
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        Exit Sub

' On any runtime error the user may save pending changes, the netinter.txt work file is deleted,
' and End stops the whole application.
Err_169:
        Call MsgBox(ResourcesGetString(2841) & CStr(Err.Number) & ": " & ErrorToString(), , ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If

        FileDelete(PUT_DIR & "netinter.txt")
        End

    End Sub
    ''' <summary>
    ''' Each _SSCommand9_n button passes its own index n to SSCommand9_Sub; the other button and
    ''' option handlers in this file follow the same pattern.
    ''' </summary>
    Private Sub _SSCommand9_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand9_0.Click
        SSCommand9_Sub(0)
    End Sub
    Private Sub _SSCommand9_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand9_1.Click
        SSCommand9_Sub(1)
    End Sub
    Private Sub _SSCommand9_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand9_2.Click
        SSCommand9_Sub(2)
    End Sub
    Private Sub _SSCommand9_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand9_3.Click
        SSCommand9_Sub(3)
    End Sub
    ''' <summary>
    ''' Index 0 lists the entries of group BK_Name, 1 closes F27, 2 deletes the dictionary files, 3
    ''' removes group BK_Name from the dictionary file.
    ''' </summary>
    Private Sub SSCommand9_Sub(ByVal Index As Integer)
        Dim OFile As FileUtility.ReportOut

        Dim i As Short
        Dim ii, Rcount As Integer
        Dim Pbnk As String : Pbnk = ""
        Dim Tdef As String
        Dim Ptan As String : Ptan = ""
        Dim Pbk As String : Pbk = ""
        Dim Outstr As String : Outstr = ""
        Dim impout As String : impout = ""
        Dim Rbnk() As Common.BNKPARA = Nothing
        Dim dlg As DialogUtility.SaveFileDialogEX

        On Error GoTo Err_9

        Select Case Index
            Case 1
' PR_EXT is also the GoTo target of cases 2 and 3 and of the CSV export, so each finished action
' here closes F27 and re-enables the other panels.
PR_EXT:
                F27.Visible = False
                F1.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                F2.Enabled = True
                Exit Sub

            Case 2 '辞書ファイルの消去
                If MsgBox(ResourcesGetString(3286), MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
                ' Three files are removed: the .BNK beside DPath, the one named from PCname2, and
                ' DUMMY.BNK in TEMP_DIR; BNK_DEL and Hflg are then set to 1.
                Tdef = DPath & ".BNK"
                FileDelete(Tdef)

                Tdef = PCname2 & ".BNK"
                FileDelete(Tdef)
                Tdef = TEMP_DIR & "DUMMY.BNK"
                FileDelete(Tdef)
                BNK_DEL = 1
                Hflg = 1 : GoTo PR_EXT

            Case 3
                '単語の消去
                If BK_Name = "" Or BK_Name = ResourcesGetString(8514) Then
                    Call MsgBox(ResourcesGetString(3697), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
                If MsgBox(ResourcesGetString(11126) & vbLf & "  [" & BK_Name & "]", MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
                Fnm = PCname2 & ".BNK"
                ii = 0 : Rcount = 0
                Rcount = FileUtility.GetFileSize(Fnm, -1)
                ' Rcount becomes the last record index: a 300-byte file with 100-byte records
                ' gives 2, meaning records 0 to 2. A file shorter than one record skips the
                ' loop, leaves ii at 0, and leads to all dictionary files being deleted below.
                If Rcount >= Len(BK_Tbl(0)) Then
                    Rcount = Rcount / Len(BK_Tbl(0)) - 1
                    ReDim_UTILITY.DoReDim(BK_Tbl, Rcount, False)
                    ReDim_UTILITY.DoReDim(Rbnk, Rcount, False)
                    Call DataSetLibrary.DataSet.ActiveBoardFile().Bnk.LoadWork(Fnm, Rbnk)
                    ' Kept records are packed to the front of BK_Tbl in file order; a record
                    ' survives only if its part is non-blank and differs from BK_Name. Example:
                    ' five records, two in group BK_Name and one blank, leave ii = 2.
                    For i = 0 To Rcount
                        If Not Trim(Rbnk(i).part) = "" And Not Trim(Rbnk(i).part) = BK_Name Then
                            BK_Tbl(ii) = Rbnk(i) : ii = ii + 1
                        End If
                    Next i
                End If
                ReDim_UTILITY.DoReDim(Rbnk, 0, False)

                ' When nothing survives, the same three files as in case 2 are removed and BKcnt
                ' is 0; otherwise BKcnt becomes the last used index (ii = 2 gives 1), BK_Tbl is
                ' resized to that bound and Fnm is deleted and written again from BK_Tbl.
                If ii = 0 Then
                    Tdef = DPath & ".BNK"
                    FileDelete(Tdef)
                    Tdef = PCname2 & ".BNK"
                    FileDelete(Tdef)

                    Tdef = TEMP_DIR & "DUMMY.BNK"
                    FileDelete(Tdef)
                    BKcnt = 0 : ReDim_UTILITY.DoReDim(BK_Tbl, 0, False)
                Else
                    BKcnt = ii - 1 : ReDim_UTILITY.DoReDim(BK_Tbl, BKcnt, True)
                    FileDelete(Fnm)

                    Call DataSetLibrary.DataSet.ActiveBoardFile().Bnk.SaveWork(Fnm, BK_Tbl)
                End If

                Hflg = 1 : GoTo PR_EXT

            Case 0
        End Select

        '一覧出力
        If BK_Name = "" Then
            Call MsgBox(ResourcesGetString(8515), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub

        ElseIf Not BK_Flg = 0 Then
            Outstr = ResourcesGetString(8510)
            dlg = New DialogUtility.SaveFileDialogEX()
            dlg.Filter = Outstr : dlg.DefaultExt = ".CSV" : dlg.FileName = "" : dlg.CheckPathExists = True
            dlg.OverwritePrompt = True : dlg.Title = ResourcesGetString(9119)
            ' Cancelling the dialog leaves FileName empty and returns before any file is created.
            Call dlg.ShowDialog() : If dlg.FileName = "" Then Exit Sub
            Outstr = dlg.FileName
            OFile = New FileUtility.ReportOut(Outstr, False)
            ' The CSV starts with BK_Name and a comma, then one "BK,TAN" line for each entry in 0
            ' to BKcnt whose trimmed part equals BK_Name.
            OFile.WriteLine(BK_Name & ",")
            ' BK_Tbl_Sort runs only when BKcnt is above 2, that is with at least four entries.
            If BKcnt > 2 Then BK_Tbl_Sort()
            For i = 0 To BKcnt
                If BK_Name = Trim(BK_Tbl(i).part) Then OFile.WriteLine(Trim(BK_Tbl(i).BK) & "," & Trim(BK_Tbl(i).TAN))
            Next i
            OFile.Dispose()
            Call MsgBox(ResourcesGetString(3569), MsgBoxStyle.OkOnly, ResourcesGetString(5360))
            ' The CSV path leaves through PR_EXT, so Wpad is only reached by the text report.
            GoTo PR_EXT
        Else
            impout = Trim(TEMP_DIR & "Work.txt")
            OFile = New FileUtility.ReportOut(impout, False)
            ' The header line holds resource 8517, the current value of Fnm and the result of
            ' SetDate.
            OFile.WriteLine("    " & ResourcesGetString(8517) & Fnm & "    " & SetDate())

            If BKcnt > 2 Then BK_Tbl_Sort()

            For i = 0 To BKcnt
                ' When BK_Name equals the resource 8514 string every entry is listed; otherwise
                ' entries of other groups skip to L_NEXT.
                If BK_Name = ResourcesGetString(8514) Then
                ElseIf Not BK_Name = Trim(BK_Tbl(i).part) Then
                    GoTo L_NEXT
                End If
                ' A blank line and a "[part]" header are written whenever part differs from the
                ' previous listed entry, after flushing pending TAN values, so a group whose
                ' entries are not adjacent gets several headers. Pbk is cleared so the first BK of
                ' each group always gets its own line.
                If Not Trim(BK_Tbl(i).part) = Pbnk Then
                    Pbnk = Trim(BK_Tbl(i).part)
                    If Not Outstr = "" Then OFile.WriteLine(Space(5) & Outstr)
                    Outstr = "" : Pbk = ""

                    OFile.WriteLine("") : OFile.WriteLine("[" & Pbnk & "]")
                End If
                ' Each change of BK flushes the pending values of the previous BK and writes a
                ' line with resource 8516 and the new BK.
                If Not Trim(BK_Tbl(i).BK) = Pbk Then
                    If Not Outstr = "" Then OFile.WriteLine(Space(5) & Outstr) : Outstr = ""
                    Pbk = Trim(BK_Tbl(i).BK)
                    OFile.WriteLine("  " & ResourcesGetString(8516) & ": " & Pbk)
                End If
                ' Each TAN is padded to at least four characters plus a space and appended after
                ' two spaces, so a short TAN adds 7 characters; a line is flushed once it exceeds
                ' 60, so after 9 short values (63 characters) the 10th starts a new line, each
                ' printed with a five-space indent.
                If Len(Outstr) > 60 Then OFile.WriteLine(Space(5) & Outstr) : Outstr = ""

                Ptan = Trim(BK_Tbl(i).TAN)
                If Len(Ptan) < 4 Then Ptan = Ptan & Space(4 - Len(Ptan))
                Ptan = Ptan & " "

                Outstr = Outstr & "  " & Ptan

L_NEXT:
            Next i

            ' The last pending values are written before the report is closed; Wpad then receives
            ' its path.
            If Not Outstr = "" Then OFile.WriteLine(Space(5) & Outstr) : Outstr = ""
            OFile.Close()
            OFile.Dispose()
        End If
        Call Wpad(impout)
        Exit Sub

' Any runtime error shows a message, closes an open output file and stops the routine, so a failed
' write or load changes no dictionary file and reports no success.
Err_9:
        Call MsgBox(ResourcesGetString(1004) & CStr(Err.Number) & " " & ErrorToString(), , ResourcesGetString(1562))
        If Not OFile Is Nothing Then OFile.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Closes F22 and re-enables F1, F11 and F14; F2 is not changed here.
    ''' </summary>
    Private Sub _SSCommand1_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand1_0.Click
        F22.Visible = False
        F1.Enabled = True
        F11.Enabled = True
        F14.Enabled = True

    End Sub
    ''' <summary>
    ''' After a Yes, PSWAPG is set to 0 in both ONet and TNet for entries 1 to Dcnt (index 0 is not
    ''' touched), then the view is redrawn with Scrol held at 0 and Hflg is set.
    ''' </summary>
    Private Sub _SSCommand1_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand1_1.Click
        Dim i As Short
        Dim dummy As String = ResourcesGetString(8495) & vbCr & ResourcesGetString(4368)

        If MsgBox(dummy, MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub
        For i = 1 To Dcnt
            ONet(i).PSWAPG = 0 : TNet(i).PSWAPG = 0
        Next i
        Scrol = 0 : Call Adisp() : Scrol = 1
        Hflg = 1

    End Sub
    Private Sub _SSCommand7_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand7_0.Click
        SSCommand7_Sub(0)
    End Sub
    Private Sub _SSCommand7_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand7_1.Click
        SSCommand7_Sub(1)
    End Sub
    ''' <summary>
    ''' Index 0 runs one search step, index 1 closes F18. State carried between steps: Scont counts
    ''' hits in the current run, Spoint is moved past each hit, SpointS is the highlighted Lb1 row
    ''' and Bufp the first visible record.
    ''' </summary>
    Private Sub SSCommand7_Sub(ByVal Index As Integer)
        Dim j As Byte
        Dim S As Integer, Hdiff As Integer
        Dim OutPh As String = ""
        Dim ss As String : ss = ""
        Dim PinNumber As String = ""

        On Error GoTo Err_167

        Select Case Index
            Case 0
                ' The same option and text checks as in SSCommand6_Sub, but a lone "*" or "%"
                ' simply returns without clearing Txt6.
                If Index = 0 And Not Opt5(0).Checked And Not Opt5(1).Checked And Not Opt5(2).Checked Then Exit Sub
                If Index = 0 And Trim(Txt6.Text) = "" Then Exit Sub
                If Index = 0 And (Trim(Txt6.Text) = "*" Or Trim(Txt6.Text) = "%") Then Exit Sub

                For j = 0 To 2
                    If Opt5(j).Checked Then Exit For
                Next j

                ' For options 0 and 1, when the matching zero flag is 1, the part MojiSep returns
                ' in ss is left-padded with zeros to the configured length. Example: OutPh "R", ss
                ' "5" and a length of 3 make Txt6 "R005"; an empty ss or one already long enough
                ' leaves Txt6 unchanged.
                If j = 0 Then
                    PinNumber = Trim(Txt6.Text)
                    If Npara.SigZeroflg = 1 Then
                        Call MojiSep(PinNumber, OutPh, ss)
                        If Not ss = "" And Len(ss) < Npara.SigZerolen Then
                            Hdiff = Npara.SigZerolen - Len(ss)
                            Txt6.Text = OutPh & New String("0"c, Hdiff) & ss
                        End If
                    End If
                ElseIf j = 1 Then
                    PinNumber = Trim(Txt6.Text)
                    If Npara.RefZeroflg = 1 Then
                        Call MojiSep(PinNumber, OutPh, ss)
                        If Not ss = "" And Len(ss) < Npara.RefZerolen Then
                            Hdiff = Npara.RefZerolen - Len(ss)
                            Txt6.Text = OutPh & New String("0"c, Hdiff) & ss
                        End If
                    End If
                End If
                ' The padded text is back in Txt6 before Serch(j) runs; a result of 0 is treated
                ' as no hit.
                S = Serch(j)

                If S = 0 Then
                    ' Scont tells whether this run already found something: 0 shows message 467,
                    ' otherwise 551; either way the run is reset (Scont 0, Sstart and Spoint at
                    ' Bufp, Sfirst 1) and the caption returns to resource 4360.
                    If Scont = 0 Then
                        Call MsgBox(ResourcesGetString(467), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                    Else
                        Call MsgBox(ResourcesGetString(551), MsgBoxStyle.OkOnly, ResourcesGetString(5359))

                    End If
                    SSCommand7(0).Text = ResourcesGetString(4360)
                    Scont = 0
                    Sstart = Bufp
                    Spoint = Bufp
                    Sfirst = 1
                    Exit Sub
                Else
                    Scont = Scont + 1
                End If

                ' A hit outside the visible rows Bufp to Bufp+Hcnt-1 scrolls so it is visible,
                ' clamped so the window ends at Tend. Example: Tend 100, Hcnt 20, S 95 exceeds 81,
                ' so Bufp becomes 81 and rows 81 to 100 are shown.
                If S < Bufp Or S > Bufp + Hcnt - 1 Then
                    If S > Tend - Hcnt + 1 Then
                        Bufp = Tend - Hcnt + 1
                    Else
                        Bufp = S
                    End If
                    Scrol = 0
                    ' The scrollbar value maps Bufp across Bufend-Hcnt positions onto the range up
                    ' to Maximum-LargeChange+1, so Bufp 1 gives 0; Scrol is 0 while the value is
                    ' set and restored to 1 afterwards.
                    VS1.Value = (Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1) / (Bufend - Hcnt)
                    Scrol = 1
                    Call Adisp() : SpointS = 0
                End If

                ' SpointS still names the row lit by the previous hit (0 after a scroll) and is
                ' reset to &HFFFFFF before row S - Bufp gets &HFF0000; with Bufp 81 and S 95 that
                ' is Lb1(14).
                Lb1(SpointS).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                Hdiff = S - Bufp : SpointS = Hdiff
                Lb1(SpointS).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
                ' Spoint moves one past the hit and the caption changes to resource 5046 for the
                ' next step.
                Spoint = S + 1
                SSCommand7(0).Text = ResourcesGetString(5046)

            Case 1
                ' The current highlight is cleared before F18 closes, so no row stays lit.
                Lb1(SpointS).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                F18.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
        End Select

        Exit Sub

' Handled like Err_169 in SSCommand6_Sub: message, optional DiskSave when Hflg is non-zero,
' deletion of netinter.txt, then End.
Err_167:
        Call MsgBox(ResourcesGetString(5012) & CStr(Err.Number) & ": " & ErrorToString(), , ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If

        FileDelete(PUT_DIR & "netinter.txt")
        End

    End Sub

    ''' <summary>
    ''' Selecting any search option moves the focus to Txt6.
    ''' </summary>
    Private Sub _Opt5_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt5_0.CheckedChanged
        Txt6.Focus()
    End Sub
    Private Sub _Opt5_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt5_1.CheckedChanged
        Txt6.Focus()
    End Sub
    Private Sub _Opt5_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt5_2.CheckedChanged
        Txt6.Focus()
    End Sub
    ''' <summary>
    ''' Only option 2 of Opt12 shows and enables T6 with Label9(1); options 0 and 1 hide both.
    ''' </summary>
    Private Sub _Opt12_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt12_0.CheckedChanged
        T6.Visible = False
        Label9(1).Visible = False
    End Sub
    Private Sub _Opt12_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt12_1.CheckedChanged
        T6.Visible = False
        Label9(1).Visible = False
    End Sub
    Private Sub _Opt12_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt12_2.CheckedChanged
        T6.Visible = True : T6.Enabled = True
        Label9(1).Visible = True
        T6.Focus()
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so the Checked test lets only the
    ''' newly selected Opt1 button call Opt1_Sub.
    ''' </summary>
    Private Sub _Opt1_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_0.CheckedChanged
        If _Opt1_0.Checked Then
            Opt1_Sub(0)
        End If

    End Sub
    Private Sub _Opt1_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_1.CheckedChanged
        If _Opt1_1.Checked Then
            Opt1_Sub(1)
        End If

    End Sub
    Private Sub _Opt1_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_2.CheckedChanged
        If _Opt1_2.Checked Then
            Opt1_Sub(2)
        End If

    End Sub
    Private Sub _Opt1_3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_3.CheckedChanged
        If _Opt1_3.Checked Then
            Opt1_Sub(3)
        End If

    End Sub
    Private Sub _Opt1_4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_4.CheckedChanged
        If _Opt1_4.Checked Then
            Opt1_Sub(4)
        End If

    End Sub
    Private Sub _Opt1_5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_5.CheckedChanged
        If _Opt1_5.Checked Then
            Opt1_Sub(5)
        End If

    End Sub
    Private Sub _Opt1_6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_6.CheckedChanged
        If _Opt1_6.Checked Then
            Opt1_Sub(6)
        End If

    End Sub
    Private Sub _Opt1_7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_7.CheckedChanged
        If _Opt1_7.Checked Then
            Opt1_Sub(7)
        End If

    End Sub
    Private Sub _Opt1_8_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_8.CheckedChanged
        If _Opt1_8.Checked Then
            Opt1_Sub(8)
        End If

    End Sub
    Private Sub _Opt1_9_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_9.CheckedChanged
        If _Opt1_9.Checked Then
            Opt1_Sub(9)
        End If

    End Sub
    Private Sub _Opt1_10_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_10.CheckedChanged
        If _Opt1_10.Checked Then
            Opt1_Sub(10)
        End If

    End Sub
    Private Sub _Opt1_11_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_11.CheckedChanged
        If _Opt1_11.Checked Then
            Opt1_Sub(11)
        End If

    End Sub
    Private Sub _Opt1_12_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt1_12.CheckedChanged
        If _Opt1_12.Checked Then
            Opt1_Sub(12)
        End If

    End Sub
    ''' <summary>
    ''' Turns an index into an OLE color and routes it by state: cflg 1 goes to Colset, wx(13) = 2
    ''' goes to W_COL, a non-empty GRPcol goes to GRPcol_Set, otherwise the color is stored for the
    ''' signal of TNet(Psave).
    ''' </summary>
    Private Sub Opt1_Sub(ByVal Index As Integer)
        Dim COL As Integer

        On Error GoTo BOX3_Err

        ' cflg = 99 makes every index a no-op.
        If cflg = 99 Then Exit Sub

        ' Indices 0 to 10 are fixed OLE color values, 11 cancels, and 12 reads the border color of
        ' _Line12_0 through ColorTranslator.ToOle.
        Select Case Index
            Case 0
                COL = &HFFFFFF
            Case 1
                COL = &HFF
            Case 2
                COL = &H80
            Case 3
                COL = &HFFFF
            Case 4
                COL = &HFF00
            Case 5
                COL = &H8000
            Case 6
                COL = &HFFFF00
            Case 7
                COL = &H808000
            Case 8
                COL = &HFF0000
            Case 9
                COL = &HFF00FF
            Case 10
                COL = &H800080
            Case 11
                ' Index 11 hides F3, clears cflg and goes straight to BOX3_EXIT without changing
                ' any color.
                F3.Visible = False
                cflg = 0
                GoTo BOX3_EXIT
            Case 12
                COL = System.Drawing.ColorTranslator.ToOle(_Line12_0.BorderColor)
        End Select

        ' cflg = 1 passes the color to Colset and returns on either result, leaving F10 open and
        ' wx(13) unchanged.
        If Not cflg = 1 Then
            ' wx(13) = 2 only stores the color in W_COL and returns without setting Hflg or
            ' closing F10.
            If wx(13) = 2 Then
                W_COL = COL
                Exit Sub
            End If
            Hflg = 1 : Kexe = 0

            ' The first NetCol entry in 1 to Coln-1 whose trimmed SIG matches the signal of
            ' TNet(Psave) gets the color; with no match AddNetColor is called; both paths redraw
            ' via Adisp.
            If GRPcol = "" Then
                Dim i As Short
                Dim mojic As String : mojic = Trim(TNet(Psave).Sig)
                For i = 1 To Coln - 1
                    If Trim(NetCol(i).SIG) = mojic Then NetCol(i).col = COL : GoTo COL_SET
                Next i
                Call AddNetColor(COL, mojic)
COL_SET:
                Call Adisp()
            Else
                ' Redraw, closing F3 and clearing cflg and GRPcol happen only when GRPcol_Set
                ' returns True; F10 closes at BOX3_EXIT either way.
                If GRPcol_Set(COL) Then
                    Call Adisp() : F3.Visible = False : cflg = 0 : GRPcol = ""
                End If

            End If
        Else
            If Colset(COL) Then Exit Sub
            Exit Sub
        End If

BOX3_EXIT:
        F10.Visible = False
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        ' Resetting wx(13) to -1 on close means the W_COL branch is not taken again until wx(13)
        ' is set to 2.
        wx(13) = -1
        Exit Sub

' Unlike the change and search routines, this handler only shows the message and does not end the
' application.
BOX3_Err:
        Call MsgBox(ResourcesGetString(1004) & CStr(Err.Number) & " " & ErrorToString(), , ResourcesGetString(1562))
    End Sub

    ''' <summary>
    ''' _Line1_0 to _Line11_0 call Opt1_Sub with an index one below the number in their names, so a
    ''' click acts like picking the matching Opt1 color.
    ''' </summary>
    Private Sub _Line1_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line1_0.Click
        Opt1_Sub(0)
    End Sub
    Private Sub _Line2_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line2_0.Click
        Opt1_Sub(1)
    End Sub
    Private Sub _Line3_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line3_0.Click
        Opt1_Sub(2)
    End Sub
    Private Sub _Line4_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line4_0.Click
        Opt1_Sub(3)
    End Sub
    Private Sub _Line5_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line5_0.Click
        Opt1_Sub(4)
    End Sub
    Private Sub _Line6_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line6_0.Click
        Opt1_Sub(5)
    End Sub
    Private Sub _Line7_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line7_0.Click
        Opt1_Sub(6)
    End Sub
    Private Sub _Line8_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line8_0.Click
        Opt1_Sub(7)
    End Sub
    Private Sub _Line9_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line9_0.Click
        Opt1_Sub(8)
    End Sub
    Private Sub _Line10_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line10_0.Click
        Opt1_Sub(9)
    End Sub
    Private Sub _Line11_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Line11_0.Click
        Opt1_Sub(10)
    End Sub
    ''' <summary>
    ''' Each _Cmd144_n button passes its own index n to Cmd144_Sub.
    ''' </summary>
    Private Sub _Cmd144_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd144_0.Click
        Cmd144_Sub(0)
    End Sub
    Private Sub _Cmd144_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd144_1.Click
        Cmd144_Sub(1)
    End Sub
    Private Sub _Cmd144_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd144_2.Click
        Cmd144_Sub(2)
    End Sub
    Private Sub _Cmd144_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd144_3.Click
        Cmd144_Sub(3)
    End Sub
    Private Sub _Cmd144_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd144_4.Click
        Cmd144_Sub(4)
    End Sub
#End Region

End Class
