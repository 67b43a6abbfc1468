' Sorts a CADNES net file in place and sets up the captions of the cadnes form, with handlers for
' a few of its panels. Srt reads the file named by Fnm through OpenInput and GetRecode and checks
' that the first record starts with CADNES. It splits each following record into signal, part and
' pin, comb-sorts them in the shared pin list and rewrites the file. _Cmd15_0_Click reads OUTFNAME
' the same way into the ONet array, either replacing earlier records or appending after the
' Dcnt_SV records, then sizes the Netmain scroll bar and closes the form. Cadnes_InitString fills
' captions from resource strings and uses the enums here as control-array indexes.
Imports Common

Partial Friend Class cadnes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opt1 の指標 (ConvertPortal の Formats と同じ番号).
    ''' </summary>
    Private Enum LIST
        ''' <summary>
        ''' Values are indexes into the Opt1 control array. Gaps in the numbering are Opt1 indexes
        ''' that have no name here.
        ''' </summary>
        NOHIN3 = 0
        TAKUMIPATTERN = 1
        PADLOGIC = 2
        CADPAT = 3
        PSPICE = 4
        CADDDB = 5
        PFB = 6
        Musashi_FPGA = 7
        LOGICEDIFF = 8
        LOGICA = 9
        LOGICB = 10
        LOGICIMAGE = 11
        SNETLIST = 12
        ENETLIST = 13
        LINEFEED = 16
        TEXTA = 17
        TEXT6 = 18
        TEXT5 = 20
        TEXT8 = 23
        TEXT1 = 24
        EEDIT = 25
        TEXT7 = 27
        NOHIN = 28
        TEXT13 = 29
        TEXT12 = 30
        PWRLOGIC = 35
        NOHIN2 = 37
        LOG_CADNET = 38
        CADPATHSS90 = 39
        LOG_CADNET2 = 42
        LOG_CADNET3 = 43
        LOG_CADNET4 = 45
        PADSPCB = 46
        ORCAD_SQL = 48
        LOG_CADNET6 = 49
        PADSPCB2 = 50
        PADLOGIC_Version2 = 51
        ALGaussCode = 52
        PCADAsciiNetList = 53
        Excen_List = 54
        KiCad = 55
        LOG_CADNET9 = 56
        KiCad2 = 57
        RDLOGIC = 58
        LOG_CADNET11 = 59
        STELLER_CAD = 60
    End Enum
    ' ボタン配列の指標: 0 実行, 1 キャンセル, 2 部品追加
    Private Enum CMDBTN0
        TEXT = 0
    End Enum
    Private Enum CMDBTN1
        CANCEL = 1
    End Enum
    Private Enum CMDBTN2
        ADDpartFLG = 2
    End Enum
    ''' <summary>
    ''' オプション配列の指標 (Opt12: 0 中間, 1 送信, 2 エラー, 3 他ファイル; Opt4: 0 追加, 1 置替え).
    ''' </summary>
    Private Enum OPT
        ''' <summary>
        ''' Members share values because each indexes a different option array: the cross members
        ''' and CHGRefName index Opt12, DAT and DCODE index Opt4, CADDDB indexes Opt10 and CHG
        ''' indexes Opt11.
        ''' </summary>
        UpCross = 0
        LeftCross = 1
        FrCross = 2
        CHGRefName = 3
        CADDDB = 1
        CHG = 1
        DAT = 0
        DCODE = 1
    End Enum

    ''' <summary>
    ''' Any runtime error jumps to ErrEND, which clears pin and reports. The file is opened for
    ''' writing only after every record has been parsed and sorted.
    ''' </summary>
    Private Sub Srt()
        'ソート（キーは　シグナル　名（アルファベット順））
        On Error GoTo ErrEND
        ' A size below 1 stops the routine before the file is opened, so an empty file is reported
        ' rather than parsed.
        If GetFileSize(Fnm, -1) < 1 Then
            MsgBox(ResourcesGetString(2344), , ResourcesGetString(5970))
            Exit Sub
        End If
        ' Fact is the status that GetRecode sets. If it is nonzero after the first read, no header
        ' could be read; inside the loop it marks the end of input.
        Dim Fact As Short
        Fact = 0
        InputType = INPUTFORMAT.ORGDAT
        OpenInput(Fnm)
        pin.Clear()
        Cursor.Current = Cursors.WaitCursor
        Dim rcd As String = GetRecode(Fact)
        If Fact <> 0 Then
            Cursor.Current = Cursors.Default
            MsgBox(ResourcesGetString(2336), , ResourcesGetString(1562))
            Exit Sub
        End If
        ' The first record must begin with CADNES. It is kept in rcd and written back unchanged as
        ' the first line of the sorted file.
        If Strings.Left(rcd, 6) <> "CADNES" Then
            Cursor.Current = Cursors.Default
            MsgBox(ResourcesGetString(4241), , ResourcesGetString(1562))
            Exit Sub
        End If
        ' After Tabsp, a record is signal, part and pin separated by spaces. Everything after the
        ' second space, trimmed, becomes the pin, so a pin may itself contain spaces.
        Do While 1
            Dim buf As String
            buf = GetRecode(Fact)
            ' End of input is the normal way out of the loop and leads to the sort. Exit Do below
            ' is reached only for a malformed record.
            If Fact <> 0 Then GoTo SORTSTART
            If Trim(buf) = "" Then GoTo NEXTRCD
            buf = Tabsp(buf)
            If buf = "" Then GoTo NEXTRCD
            Dim CX As Short
            CX = InStr(buf, " ")
            ' A record with only one field, or without a pin, abandons the whole run. Control
            ' falls to the format message after the loop and nothing is written.
            If CX < 1 Then Exit Do
            Dim Sig As String
            Sig = Strings.Left(buf, CX - 1)
            buf = Strings.Right(buf, Len(buf) - CX)
            buf = Trim(buf)
            CX = InStr(buf, " ")
            If CX < 1 Then Exit Do
            Dim Ref As String
            Ref = Trim(Strings.Left(buf, CX - 1))
            Dim Tan As String
            Tan = Trim(Strings.Right(buf, Len(buf) - CX))
            If Tan = "" Then Exit Do
            pin.Add(New PINLIST(Sig, Ref, Tan))
NEXTRCD:
        Loop
        ' Reached only through Exit Do. It reuses the bad-header message and discards the records
        ' gathered so far.
        MsgBox(ResourcesGetString(4241), , ResourcesGetString(1588))
        Cursor.Current = Cursors.Default
        pin.Clear()
        Exit Sub
SORTSTART:
        Dim Cnt As Integer
        Dim TU, TC, TE As Integer
        Dim IPINW As PINLIST
        Dim Refx, Refy As String
        ' With fewer than two records there is nothing to order, so the routine returns without
        ' rewriting the file or showing a count.
        If pin.Count < 2 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' This is a comb sort. The gap starts at the record count, shrinks by a factor of 1.3 each
        ' pass and never drops below 1. For 10 records the gaps are 7, 5, 3, 2, 1, then 1 again
        ' until a pass makes no swap.
        Cnt = pin.Count
        Do
            Cnt = CInt(Int(Cnt / 1.3))
            If Cnt < 1 Then Cnt = 1
            TE = 0
            For TC = 0 To pin.Count - Cnt - 1
                TU = TC + Cnt
                IPINW = pin.Item(TC)
                ' Records are ordered by signal as a plain string, then by Refcnv of the part,
                ' then by Refcnv of the pin. Records equal on all three keys are not swapped in
                ' that comparison.
                If IPINW.Sig > pin.Item(TU).Sig Then
                    PINW = pin.Item(TC)
                    pin.Item(TC) = pin.Item(TU)
                    pin.Item(TU) = PINW
                    TE += 1
                ElseIf pin.Item(TC).Sig = pin.Item(TU).Sig Then
                    Refx = Refcnv(pin.Item(TC).Ref)
                    Refy = Refcnv(pin.Item(TU).Ref)
                    If Refx > Refy Then
                        PINW = pin.Item(TC)
                        pin.Item(TC) = pin.Item(TU)
                        pin.Item(TU) = PINW
                        TE += 1
                    ElseIf Refx = Refy Then
                        Refx = Refcnv(pin.Item(TC).Tan)
                        Refy = Refcnv(pin.Item(TU).Tan)
                        If Refx > Refy Then
                            PINW = pin.Item(TC)
                            pin.Item(TC) = pin.Item(TU)
                            pin.Item(TU) = PINW
                            TE += 1
                        End If
                    End If
                End If
            Next TC
        Loop Until TE = 0 And Cnt = 1
        Dim FP As System.IO.StreamWriter
        ' Overwrites the input file with the header record, then the sorted records, one "signal part pin" line each.
        FP = New System.IO.StreamWriter(Fnm)
        FP.WriteLine(rcd)
        For TC = 0 To pin.Count - 1
            FP.WriteLine(Trim(pin.Item(TC).Sig) + " " + Trim(pin.Item(TC).Ref) + " " + Trim(pin.Item(TC).Tan))
        Next TC
        FP.Close()
        FP.Dispose()
        Cursor.Current = Cursors.Default
        ' Reports how many records were written, then empties pin so the list does not carry over
        ' to the next call.
        MsgBox(Str(pin.Count) + ResourcesGetString(2967), , ResourcesGetString(5359))
        pin.Clear()
        Exit Sub
ErrEND:
        Cursor.Current = Cursors.Default
        pin.Clear()
        ' Error 53 is the Visual Basic file-not-found code and gets its own message. Any other
        ' error shows its number and text.
        If Err.Number = 53 Then
            MsgBox(ResourcesGetString(2358), , ResourcesGetString(5970))
        Else
            MsgBox(ResourcesGetString(1033) & CStr(Err.Number) & "  " & ErrorToString(), , ResourcesGetString(5970))
        End If
    End Sub

    ''' <summary>
    ''' Locks the menu and preselects Opt8 when CSYS.Smode is 0, or Opt9 otherwise, so the panel
    ''' opens showing the current mode. It then places F3D6 at a fixed position and shows it.
    ''' </summary>
    Public Sub Sset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sset.Click
        MenuLock()
        If CSYS.Smode = 0 Then
            Opt8.Checked = True
        Else
            Opt9.Checked = True
        End If
        F3D6.Left = 96
        F3D6.Top = 72
        F3D6.Visible = True
    End Sub

    Private Sub Cadnes_InitString()
        ' Resume Next lets any single caption assignment fail without stopping the ones after it.
        On Error Resume Next
        Me.Text = ResourcesGetString(2944)
        F3D12.Text = ResourcesGetString(2573)
        d(CMDBTN0.TEXT).Text = ResourcesGetString(4361)
        d(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        Label11(1).Text = ResourcesGetString(1524)
        Label19(1).Text = ResourcesGetString(487)
        F3D4.Text = ResourcesGetString(4283)
        Opt3(1).Text = ResourcesGetString(3671)
        Cmd14(CMDBTN0.TEXT).Text = ResourcesGetString(5862)
        Cmd14(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D1.Text = ResourcesGetString(2136)
        Opt1(LIST.TEXT12).Text = ResourcesGetString(2255)
        Opt1(LIST.TEXT13).Text = ResourcesGetString(6874)
        Cmd2.Text = ResourcesGetString(4345)
        Cmd1(CMDBTN0.TEXT).Text = ResourcesGetString(5583)
        Opt1(LIST.NOHIN).Text = ResourcesGetString(2433)
        ' Some options share one resource string and differ only by an appended number, so their
        ' captions stay distinguishable.
        Opt1(LIST.NOHIN2).Text = ResourcesGetString(2433) & "2"
        ToolTip1.SetToolTip(Opt1(LIST.NOHIN2), ResourcesGetString(2433) & "2")
        Opt1(LIST.TEXT7).Text = ResourcesGetString(2872)
        Opt1(LIST.EEDIT).Text = ResourcesGetString(6799)
        Opt1(LIST.TEXT1).Text = ResourcesGetString(2254)
        Opt1(LIST.PWRLOGIC).Text = ResourcesGetString(2254) & " POWER LOGIC"
        Opt1(LIST.TEXT8).Text = ResourcesGetString(6893)
        Opt1(LIST.TEXT5).Text = ResourcesGetString(6875)
        Opt1(LIST.TEXT6).Text = ResourcesGetString(7002)
        Opt1(LIST.TEXTA).Text = ResourcesGetString(7026)
        Opt1(LIST.LINEFEED).Text = ResourcesGetString(6968)
        Opt1(LIST.ENETLIST).Text = ResourcesGetString(948)
        Opt1(LIST.SNETLIST).Text = ResourcesGetString(947)
        Opt1(LIST.LOGICIMAGE).Text = ResourcesGetString(6949)
        Opt1(LIST.LOGICB).Text = ResourcesGetString(6979)
        Opt1(LIST.LOGICA).Text = ResourcesGetString(6956)
        Opt1(LIST.LOGICEDIFF).Text = ResourcesGetString(6944)
        Opt1(LIST.LOG_CADNET).Text = ResourcesGetString(8423)
        Opt1(LIST.Musashi_FPGA).Text = ResourcesGetString(6985)
        Opt1(LIST.PFB).Text = ResourcesGetString(7015)
        Opt1(LIST.CADDDB).Text = ResourcesGetString(6863)
        Opt1(LIST.PSPICE).Text = ResourcesGetString(7001)
        Opt1(LIST.CADPAT).Text = ResourcesGetString(6869)
        Opt1(LIST.CADPATHSS90).Text = ResourcesGetString(6869) & "90"
        Opt1(LIST.PADLOGIC).Text = ResourcesGetString(6873)
        Opt1(LIST.TAKUMIPATTERN).Text = ResourcesGetString(6860)
        Opt1(LIST.NOHIN3).Text = ResourcesGetString(1917)
        Opt1(LIST.LOG_CADNET2).Text = ResourcesGetString(8648) & "２"
        Opt1(LIST.LOG_CADNET4).Text = ResourcesGetString(8648) & "4"
        Opt1(LIST.PADSPCB).Text = ResourcesGetString(9082)
        Cmd1(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D5.Text = ResourcesGetString(4244)
        Cmd7(CMDBTN0.TEXT).Text = ResourcesGetString(4360)
        Opt7.Text = ResourcesGetString(3671)
        Cmd7(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D11.Text = ResourcesGetString(2379)
        Opt12(OPT.CHGRefName).Text = ResourcesGetString(2929)
        Cmd19(CMDBTN0.TEXT).Text = ResourcesGetString(4360)
        Opt12(OPT.FrCross).Text = ResourcesGetString(1568)
        Opt12(OPT.LeftCross).Text = ResourcesGetString(6046)
        Opt12(OPT.UpCross).Text = ResourcesGetString(2892)
        Cmd19(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D7.Text = ResourcesGetString(2930)
        Cmd11(CMDBTN0.TEXT).Text = ResourcesGetString(4360)
        Cmd11(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        Label20.Text = ResourcesGetString(2395)
        Label19(0).Text = ResourcesGetString(3630)
        Label11(0).Text = ResourcesGetString(3243)
        F3D8.Text = ResourcesGetString(3144)
        Cmd13(CMDBTN0.TEXT).Text = ResourcesGetString(5862)
        Opt10(OPT.CADDDB).Text = ResourcesGetString(3671)
        Cmd13(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D10.Text = ResourcesGetString(3139)
        Cmd12(CMDBTN0.TEXT).Text = ResourcesGetString(4360)
        Cmd12(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        ToolTip1.SetToolTip(Cmd12(CMDBTN2.ADDpartFLG), ResourcesGetString(4250))
        Cmd12(CMDBTN2.ADDpartFLG).Text = ResourcesGetString(4253)
        Label16.Text = ResourcesGetString(4245)
        Label13.Text = ResourcesGetString(3632)
        Label12.Text = ResourcesGetString(3244)
        F3D9.Text = ResourcesGetString(3146)
        Cmd3(CMDBTN0.TEXT).Text = ResourcesGetString(5862)
        Opt11(OPT.CHG).Text = ResourcesGetString(3671)
        Cmd3(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D6.Text = ResourcesGetString(6056)
        Cmd9(CMDBTN0.TEXT).Text = ResourcesGetString(5862)
        Opt9.Text = ResourcesGetString(5723)
        Opt8.Text = ResourcesGetString(5721)
        Cmd9(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        F3D2.Text = ResourcesGetString(4778)
        Opt4(OPT.DAT).Text = ResourcesGetString(6035)
        Cmd15(CMDBTN0.TEXT).Text = ResourcesGetString(4361)
        Cmd15(CMDBTN1.CANCEL).Text = ResourcesGetString(1828)
        Opt4(OPT.DCODE).Text = ResourcesGetString(5673)
        Fl.Text = ResourcesGetString(2338)
        FIldisp.Text = ResourcesGetString(2353)
        Slist.Text = ResourcesGetString(3138)
        Netin.Text = ResourcesGetString(2895)
        Hsort.Text = ResourcesGetString(4242)
        Lftocrfr(0).Text = ResourcesGetString(1045)
        Lftocrfr(1).Text = ResourcesGetString(1528)
        Exit_Renamed.Text = ResourcesGetString(5484)
        Mfl.Text = ResourcesGetString(2899)
        Sfl.Text = ResourcesGetString(6053)
        Pcnv.Text = ResourcesGetString(4243)
        Othercv.Text = ResourcesGetString(2932)
        Sf.Text = ResourcesGetString(3141)
        Mdify.Text = ResourcesGetString(1604)
        Mst.Text = ResourcesGetString(2571)
        Sset.Text = ResourcesGetString(6058)
        Sck.Text = ResourcesGetString(3157)
        Opt1(LIST.LOG_CADNET3).Text = ResourcesGetString(8648) & "3"
        Opt1(LIST.ORCAD_SQL).Text = ResourcesGetString(8648) & "5"
        Opt1(LIST.RDLOGIC).Text = ResourcesGetString(8648) & "10"
        Opt1(LIST.PADSPCB).Text = ResourcesGetString(9082)
        Opt1(LIST.LOG_CADNET6).Text = ResourcesGetString(8648) & "6"
        opt66.Text = ResourcesGetString(2169)
        Opt1(LIST.PADSPCB2).Text = ResourcesGetString(9082) & "2"
        ' A few captions are fixed text rather than resource strings, so they do not change with
        ' the resource language.
        Opt1(LIST.PADLOGIC_Version2).Text = "PADS LOGIC"
        Opt1(LIST.ALGaussCode).Text = ResourcesGetString(8648) & "7"
        Opt1(LIST.PCADAsciiNetList).Text = "P-CAD Ascii"
        Opt1(LIST.Excen_List).Text = ResourcesGetString(8981)
        Opt1(LIST.KiCad).Text = "KiCad"
        Opt1(LIST.LOG_CADNET9).Text = ResourcesGetString(8648) & "9"
        Opt1(LIST.KiCad2).Text = "KiCad 2"
        Opt1(LIST.LOG_CADNET11).Text = ResourcesGetString(8648) & "11"
        Opt1(LIST.STELLER_CAD).Text = "STELLER CAD"
    End Sub

    Private Sub _Cmd7_0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_0.Enter

    End Sub

    Private Sub _Cmd19_0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd19_0.Enter

    End Sub

    ''' <summary>
    ''' Loads the records of OUTFNAME into ONet for display in Netmain. There is no error handler
    ''' here, so a failure in reading propagates to the caller.
    ''' </summary>
    Private Sub _Cmd15_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd15_0.Click
        InputType = INPUTFORMAT.ORGDAT
        OpenInput(OUTFNAME)
        Dim Fact As Short
        Fact = 0
        ' By the Opt4 indexes, DCODE means replace: the count restarts at 0 and ONet and NetCol
        ' are reallocated to Msize. Otherwise new records are appended after the Dcnt_SV records
        ' kept from the previous load.
        If Opt4(OPT.DCODE).Checked = True Then
            Dcnt = 0
            Bufend = Msize
            ReDim ONet(Bufend)
            Coln = 1
            ColEnd = Msize
            ReDim NetCol(ColEnd)
        Else
            Dcnt = Dcnt_SV
        End If
        ' The first record is read and discarded as the header.
        Dim Buf As String = GetRecode(Fact)
        Do While Fact = 0
' GoTo A500 skips a record by reading the next one without leaving the loop.
A500:
            Buf = GetRecode(Fact)
            If Fact <> 0 Then Exit Do
            If Trim(Buf) = "" Then GoTo A500
            Dim CX As Short
            CX = InStr(1, Buf, " ")
            ' CX below 2 rejects a record with no space, or one that starts with a space, so the
            ' signal is never empty. The same test below rejects an empty part, and B = CX rejects
            ' a record with nothing after the part.
            If CX < 2 Then GoTo A500
            Dim O1 As String
            O1 = Strings.Left(Buf, CX - 1)
            Dim B As Short
            B = Len(Buf)
            Buf = Strings.Right(Buf, B - CX)
            CX = InStr(1, Buf, " ")
            If CX < 2 Then GoTo A500
            Dim O2 As String
            O2 = Strings.Left(Buf, CX - 1)
            B = Len(Buf)
            If B = CX Then GoTo A500
            Dim O3 As String
            ' The pin is taken as the rest of the record without trimming, so any inner and
            ' trailing spaces are kept.
            O3 = Strings.Right(Buf, B - CX)
            ' Records are stored from index 1, so ONet(0) is never filled. When Dcnt reaches
            ' Bufend the array grows by Msize while keeping its contents; with Msize 1000, the
            ' 1000th record raises Bufend to 2000.
            Dcnt += 1
            If Dcnt >= Bufend Then
                Bufend = Bufend + Msize
                ReDim Preserve ONet(Bufend)
            End If
            'バッファに保存
            ONet(Dcnt).Sig = O1
            ONet(Dcnt).Ref = O2
            ONet(Dcnt).Tan = O3
            ' Each loaded record gets flag 1 and zero or empty values in its other fields,
            ' whatever earlier values that slot held.
            ONet(Dcnt).flg = 1
            ONet(Dcnt).STYP = 0
            ONet(Dcnt).SFLG = 0
            ONet(Dcnt).X = 0
            ONet(Dcnt).Y = 0
            ONet(Dcnt).TSYU = 0
            ONet(Dcnt).SATR = ""
            ONet(Dcnt).GRP = ""
        Loop
        Sortf = 0
        Hflg = 1
        Netmain.L0.Text = Str(Dcnt)
        Tend = Dcnt
        ' Dcnt_SV keeps the count so that a later append continues after these records.
        Dcnt_SV = Dcnt
        F3D2.Visible = False
        F3D4.Enabled = True
        Netmain.VS1.Minimum = 1
        ' A WinForms scroll bar can reach at most Maximum - LargeChange + 1, so adding LargeChange
        ' - 1 lets VS1 reach Bufend - Hcnt + 1. With Bufend 2000 and Hcnt 20 the last value is
        ' 1981. The range follows the buffer size, not Dcnt.
        Netmain.VS1.Maximum = Bufend - Hcnt + 1 + Netmain.VS1.LargeChange - 1
        Netmain.VS1.Value = 1
        Netmain.VS1.Visible = True
        Netmain.L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        Netmain.L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        Netmain.L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        Netmain.L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        Netmain.L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        Netmain.L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        AddAllNetColor(&HFFFFFF)
        F3D2.Visible = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel hides this panel and returns to F3D4 without reading anything or changing ONet.
    ''' </summary>
    Private Sub _Cmd15_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd15_1.Click
        F3D2.Visible = False
        F3D4.Visible = True
    End Sub
End Class
