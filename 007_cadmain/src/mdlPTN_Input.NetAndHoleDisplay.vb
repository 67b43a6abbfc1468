' Draws and clears the board overlays for ratsnest nets, power and ground pin marks and drill
' holes. It also holds the module's small mode getters and setters, a sub-command stack and
' helpers for copying pattern files. Net and pin data come from DataSet.Instance().CppFacade into
' module arrays (rats, vgrats) with counts (crats, cvgrats). Those arrays are handed to
' work_dw.Disp.AfterDraw, which keeps the drawn items. Each display routine deletes its old items
' before adding new ones, and sets work_dw.RP_SourceReDraw so the drawing is refreshed.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.FileUtility
Imports Common.PathUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Module mdlPTN_Input

    '----- V6.0 -----
    ''ネットコマンド表示
    Public Sub DispNet(ByRef md As Short)
        ''
        Dim sn As Short
        Dim n, ncrats As Integer
        Dim s As Single
        Dim j As Integer
        Dim d As System.Windows.Forms.Cursor
        Dim cr As DspArc
        '
        Dim wrats(0) As RatsNest_MODULE.RatsNest
        Dim crats2 As Integer
        '
        j = 0
        ' Modes 0 and 2 do nothing while NET_DSP is 0. Mode 1 always runs, so the net display can
        ' be cleared even when it is switched off.
        If md = 0 And NET_DSP = 0 Then Exit Sub
        If md = 2 And NET_DSP = 0 Then Exit Sub

        '
        'クロス
        NET_MIN_SW = 1
        NET_VG_SW = 0
        s = 1 / 40
        '
        Select Case md
            Case 0
                ' Nets are fetched only when crats is 0, so mode 0 reuses an existing ratsnest
                ' until mode 1 resets crats. The negative state from GetNega is cleared for the
                ' fetch and restored afterwards.
                If crats = 0 Then
                    '
                    d = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    sn = GetNega()
                    If sn <> 0 Then SetNega(0, 0)
                    '
                    If NET_SIG_C = 0 Then
                        ReDim rats(NETS(0).X)
                        crats = DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rats(0), NET_MIN_SW, NET_DSP - 1, NET_VG_SW, NET_PREC, NET_SIG)
                    Else
                        ' Each selected signal is fetched in turn from NET_SIG2, in reverse order:
                        ' n = 1 reads NET_SIG2(NET_SIG_C - 1) and the last pass reads NET_SIG2(0).
                        ' Each batch is appended to wrats, and wrats then replaces rats.
                        For n = 1 To NET_SIG_C
                            ReDim rats(NETS(0).X)
                            NET_SIG = NET_SIG2(NET_SIG_C - n)
                            crats = DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rats(0), NET_MIN_SW, NET_DSP - 1, NET_VG_SW, NET_PREC, NET_SIG)
                            ReDim Preserve wrats(j + crats)
                            For ncrats = 0 To crats - 1
                                wrats(j + ncrats) = rats(ncrats)
                            Next
                            ' After the inner For loop, ncrats equals crats, so j moves past the
                            ' batch just copied. For example, batches of 4 and 3 nets leave j at
                            ' 7, and j becomes the combined crats. A batch of 0 leaves j
                            ' unchanged.
                            j = j + ncrats
                        Next n
                        rats = wrats
                        crats = j
                        Cursor.Current = d
                    End If

                    If sn <> 0 Then SetNega(sn, 0)
                    Call REDRAW_WIN()
                    Cursor.Current = d
                End If
            Case 1
                crats = 0
                NET_SIG = ""
            Case 2
                DispVGPin(2)
        End Select
        ' DispNets receives the index range 0 to crats - 1. When crats is 0 that range is 0 to -1,
        ' so after mode 1 the old nets are deleted and none are drawn.
        n = 0
        crats2 = crats - 1
        With cr
            .xmin = MX1
            .ymin = MY1
            .xmax = MX2
            .ymax = MY2
            .XC = POL_XC
            .YC = POL_YC
            .dot1 = DOT1_SIZE
            .disp_width = 2
            .draw_mode = 13
            .wdt = -1
        End With
        work_dw.Disp.AfterDraw.NetsDelete()
        work_dw.Disp.AfterDraw.DispNets(rats, md, n, crats2)

    End Sub

    ''' <summary>
    ''' Returns True, which lets DispVGPin draw the mark. For an id other than 0 this happens when
    ''' TF_IX(id).KASI is 0. For id 0 it happens when DHolDis is 1, or when any layer 1 to 255 with
    ''' flg 1, PNo between 0 and PL_TBL(0).PNo (both exclusive) and L_ZOK of 2, 12 or 31 to 140 has
    ''' KASI 0. Otherwise it returns False.
    ''' </summary>
    Private Function CheckVis(ByVal id As Short) As Boolean
        Dim i As Short

        CheckVis = True
        Select Case id
            Case 0
                If DHolDis = 1 Then Exit Function
                For i = 1 To 255
                    If TF_IX(i).flg = 1 And TF_IX(i).PNo > 0 And TF_IX(i).PNo < PL_TBL(0).PNo Then
                        If (TF_IX(i).L_ZOK = 2 Or TF_IX(i).L_ZOK = 12 Or (TF_IX(i).L_ZOK >= 31 And TF_IX(i).L_ZOK <= 140)) Then
                            If TF_IX(i).KASI = 0 Then Exit Function
                        End If
                    End If
                Next i
            Case Else
                If TF_IX(id).KASI = 0 Then Exit Function
        End Select

        CheckVis = False
    End Function
    '-------------------------
    Public Sub DispVGPin(ByRef md As Short)
        Dim h As Integer
        Dim s As Single
        '
        Dim hc As Short
        Dim n As Integer
        Dim vd(23) As Double
        'V6.0.4 schpt
        ' 
        If md = 0 Then
            ' Only mode 0 fetches vgrats from the facade. Mode 2 redraws the pins already held,
            ' and mode 1 removes the marks and then zeroes cvgrats.
            ReDim vgrats(NETS(0).X)
            cvgrats = DataSet.Instance().CppFacade.CppNetVgGet2(vgrats(0))
        End If
        If cvgrats = 0 Then Exit Sub
        s = vgmrksz
        If md = 0 Or md = 2 Then
            If md = 2 Then
                work_dw.Disp.AfterDraw.VGDelete()
            End If
            For h = 0 To cvgrats - 1

                n = vgrats(h).N
                If CheckVis(NETS(n).TSYU) = True Then
                    ' F Mod 6 picks one of six colour slots. F below 600 draws a Vcc mark at the
                    ' pin point with size vgmrksz. F of 600 or more draws a ground box from X - s
                    ' to X + s. For example, F = 603 gives slot 3 from gcolor and a ground box.
                    hc = vgrats(h).F Mod 6
                    If vgrats(h).F < 600 Then
                        work_dw.Disp.AfterDraw.AddVcc(QBColor(VColor(hc)), vgrats(h).X, vgrats(h).Y, s, n)
                    Else
                        work_dw.Disp.AfterDraw.AddGnd(QBColor(gcolor(hc)), vgrats(h).X - s, vgrats(h).Y - s, vgrats(h).X + s, vgrats(h).Y + s, n)
                    End If

                End If
            Next h
        Else
            work_dw.Disp.AfterDraw.VGDelete()
        End If
        work_dw.RP_SourceReDraw = True 'V6.0.4 vgmark

        If md = 1 Then cvgrats = 0


    End Sub

    ''' <summary>
    ''' Scans records SP to EP - 1 of _data for type 13 entries. When Ang.flg is 1, each entry is
    ''' moved by Ang.R0, Ang.R1 and rotated by Ang.R2 before matching. Cos and sin of the angle are
    ''' computed once, before the loop.
    ''' </summary>
    Private Sub LandSearch_HoleDisp(ByVal SP As Integer, ByVal EP As Integer, ByVal Ang As TFDATA, ByVal _data As FilePackage.FileDataCollection(Of Common.TFDATA), ByVal Params() As String)
        Dim d() As String
        Dim acs As Double
        Dim asn As Double
        Dim fld As DataFld
        Dim Ms As String

        If Ang.flg = 1 Then
            acs = Math.Cos(Ang.R2)
            asn = Math.Sin(Ang.R2)
        End If

        Do While SP < EP

            ' A record with IID 9 redirects the scan to index R0 before the type test. The record
            ' at R0 is therefore examined in place of the linking record.
            If _data.GetAt(SP).IID = 9 Then '15.05.21　再帰データの展開実施
                SP = _data.GetAt(SP).R0
            End If

            If _data.GetAt(SP).typ = 13 Then
                TFDT = _data.GetAt(SP)
                If Ang.flg = 1 Then
                    TransformData(TFDT, Ang.R0, Ang.R1, Ang.R2, acs, asn, 1)
                End If
                GETFIELD_TFDT(TFDT, fld)
                ' Each settings line is split on commas. Lines whose first field is "0" are
                ' skipped. Fields 1 and 2 must equal the entry's INO(0) and INO(1) for a hole to
                ' be added at the transformed R0, R1.
                For Each Ms In Params
                    d = Ms.Split(","c)
                    If d(0) = "0" Then Continue For
                    If fld.INO(0) = CDbl(d(1)) And fld.INO(1) = CDbl(d(2)) Then
                        ' Color.FromArgb takes alpha first, so d(7) is passed as alpha and d(4) to d(6)
                        ' as red, green and blue. d(8) and d(3) are passed as the last two arguments.
                        work_dw.Disp.AfterDraw.AddHole(Color.FromArgb(d(7), d(4), d(5), d(6)).ToArgb, TFDT.R0, TFDT.R1, d(8), d(3))
                    End If
                Next
            End If

            SP += 1
        Loop

    End Sub

    ''ホールの表示
    Public Sub DispHole()

        ' Holes are deleted before the Hole_View test, so turning the view off still clears any
        ' drawn holes. A missing settings file also leaves the display empty.
        work_dw.Disp.AfterDraw.HoleDelete()

        '
        If Hole_View = True Then

            '
            Dim bfp As Integer
            Dim bep As Integer
            Dim LS As Integer

            Dim fld As DataFld
            Dim dat As String
            Dim Ms() As String

            '
            'params = "0,1234,sn,mode,r,g,b,a,size"

            dat = SettingDir & "HoleView"
            If GetFileExists(dat) = False Then Exit Sub
            ' Each line read from the HoleView settings file is one match rule in the format shown
            ' above. LandSearch_HoleDisp interprets these rules.
            Ms = ReportALReader(SettingDir & "HoleView")

            '1層目はそのまま
            For LS = &H110 To &H111

                '
                If TF_IX(LS).flg <> 0 Then
                    bfp = TF_IX(LS).SP
                    bep = TF_IX(LS).EP
                    '
                    LandSearch_HoleDisp(bfp, bep, Nothing, DataSet.ActiveBoardFile().Tfdt, Ms)
                End If
            Next

            '2層目はRSZを考慮
            For LS = &H10E To &H10F
                If TF_IX(LS).flg <> 0 Then
                    bfp = TF_IX(LS).SP
                    bep = TF_IX(LS).EP
                    'loop　version
                    Do While (bfp < bep)
                        ' In these two layers, type 17 records refer to a BF_IX block through R7.
                        ' Layer &H10E selects slot 0 of that block's SP/EP arrays and &H10F
                        ' selects slot 1. The referencing record is passed as Ang, so its offset
                        ' and angle place the block's holes on the board.
                        If TF_DT(bfp).typ = 17 Then
                            Dim ai As Integer
                            Dim bi As Integer

                            ai = BF_IX(TF_DT(bfp).R7).SP(LS - &H10E)
                            bi = BF_IX(TF_DT(bfp).R7).EP(LS - &H10E)

                            LandSearch_HoleDisp(ai, bi, TF_DT(bfp), DataSet.ActiveBoardFile().Bfdt, Ms)
                        End If
                        bfp = bfp + 1


                        '再帰データの展開
                        If TF_DT(bfp).IID = 9 Then
                            bfp = TF_DT(bfp).R0
                        End If
                    Loop
                End If
            Next

        End If
        '
        Work_DW.RP_SourceReDraw = True 'V6.0.4 vgmark

    End Sub


    '''黒バック用
    Public Sub DispBMPDif()
        Dim i As Short
        Dim p As Short
        Dim pc As Integer
        Dim dmd As Integer

        '黒背景の時にrbmpの線分を非表示にする。
        If BMPDifCT = 0 Then Exit Sub

        With Work_DW
            '非表示
            .P1Update = False
            ' The current draw mode and width are saved before the boxes are drawn and restored
            ' afterwards. P1Update is held False while drawing, so the screen is updated once at
            ' the end.
            dmd = .P1Graphics.DrawMode
            pc = .P1Graphics.DrawWidth

            .P1Graphics.DrawMode = Vb6DrawMode.vbCopyPen
            .P1Graphics.DrawWidth = 2
            For i = 0 To BMPDifCT - 1
                ' The "B" argument draws a box whose corners are x1, y1 and x2, y2, in blue with a
                ' copy pen of width 2.
                .P1Graphics.Line(CSng(BMPDifDT(i).x1), CSng(BMPDifDT(i).y1), CSng(BMPDifDT(i).x2), CSng(BMPDifDT(i).y2), PaletteRGB(RGB(0, 0, 255)), "B")
            Next
            .P1Graphics.DrawMode = dmd
            .P1Graphics.DrawWidth = pc
            .P1Update = True

        End With
    End Sub


    Public Function GetDSize(Optional ByVal cd As Short = -1) As Single
        Dim j As Short

        ' DC_TBL(0).cd holds the entry count. The first entry whose cd equals the module value
        ' D_code gives R(0). When no entry matches, the result is 0.
        For j = 1 To DC_TBL(0).cd
            If D_code = DC_TBL(j).cd Then
                GetDSize = DC_TBL(j).R(0)
                Exit Function
            End If
        Next j
        GetDSize = 0

    End Function

    Public Function GetLayer(ByVal PNo As Short) As Short
        'ﾃﾞﾌｫﾙﾄﾊﾟｯﾄﾝの優先順位の高いﾚｲﾔｰの取り出し
        'ﾃﾞﾌｫﾙﾄｺﾋﾟｰ
        Dim i As Short
        Dim LayerNo As Short
        Dim p As Short

        ' A layer with L_ZOK 2 or 12 is returned at once. Otherwise the lowest L_ZOK below 321
        ' wins, and the lower layer index wins ties. For example, layers 5 and 9 with L_ZOK 40 and
        ' 35 give 9. The result is 0 when no layer has this PNo.
        LayerNo = 0
        p = 321
        For i = 1 To 255
            With TF_IX(i)
                If .PNo = PNo Then
                    If (TF_IX(i).L_ZOK = 2 Or TF_IX(i).L_ZOK = 12) Then
                        GetLayer = i
                        Exit Function
                    ElseIf TF_IX(i).L_ZOK < p Then
                        LayerNo = i
                        p = TF_IX(i).L_ZOK
                    End If
                End If
            End With
        Next i

        GetLayer = LayerNo

    End Function

    Public Function GetHosei()
        GetHosei = HOSEI
    End Function
    Public Sub SetHosei(ByRef md As Short)
        HOSEI = md
    End Sub

    Public Function GetRDrcErr() As Short
        ' The Boolean flags are exposed as Short values: 1 for True and 0 for False.
        If rdrcerr = True Then GetRDrcErr = 1 Else GetRDrcErr = 0
    End Function
    Public Sub SetRDrcErr(ByRef md As Boolean)
        rdrcerr = md
    End Sub

    Public Function GetPusher() As Short
        If pusher = True Then GetPusher = 1 Else GetPusher = 0
    End Function
    Public Sub SetPusher(ByRef md As Boolean)
        pusher = md
    End Sub

    Public Function GetDrc() As Short
        If drcmod = True Then GetDrc = 1 Else GetDrc = 0
    End Function

    Public Sub SetDrc(ByRef md As Boolean)
        drcmod = md
    End Sub

    Public Function GetTaper() As Single
        GetTaper = tplen
    End Function

    Public Sub SetTaper(ByRef s As String)
        ' Val reads only the leading number, so "1.5mm" gives 1.5 and text that does not start
        ' with a number gives 0.
        tplen = Val(s)
    End Sub

    '
    Public Function GetCursor() As Short
        GetCursor = curtype
    End Function

    Public Sub SetCursor(ByRef s As Short)
        curtype = s
    End Sub
    '

    '
    '
    Public Sub DispPck(ByRef col As Integer)
        Dim pol2 As DspDrc2

        '
        With pol2
            .xmin = MX1
            .ymin = MY1
            .xmax = MX2
            .ymax = MY2
            .XC = POL_XC
            .YC = POL_YC
            .dot1 = DOT1_SIZE
            .draw_mode = 13
            .col = col
            ' When haba_sw is 2, draw_type is 1, which the code labels round. Any other value
            ' gives draw_type 0, labelled square. Both masks are set to -1 before PICK_DSP draws
            ' with mode 2.
            If haba_sw = 2 Then '丸
                .draw_type = 1
            Else '角
                .draw_type = 0
            End If
            .mask.hv = -1
            .mask.lv = -1
        End With
        PICK_DSP(work_dw.P1Graphics, pol2, 2)
        work_dw.P1Graphics.PSet(0, 0, 0)

    End Sub
    Public Function DispMapPrm(ByVal col As Integer, ByVal DC As Short) As DspDrc2
        Dim n As Integer

        '
        Dim pol2 As DspDrc2

    End Function

    Private Sub RestoreMenu()
    End Sub

    Private Sub RestoreData()
        Dim i, j, k, cn As Integer
        Dim s As Short

        ' Runs only when stored records remain in rctb. The points and data are redrawn, then the
        ' map data is rewritten, and finally crctb is zeroed so a repeated call does nothing.
        If crctb = 0 Then Exit Sub
        'point
        DispConPnt(1)
        Call DispData(crctb, rctb, 0, 0, 0, True, True, False, 0, -1, -1)

        'netrewrite
        DataSet.Instance().CppFacade.CppDrcMapData(1, crctb, rctb)

        crctb = 0
    End Sub

    Private Sub NetUpdate()
        ' A sigsr of -1 means there is no connection range to update.
        If sigsr <> -1 Then
            DataSet.Instance().CppFacade.CppNetUpdCon(sigsr, siger)
        End If
    End Sub

    Public Sub NetUpdateAll()
        DataSet.Instance().CppFacade.CppNetUpdAll()
    End Sub

    Public Function CheckInterrupt() As Boolean
        CheckInterrupt = False
        ' Sub-commands 1 to 8 return True only when crctb is 0. Commands 9 and 10 also need
        ' frubber to be False. Command 51 always returns True, and any other command returns
        ' False.
        Select Case PTN_SubCmd
            Case 1 To 8
                If crctb = 0 Then CheckInterrupt = True
            Case 9, 10
                If crctb = 0 And frubber = False Then CheckInterrupt = True
            Case 51 ' INTERRUPT                          !割り込み図形情報変更 V4.3A
                CheckInterrupt = True
        End Select
    End Function

    Public Sub PushSubCmd(ByRef CMD As Short)
        ' The array grows to stkct + 1 elements on each push. A pop only lowers stkct, so the next
        ' push overwrites that slot.
        ReDim Preserve stkcmd(stkct)
        stkcmd(stkct) = CMD
        stkct = stkct + 1
    End Sub
    Public Function PopSubCmd() As Short
        If stkct = 0 Then
            ' An empty stack returns -1, so a pushed value of -1 cannot be told apart from an
            ' empty stack.
            PopSubCmd = -1
        Else
            stkct = stkct - 1
            PopSubCmd = stkcmd(stkct)
        End If
    End Function
    Public Function GetCurDis() As Boolean
        GetCurDis = curcrs
    End Function

    Public Sub SetItemNetDisp(ByRef Index As Short)
        Select Case Index
            Case 20
                SetPNetCmd()
            Case 10
                GLOBAL_Renamed.SetANetCmd()
            Case 30
                SetVGPinCmd()
                work_dw.RefreshPicture(0, True)
            Case 22
                SetSNetCmd()
        End Select
        ' SetNetDisp runs after any index, including indexes that match no case.
        GLOBAL_Renamed.SetNetDisp()
    End Sub


    Private Sub DispSignal()
        Dim S1, S2 As String
        If sgnl = "" Then
            S1 = ""
            S2 = ""
        Else
            S1 = sgnl
            Select Case sgid
                Case 0
                    S2 = UpgradeUtility.ResourcesGetString(2854)
                Case 1
                    S2 = UpgradeUtility.ResourcesGetString(5702)
                Case 2
                    S2 = UpgradeUtility.ResourcesGetString(5701)
                Case 10
                    S2 = UpgradeUtility.ResourcesGetString(3434)
                Case 11 To 39
                    S2 = UpgradeUtility.ResourcesGetString(3434) & Str(sgid - 10)
                Case 40
                    S2 = UpgradeUtility.ResourcesGetString(3350)
                Case 41 To 69
                    S2 = UpgradeUtility.ResourcesGetString(3511) & Str(sgid - 40)
            End Select
        End If
    End Sub

    Private Sub DispPin(ByRef R As Integer, ByRef F As Short)
        Dim S1 As String

        Select Case R
            Case -1
                S1 = UpgradeUtility.ResourcesGetString(2306)
            Case -2
                S1 = UpgradeUtility.ResourcesGetString(2222)
            Case -3
                S1 = ""
            Case -9
                S1 = ""
            Case Else
                S1 = NETS(R).ref_String & "-" & NETS(R).TAN_String
        End Select
    End Sub

    Private Sub DispLen()
        Dim Lmin, Lmax As Double
        Dim L, Ls As Double
        Dim s1, s2 As String

        L = Rod(ptlen + ptolen, DispNo)
        s1 = Str(L)
        If ptmax = 0 Then
            s2 = " ------"
        Else
            If L > ptmin Then Lmin = 0 Else Lmin = ptmin - L
            If L > ptmax Then Lmax = -1 Else Lmax = ptmax - L
            Lmax = Rod(Lmax, DispNo)
            Select Case Lmax
                Case -1
                    s2 = UpgradeUtility.ResourcesGetString(494)
                Case 0
                    s2 = " 0"
                Case Else
                    Lmin = Rod(Lmin, DispNo)
                    Ls = Rod((Lmin + Lmax) / 2, DispNo)
                    s2 = Str(Ls)
            End Select
        End If
    End Sub

    Private Sub DispLenLimit()
    End Sub

    '
    Private Sub FCpy(ByRef s As String, ByRef D As String)
        Dim leng As Integer

        ' The error handler resumes according to the numbered line that failed. If FileLen fails,
        ' leng is set to 0 and the following test exits without copying. If the delete fails, the
        ' copy is still attempted. If the copy fails, the next statement is Exit Sub.
        On Error GoTo L0
100:
        leng = FileLen(s)
        If leng = 0 Then Exit Sub
200:
        FileDelete(D)
        FileCopy(s, D)
        Exit Sub
L0:
        If Erl() = 100 Then
            leng = 0
            Resume Next
        ElseIf Erl() = 200 Then
            Resume Next
        End If

    End Sub

    Private Sub Check_CopyFile(ByVal SourcePath As String, ByVal DestinationPath As String)
        If SourcePath = "" Then Exit Sub
        If DestinationPath = "" Then Exit Sub

        ' Empty paths and a missing source file are skipped quietly, so CopyPTNFile can try every
        ' extension without checking first.
        If My.Computer.FileSystem.GetFileInfo(SourcePath).Exists = False Then Exit Sub
        CopyFile(SourcePath, DestinationPath, True)

    End Sub

    Public Sub CopyPTNFile(ByRef sfn As String, ByRef dfn As String)
        Dim i As Integer
        Dim df As String
        Dim tfn As String
        Dim ext() As String
        Dim sfnA As String 'V6.0.2
        Dim dfnA As String 'V6.0.2

        ReDim ext(19)
        ext(0) = "DRC"
        ext(1) = "PTN"
        ext(2) = "EXT"
        ext(3) = "NPT"
        ext(4) = "SRF"
        ext(5) = "SLK"
        ext(6) = "CCK"
        ext(7) = "VAL"
        ext(8) = "PPR"
        ext(9) = "HPR"
        ext(10) = "GPR"
        ext(11) = "NPR"
        ext(12) = "FPR"
        ext(13) = "GIN"
        ext(14) = "PPR"
        ext(15) = "IPP"
        ext(16) = "DR2"
        ext(17) = "DR3"
        ext(18) = "MNT"
        ext(19) = "MTP"

        If sfn = "" Then Exit Sub

        ' The last three characters are removed from both names to get the base names. For
        ' example, "board.PTN" becomes "board.". Each listed extension is then applied to the
        ' source and destination bases, and nothing is copied when the two bases point to the same
        ' file.
        sfnA = Left(sfn, Len(sfn) - 3)
        dfnA = Left(dfn, Len(dfn) - 3)

        sfnA = Trim(sfnA)
        dfnA = Trim(dfnA)

        '同じ場合は何もしない。異なるときだけコピーを行う
        If FilePathCompare(sfnA, dfnA) = True Then Exit Sub '同じ場合は何もしない

        For i = 0 To ext.Length - 1
            'コピー元作成
            df = ChangeExtention(sfnA, ext(i))
            'コピー先作成
            tfn = ChangeExtention(dfnA, ext(i))
            Check_CopyFile(df, tfn)
        Next
    End Sub

    Function Rod(ByVal N As Double, ByVal c As Integer) As Double
        Dim sn As Integer

        ' Rounds half away from zero to steps of 1/c. For example, 1.25 with c = 10 gives Fix(13)
        ' / 10 = 1.3, and -1.25 gives Fix(-13) / 10 = -1.3.
        If N >= 0 Then
            sn = Fix(N * c + 0.5)
        Else
            sn = Fix(N * c - 0.5)
        End If
        Rod = sn / c

    End Function
    Public Sub SetMousePointer(ByVal p As Cursor)
        ' For a cursor other than Default or Cross, CROSS_CUR_MOVE is called with a type of -1.
        If p <> Cursors.Default And p <> Cursors.Cross Then
            Dim PX As Double, PY As Double
            Dim [type] As CursorType = -1
            Call CROSS_CUR_MOVE([type], PX, PY)
        End If
        ' With curtype 1, a request for Default or Cross is shown as Arrow when DMPoint is 0 and
        ' as Cross otherwise. curcrs records this, and GetCurDis reports it.
        If curtype = 1 And (p = Cursors.Default Or p = Cursors.Cross) Then
            curcrs = True
            If DMPoint = 0 Then
                p = Cursors.Arrow
            Else
                p = Cursors.Cross
            End If
        Else
            curcrs = False

        End If
        work_dw.P1.Cursor = p
    End Sub
End Module
