' Loads and saves the form's print parameters. ParaRead fills the controls and the per-drawing W*
' arrays from a record file through Common.FileAccessor, and ParaWrite writes the same layout
' back. Record 1 is a header of global settings, and each drawing follows in record n+1. Kind 0
' handles the multi-drawing list, and any other Kind handles a single drawing. Two companion files
' share the parameter file's name with other extensions: an MTP text file of mount values, and a
' PPR record file of per-layer colours read by ColorGet and written by ColorPut. PenWrite and
' PrintBegin support printing separately.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports Common.UpgradeUtility
Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ParaCnv runs before the file is opened, and a negative result stops with a message before
    ''' any control changes. Errors go to ErrorHandler, which reads the Ana_SW and Ek_SW switches to
    ''' decide what to clean up.
    ''' </summary>
    Public Sub ParaRead(ByRef FileName As String, ByRef Kind As Short)
        Dim acc As New Common.FileAccessor
        Dim FP As Short
        Dim st As Short
        Dim buf As String
        Dim i, j As Short
        Dim ii As Short
        Dim ek As Short
        Dim Acsd, tex As String
        Dim ff As Short
        Dim OFXY_Old, AS_Old As Short
        Dim ek_P As Short
        ' Set to 1 only once the MTP read phase starts, so the handler sends error 62 back to the
        ' reader's close at label 520 instead of reporting a failure.
        Dim Ek_SW As Byte
        ' True only while acc is open, so the handler closes the file exactly when needed.
        Dim Ana_SW As Boolean
        Dim fnx As String
        Dim stx As System.IO.StreamReader

        On Error GoTo ErrorHandler

        Ek_SW = 0
        Ana_SW = False

        If Common.FileUtility.GetFileExists(FileName) Then

            st = ParaCnv(FileName)
            If st < 0 Then
                MsgBox(ResourcesGetString(8808))
                Exit Sub
            Else
                Text = ResourcesGetString(3798) & FileName & "         " & Printer.PrinterSettings.PrinterName
            End If

            acc.Open(FileName)
            Ana_SW = True

            ' Record 1 is the header, and its Name characters are used as single-digit switches.
            ' In Kind 0, character 2 drives SouAsLayer and character 3 drives LayerNameAdd, which
            ' is only enabled while SouAsLayer is set. For other kinds, character 1 drives
            ' chkHPGL.
            acc.GetData(PRIREC, 1)
            If Kind = 0 Then
                Select Case Mid(PRIREC.Name, 2, 1)
                    Case "1"
                        SouAsLayer.CheckState = System.Windows.Forms.CheckState.Checked
                        LayerNameAdd.Enabled = True
                    Case Else
                        SouAsLayer.CheckState = System.Windows.Forms.CheckState.Unchecked
                        LayerNameAdd.Enabled = False
                End Select
                Select Case Mid(PRIREC.Name, 3, 1)
                    Case "1"
                        LayerNameAdd.CheckState = System.Windows.Forms.CheckState.Checked
                    Case Else
                        LayerNameAdd.CheckState = System.Windows.Forms.CheckState.Unchecked
                End Select
            Else
                Select Case Mid(PRIREC.Name, 1, 1)
                    Case "1"
                        chkHPGL.CheckState = System.Windows.Forms.CheckState.Checked
                    Case Else
                        chkHPGL.CheckState = System.Windows.Forms.CheckState.Unchecked
                End Select
            End If

            ' For Kind 0 the header's BAI is the number of drawing records, matching ParaWrite,
            ' which stores ZumenCnt there. Other kinds show it in _ZH_2 and read a single drawing.
            FP = PRIREC.BAI
            If Kind = 0 Then
                ZumenCnt = CShort(PRIREC.BAI)
            Else
                _ZH_2.Text = CStr(PRIREC.BAI)
                ZumenCnt = 1
            End If

            ' The first two FLAG digits are colour and orientation, written by ParaWrite from
            ' Printer.Color and Printer.Orientation, and each must be 1 or 2. For example, "21.."
            ' gives Color 2 (box(0) index 0) and Orientation 1 (box(2) index 0), while "01.."
            ' fails and falls back to paper RawKind 1.
            FP = 1
            If (Val(VB.Left(PRIREC.FLAG, 1)) <> 1) And (Val(VB.Left(PRIREC.FLAG, 1)) <> 2) Then
                FP = 0
            Else
                If (Val(Mid(PRIREC.FLAG, 2, 1)) <> 1) And (Val(Mid(PRIREC.FLAG, 2, 1)) <> 2) Then
                    FP = 0
                End If
            End If

            If FP = 0 Then
                MsgBox(ResourcesGetString(5227))
                ' Orientation is reset only when output goes to the printer, meaning PutTarget
                ' index 0 or HPGL unchecked.
                SelectPaper.RawKind = 1
                If Kind = 0 Then
                    If PutTarget.SelectedIndex = 0 Then
                        Printer.Orientation = 0
                    End If
                Else
                    If chkHPGL.CheckState = 0 Then
                        Printer.Orientation = 0
                    End If
                End If
            Else
                If Kind = 0 Then
                    If PutTarget.SelectedIndex = 0 Then
                        Printer.Color = Val(Mid(PRIREC.FLAG, 1, 1))

                        If Printer.Color = 2 Then
                            box(0).SelectedIndex = 0
                        Else
                            box(0).SelectedIndex = 1
                        End If
                        Printer.Orientation = Val(Mid(PRIREC.FLAG, 2, 1))

                        If Printer.Orientation = 1 Then
                            box(2).SelectedIndex = 0
                        Else
                            box(2).SelectedIndex = 1
                        End If
                    End If
                Else
                    If chkHPGL.CheckState = 0 Then
                        Printer.Color = Val(Mid(PRIREC.FLAG, 1, 1))

                        If Printer.Color = 2 Then
                            box(0).SelectedIndex = 0
                        Else
                            box(0).SelectedIndex = 1
                        End If
                        Printer.Orientation = Val(Mid(PRIREC.FLAG, 2, 1))

                        If Printer.Orientation = 1 Then
                            box(2).SelectedIndex = 0
                        Else
                            box(2).SelectedIndex = 1
                        End If
                    End If
                End If
            End If

            ' Refreshes the colour, paper and orientation controls from Printer and redraws the
            ' layout.
            PRI_MODE_GET_SET()

            ' The header's S_ZOK and ColSet are parallel arrays with their count in S_ZOK(0). Each
            ' layer that resolves to a layer number and appears in PrtColLayer gets its colour
            ' copied into the matching PrtCol slot.
            If Kind = 0 Then
                FP = 0
                For ek = 1 To PRIREC.S_ZOK(0)
                    If GetLayerNoFromZNo(PRIREC.S_ZOK(ek)) > 0 Then
                        For ii = 1 To PrtColLayer(0)
                            If PrtColLayer(ii) = PRIREC.S_ZOK(ek) Then
                                PrtCol(ii) = PRIREC.ColSet(ek)
                            End If
                        Next
                    End If
                Next
            Else
                ' Non-Kind-0 colours come from the PPR file instead. A failure there closes the
                ' file and leaves without reading any drawing.
                If ColorGet(Common.FileUtility.ChangeExtention(FileName, "PPR")) < 0 Then
                    acc.Close()
                    Exit Sub
                End If
            End If
            ' The last FLAG digit is converted with Val straight into a CheckState, so 0 means
            ' unchecked and 1 means checked.
            chkComment.CheckState = Val(VB.Right(PRIREC.FLAG, 1))

            If Kind = 0 Then
                If Mid(PRIREC.FLAG, 3, 1) = "1" Then
                    chkSuppress.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    chkSuppress.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If

            FP = 0

            ' For non-Kind-0 files ZumenCnt is 1, and the Exit For below ends the loop after the
            ' first drawing in any case.
            For ek = 1 To ZumenCnt
                acc.GetData(PRIREC, (ek + 1))

                ' NUL characters in the fixed-length name are turned into spaces so that Trim
                ' removes the padding.
                For ek_P = 1 To PRIREC.Name.Length
                    If Asc(Mid(PRIREC.Name, ek_P, 1)) = 0 Then
                        Mid(PRIREC.Name, ek_P, 1) = " "
                    End If
                Next ek_P
                WNAME(ek) = Trim(PRIREC.Name)
                WBAI(ek) = PRIREC.BAI
                WFLAG(ek) = PRIREC.FLAG
                '================================================================
                '2015.6.18 Aタテ対応 poReportA4Hで取り込まれた図面だった場合、
                '                   FLAG[0]が「9」->「1」に差し替えて処理を統一する
                '================================================================
                If (CStr(PRIREC._FLAG(0)) = "9") Then
                    Acsd = "1"
                Else
                    Acsd = CStr(PRIREC._FLAG(0))
                End If
                ' 縦、横の判別
                If (CStr(PRIREC._FLAG(1)) <> "0") And (CStr(PRIREC._FLAG(1)) <> "1") And (CStr(PRIREC._FLAG(1)) <> "2") And (CStr(PRIREC._FLAG(1)) <> "3") Then
                    Acsd += "0" '縦「0」にする
                Else
                    Acsd += CStr(PRIREC._FLAG(1))
                End If
                '普通、その他の判別
                If (CStr(PRIREC._FLAG(2)) <> "0") And (CStr(PRIREC._FLAG(2)) <> "1") And (CStr(PRIREC._FLAG(2)) <> "2") Then
                    Acsd += "0" '普通「0」にする
                Else
                    Acsd += CStr(PRIREC._FLAG(2))
                End If
                '出力制限の判別
                If (CStr(PRIREC._FLAG(3)) <> "0") And (CStr(PRIREC._FLAG(3)) <> "1") Then
                    Acsd += "0" '出力制限「0」にする
                Else
                    Acsd += CStr(PRIREC._FLAG(3))
                End If
                ' Each FLAG digit is rebuilt, with out-of-range digits replaced by 0. Digit 1 is
                ' copied unchecked except that 9 becomes 1. For example, a stored "9512" becomes
                ' "1" + "0" + "1" + "0" = "1010".
                WFLAG(ek) = Acsd
                If Kind <> 0 Then
                    ' The normalized second digit selects which M_SYU item's click handler runs.
                    ' cmbHTbl and the NTH boxes read the raw FLAG. A fourth digit of 1 unchecks
                    ' the box chosen by MARK_SW, mirroring ParaWrite, which stores 0 for a checked
                    ' box.
                    M_SYU_Click(M_SYU((Val(Mid(WFLAG(ek), 2, 1)))), New System.EventArgs)
                    cmbHTbl.SelectedIndex = Val(Mid(PRIREC.FLAG, 3, 1))
                    ' Forces the layer scan below to look at 20 entries of this record.
                    PRIREC.S_ZOK(0) = 20
                    If Val(Mid(PRIREC.FLAG, 4, 1)) = 1 Then
                        If MARK_SW = 0 Then
                            CheckNTH2.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            CheckNTH.CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If
                    Else
                        If MARK_SW = 0 Then
                            CheckNTH2.CheckState = System.Windows.Forms.CheckState.Checked
                        Else
                            CheckNTH.CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    End If
                End If

                For j = 0 To 1
                    WOFXY(j, ek) = PRIREC.OFXY(j)
                Next

                ' All 40 slots are cleared first so no values from an earlier drawing remain.
                ' Positive layer codes are then packed contiguously by ff; for example, three
                ' entries {5,0,7} fill slots 1 and 2 with 5 and 7, leaving ff at 2. The layer
                ' number comes from GetLayerNoFromZNoB when that is positive, otherwise from
                ' GetLayerNoFromZNo.
                ff = 0
                For j = 1 To 40
                    WS_ZOK(j, ek) = 0
                    WS_NM(j, ek) = ""
                    WS_NO(j, ek) = 0
                Next j
                For ii = 1 To PRIREC.S_ZOK(0)
                    AS_Old = PRIREC.S_ZOK(ii)
                    If AS_Old > 0 Then
                        ff = ff + 1
                        WS_ZOK(ff, ek) = AS_Old
                        If GetLayerNoFromZNoB(AS_Old) > 0 Then
                            WS_NO(ff, ek) = GetLayerNoFromZNoB(AS_Old)
                        Else
                            WS_NO(ff, ek) = GetLayerNoFromZNo(AS_Old)
                        End If
                        WS_NM(ff, ek) = DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(AS_Old)
                    End If
                Next ii
                ' FP counts drawings whose ColSet(0) is positive, and that count is shown in
                ' ListONCnt. WSCnt keeps the packed count, which ParaWrite stores back into slot
                ' 0.
                If Kind = 0 Then
                    WOS(ek) = PRIREC.ColSet(0)
                    If WOS(ek) > 0 Then
                        FP = FP + 1
                    End If
                    WSCnt(ek) = ff

                    ' DATA記録の為に取得
                    WS_LAYER(ek) = PRIREC.LayerName
                Else
                    Exit For
                End If
            Next ek

            ' Clearing Ana_SW after the close stops the error handler from closing the file a
            ' second time.
            acc.Close()
            Ana_SW = False

            If Kind = 0 Then
                TNO = 0
                Me.ListONCnt.Text = CStr(FP)
                Call Z_ListDisp()
                Me.ListONCnt.Text = CStr(FP)
                ' The MTP mount values are read only when bit 64 of PayViewer is set.
                If (PayViewer And 64) <> 0 Then
                    Ek_SW = 1
                    If ZumenCnt > 0 Then
                        ' The MTP name is derived from B_FILE_NAME, not FileName. Its first line
                        ' is the count and each following line is one value, with values outside 0
                        ' to 2 stored as 0. For example, the lines "2", "1", "5" give Mount_Men =
                        ' {2, 1, 0}.
                        fnx = Common.FileUtility.ChangeExtention(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, "MTP")
                        If Common.FileUtility.GetFileSize(fnx, -1) > 0 Then
                            stx = New System.IO.StreamReader(fnx)
500:                        buf = stx.ReadLine()
                            i = Val(buf)
                            Mount_Men(0) = i
                            For ek = 1 To i
                                buf = stx.ReadLine()
                                Mount_Men(ek) = Val(buf)
                                If Mount_Men(ek) < 0 Or Mount_Men(ek) > 2 Then
                                    Mount_Men(ek) = 0
                                End If
                            Next ek
520:                        stx.Close()
                            stx.Dispose()
                        End If
                    End If
                End If
            Else
                ' Single-drawing mode shows drawing 1.
                TNO = 1
                GET_TNO_ZNM = 0
                GET_TNO_OFF = 0

                SOU_NO_TOP = SOU_NO_MAX0

                ' ek is still 1 here because the drawing loop left through Exit For on its first
                ' pass.
                Z_NAME.Text = WNAME(ek)

                '表示速度を改善するために前データを消さない（フォーム再描画を抑止）

                BAIRT.SelectedIndex = -1
                ' Selects the first of the 8 BAIR_N scales equal to the drawing's scale. For
                ' example, a WBAI of BAIR_N(3) gives index 2. With no match, the list stays
                ' unselected and the value is shown as text.
                For ek = 1 To 8
                    If BAIR_N(ek) = WBAI(TNO) Then
                        BAIRT.SelectedIndex = ek - 1
                        Exit For
                    End If
                Next ek
                If BAIRT.SelectedIndex = -1 Then
                    BAIRT.Text = WBAI(TNO)
                End If

                ' A first digit above 2 means AnaDisp is on, because ParaWrite adds 3 for it. For
                ' example, 4 gives SENHB index 1 with AnaDisp checked.
                ek = Val(VB.Left(WFLAG(TNO), 1))
                If ek > 2 Then
                    ek = ek - 3
                    AnaDisp.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    AnaDisp.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                SENHB.SelectedIndex = ek
                _OFXY_0.Text = WOFXY(0, TNO)
                _OFXY_1.Text = WOFXY(1, TNO)

                SLayerList.Items.Clear()

                ek = 0
                ' Rows stop at the first zero layer number. The trailing blank row is always
                ' appended after them.
                Do While WS_NO(ek + 1, TNO) > 0
                    SLayerList.Items.Add(WS_NO(ek + 1, TNO)).SubItems.Add(WS_NM(ek + 1, TNO))
                    ek = ek + 1
                Loop
                SLayerList.Items.Add("").SubItems.Add("")
            End If
        ElseIf Kind <> 0 Then
            ' With no file the layer list holds only the blank row that adds a layer.
            SLayerList.Items.Clear()
            SLayerList.Items.Add("").SubItems.Add("")
        End If
        ' Runs on every path that reaches here, including a missing file in Kind 0.
        Call DispLayout()

        Exit Sub

' Errors 380 and 484 skip only the failing statement and continue. Any other error closes an open
' file and then shows a message. Error 62 after the MTP phase has started jumps back to label 520,
' where the reader is closed, and processing continues from there.
ErrorHandler:
        If Err().Number = 380 Then Resume Next
        If Err().Number = 484 Then Resume Next
        If Ana_SW = True Then
            acc.Close()
        End If
        If Err.Number = 62 And Ek_SW = 1 Then
            Resume 520
        End If
        MsgBox(ResourcesGetString(8808))
    End Sub

    ''' <summary>
    ''' Uses its own local PRIREC, so the form's header record is untouched. Returns 0 when the file
    ''' is missing, in which case no colours change, and also on success. Any error returns -1, and
    ''' bs marks whether the file needs closing.
    ''' </summary>
    Private Function ColorGet(ByRef FileName As String) As Short
        Dim bs As Short
        Dim S_NO, I As Short
        Dim acc As Common.FileAccessor
        Dim PRIREC As New Common.PRI_REC_MODULE.PRI_REC
        PRIREC.Initialize()
        On Error GoTo ErrorHandler
        ColorGet = 0
        If Not Common.FileUtility.GetFileExists(FileName) Then Exit Function
        bs = 0
        acc = New Common.FileAccessor
        acc.Open(FileName)
        bs = 1
        acc.GetData(PRIREC, 1)
        acc.Close()
        bs = 0
        ' Applies the same layer-to-colour matching as ParaRead's Kind 0 header.
        For S_NO = 1 To PRIREC.S_ZOK(0)
            If GetLayerNoFromZNo(PRIREC.S_ZOK(S_NO)) > 0 Then
                For I = 1 To PrtColLayer(0)
                    If PrtColLayer(I) = PRIREC.S_ZOK(S_NO) Then
                        PrtCol(I) = PRIREC.ColSet(S_NO)
                    End If
                Next
            End If
        Next
        Exit Function
ErrorHandler:
        If bs > 0 Then acc.Close()
        ColorGet = -1
        Exit Function
    End Function

    ''' <summary>
    ''' box(0) and box(2) are synced from Printer. SelectPaper is taken from the printer only when
    ''' wx(10) is 8 or 9 with HPGL off, or 2 with PutTarget index 0. A negative DispLayout result
    ''' shows a message instead of updating the title.
    ''' </summary>
    Public Sub PRI_MODE_GET_SET()

        If Printer.Color = 2 Then
            box(0).SelectedIndex = 0
        Else
            box(0).SelectedIndex = 1
        End If

        If ((wx(10) = 8 Or wx(10) = 9) And chkHPGL.CheckState = 0) Or (wx(10) = 2 And PutTarget.SelectedIndex = 0) Then
            SelectPaper = Printer.PaperSize
        End If

        Call UsePaper_DrawBox(False, SelectPaper.PaperName, False)

        If Printer.Orientation = 1 Then
            box(2).SelectedIndex = 0
        Else
            box(2).SelectedIndex = 1
        End If
        Dim w As Object
        Dim HI As Single

        If wx(10) = 3 Then
            w = Int(SelectPaper.Width * 25.4 / 100)
            HI = Int(SelectPaper.Width * 25.4 / 100)
        End If

        '[gimcadﾚｲﾔｰ変換対応]  2013.03.14
        If DispLayout() < 0 Then
            MsgBox(ResourcesGetString(8122), MsgBoxStyle.OkOnly, ResourcesGetString(3798))
        Else
            Me.Text = ResourcesGetString(3798) & "    " & Printer.PrinterSettings.PrinterName
        End If
    End Sub

    Public Sub PenWrite(ByRef FileName As String)
        Dim PenNo As Integer
        Dim ii As Integer, Acsd As Integer
        Dim CCX As System.IO.StreamWriter = New System.IO.StreamWriter(FileName, False, Encoding.GetEncoding(932))
        For ii = 1 To 260
            PenNo = 0
            For Acsd = 1 To pen(0)
                If PenLayer(Acsd) = ii Then
                    PenNo = pen(Acsd)
                    Exit For
                End If
            Next Acsd
            CCX.WriteLine(PenNo)
        Next
        CCX.Close()
    End Sub

    ''' <summary>
    ''' Mirrors ParaRead's layout. For Kind 0, the header Name joins three control states, so
    ''' PutTarget 0, checked, unchecked gives "010". FLAG is colour, orientation, suppress and
    ''' comment, for example "2101". OFXY(0) holds the paper RawKind.
    ''' </summary>
    Private Sub ParaWrite(ByRef ParaFile As String, ByRef Kind As Short)
        Dim i As Short
        Dim j As Short
        Dim OFXY As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(1)
        Dim acc As New Common.FileAccessor
        Dim ff As Short
        Dim FileName As String
        Dim fff As Common.FileUtility.ReportOut 'クラス(旧Print)
        Dim M_Cnt As Short
        Dim outbuf As String
        Dim OFZNo As Short

        acc.Open(ParaFile)

        If Kind = 0 Then '画面から
            PRIREC.Name = PutTarget.SelectedIndex & SouAsLayer.CheckState & LayerNameAdd.CheckState
            PRIREC.BAI = ZumenCnt
            PRIREC.FLAG = Printer.Color & Printer.Orientation & chkSuppress.CheckState & chkComment.CheckState
            PRIREC.OFXY(0) = SelectPaper.RawKind
            '2009/01/23
            PRIREC.S_ZOK(0) = PrtColLayer(0)
            PRIREC.ColSet(0) = PrtColLayer(0)
            For i = 1 To PrtColLayer(0)
                PRIREC.S_ZOK(i) = PrtColLayer(i)
                PRIREC.ColSet(i) = PrtCol(i)
            Next

            ' The header goes to record 1 and drawing n to record n+1, as ParaRead expects.
            acc.PutData(PRIREC, 1)
            For M_Cnt = 1 To ZumenCnt
                ' The name is padded with 100 spaces, and NULs are blanked in its first 40
                ' characters.
                PRIREC.Name = WNAME(M_Cnt) & Space(100)
                For ff = 1 To 40
                    If Asc(Mid(PRIREC.Name, ff, 1)) = 0 Then
                        Mid(PRIREC.Name, ff, 1) = " "
                    End If
                Next ff
                PRIREC.BAI = WBAI(M_Cnt)
                PRIREC.FLAG = WFLAG(M_Cnt)
                For ff = 0 To 1
                    PRIREC.OFXY(ff) = WOFXY(ff, M_Cnt)
                Next ff
                ' The packed count goes into slot 0 so that the stored S_ZOK(0) is the count
                ' ParaRead loops on.
                WS_ZOK(0, M_Cnt) = WSCnt(M_Cnt)
                For ff = 0 To 40
                    PRIREC.S_ZOK(ff) = WS_ZOK(ff, M_Cnt)
                Next ff
                PRIREC.ColSet(0) = WOS(M_Cnt)
                ' DATA記録の為に取得
                PRIREC.LayerName = WS_LAYER(M_Cnt)
                acc.PutData(PRIREC, M_Cnt + 1)

            Next M_Cnt
            acc.Close()

            ' Writes the count line followed by one mount value per drawing, to an MTP file named
            ' after ParaFile.
            FileName = Common.FileUtility.ChangeExtention(ParaFile, "MTP")
            fff = New Common.FileUtility.ReportOut(FileName, False)
            Mount_Men(0) = ZumenCnt
            For M_Cnt = 0 To ZumenCnt
                outbuf = Trim(Str(Mount_Men(M_Cnt)))
                fff.WriteLine(outbuf)
            Next M_Cnt
            fff.Dispose()

        Else 'Kind <> 0

            ' The single-drawing header stores the chkHPGL state as Name, ZH(2) as BAI, and a
            ' fixed 0 as the third FLAG digit.
            PRIREC.Name = chkHPGL.CheckState
            PRIREC.BAI = Val(ZH(2).Text)
            PRIREC.FLAG = Printer.Color & Printer.Orientation & "0" & chkComment.CheckState
            PRIREC.OFXY(0) = SelectPaper.RawKind

            acc.PutData(PRIREC, 1)
            PRIREC.Name = Z_NAME.Text & Space(100)
            For ff = 1 To 40
                If Asc(Mid(PRIREC.Name, ff, 1)) = 0 Then
                    Mid(PRIREC.Name, ff, 1) = " "
                End If
            Next ff
            PRIREC.BAI = WBAI(1)
            ' The drawing FLAG is built as: SENHB index plus 3 when AnaDisp is checked, then
            ' MARK_SW, then the cmbHTbl index, then 0 if the NTH box chosen by MARK_SW is checked,
            ' else 1. For example, index 1, AnaDisp on, MARK_SW 0, table 2 and an unchecked box
            ' give "4021".
            ff = SENHB.SelectedIndex
            If AnaDisp.Checked Then ff = ff + 3

            '入力順をCheckNTH !CheckNTH2にしたのでそれに合わせる
            If MARK_SW = 0 Then
                If CheckNTH2.Checked Then
                    j = 0
                Else
                    j = 1
                End If
            Else
                If CheckNTH.Checked Then
                    j = 0
                Else
                    j = 1
                End If
            End If
            PRIREC.FLAG = ff & MARK_SW & cmbHTbl.SelectedIndex & j

            For ff = 0 To 1
                PRIREC.OFXY(ff) = WOFXY(ff, 1)
            Next ff
            WS_ZOK(0, 1) = WSCnt(1)
            For ff = 0 To 40
                PRIREC.S_ZOK(ff) = WS_ZOK(ff, 1)
            Next ff
            acc.PutData(PRIREC, 2)

            ' Colours reach the PPR file only when ColorUp is set, and ColorPut changes only a PPR
            ' file that already exists.
            If ColorUp = True Then
                ColorPut(Common.FileUtility.ChangeExtention(ParaFile, "PPR"))
            End If
        End If

        acc.Close()

        'アナ図形処理パラメータを設定
        If PutTarget.SelectedIndex <> 2 Then
            ' Hole parameters are pushed to the board file unless PutTarget index 2 is selected.
            Call AnazuParamerterSetting()
        End If
    End Sub

    '入力したアナ図形パラメータを設定する
    Private Sub AnazuParamerterSetting()

        'DimのHoleSetTbl用の配列を設定
        On Error Resume Next
        ' With On Error Resume Next, any failing step is skipped and the copy continues. The
        ' arrays are sized to HoleSetTbl(0).DCD, which is also stored in AnaR(0). Entries 1 to DCD
        ' are copied, and PartPoint is set only where DCD_to_BP has that index.
        DataSetLibrary.DataSet.ActiveBoardFile.GridValues.AnazuRedim(HoleSetTbl(0).DCD, False)

        Dim id As Integer
        Dim prfile As DataSetLibrary.FilePackage.Parameter1PRFile
        prfile = DataSetLibrary.DataSet.ActiveBoardFile.GridValues
        prfile.AnaR(0) = HoleSetTbl(0).DCD

        For id = 1 To HoleSetTbl(0).DCD
            prfile.AnaR(id) = HoleSetTbl(id).Size(0)
            If DCD_to_BP IsNot Nothing AndAlso id <= DCD_to_BP.Length - 1 Then
                prfile.PartPoint(id) = DCD_to_BP(id)
            End If
            prfile.TH_Flag(id) = HoleSetTbl(id).Thr
            prfile.TH_From(id) = HoleSetTbl(id).ft(0)
            prfile.TH_To(id) = HoleSetTbl(id).ft(1)
            prfile.AnaR2(id) = HoleSetTbl(id).Size(1)
            prfile.AnaT(id) = HoleSetTbl(id).Size(2)
        Next id

        prfile = Nothing
    End Sub

    'レイヤー別色コードをパラメータファイルへ書き込む
    Private Function ColorPut(ByRef FileName As String) As Short
        Dim bs As Short
        Dim S_NO, I As Short
        Dim acc As Common.FileAccessor
        Dim PRIREC As New Common.PRI_REC_MODULE.PRI_REC
        PRIREC.Initialize()
        ColorPut = 0
        If Not Common.FileUtility.GetFileExists(FileName) Then Exit Function
        bs = 0
        acc = New Common.FileAccessor
        acc.Open(FileName)
        bs = 1
        ' Record 1 is read first so its other fields survive the rewrite. Only the layer/colour
        ' pairs and their count in slot 0 are replaced. A missing file is left uncreated.
        acc.GetData(PRIREC, 1)
        ''レイヤー別色パラ作成 2010/08/27
        PRIREC.S_ZOK(0) = PrtColLayer(0)
        PRIREC.ColSet(0) = PrtColLayer(0)
        For I = 1 To PrtColLayer(0)
            PRIREC.S_ZOK(I) = PrtColLayer(I)
            PRIREC.ColSet(I) = PrtCol(I)
        Next I
        acc.PutData(PRIREC, 1)
        acc.Close()
        bs = 0
    End Function

    '********************************************************************************
    '	関数名		:PrintBegin
    '	機能		:用紙排出ルーチン
    '	返り値		:なし
    '	機能説明	:
    '	備考		:
    '********************************************************************************
    Private Sub PrintBegin(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Each print job starts again from layer 1.
        CurrentLayer = 1
        ' 現在印刷中のページの初期化. 0 にすることでページの排出処理ができる
        Printer.CurrentPage = 0
    End Sub
End Class
