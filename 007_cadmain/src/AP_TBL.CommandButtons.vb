' Handles the six command buttons of a form that lists a D-code table held in the shared array
' tbl, whose entries 1 to TBL_MAX each carry a code cd, a type typ and size values R. Button 0
' applies the table, either by picking one listed code as the current D-code or by merging
' temporary codes above 9999 back into the board data and saving. Buttons 2 and 4 save the table
' to, or load it from, an APT file. Button 3 re-sorts it, button 5 writes a text report, and
' button 1 closes the form. The nine visible rows D_COD, keijo and SIZ show tbl(TOP_DISP + row +
' 1), and every sort is followed by TBL_DISP for each entry so the rows match the new order.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class AP_TBL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All six buttons share this handler, and Index is the button's position in the FM_cmd control
    ''' array. The If blocks below are tested in order. Index 3 is the one branch without Exit Sub,
    ''' so it runs on past the remaining tests into the code at ERR_.
    ''' </summary>
    Private Sub FM_cmd_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _FM_cmd_1.Click, _FM_cmd_0.Click, _FM_cmd_2.Click, _FM_cmd_3.Click, _FM_cmd_4.Click, _FM_cmd_5.Click
        Dim dummy_CF As Short
        Dim SortTyp As Short
        Dim TF_FLG As Boolean
        Dim REP_NAME As String = ""
        Dim FILE_NAME As String = ""
        Dim IND, ind2, ind3, j As Short
        Dim TSTR(8), tt, tpos As String
        Dim DUMMY As Integer
        Dim STYP(8) As Short
        Dim REPOUT As FileUtility.ReportOut = Nothing

        ' Error 70 shows a message and leaves. Errors after the writer on the statement
        ' labelled 99 is created and error 340 resume at the next statement, and error 32755
        ' leaves. Any other error shows its description and ends the handler.
        On Error GoTo ERR_

        Dim tr As Single
        Dim t As Short
        Dim i, si, ti, vi As Integer
        Dim xi, yi As Integer
        Dim di, ri, li As Integer
        Dim k As Integer
        Dim w As Integer
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(eventSender, FM_cmd)

        IND = Index
        ' BK_CD_IND is the row (0 to 8) last chosen in the list, or -1 for none. That row's check
        ' is cleared first, so no row stays shown as chosen after any button.
        If BK_CD_IND >= 0 Then D_COD(BK_CD_IND).Checked = False
        ' wx(12) = 30 selects the mode in which button 0 picks one listed code as the current
        ' D-code. In that mode DC_SET is set back to the standard flat style before any button is
        ' acted on.
        If DD_Data_MODULE.wx(12) = 30 Then
            MIRACLE_1.DC_SET.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        End If
        ' Closing resets BK_CD_IND, so the next opening starts with no row chosen.
        If IND = 1 Then
            Me.Visible = False
            BK_CD_IND = -1
            Me.Close()
            Exit Sub
        End If
        If IND = 0 Then
            ' The timer is armed with timer1_sw = 6 and a 2000 ms interval before any of the exits
            ' below, so it runs even when the apply stops early.
            DD_Data_MODULE.timer1_sw = 6
            MIRACLE_1.Timer1.Interval = 2000
            MIRACLE_1.Timer1.Enabled = True
            ' In pick mode nothing can be applied until a row has been chosen.
            If DD_Data_MODULE.wx(12) = 30 And BK_CD_IND = -1 Then Exit Sub
            If DD_Data_MODULE.wx(12) = 30 Then
                ' A row whose code text ends with an asterisk cannot be picked, and the button
                ' then does nothing.
                If Microsoft.VisualBasic.Right(D_COD(BK_CD_IND).Text, 1) = "*" Then
                    Exit Sub
                End If
                MIRACLE_1.DC_SET.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                MIRACLE_1.keijo.Image = keijo(BK_CD_IND).Image
                MIRACLE_1.keijo.Visible = True
                ' A row maps to a table entry by adding the scroll offset and one, since tbl is
                ' 1-based. With TOP_DISP = 3 and row 2, the picked entry is tbl(6).
                FileLyoutModule.D_code = tbl(TOP_DISP + BK_CD_IND + 1).cd
                ' The status text has the form ST=stack code:D code R=, followed by R(0) as
                ' formatted by GDS, for example ST=1:D12 R= and the size.
                MIRACLE_1.DC_SET.Text = "ST=" & CStr(FileLyoutModule.stack_cd) & ":D" & CStr(FileLyoutModule.D_code) & " R=" & StringUtility.GDS(tbl(TOP_DISP + BK_CD_IND + 1).R(0))
                Call DCODE_HABA_SET()
                ' When mini window 12 is shown, its width and D-code labels are refreshed. The
                ' width comes from the board's DC_TBL entry with the same code; if several match
                ' the last one wins, and if none match wy(5) keeps its old value.
                If DD_Data_MODULE.mini_win_ON(12) = DD_Data_MODULE.ShowStatus.Show Then
                    DD_Data_MODULE.wx(5) = FileLyoutModule.D_code
                    For i = 1 To BoadFileModule.DC_TBL_MAX()
                        If BoadFileModule.DC_TBL(i).cd = FileLyoutModule.D_code Then
                            DD_Data_MODULE.wy(5) = BoadFileModule.DC_TBL(i).R(0)
                        End If
                    Next
                    HOLE_OTHR.HABA.Text = UpgradeUtility.ResourcesGetString(4592) & CStr(DD_Data_MODULE.wy(5)) & "mm"
                    HOLE_OTHR.DCODE.Text = "D " & CStr(FileLyoutModule.D_code)
                End If
                ' When mini window 15 is shown, it is told of the new D-code through SetF_DC.
                If DD_Data_MODULE.mini_win_ON(15) = DD_Data_MODULE.ShowStatus.Show Then
                    ONE_P.SetF_DC()
                End If
                MSG_DISP(999)
                Exit Sub
            End If

            ' If CheckPTNExec returns True, the apply stops before anything is sorted, merged or
            ' saved.
            If CheckPTNExec() = True Then
                Exit Sub
            End If

            ' The table is sorted and every entry is redrawn from the top row. With one entry or
            ' none, neither the sort nor the redraw happens.
            If TBL_MAX > 1 Then
                SortTyp = 1
                SORT_PRC()
                VS1.Value = 0
                TOP_DISP = 0
                For si = 1 To TBL_MAX
                    TBL_DISP(si - 1, si, 2)
                Next si
            End If
            TF_FLG = True
            ' Each entry whose code is not already in the board's DC_TBL is matched against the
            ' temporary codes (cd above 9999) kept in TBL_EX. ind2 ends as 1 for a code found in
            ' DC_TBL, 0 when nothing matches, or the matched temporary code, which is then
            ' replaced by the entry's own code throughout the board data.
            For ti = 1 To TBL_MAX
                ind2 = 0
                For ind3 = 1 To BoadFileModule.DC_TBL(0).cd
                    If tbl(ti).cd = BoadFileModule.DC_TBL(ind3).cd Then
                        ind2 = 1
                        Exit For
                    End If
                Next
                If ind2 = 0 Then
                    For ind3 = 1 To FILE_LYOUT.TBL_EX(0).cd
                        ' Only types 0 and 1 are matched: type 0 needs equal R(0), and type 1
                        ' needs equal R(0) and R(1). Temporary codes of any other type are never
                        ' merged and stay in TBL_EX.
                        If FILE_LYOUT.TBL_EX(ind3).cd > 9999 And tbl(ti).typ = FILE_LYOUT.TBL_EX(ind3).typ Then
                            If tbl(ti).typ = 0 Then
                                If tbl(ti).R(0) = FILE_LYOUT.TBL_EX(ind3).R(0) Then
                                    ind2 = FILE_LYOUT.TBL_EX(ind3).cd
                                    Exit For
                                End If
                            ElseIf tbl(ti).typ = 1 Then
                                If tbl(ti).R(0) = FILE_LYOUT.TBL_EX(ind3).R(0) And tbl(ti).R(1) = FILE_LYOUT.TBL_EX(ind3).R(1) Then
                                    ind2 = FILE_LYOUT.TBL_EX(ind3).cd
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    ' ind3 still holds the matched index, because Exit For leaves the loop
                    ' variable in place. Later entries shift down one slot over it and the count
                    ' in TBL_EX(0).cd drops by one; a match in the last slot needs no shift.
                    ' Example: with count 4 and a match at 2, slot 3 moves to 2 and slot 4 to 3,
                    ' and the count becomes 3.
                    If ind2 <> 0 Then
                        If ind3 < FILE_LYOUT.TBL_EX(0).cd Then
                            For t = ind3 + 1 To FILE_LYOUT.TBL_EX(0).cd
                                FILE_LYOUT.TBL_EX(t - 1).cd = FILE_LYOUT.TBL_EX(t).cd
                                FILE_LYOUT.TBL_EX(t - 1).typ = FILE_LYOUT.TBL_EX(t).typ
                                For tr = 0 To 4
                                    FILE_LYOUT.TBL_EX(t - 1).R(tr) = FILE_LYOUT.TBL_EX(t).R(tr)
                                Next
                            Next
                        End If
                        FILE_LYOUT.TBL_EX(0).cd = FILE_LYOUT.TBL_EX(0).cd - 1
                        ' Stack entries with codes 1 to 9999 have eight D-code slots. Each slot
                        ' holding the temporary code is rewritten with the entry's code through
                        ' ActiveBoardFile.Stack.SetDC.
                        For ind3 = 1 To BoadFileModule.ST_TABL(0).SCD
                            If BoadFileModule.ST_TABL(ind3).SCD > 0 And BoadFileModule.ST_TABL(ind3).SCD < 10000 Then
                                For tr = 0 To 7
                                    If BoadFileModule.ST_TABL(ind3).DC(tr) = ind2 Then
                                        DataSetLibrary.DataSet.ActiveBoardFile.Stack.SetDC(ind3, tr, tbl(ti).cd)
                                    End If
                                Next
                            End If
                        Next
                        ' All 300 TF_IX slots are scanned; a slot counts when flg = 1 and LNO is
                        ' below 255 or is 272 or 273. Its TF_DT records from SP up to EP are
                        ' walked: records with flg 0 are stepped over, and an IID 9 record jumps
                        ' to the index held in its R(0). Any other record not of typ 13 has its
                        ' DCD replaced when it equals the temporary code.
                        For ind3 = 0 To 299
                            If BoadFileModule.TF_IX(ind3).flg = 1 Then
                                If BoadFileModule.TF_IX(ind3).LNO < 255 Or BoadFileModule.TF_IX(ind3).LNO = 272 Or BoadFileModule.TF_IX(ind3).LNO = 273 Then
                                    tr = BoadFileModule.TF_IX(ind3).SP
                                    Do While tr < BoadFileModule.TF_IX(ind3).EP
                                        BoadFileModule.TFDT = BoadFileModule.TF_DT(tr)
                                        If BoadFileModule.TFDT.flg = 0 Then
                                            tr = tr + 1
                                        ElseIf BoadFileModule.TFDT.IID = 9 Then
                                            tr = BoadFileModule.TFDT.R(0)
                                        Else
                                            If BoadFileModule.TFDT.typ <> 13 Then
                                                If BoadFileModule.TFDT.DCD = ind2 Then
                                                    DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetDCD(tr, tbl(ti).cd)
                                                End If
                                            End If
                                            tr = tr + 1
                                        End If
                                    Loop
                                End If
                            End If
                        Next ind3
                        ' Slots 1 to BF_IX(0).SP(0) - 1 are visited. For each slot, two BTF_DT
                        ' ranges (t = 0 and 1) are walked the same way as above, except that no
                        ' flg test is made.
                        For ind3 = 1 To CShort(BoadFileModule.BF_IX(0).SP(0) - 1)
                            For t = 0 To 1
                                tr = BoadFileModule.BF_IX(ind3).SP(t)
                                Do While tr < BoadFileModule.BF_IX(ind3).EP(t)
                                    BoadFileModule.TFDT = BoadFileModule.BTF_DT(tr)
                                    If BoadFileModule.TFDT.IID = 9 Then
                                        tr = BoadFileModule.TFDT.R(0)
                                    Else
                                        If BoadFileModule.TFDT.typ <> 13 Then
                                            If BoadFileModule.TFDT.DCD = ind2 Then
                                                DataSetLibrary.DataSet.ActiveBoardFile.Bfdt.SetDCD(tr, tbl(ti).cd)
                                            End If
                                        End If
                                        tr = tr + 1
                                    End If
                                Loop
                            Next
                        Next ind3
                        ' TFDT_UPDATE_SW(0) is raised to 1 only from 0, so any other nonzero value
                        ' already set is kept.
                        If BoadFileModule.TFDT_UPDATE_SW(0) = 0 Then
                            BoadFileModule.TFDT_UPDATE_SW(0) = 1
                        End If
                    End If
                End If
            Next ti
            SortTyp = 1
            ' With the temporary codes merged, DC_TBL_SET is called with True. The status text is
            ' then rebuilt from whichever entry carries the current D_code, and stays unchanged
            ' when no entry does.
            DC_TBL_SET(TF_FLG)
            For vi = 1 To TBL_MAX
                If tbl(vi).cd = FileLyoutModule.D_code Then
                    MIRACLE_1.DC_SET.Text = "ST=" & CStr(FileLyoutModule.stack_cd) & ":D" & CStr(FileLyoutModule.D_code) & " R=" & StringUtility.GDS(tbl(vi).R(0))
                    Exit For
                End If
            Next vi
            Call DCODE_HABA_SET()
            ' When DCD_UPD_sw is 1, the view is redrawn, pending window messages are processed,
            ' and PickAll and MapAll are run. PickAll's return value is not used.
            If DCD_UPD_sw = 1 Then
                REDRAW_WIN()
                System.Windows.Forms.Application.DoEvents()
                DUMMY = PickAll()
                MapAll()
            End If
            BK_CD_IND = -1
            ' When the board file exists and M_USER_SW is 1, the table is saved and CF_TFDT_SET is
            ' called. A result of 2 in dummy_CF ends the apply without CF_TFDT_PUT and without the
            ' save below.
            If FileUtility.GetFileExists(FileLyoutModule.B_FILE_NAME) And CF_Datas.M_USER_SW = 1 Then
                DataSetLibrary.DataSet.ActiveBoardFile.Apt.Save(FileLyoutModule.B_FILE_NAME)
                Call CF_TFDT_SET(1, dummy_CF)
                If dummy_CF = 2 Then Exit Sub
                Call CF_TFDT_PUT(10, 0, 0, 0)
            End If
            ' This save runs whether or not the branch above ran.
            DataSetLibrary.DataSet.ActiveBoardFile.Apt.Save(FileLyoutModule.B_FILE_NAME)
            Exit Sub

        End If
        If IND = 2 Then
            ' For save-as, the form is moved to top 271 and pending messages are processed before
            ' the dialog opens.
            Me.Top = 271
            Call System.Windows.Forms.Application.DoEvents()
            ' The suggested name is the board file's name with an APT extension, or empty when no
            ' board file name is set.
            If Len(FileLyoutModule.B_FILE_NAME) > 0 Then
                REP_NAME = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "APT")
            Else
                REP_NAME = ""
            End If

            Dim dialog As New DialogUtility.SaveFileDialogEX()
            dialog.DefaultExt = "APT"
            dialog.Title = UpgradeUtility.ResourcesGetString(1515)
            dialog.Filter = UpgradeUtility.ResourcesGetFilter(1503)
            If Not FileLyoutModule.License.IsViewer() Then
                dialog.InitialDirectory = PathUtility.PCB_DIR
            Else
                dialog.InitialDirectory = PathUtility.GBR_DIR
            End If
            dialog.FileName = REP_NAME

            If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            If TBL_MAX > 1 Then
                SortTyp = 2
                SORT_PRC()
                VS1.Value = 0
                TOP_DISP = 0
                For xi = 1 To TBL_MAX
                    TBL_DISP(xi - 1, xi, 2)
                Next xi
            End If
            ' TF_FLG is True only when the user kept the suggested name, compared without regard
            ' to case. The first DC_TBL_SET call gets that flag, and the call after the save
            ' always gets True.
            If LCase(REP_NAME) = LCase(dialog.FileName) Then
                TF_FLG = True
            Else
                TF_FLG = False
            End If
            SortTyp = 2
            DC_TBL_SET(TF_FLG)

            REP_NAME = dialog.FileName
            DataSetLibrary.DataSet.ActiveBoardFile.Apt.Save(REP_NAME)
            TF_FLG = True
            SortTyp = 3
            DC_TBL_SET(TF_FLG)
            Exit Sub

        End If
        ' Re-sorting only reorders and redraws the rows; nothing is saved.
        If IND = 3 Then
            If TBL_MAX > 1 Then
                SortTyp = 3
                SORT_PRC()
                VS1.Value = 0
                TOP_DISP = 0
                For yi = 1 To TBL_MAX
                    TBL_DISP(yi - 1, yi, 2)
                Next yi
            End If
        End If
        If IND = 4 Then
            System.Windows.Forms.Application.DoEvents()
            If Len(FileLyoutModule.B_FILE_NAME) > 0 Then
                REP_NAME = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "APT")
            Else
                REP_NAME = ""
            End If

            Dim dialog As New DialogUtility.OpenFileDialogEX()
            dialog.DefaultExt = "APT"
            dialog.Title = UpgradeUtility.ResourcesGetString(1514)
            dialog.Filter = UpgradeUtility.ResourcesGetFilter(1503)
            If Not FileLyoutModule.License.IsViewer() Then
                dialog.InitialDirectory = PathUtility.PCB_DIR
            Else
                dialog.InitialDirectory = PathUtility.GBR_DIR
            End If

            dialog.FileName = REP_NAME

            If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            ' Only when the suggested name is kept does TF_FLG become True, and only then are the
            ' file's temporary codes above 9999 kept in TBL_EX. With another name they are read
            ' and dropped, and TBL_EX keeps its earlier contents.
            If LCase(REP_NAME) = LCase(dialog.FileName) Then
                TF_FLG = True
            Else
                TF_FLG = False
            End If

            Dim APTFILE As FileAccessor = New FileAccessor

            APTFILE.Open(dialog.FileName)

            ' All nine visible rows are blanked first: the code text becomes D***, the image is
            ' copied from keijo(9), and the size is cleared.
            For di = 0 To 8
                D_COD(di).Text = "D***"
                keijo(di).Image = keijo(9).Image
                SIZ(di).Text = ""
            Next di
            DISP_MAX = -1
            TBL_MAX = 0
            TOP_DISP = 0
            ind3 = 0
            ' tbl is cut down to its slot 0, which is then reused as the read buffer for every
            ' record.
            ReDim_UTILITY.DoReDim(tbl, 0, False)
            If TF_FLG = True Then
                ReDim_UTILITY.DoReDim(FILE_LYOUT.TBL_EX, 0, False)
            End If
            ' Record 1 of the file is a header whose cd gives the number of entries, which follow
            ' in records 2 to cd + 1. For example, a header cd of 3 means records 2, 3 and 4 are
            ' read.
            APTFILE.GetData(tbl(0), 1)
            j = tbl(0).cd
            For ri = 1 To j
                APTFILE.GetData(tbl(0), ri + 1)
                ' Codes above 9999 go to TBL_EX, which grows one slot at a time and is counted in
                ' ind3; all other codes are appended to tbl. A file holding codes 10, 11 and 10001
                ' therefore gives TBL_MAX = 2 and, when TF_FLG is True, one TBL_EX entry.
                If tbl(0).cd > 9999 Then
                    If TF_FLG = True Then
                        ind3 = ind3 + 1
                        ReDim_UTILITY.DoReDim(True, FILE_LYOUT.TBL_EX, ind3)
                        FILE_LYOUT.TBL_EX(ind3) = tbl(0)
                    End If
                Else
                    TBL_MAX = TBL_MAX + 1
                    ReDim_UTILITY.DoReDim(True, tbl, TBL_MAX)
                    tbl(TBL_MAX) = tbl(0)
                End If
            Next
            APTFILE.Close()
            If TF_FLG = True Then
                FILE_LYOUT.TBL_EX(0).cd = ind3
            End If
            ' Slot 0 is given the entry count only after the reads, since it served as the buffer
            ' during them.
            tbl(0).cd = TBL_MAX
            For li = 1 To TBL_MAX
                TBL_DISP(li - 1, li, 1)
            Next li

            ' With more than nine entries, the scroll range covers TBL_MAX - 9 positions, and the
            ' thumb is placed at Maximum - LargeChange + 1, the last reachable value. Example: 15
            ' entries with LargeChange 2 give Maximum 7 and Value 6. With nine or fewer entries
            ' the bar is hidden.
            If TBL_MAX > 9 Then
                VS1.Maximum = (TBL_MAX - 9 + VS1.LargeChange - 1)
                VS1.Value = VS1.Maximum - VS1.LargeChange + 1
            Else
                VS1.Maximum = (0 + VS1.LargeChange - 1)
                VS1.Visible = False
            End If
            Exit Sub
        End If
        If IND = 5 Then
            ' TSTR holds a type name for each type 0 to 8. STYP gives how many size values that
            ' type prints: 1 for R(0), 2 for R(0):R(1), and 3 for R(0):R(1):R(2).
            TSTR(0) = UpgradeUtility.ResourcesGetString(8867)
            TSTR(1) = UpgradeUtility.ResourcesGetString(8868)
            TSTR(2) = UpgradeUtility.ResourcesGetString(8880)
            TSTR(3) = UpgradeUtility.ResourcesGetString(8869)
            TSTR(4) = UpgradeUtility.ResourcesGetString(8870)
            TSTR(5) = UpgradeUtility.ResourcesGetString(8878)
            TSTR(6) = UpgradeUtility.ResourcesGetString(8879)
            TSTR(7) = UpgradeUtility.ResourcesGetString(8871)
            TSTR(8) = UpgradeUtility.ResourcesGetString(8872)
            STYP(0) = 1
            STYP(1) = 2
            STYP(2) = 3
            STYP(3) = 2
            STYP(4) = 2
            STYP(5) = 3
            STYP(6) = 3
            STYP(7) = 1
            STYP(8) = 1
            ' Any earlier report at this path is deleted so the writer starts on an empty file;
            ' FileInfo.Delete does nothing when no file exists.
            FILE_NAME = PathUtility.PUT_DIR & UpgradeUtility.ResourcesGetString(1113)
            Dim REP_NAME_FI As New System.IO.FileInfo(FILE_NAME)
            REP_NAME_FI.Delete()
            Dim stw As FileUtility.ReportOut
99:             stw = New FileUtility.ReportOut(REP_NAME_FI.FullName, False)
            ' REPOUT keeps a reference to the writer so the error code can close it.
            REPOUT = stw
            stw.WriteLine(UpgradeUtility.ResourcesGetString(777))
            stw.WriteLine("     ")
            stw.WriteLine(UpgradeUtility.ResourcesGetString(241) & FileLyoutModule.B_FILE_NAME)
            stw.WriteLine(UpgradeUtility.ResourcesGetString(134) & DateString)
            stw.WriteLine("     ")
            stw.WriteLine(UpgradeUtility.ResourcesGetString(8881))
            ' k is the header's length as LenB measures it. The dashed rule above and below the
            ' entries is that many characters long.
            k = UpgradeUtility.LenB(UpgradeUtility.ResourcesGetString(8881))
            stw.WriteLine(StrDup(k, "-"))
            For ind2 = 1 To TBL_MAX
                ' w sets the extra values printed in brackets: types above 31 print R(3) X R(4),
                ' types 16 to 31 print R(3), and lower types print none. TSTR(ind3) is read after
                ' K_TYP_Cnv, so ind3 must then lie in 0 to 8. Type 15 is also passed to K_TYP_Cnv,
                ' while types 0 to 14 are used as they are.
                If tbl(ind2).typ > 31 Then
                    ind3 = tbl(ind2).typ
                    K_TYP_Cnv(ind3, 0)
                    w = 2
                    tt = TSTR(ind3) & UpgradeUtility.ResourcesGetString(8874)

                ElseIf tbl(ind2).typ > 15 Then
                    ind3 = tbl(ind2).typ
                    K_TYP_Cnv(ind3, 0)
                    w = 1
                    tt = TSTR(ind3) & UpgradeUtility.ResourcesGetString(8873)

                Else
                    ind3 = tbl(ind2).typ
                    If ind3 = 15 Then
                        K_TYP_Cnv(ind3, 0)
                    End If
                    tt = TSTR(ind3)
                    w = 0
                End If
                ' Labels shorter than 14 bytes are padded with spaces to 14, so the values start
                ' in one column.
                If UpgradeUtility.LenB(tt) < 14 Then
                    tt = tt & Space(14 - UpgradeUtility.LenB(tt))
                End If
                ' Types 7 and 8 have their own formats below; every other type uses STYP to decide
                ' how many values follow the label.
                If ind3 <> 7 And ind3 <> 8 Then
                    If STYP(ind3) = 1 Then
                        tt = tt & StringUtility.GDS(tbl(ind2).R(0))
                    End If
                    If STYP(ind3) = 2 Then
                        tt = tt & StringUtility.GDS(tbl(ind2).R(0)) & ":" & StringUtility.GDS(tbl(ind2).R(1))
                    End If
                    If STYP(ind3) = 3 Then
                        tt = tt & StringUtility.GDS(tbl(ind2).R(0)) & ":" & StringUtility.GDS(tbl(ind2).R(1)) & ":" & StringUtility.GDS(tbl(ind2).R(2))
                    End If
                    If w = 1 Then
                        tt = tt & "(" & StringUtility.GDS(tbl(ind2).R(3)) & ")"
                    ElseIf w = 2 Then
                        tt = tt & "(" & StringUtility.GDS(tbl(ind2).R(3)) & " X " & StringUtility.GDS(tbl(ind2).R(4)) & ")"

                    End If
                ElseIf ind3 = 7 Then
                    ' Type 7 looks up the code in R(0) in CAPMDTable, whose entry 0 holds the
                    ' count in NameNo. The first match appends its CAPMSet name and leaves w at
                    ' the matching index. When nothing matches, w ends one past the count and
                    ' nothing is appended.
                    ind3 = -1
                    For w = 1 To DD_Data_MODULE.CAPMDTable(0).NameNo
                        If tbl(ind2).R(0) = DD_Data_MODULE.CAPMDTable(w).NameNo Then
                            ind3 = DD_Data_MODULE.CAPMDTable(w).MIndex
                            tt = tt & DD_Data_MODULE.CAPMSet(0, ind3)
                            Exit For
                        End If
                    Next w
                    If w <= DD_Data_MODULE.CAPMDTable(0).NameNo Then
                        ' A negative DIndex means there is no second part; otherwise its CAPDSet
                        ' text follows after a colon.
                        If DD_Data_MODULE.CAPMDTable(w).DIndex >= 0 Then
                            tt = tt & ":" & DD_Data_MODULE.CAPDSet(DD_Data_MODULE.CAPMDTable(w).DIndex)
                        End If
                    End If

                Else
                    ' Type 8 prints R(1) as a whole number and R(2) with one decimal, so R(1) = 4
                    ' and R(2) = 12.34 print as 4 and 12.3. w still holds the value set for this
                    ' type above.
                    tt = tt & StringUtility.GDS(tbl(ind2).R(0)) & ":" & Format(tbl(ind2).R(1), "#0") & ":" & Format(tbl(ind2).R(2), "##0.0")
                    If w = 1 Then
                        tt = tt & "(" & StringUtility.GDS(tbl(ind2).R(3)) & ")"
                    ElseIf w = 2 Then
                        tt = tt & "(" & StringUtility.GDS(tbl(ind2).R(3)) & " X " & StringUtility.GDS(tbl(ind2).R(4)) & ")"

                    End If
                End If
102:                tt = tt & "      "
                ' Each line starts with two spaces and D plus the code, padded to six characters
                ' after the D. Code 12, for example, gives "  D12    " before the label.
                tpos = CStr(tbl(ind2).cd)
                tt = "  D" & tpos & Space(6 - Len(tpos)) & tt
                stw.WriteLine(tt)
            Next ind2
            ' The closing rule matches the opening one. The writer is closed and REPOUT is cleared
            ' before the file is handed to ShellUtility.Wpad, so the error code no longer sees an
            ' open writer.
            stw.WriteLine(StrDup(k, "-"))
            stw.WriteLine("     ")
            stw.Close()
            stw.Dispose()
            REPOUT = Nothing
            ShellUtility.Wpad(FILE_NAME)
            Exit Sub
        End If
ERR_:
        ' For error 70 and for every error that will not resume, the writer is closed here, so a
        ' failure leaves no report file open. When the error will resume, the writer stays open
        ' for the statements that follow.
        If Err.Number = 70 Or Not ((Erl() = 99 And Not REPOUT Is Nothing) Or Err.Number = 340) Then
            If Not REPOUT Is Nothing Then REPOUT.Close()
        End If
        If Err.Number = 70 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2351), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(3060))
            Exit Sub
        End If
        If Erl() = 99 And Not REPOUT Is Nothing Then
            Resume Next
        End If
        If Err.Number = 340 Then
            Resume Next
        End If
        If Err.Number = 32755 Then
            Exit Sub
        End If
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
End Class
