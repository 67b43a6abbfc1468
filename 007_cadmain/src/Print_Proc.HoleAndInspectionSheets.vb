' Prints drawing sheets either to the printer or to HPGL plot files. Anazu draws one sheet per
' call. It picks a layer range: one fixed range, or, when wx(10) is 8, the next enabled HoleThr
' row, which Anazu_NextCurrentPage finds from Printer.CurrentPage. It then loads the
' BoadFileModule index and data tables into print-side arrays and sets colors and visibility. Next
' it fills a DspAll and hands everything to CppDispTfdata, then draws marks and an optional
' caption. In hole-range mode, each sheet either opens a new page or finishes the current plot
' file while enabled ranges remain. When none remain, the hole settings are saved. PrintKenzu
' walks the layers flagged in WOS from CurrentLayer, printing them through KenzuPaper, or hands
' the other output targets to Kenzu.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Runtime.InteropServices

Imports DataSetLibrary
Imports DataSetLibrary.PTN
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.ClibModule
Imports DataSetLibrary.FilePackage.DialogUtility
Imports PC_ERR.modErrorHandler
Imports MP_CHECK
Imports VB = Microsoft.VisualBasic

Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports Common
Imports Common.BFIndex_MODULE
Imports Common.Printer2008
Imports Common.TF_TBL_MODULE
Imports Common.PrintModule
Imports Common.TFDATA_MODULE
Imports Common.ValueConverter
Imports Common.FixedStringHelper
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.Declare_Nclstd

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

#Region "印刷用 Private変数"
    '---------------------------------------------------------------------------------
    '   アナログ図面印刷
    Private Sub Anazu()
        Dim commentLine, fileCOM As String
        Dim mes As String = ""
        Dim kazu As Single
        Dim xofs, yofs As Single
        Dim DspAllDt As DspAll
        Dim zx, zy As Single
        Dim M_sw As Boolean
        Dim i, j, k As Integer
        Dim fileCH As String = ""
        Dim fileNAME As String = ""
        Dim hpcode As String = ""
        Dim HoleThr_NomalPrinterName As String = ""

        ' From here on every run-time error lands in ABORT_PROC, which can carry on past the
        ' failing statement instead of ending the routine.
        On Error GoTo ABORT_PROC
        ' The empty Then branch means all of the plot-file setup below runs only when HPGL output
        ' is chosen.
        If Not chkHPGL.Checked Then
        Else
            'UPGRADE_WARNING: オブジェクト hpcode の初期化方法を変更するとCOM コードの動作が変わります。 詳細についてはこちらを参照してください: 'ms-help://MS.VSCC.v90/dv_commoner/local/RedirectToVBasicErrorDoc.htm?keyword="6B7E6392"' をクリックしてください。
            hpcode = ""
            mes = Trim(WNAME(1)) 'comment
            fileCH = ""
            ' Builds the suggested plot file name from the trimmed WNAME(1) with every space
            ' removed, e.g. "AB 12" becomes "AB12" and the dialog proposes AB12.PGL.
            For i = 1 To Len(mes)
                If Mid(mes, i, 1) <> " " Then
                    fileCH = fileCH & Mid(mes, i, 1)
                End If
            Next i
            ' hpname keeps the chosen plot file between calls, so the dialog appears only while it
            ' is empty; later calls reuse it in the Else branch.
            If hpname = "" Then
                If MsgBox(UpgradeUtility.ResourcesGetString(964), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(969)) = MsgBoxResult.Cancel Then
                    GoTo Cancel
                End If
                ''ファイルダイアログボックスの設定
                Dim openFileDialog1 As New DialogUtility.SaveFileDialogEX
                With openFileDialog1
                    .DefaultExt = "PGL"
                    .InitialDirectory = GBR_DIR
                    .OverwritePrompt = True
                    .Title = UpgradeUtility.ResourcesGetString(3626)
                    'ファイルフィルタ設定
                    .Filter = UpgradeUtility.ResourcesGetFilter(965)
                    If (Not fileCH = "") Then
                        .FileName = fileCH & ".PGL"
                    Else
                        .FileName = ""
                    End If
                    If (.ShowDialog = Windows.Forms.DialogResult.Cancel) Then GoTo Cancel
                    fileNAME = .FileName 'plot fileName
                End With
                ' An empty name from the dialog ends the print without storing anything in hpname.
                If Len(fileNAME) = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(3638), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(968))
                    Exit Sub
                End If
                ' With more than one hole range, each range goes to its own file named
                ' base_from-to.pgl from HoleThr rows 0 and 1. j limits the overwrite question to
                ' the first enabled range whose file already exists.
                If wx(10) = 8 Then
                    If HoleThr(0, 0) > 1 Then
                        j = 0
                        For i = 1 To HoleThr(0, 0)
                            If HoleThr(2, i) > 0 Then
                                mes = GetPlainFileName(fileNAME) & "_" & CStr(HoleThr(0, i)) & "-" & CStr(HoleThr(1, i)) & ".pgl"
                                If GetFileExists(mes) And j = 0 Then
                                    If MsgBox(UpgradeUtility.ResourcesGetString(3895) & " " & UpgradeUtility.ResourcesGetString(964), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3626)) = MsgBoxResult.Cancel Then
                                        GoTo Cancel
                                    End If
                                    j = 1
                                End If
                            End If
                        Next i
                    End If
                End If
                hpname = fileNAME
            Else
                fileNAME = hpname
            End If
            Call PenMake()
        End If
        M_sw = False
        'UPGRADE_WARNING: オブジェクト fileCOM の初期化方法を変更するとCOM コードの動作が変わります。 詳細についてはこちらを参照してください: 'ms-help://MS.VSCC.v90/dv_commoner/local/RedirectToVBasicErrorDoc.htm?keyword="6B7E6392"' をクリックしてください。
        fileCOM = ""
        ' A single-range plot opens its file once here; hole-range plots open a per-range file
        ' further down instead.
        If (chkHPGL.CheckState = CheckState.Checked And Not wx(10) = 8) Then
            fileCOM = fileNAME
            If hp_init(fileCOM) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2557), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(966))
                Exit Sub
            End If
        End If
        kazu = WBAI(1)
        xofs = WOFXY(0, 1)
        yofs = WOFXY(1, 1)

        CalcScale(kazu, xofs, yofs, False)
        ' zx and zy divide the output size by the SX1..SY2 drawing window. The printer size comes
        ' from GetDeviceCapsP(4) and (6) times twips per pixel. HPGL uses the selected paper, with
        ' width and height swapped when box(2) is not on its first entry.
        If chkHPGL.CheckState = CheckState.Unchecked Then
            zx = Printer.GetDeviceCapsP(4) * Printer.TwipsPerPixelX / (SX2 - SX1)
            zy = Printer.GetDeviceCapsP(6) * Printer.TwipsPerPixelY / (SY2 - SY1)
        Else
            If box(2).SelectedIndex = 0 Then
                zx = SelectPaper.Width / (SX2 - SX1)
                zy = SelectPaper.Height / (SY2 - SY1)
            Else
                zx = SelectPaper.Height / (SX2 - SX1)
                zy = SelectPaper.Width / (SY2 - SY1)
            End If
        End If
        ' HoleThrSheet is the number of HoleThr rows in hole-range mode; every other mode prints
        ' one sheet whose FR_TO range runs from 1 to PL_TBL(0).PNo - 1.
        Dim HoleThrSheet As Short
        If wx(10) = 8 Then
            HoleThrSheet = HoleThr(0, 0)
        Else
            HoleThrSheet = 1
            FR_TO(0) = 1
            FR_TO(1) = BoadFileModule.PL_TBL(0).PNo - 1
        End If

        If wx(10) = 8 Then
            ' Example: enabled flags 1, 0, 1 in rows 1 to 3 and CurrentPage 1 give page 2 with i =
            ' 3, so the third range is drawn.
            Printer.CurrentPage = Anazu_NextCurrentPage(i)
            ' An i beyond HoleThrSheet means no enabled range is left, so drawing is skipped and
            ' only the closing steps at ExitIT run.
            If i <= HoleThrSheet Then
                FR_TO(0) = HoleThr(0, i)
                FR_TO(1) = HoleThr(1, i)
                If HoleThrSheet > 1 Then
                    mes = GetPlainFileName(fileNAME) & "_" & CStr(HoleThr(0, i)) & "-" & CStr(HoleThr(1, i)) & ".pgl"
                    fileCOM = mes
                Else
                    fileCOM = fileNAME
                End If
                If chkHPGL.Checked Then
                    If hp_init(fileCOM) < 0 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(2557), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(966))
                        Exit Sub
                    End If
                End If
            Else
                GoTo ExitIT
            End If
        End If
        ' Loads the 300 index entries into AS_TF_IX, which the rest of the routine edits and
        ' passes to the drawing call.
        For i = 0 To 299
            AS_TF_IX(i) = BoadFileModule.TF_IX(i)
        Next i
        If chkHPGL.Checked = False Then  '通常印刷
            For i = 1 To 255
                ' On the first box(0) choice, each layer takes the PrtCol of the first PrtColLayer
                ' entry matching its L_ZOK, and 16777215 or 50331647 are turned into 0. Any other
                ' choice gives every layer color 0.
                If box(0).SelectedIndex = 0 Then '全レイヤ
                    For j = 1 To PrtCol(0)
                        If AS_TF_IX(i).L_ZOK = PrtColLayer(j) Then
                            AS_TF_IX(i).L_COL = PrtCol(j)
                            AS_TF_IX(i).F_COL = PrtCol(j)
                            If AS_TF_IX(i).L_COL = 16777215 Or AS_TF_IX(i).L_COL = 50331647 Then AS_TF_IX(i).L_COL = 0
                            If AS_TF_IX(i).F_COL = 16777215 Or AS_TF_IX(i).F_COL = 50331647 Then
                                AS_TF_IX(i).F_COL = 0
                                Exit For
                            End If
                            Exit For
                        End If
                    Next j
                Else
                    AS_TF_IX(i).L_COL = 0
                    AS_TF_IX(i).F_COL = 0
                End If
            Next i
        Else  'HPGL出力
            Call PenMake()
        End If

        ' ReDim gives EP + 1 slots, while only indexes 0 to EP - 1 are filled from TF_DT.
        ReDim AS_TF_DT(AS_TF_IX(0).EP)
        For i = 0 To CInt(AS_TF_IX(0).EP - 1)
            AS_TF_DT(i) = BoadFileModule.TF_DT(i)
        Next i
        'UPGRADE_WARNING: オブジェクト BoadFileModule.S_BF_IX() をインスタンス化 する新しい作業を変更します。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3310FA6B"' をクリックしてください。
        DataSet.ActiveBaseFile().Bfix.ReDimDatas_Back(False, CInt(BoadFileModule.BF_IX(0).SP(0)))
        For i = 0 To CInt(BoadFileModule.BF_IX(0).SP(0) - 1)
            'UPGRADE_WARNING: オブジェクト BoadFileModule.S_BF_IX() をインスタンス化 する新しい作業を変更します。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3310FA6B"' をクリックしてください。
            BoadFileModule.S_BF_IX(i) = BoadFileModule.BF_IX(i)
        Next i
        'UPGRADE_WARNING: オブジェクト BoadFileModule.S_BTF_DT() をインスタンス化 する新しい作業を変更します。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3310FA6B"' をクリックしてください。
        DataSet.ActiveBoardFile.Bfdt.SaveDatas()

        ' KASI starts at 1 for each of layers 1 to 255 and drops to 0 when the layer's L_ZOK
        ' appears among the 20 WS_ZOK(j, 1) entries.
        For i = 1 To 255
            AS_TF_IX(i).KASI = 1
            For j = 1 To 20
                If WS_ZOK(j, 1) = AS_TF_IX(i).L_ZOK Then
                    AS_TF_IX(i).KASI = 0
                    Exit For
                End If
            Next j
        Next i

        ' In mode 9, entries 270, 271 and 273 are emptied, and every typ 2 record in a layer with
        ' flg 1 gets flg 0. An IID 9 record holds in R(0) the index to jump to, so the records it
        ' spans are passed over.
        If wx(10) = 9 Then
            AS_TF_IX(270).flg = 0 : AS_TF_IX(270).KASI = 1 : AS_TF_IX(270).SP = 0 : AS_TF_IX(270).EP = 0
            AS_TF_IX(271).flg = 0 : AS_TF_IX(271).KASI = 1 : AS_TF_IX(271).SP = 0 : AS_TF_IX(271).EP = 0
            AS_TF_IX(273).flg = 0 : AS_TF_IX(273).KASI = 1 : AS_TF_IX(273).SP = 0 : AS_TF_IX(273).EP = 0

            For i = 1 To 255
                If AS_TF_IX(i).flg <> 1 Then
                    GoTo Jump
                End If
                j = CInt(AS_TF_IX(i).SP)
                Do While j < AS_TF_IX(i).EP
                    If AS_TF_DT(j).IID <> 9 Then
                        If AS_TF_DT(j).typ = 2 Then AS_TF_DT(j).flg = 0
                        j = j + 1
                    Else
                        j = CInt(AS_TF_DT(j).R(0))
                    End If
                Loop
Jump:
            Next i
        Else
            j = CInt(AS_TF_IX(273).SP)
            Do While j < AS_TF_IX(273).EP
                If AS_TF_DT(j).IID <> 9 Then
                    j = j + 1
                Else
                    j = CInt(AS_TF_DT(j).R(0))
                End If
            Loop
            For i = 1 To CInt(BoadFileModule.S_BF_IX(0).SP(0) - 1)
                For k = 0 To 1
                    j = CInt(BoadFileModule.S_BF_IX(i).SP(k))
                    Do While j < BoadFileModule.S_BF_IX(i).EP(k)
                        BoadFileModule.BTFDT = BoadFileModule.S_BTF_DT(j)
                        If BoadFileModule.BTFDT.flg = 1 And BoadFileModule.BTFDT.IID = 9 Then
                            j = CInt(BoadFileModule.BTFDT.R(0))
                        Else
                            j = j + 1
                        End If
                    Loop
                Next k
            Next i
        End If

        DspAllDt.XC = zx
        DspAllDt.YC = zy
        DspAllDt.xcz = -1
        DspAllDt.ycz = -1
        DspAllDt.act_layer = ACT_SOU_NO
        ' Line width mode is the first character of WFLAG(1); values above 2 lose 3, e.g. 4
        ' becomes 1, and HPGL output turns 2 into 1.
        DspAllDt.disp_width = Val(VB.Left(WFLAG(1), 1))
        If DspAllDt.disp_width > 2 Then DspAllDt.disp_width = DspAllDt.disp_width - 3
        If chkHPGL.CheckState = CheckState.Checked And DspAllDt.disp_width = 2 Then DspAllDt.disp_width = 1
        DspAllDt.gerber_in = GBER_IN_SW
        DspAllDt.xmin = SX1
        DspAllDt.ymin = SY1
        DspAllDt.xmax = SX2
        DspAllDt.ymax = SY2
        DspAllDt.zx1 = -1
        DspAllDt.zy1 = -1
        DspAllDt.zx2 = -1
        DspAllDt.zy2 = -1
        DspAllDt.disp_sw = 1
        If chkHPGL.CheckState = CheckState.Checked Then
            ' The HPGL dot size shrinks as the scale grows: kazu 2 gives 1 / 80 = 0.0125.
            DspAllDt.dot1 = 1 / (kazu * 40)
        Else
            DspAllDt.dot1 = PRI_DOT_SIZE
        End If
        DspAllDt.dot1_zm = 1
        ' A SYS_PARA(2) hatch value of -1 is passed on as -2, and -1 is used only when HatSW is
        ' off.
        DspAllDt.disp_hatch = SYS_PARA(2)
        If DspAllDt.disp_hatch = -1 Then DspAllDt.disp_hatch = -2
        If Not HatSW Then DspAllDt.disp_hatch = -1
        DspAllDt.draw_mode = 13
        DspAllDt.disp_ref = 0
        DspAllDt.REF_SW = 0
        If chkHPGL.CheckState = CheckState.Unchecked Then DspAllDt.dev_type = 1 Else DspAllDt.dev_type = 2
        WW(0).fromDspAll(DspAllDt)

        '色のセット
        i = Val(VB.Left(WFLAG(1), 1))
        If i > 2 Then
            Disp_Color_Call(1024)
        Else
            Disp_Color_Call(0)
        End If
        ''NCL void disp_tfdata(short dc,struct	TFIndex	TFI[300],struct	TFData *TFD,
        ''NCL					struct	BfIndex	BFI[],struct	BTFData *BTFD)
        DataSet.Instance().CppFacade.CppDispTfdata(Printer.Hdc, CType(0, IntPtr), AS_TF_IX, AS_TF_DT, BoadFileModule.S_BF_IX, BoadFileModule.S_BTF_DT, WW)
        Printer.ReleaseHdc()
        Call Disp_Color_Call(-1)

        ' wx(10) is passed to MarkDraw as the mark mode, and mode 9 sets MARK_SW to 1 before the
        ' call.
        i = wx(10)
        If i = 9 Then MARK_SW = 1
        Call MarkDraw(i, MARK_SW, kazu)
        If (chkComment.CheckState = CheckState.Checked) Then
            ' The caption is the name, then the scale text (or a fixed text when WBAI(1) is 0),
            ' then the FR_TO range.
            If WBAI(1) = 0 Then
                commentLine = UpgradeUtility.ResourcesGetString(5674)
            Else
                commentLine = CStr(WBAI(1)) & UpgradeUtility.ResourcesGetString(473)
            End If
            commentLine = commentLine & UpgradeUtility.ResourcesGetString(78) & CStr(FR_TO(0)) & " ～ L" & CStr(FR_TO(1))
            If chkHPGL.CheckState = CheckState.Unchecked Then
                StringPrint2(WNAME(1) & UpgradeUtility.ResourcesGetString(76) & commentLine, kazu, 1, CInt(xofs), CInt(yofs))
            Else
                If chkLayout.CheckState = CheckState.Checked Or M_sw = False Then
                    HPGLComm(WNAME(1) & UpgradeUtility.ResourcesGetString(76) & commentLine, kazu, HPGL_Pen(259))
                    If chkLayout.CheckState = CheckState.Checked Then M_sw = True
                End If
            End If
        End If
        ' A second lookup tells whether another enabled range remains. If so, the printer starts a
        ' new page, or the plot file is finished and fileCOM is cleared so the closing hp_out is
        ' not repeated. After the last range fileCOM stays set for that closing call.
        If wx(10) = 8 Then
            Call Anazu_NextCurrentPage(i)
            If i <= HoleThrSheet Then
                If Not chkHPGL.Checked Then
                    Printer.NewPage()
                Else
                    If hp_out() < 0 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(2548), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(966))
                        Exit Sub
                    End If
                    fileCOM = ""
                End If
            End If
        End If
ExitIT:
        ' When hole-range printing ends with MARK_SW 0, the hole settings are saved and
        ' Hole_Parts_NM is written to HOLEPARTS.prm in SYS_DIR, replacing what it held.
        If wx(10) = 8 And MARK_SW = 0 Then
            Call AnazuParamerterSetting()
            DataSet.ActiveBoardFile.GridValues.SaveAnazu(DataSet.ActiveFile().Name)
            Dim sw As New StreamWriter(SYS_DIR & "HOLEPARTS.prm")
            sw.WriteLine(Hole_Parts_NM)
            sw.Close()
            sw.Dispose()
        End If
        ' With PPACflg set the routine stops here, skipping the HPR parameter file and the closing
        ' hp_out.
        If PPACflg Then Exit Sub
        ' Parameters go to a file beside B_FILE_NAME with its extension changed to HPR.
        Call ParaWrite(ChangeExtention(B_FILE_NAME, "HPR"), 1)
        ' An empty fileCOM means no plot file is left to finish.
        If fileCOM = "" Then Exit Sub
        If hp_out() < 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2548), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(966))

        Else
            fileCOM = ""  'initial 99.11.22
        End If
        Exit Sub
        '----------------------------------------------
Cancel:
        MsgBox(UpgradeUtility.ResourcesGetString(3624), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(967))
        ' A cancel sets CurrentPage to -1, the value Anazu_NextCurrentPage counts from on the next
        ' call.
        Printer.CurrentPage = -1
        Exit Sub

ABORT_PROC:
        ' Error 2 is handled as a user cancel. Any other error is shown, and Resume Next continues
        ' at the statement after the one that failed.
        If Err.Number = 2 Then GoTo Cancel
        MsgBox(ErrorToString(), , "Anazu ERROR")
        Resume Next
    End Sub
    '-------------------------------------------------------------
    '   現ページ
    '-------------------------------------------------------------
    '   INPUT
    '   OUTPUT =   0 無し
    Public Function Anazu_NextCurrentPage(ByRef ix As Short) As Integer
        ' Counts enabled HoleThr rows (row 2 above 0) until the count equals Printer.CurrentPage +
        ' 1, leaving ix on that row. If the count never gets there, ix ends at HoleThr(0, 0) + 1
        ' and the result is the total of enabled rows.
        Anazu_NextCurrentPage = 0
        For ix = 1 To HoleThr(0, 0)
            If HoleThr(2, ix) > 0 Then Anazu_NextCurrentPage = Anazu_NextCurrentPage + 1
            If Printer.CurrentPage + 1 = Anazu_NextCurrentPage Then Exit For
        Next ix
    End Function
    '----------------------------------------------
    Private Sub PrintKenzu()
        Dim AllNG As Boolean
        Dim YesNo As Boolean
        Dim i, j As Integer

        AllNG = False
        YesNo = False
        ' Target 0 prints one selected layer per call. The loop moves CurrentLayer to the first
        ' layer at or after it with WOS 1, and the routine ends if none is found up to ZumenCnt.
        If PutTarget.SelectedIndex = 0 Then
            If WOS(CurrentLayer) = 0 Then
                Do While CurrentLayer <= ZumenCnt
                    If WOS(CurrentLayer) = 1 Then
                        YesNo = True
                        Exit Do
                    End If
                    CurrentLayer = CurrentLayer + 1
                Loop
            Else
                YesNo = True
            End If
            If YesNo = False Then Exit Sub
            ' Without layout, KenzuPaper gets that one layer as both bounds; with layout, layers 1
            ' to ZumenCnt all go to one call.
            If chkLayout.Checked = False Then
                KenzuPaper(CurrentLayer, CurrentLayer)
                ' PayViewer And 0 is always 0, so advancing depends only on wx(23) being 0.
                ' CurrentLayer then moves to the next selected layer, which gets a new page, or
                ' ends past ZumenCnt when none remains.
                If ((PayViewer And 0) Or wx(23) = 0) Then
                    CurrentLayer += 1
                    Do While CurrentLayer <= ZumenCnt
                        If WOS(CurrentLayer) = 1 Then
                            Printer.NewPage()
                            Exit Do
                        End If
                        CurrentLayer = CurrentLayer + 1
                    Loop
                End If
            Else
                KenzuPaper(1, ZumenCnt)
            End If
        Else
            ' Every other target needs at least one selected layer before anything is printed.
            For i = 1 To ZumenCnt
                If WOS(i) = 1 Then
                    YesNo = True : Exit For
                End If
            Next i
            If YesNo = False Then Exit Sub
            ' For target 2 without SouAsLayer, the first selected layer with a blank WS_LAYER name
            ' triggers CF_TASK_SET, a default cursor and one OK/Cancel question. Cancel ends the
            ' routine, and OK goes on to Kenzu.
            If PutTarget.SelectedIndex = 2 And SouAsLayer.Checked = False Then
                For j = 1 To ZumenCnt
                    If WOS(j) = 1 Then
                        If Len(Trim(WS_LAYER(j))) = 0 Then
                            CF_TASK_SET(2, USER_NO, 1)
                            Call SetMousePointer(System.Windows.Forms.Cursors.Default)
                            If AllNG Then
                                Exit For
                            Else
                                If (MsgBox(UpgradeUtility.ResourcesGetString(9701), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8804)) = MsgBoxResult.Cancel) Then
                                    Exit Sub
                                Else
                                    AllNG = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next j
            End If

            Call Kenzu()
        End If
    End Sub
#End Region
#Region "印刷用Obj,Local変数"
#End Region
End Class
