' Builds the display lists, printable reports and auto-route parameters behind the gap setup form.
' Area and gap reports are assembled line by line into the shared buffer txtBuf, using the running
' counter txtLine. SetAllAra and SetAllGap reset txtLine to 0 before they rebuild the buffer, so
' each caller must write txtBuf out before the next Set call replaces it. Captions come from
' ResourcesGetString. AutoPara is filled with defaults, then overwritten from the parameter file
' beside B_FILE_NAME when that file exists.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.FilePackage
Imports Common
Imports System.IO
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.StringUtility
Imports Common.ShellUtility
Imports Common.UpgradeUtility
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmPTN_Gap
    Inherits System.Windows.Forms.Form
#Region "入力されたViaとWidth の認識"
    ''' <summary>
    ''' Rebuilds both combo lists from the code tables. The flag inh is held True only while the
    ''' items are cleared and refilled.
    ''' </summary>
    Private Sub SetWdtVia()
        Dim ix As Short

        inh = True '################################################
        'Dcode
        cmbWidth.Items.Clear()
        ' WD_TBL(0, 0).DCD serves as the count of D-code rows, which sit at WD_TBL(0, 1) through
        ' WD_TBL(0, n); SetAllAra walks the same range.
        For ix = 1 To WD_TBL(0, 0).DCD
            cmbWidth.Items.Add(GetDcodeStr(ix))
        Next ix
        ' The last item uses the same resource text that SetAllAra prints when an area's width or
        ' via is 0.
        cmbWidth.Items.Add(ResourcesGetString(4765))
        'Scode
        cmbVia.Items.Clear()
        ' st_tbl is zero-based with nST_TBL entries, unlike the one-based width table.
        For ix = 0 To nST_TBL - 1
            cmbVia.Items.Add(GetScodeStr(ix))
        Next ix
        cmbVia.Items.Add(ResourcesGetString(4765))
        inh = False '################################################

    End Sub
    ''' <summary>
    ''' Gives the width first, then the D code in parentheses. Str puts a leading space before
    ''' non-negative numbers and Trim removes it, so D code 12 becomes "&lt;width&gt;(12)".
    ''' </summary>
    Private Function GetDcodeStr(ByRef id As Short) As String
        Dim sRet As String
        sRet = GDS(WD_TBL(0, id).wdt) & "(" & Trim(Str(WD_TBL(0, id).DCD)) & ")"
        GetDcodeStr = sRet
    End Function
    ''' <summary>
    ''' Reverses the order used by GetDcodeStr: the S code comes first and its size follows in
    ''' parentheses.
    ''' </summary>
    Private Function GetScodeStr(ByRef id As Short) As String
        Dim sRet As String
        sRet = Trim(Str(st_tbl(id).SCD)) & "(" & GDS(st_tbl(id).SIZ) & ")"
        GetScodeStr = sRet
    End Function
#End Region
#Region "部品配置データの印刷"
    ''' <summary>
    ''' Writes every area and then every gap set into one file. Each Set call overwrites txtBuf, so
    ''' the buffer is written out straight after each call.
    ''' </summary>
    Private Sub PrintAll()
        '---< [All ADrea] setting print file >--------------------------------
        Dim FileName As String
        FileName = PUT_DIR & ResourcesGetString(7192)
        Dim ix As Short
        Dim hFile As New FileUtility.ReportOut(FileName, False)

        ' -1 asks SetAllAra for all areas rather than one.
        SetAllAra(-1)
        Call hFile.WriteArray(txtBuf)
        For ix = 0 To notgap - 1
            SetAllGap(ix)
            Call hFile.WriteArray(txtBuf)
        Next ix
        hFile.Close()
        Wpad(FileName)
    End Sub
    ''' <summary>
    ''' Reports one area, or all areas when ix is -1, through ReportWriter instead of a ReportOut
    ''' handle.
    ''' </summary>
    Private Sub PrintAllAra(ByRef ix As Short)

        Dim FileName As String

        '---< [All ADrea] setting print file >--------------------------------
        FileName = PUT_DIR & ResourcesGetString(7188)
        SetAllAra(ix)
        Call ReportWriter(FileName, txtBuf)
        Wpad(FileName)

    End Sub
    ''' <summary>
    ''' Fills txtBuf with a report for area ix, or for areas 0 to notara - 1 when ix is -1. Each
    ''' area gets a starred banner and then one labelled line per property.
    ''' </summary>
    Private Sub SetAllAra(ByRef ix As Short)
        Dim Si As String
        Dim i As Short
        Dim j As Short
        Dim c As Short
        Dim sPrt As String
        Dim Top(7) As String
        Si = New String("*", 64)
        Top(0) = Space(6) & ResourcesGetString(7419)
        Top(1) = Space(6) & ResourcesGetString(7173) & "X1,Y1"
        Top(2) = Space(6) & ResourcesGetString(7173) & "X2,Y2"
        Top(3) = Space(6) & ResourcesGetString(5176)
        Top(4) = Space(6) & ResourcesGetString(7193)
        Top(5) = Space(6) & ResourcesGetString(7176)
        Top(6) = Space(6) & ResourcesGetString(7177)
        Top(7) = Space(6) & ResourcesGetString(7627)
        '項目名書き込み
        Call OrthopedicStr(Top, 0, 7)
        txtLine = 0
        Call SetText(ResourcesGetString(7190) & Space(6) & CStr(Today))
        Call SetText("")
        Call SetText(ResourcesGetString(2366) & B_FILE_NAME)
        If ix = -1 Then
            i = 0
            j = notara - 1
        Else
            i = ix
            j = ix
        End If
        For c = i To j
            Call SetText("")
            Call SetText(Si)
            Call SetText("<  " & ResourcesGetString(7172) & " " & VB6.Format(tara(c).NO, "##") & " >")
            Call SetText(Si)
            Call SetText("")
            If tara(c).fg = 1 Then
                sPrt = ResourcesGetString(4948)
            Else
                sPrt = ResourcesGetString(5108)
            End If
            Call SetText(Top(0) & sPrt)
            ' Prints the absolute corner first and then the corner relative to TF_IX(278).KGX/KGY
            ' in parentheses. For example, X = 1000 with KGX = 200 shows 1000 and 800, both
            ' formatted by GDS.
            sPrt = GDS(tara(c).pt(0).X) & "," & GDS(tara(c).pt(0).Y) & "(" & GDS(tara(c).pt(0).X - TF_IX(278).KGX) & "," & GDS(tara(c).pt(0).Y - TF_IX(278).KGY) & ")"
            Call SetText(Top(1) & sPrt)
            sPrt = GDS(tara(c).pt(1).X) & "," & GDS(tara(c).pt(1).Y) & "(" & GDS(tara(c).pt(1).X - TF_IX(278).KGX) & "," & GDS(tara(c).pt(1).Y - TF_IX(278).KGY) & ")"
            Call SetText(Top(2) & sPrt)
            Call SetText(Top(7) & CStr(tara(c).Ang) & "°")
            ' A plate number of 0 prints resource 7191; any other value prints "P" followed by the
            ' number.
            If tara(c).PNo = 0 Then
                sPrt = ResourcesGetString(7191)
            Else
                sPrt = "P" & CInt(tara(c).PNo)
            End If
            Call SetText(Top(3) & sPrt)
            Call SetText(Top(4) & CInt(tara(c).CL))
            ' A width of 0 prints the same text as the last combo item. Otherwise the D-code table
            ' is searched for a matching code, and the line stays blank if none matches. Reusing i
            ' here does not change the range of the c loop, whose bounds were fixed on entry.
            If tara(c).wdt = 0 Then
                sPrt = ResourcesGetString(4765)
            Else
                sPrt = ""
                For i = 1 To WD_TBL(0, 0).DCD
                    If WD_TBL(0, i).DCD = tara(c).wdt Then
                        sPrt = GetDcodeStr(i)
                        Exit For
                    End If
                Next i
            End If
            Call SetText(Top(5) & sPrt)

            ' Via lookup works the same way against the zero-based S-code table.
            If tara(c).via = 0 Then
                sPrt = ResourcesGetString(4765)
            Else
                sPrt = ""
                For i = 0 To nST_TBL - 1
                    If st_tbl(i).SCD = tara(c).via Then
                        sPrt = GetScodeStr(i)
                        Exit For
                    End If
                Next i
            End If
            Call SetText(Top(6) & sPrt)
        Next c

        Call SetText("")
        Call SetText("")

    End Sub

    ''' <summary>
    ''' Writes gap set ix, or every gap set when ix is -1. Because ix is ByRef and also serves as
    ''' the loop counter, a caller passing a variable with -1 finds it left at notgap.
    ''' </summary>
    Private Sub PrintAllGap(ByRef ix As Short)

        Dim FileName As String

        '---< [All SPACE] setting print file >--------------------------------
        FileName = PUT_DIR & ResourcesGetString(1097)
        Dim hFile As New FileUtility.ReportOut(FileName, False)

        If ix = -1 Then
            For ix = 0 To notgap - 1
                SetAllGap(ix)
                Call hFile.WriteArray(txtBuf)
            Next ix
        Else
            SetAllGap(ix)
            Call hFile.WriteArray(txtBuf)
        End If

        hFile.Close()
        Wpad(FileName)
    End Sub

    ''' <summary>
    ''' Fills txtBuf with the gap report for set ix. When menutp is 0, it covers layers 1 to
    ''' PL_TBL(0).PNo - 1 under a title carrying the gap number. Otherwise it covers only layer
    ''' curlay.
    ''' </summary>
    Private Sub SetAllGap(ByRef ix As Short)
        Dim Si As String
        Dim c As Short
        Dim i As Short
        Dim j As Short
        Dim l As Short
        Dim sPrt As String
        Dim m As Short
        Dim n As Short
        Dim BF As Short
        Dim GNAME() As String, GS() As Single

        Dim pDCD(5) As Short, vDCD(5) As Short
        Dim VV(,) As Single, dcds(,) As Short
        Dim TGAPUM() As Single
        ' The 36 slots are indexed i * 6 + j, a six-by-six grid as the fallback loop shows. The
        ' second dimension 0 to 10 holds a count or base value at 0 and per-D-code entries from 1.
        ReDim TGAPUM(35)

        ReDim GNAME(35)
        ReDim GS(35)
        ReDim VV(35, 10)
        ReDim dcds(35, 10)
        Dim N1 As String, N2 As String
        Dim N3 As Short
        Dim Tabf1 As String 'Tabの引数 == "\t"
        Dim Tabf2 As String 'Tabの引数 == "\t\t\t"
        Dim DisF() As Boolean
        ReDim DisF(35)

        Si = New String("*", 64)
        ' N2 is a six-space left margin; continuation lines use N2 followed by three tabs so they
        ' sit under the first value.
        BF = 6
        N2 = Space$(BF)
        Tabf1 = vbTab
        Tabf2 = vbTab & vbTab & vbTab
        txtLine = 0
        If menutp = 0 Then
            Call SetText(ResourcesGetString(7179) & CStr(tgap(ix).NO) & ResourcesGetString(7180) & Space(6) & CStr(Today))
        Else
            Call SetText(ResourcesGetString(6726) & Space(6) & CStr(Today))
        End If
        Call SetText("")
        Call SetText(ResourcesGetString(2366) & B_FILE_NAME)
        If menutp = 0 Then
            i = 0
            j = PL_TBL(0).PNo - 2
        Else
            i = curlay - 1
            j = i
        End If
        For c = i To j
            ' Fills DisF for this layer; the fallback listing only prints slots whose flag is
            ' True.
            Call SettxtGapInfL(c + 1, DisF)
            Call SetText("")
            Call SetText(Si)
            Call SetText("<  " & ResourcesGetString(5135) & VB6.Format(c + 1, "##") & " >")
            Call SetText(Si)
            Call SetText("")

            N1 = N2 & ResourcesGetString(1834) & Tabf1
            'TGAP group
            For i = 0 To 35
                ' Collects the base value at index 0 of each slot to find the valid gap groups.
                TGAPUM(i) = tgap(ix).gap(c, i, 0)
            Next i
            ' GetValidGap returns how many name/value pairs it placed in GNAME and GS. Exactly one
            ' pair prints as a bare value after the label; more pairs print one per line with
            ' their names.
            i = GetValidGap(c + 1, TGAPUM, GNAME, GS)
            If i = 1 Then
                Call SetText(N1 & GDS(GS(0)))
            Else
                For j = 0 To i - 1
                    N1 = N1 & GNAME(j) & Tabf1 & GDS(GS(j))
                    Call SetText(N1)
                    N1 = N2 & Tabf2
                Next j
            End If

            N1 = N2 & ResourcesGetString(4627) & Tabf1

            For i = 0 To 35
                For j = 0 To 10
                    VV(i, j) = tgap(ix).gap(c, i, j)
                    dcds(i, j) = tgap(ix).DCD(c, i, j)
                Next j
            Next i

            ' pDCD(i) holds the result of CheckTGap for each of the six rows. CheckGap then
            ' returns a single slot index to print, or -1 to fall back to a per-row listing.
            For i = 0 To 5
                pDCD(i) = CheckTGap(c + 1, i, VV, dcds)
            Next i
            l = CheckGap(pDCD, VV, dcds)
            If l <> -1 Then
                ' DCD(c, l, 0) holds how many D-code entries the slot has; entries 1 to n pair a
                ' code with its gap value.
                For j = 1 To tgap(ix).DCD(c, l, 0)  'dcd(0)
                    sPrt = GetDcdFmt(tgap(ix).DCD(c, l, j))
                    ' Pads the code text to 19 characters so gap values line up. A 7-character
                    ' code gets 12 spaces.
                    N1 = N1 & sPrt & Space(19 - Len(sPrt)) & GDS(tgap(ix).gap(c, l, j))
                    Call SetText(N1)
                    N1 = N2 & Tabf2
                Next j
            Else
                For i = 0 To 5
                    N3 = 0
                    For j = 0 To 5
                        l = i * 6 + j
                        ' Prints only slots that have at least one D-code entry and are flagged
                        ' for display.
                        If (tgap(ix).DCD(c, l, 0) > 0) And DisF(l) = True Then
                            ' N3 makes the row name print once, before the first printed slot of
                            ' that row.
                            If N3 = 0 Then
                                N3 = 1
                                N1 = N1 & GetGapNameOne(i)
                                Call SetText(N1)
                                N1 = N2 & Tabf2
                            End If
                            N1 = N1 & ResourcesGetString(1207)
                            ' A row with no common slot (-1) labels each slot by its column name.
                            ' Otherwise the line uses resource 3326, switches l to the slot from
                            ' pDCD(i), and stops after that one block.
                            If pDCD(i) = -1 Then
                                N1 = N1 & GetGapNameOne(j) & Tabf1
                            Else
                                N1 = N1 & ResourcesGetString(3326) & Tabf1
                                l = pDCD(i)
                            End If
                            ' Continuation lines shorter than the first line get one extra tab, so
                            ' their values stay aligned under it.
                            m = Len(N1)
                            For n = 1 To tgap(ix).DCD(c, l, 0)    'nDCD
                                If (Len(N1) < m) Then
                                    N1 = N1 & Tabf1
                                End If

                                sPrt = GetDcdFmt(tgap(ix).DCD(c, l, n))
                                N1 = N1 & sPrt & Space(19 - Len(sPrt)) & GDS(tgap(ix).gap(c, l, n))
                                Call SetText(N1)
                                N1 = N2 & Tabf2 & Tabf1 & Tabf1
                            Next n
                            N1 = N2 & Tabf2
                            If pDCD(i) <> -1 Then Exit For
                        End If
                    Next j
                Next i
            End If
        Next c
        Call SetText("")
        Call SetText("")

    End Sub
    '
    '   ＴＸＴバッファに文字列をセットする
    '
    Private Sub SetText(ByRef s As String)
        ' ReDim Preserve sizes the buffer to exactly txtLine + 1 entries on every call. After a
        ' report resets txtLine to 0, lines left from an earlier, longer report are dropped rather
        ' than kept.
        ReDim Preserve txtBuf(txtLine)
        txtBuf(txtLine) = s

        txtLine = txtLine + 1
    End Sub
    '文字列の左詰め
    Private Sub OrthopedicStr(ByRef s() As String, ByRef ib As Short, ByRef it As Short)
        Dim ix As Short
        Dim sMax As Short
        Dim cc() As Short

        ReDim cc(it)

        sMax = 0
        For ix = ib To it
            cc(ix) = GetSJisCodeBytes(s(ix))
            If cc(ix) > sMax Then
                sMax = cc(ix)
            End If
        Next ix
        sMax = sMax + 3

        For ix = ib To it
            s(ix) = s(ix) & Space(sMax - cc(ix))
        Next ix
    End Sub
#End Region
#Region "表示文字列初期化"
    Private Sub frmPTN_Gap_InitString()
        ' Any caption or tooltip assignment that raises an error is skipped, and the remaining
        ' assignments still run.
        On Error Resume Next

        Me.Text = ResourcesGetString(1837)
        fraDCD.Text = ResourcesGetString(4629)
        Label5.Text = ResourcesGetString(1832)
        Label4.Text = ResourcesGetString(6756)
        Label3.Text = ResourcesGetString(2030)
        Label2.Text = ResourcesGetString(2019)
        lblDCD.Text = ResourcesGetString(2089)
        Label1.Text = ResourcesGetString(3327)
        cmdNG.Text = ResourcesGetString(6511)
        cmdOK.Text = ResourcesGetString(5884)
        fraPLay.Text = ResourcesGetString(5134)
        pnlPLay(0).Text = ResourcesGetString(3261)
        fraGap.Text = ResourcesGetString(5383)
        lblGapID.Text = ResourcesGetString(3326)
        ToolTip1.SetToolTip(lblGapID, ResourcesGetString(1360))
        lblTGapID(5).Text = ResourcesGetString(2808)
        lblTGapID(4).Text = ResourcesGetString(2472)
        lblTGapID(3).Text = ResourcesGetString(2306)
        lblTGapID(2).Text = ResourcesGetString(6263)
        lblTGapID(1).Text = ResourcesGetString(6231)
        lblTGapID(0).Text = ResourcesGetString(2245)

        lblSGapID(5).Text = ResourcesGetString(2808)
        lblSGapID(4).Text = ResourcesGetString(2472)
        lblSGapID(3).Text = ResourcesGetString(2306)
        lblSGapID(2).Text = ResourcesGetString(6263)
        lblSGapID(1).Text = ResourcesGetString(6231)
        lblSGapID(0).Text = ResourcesGetString(2245)

        cmdPut.Text = ResourcesGetString(3051)
        cmdGet.Text = ResourcesGetString(5920)
        cmdGap.Text = ResourcesGetString(5382)
        cmdReport.Text = ResourcesGetString(2819)
        lblLayNo.Text = ResourcesGetString(6671)
        Label7.Text = "<" & ResourcesGetString(7171) & ">"
        Label6.Text = "<" & ResourcesGetString(7172) & ">"
        fraArea.Text = ResourcesGetString(7173)
        Label9.Text = ResourcesGetString(7174)
        ToolTip1.SetToolTip(Label9, ResourcesGetString(7174))
        Label8.Text = ResourcesGetString(7626)
        ToolTip1.SetToolTip(Label8, ResourcesGetString(7626))
        Label19.Text = ResourcesGetString(5827)
        Label14.Text = ResourcesGetString(7176)
        ToolTip1.SetToolTip(Label14, ResourcesGetString(7176))
        Label15.Text = ResourcesGetString(7177)
        ToolTip1.SetToolTip(Label15, ResourcesGetString(7177))
        Label16.Text = ResourcesGetString(7182)
        Label17.Text = ResourcesGetString(7182)
        Label18.Text = ResourcesGetString(5176)
        ToolTip1.SetToolTip(Label18, ResourcesGetString(5176))
        cmdCAdd.Text = ResourcesGetString(6024)
        cmdCDel.Text = ResourcesGetString(3677)
        cmdAIni.Text = ResourcesGetString(7183)
        cmdAAdd.Text = ResourcesGetString(6024)
        cmdADel.Text = ResourcesGetString(3677)
        chkDis.Text = ResourcesGetString(7178)
        ToolTip1.SetToolTip(chkDis, ResourcesGetString(7178))
        fraReport.Text = ResourcesGetString(2822)
        chkReport(0).Text = ResourcesGetString(7188)
        chkReport(1).Text = ResourcesGetString(7189)
        cmdfrExec.Text = ResourcesGetString(4364)
        cmdfrCancel.Text = ResourcesGetString(6876)
        chkValid.Text = ResourcesGetString(7420)
        ToolTip1.SetToolTip(chkValid, ResourcesGetString(7420))
        AutoFrm.Text = ResourcesGetString(8250)

        LevelLbl.Text = ResourcesGetString(8251)
        ViaGrdLbl.Text = ResourcesGetString(8252)
        PtnGrdLbl.Text = ResourcesGetString(8253)
        Label29.Text = ResourcesGetString(8254)
        Label30.Text = ResourcesGetString(8255)
        Label28.Text = ResourcesGetString(8256)
        Label25.Text = ResourcesGetString(8257)
        Label21.Text = ResourcesGetString(8258)
        Label20.Text = ResourcesGetString(8259)
        SgPtFrm.Text = ResourcesGetString(8260)
        Label23.Text = ResourcesGetString(8261) & ResourcesGetString(3086)
        Label24.Text = ResourcesGetString(1932) & ResourcesGetString(3086)
        Label27.Text = ResourcesGetString(8261) & ResourcesGetString(6286)
        Label26.Text = ResourcesGetString(1932) & ResourcesGetString(6286)
        ToolTip1.SetToolTip(PrSgList, ResourcesGetString(8266))
        ToolTip1.SetToolTip(SpSgList, ResourcesGetString(8266))
        ToolTip1.SetToolTip(PrPtList, ResourcesGetString(8266))
        ToolTip1.SetToolTip(SpPtList, ResourcesGetString(8266))
        CmdExec.Text = ResourcesGetString(4363)
        CmdPGet.Text = ResourcesGetString(2283)
        CmdPPut.Text = ResourcesGetString(2273)
        Label22(0).Text = ResourcesGetString(8953)
        Label22(1).Text = ResourcesGetString(8954)
        Dim ix As Integer
        For ix = 0 To 3
            CmdSgPt(ix).Text = ResourcesGetString(6024)
        Next ix
    End Sub

#End Region
#Region "自動ルート設計用変数"

    ''' <summary>
    ''' Sets every auto-route field to its default and clears the four 50-entry name lists and the
    ''' 80-entry route table. When a file with extension ARP exists beside B_FILE_NAME, it then
    ''' loads that file over these defaults.
    ''' </summary>
    Private Sub ParaInit()
        Dim ix As Short
        AutoPara.Level = 3
        AutoPara.VGrid = 254000.0#
        AutoPara.PGrid = 127000.0#
        AutoPara.SgnPrt = 0
        AutoPara.ViaLimit = 50
        AutoPara.PrSgCnt = 0
        For ix = 0 To 49
            AutoPara.PrSgName(ix) = ""
        Next ix
        AutoPara.SpSgCnt = 0
        For ix = 0 To 49
            AutoPara.SpSgName(ix) = ""
        Next ix
        AutoPara.PrPtCnt = 0
        For ix = 0 To 49
            AutoPara.PrPtName(ix) = ""
        Next ix
        AutoPara.SpPtCnt = 0
        For ix = 0 To 49
            AutoPara.SpPtName(ix) = ""
        Next ix
        ' The route count starts at 1 even though every route entry is blank.
        AutoPara.RootSetCnt = 1
        For ix = 0 To 79
            AutoPara.RootSgName(ix) = ""
            AutoPara.RootVLay(ix) = 0
            AutoPara.RootHLay(ix) = 0
            AutoPara.RootVia(ix) = 0
            AutoPara.RootPtnD(ix) = 0
        Next ix
        AutoPara.Channel = CShort(PCB_ID.s(3))
        AutoPara.AutoGX = 0
        AutoPara.AutoGY = 0
        If GetFileExists(ChangeExtention(FileLyoutModule.B_FILE_NAME, ARP)) Then
            Call ParaRead(ChangeExtention(FileLyoutModule.B_FILE_NAME, ARP))
        End If
    End Sub

    ''' <summary>
    ''' Returns -1 without touching AutoPara when the file is missing, and 0 after loading the whole
    ''' structure from it.
    ''' </summary>
    Private Function ParaRead(ByRef fn As String) As Short
        ParaRead = 0
        If Not GetFileExists(fn) Then
            ParaRead = -1
            Exit Function
        End If
        Call BinaryGetIO(Of AutoRoot_MODULE.AutoRoot, AutoRoot_MODULE.AutoRoot_IO)(fn, AutoPara)
    End Function
    ''' <summary>
    ''' When the file already exists, asks before overwriting it. Cancelling leaves the file
    ''' unchanged but still returns 0, the same value as a completed write.
    ''' </summary>
    Private Function ParaWrite(ByRef fn As String) As Short
        ParaWrite = 0
        If GetFileExists(fn) Then
            If MsgBox(ResourcesGetString(8250) & " " _
                      & ResourcesGetString(2861), MsgBoxStyle.OkCancel, ResourcesGetString(2273)) _
                    = MsgBoxResult.Cancel Then Exit Function
        End If
        Call BinaryPutIO(Of AutoRoot_MODULE.AutoRoot, AutoRoot_MODULE.AutoRoot_IO)(fn, AutoPara)
    End Function

#End Region

End Class
