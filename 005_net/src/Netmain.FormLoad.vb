' Prepares the net editing form when it opens, in one long load handler. It reads netinter.txt for
' the board file name and run options, checks that the name contains ".PCB", and derives the base
' path DPath. Companion files are built by adding an extension to DPath, and the handler reads the
' layer and attribute data, the board data, optional part data, net records and net colours from
' them. It then lays out the list rows and the kind legend, sizes the net buffers and shows the
' form. Each stage stores its results in shared module-level variables that later stages and other
' handlers read. The stage number in flag and the selector in YNo must be set before each risky
' call, because the error handler at the end reads them.
Option Strict Off
Option Explicit On

Imports System.Drawing.Color
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Common
Imports Common.PathManager
Imports Common.SymbolDraw
Imports Common.CommonDlg
Imports Common.DE
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.SystemUtil
Imports Common.LineNumber
Imports Common.UpgradeUtility
Imports Common.MathUtility

Imports Common.EnvironmentData
Imports Common.ReDim_UTILITY
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.Packages
Imports System.Xml.XPath
Imports System.Text.UnicodeEncoding
Imports System.Text.EncodingInfo

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps run in a fixed order: control arrays, the parameter file, board and layer files,
    ''' parts, nets, colours, the prm files, and then the final flags. The form stays invisible
    ''' (Opacity 0) until layout is finished near the end.
    ''' </summary>
    Private Sub Netmain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim flag As Byte
        Dim q As Integer
        Dim BofData, fsize As Integer
        Dim YNo, Zno, j, S, l As Short
        Dim protectF As Integer
        Dim vi, su, nsu As Short
        Dim k As Integer
        Dim MN As Short
        Dim bufs, path As String
        Dim s3 As String = ""
        Dim rf As ReportOut

        ' a is only a sizing template. Len(a) later gives the byte size of one NETPARA record, and
        ' a .NET file no larger than that is treated as having no nets.
        Dim a As NETPARA
        a.Initialize()

        ' Every run-time error jumps to int_err. That handler either patches a variable chosen by
        ' YNo or flag, or shows the stage number, and then resumes at the next statement. Loading
        ' therefore keeps going after most failures.
        On Error GoTo int_err
        System.Diagnostics.Debug.Print(LANGUAGE)
        ' Layout stays suspended and the form stays transparent until ResumeLayout and Opacity = 1
        ' near the end, so the user never sees the controls being moved.
        Me.SuspendLayout()
        Me.Opacity = 0
        Format_Initialize()
        Initialize()
        Me.Width = 1024
        Me.MaximizeBox = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        StrBias = 100
        ' The designer controls are placed into indexable arrays here. This must happen before any
        ' indexed access such as Cmd2(1) or Opt1(12) later in this method.
        Cmd2(0) = _Cmd2_0
        Cmd2(1) = _Cmd2_1
        Cmd2(2) = _Cmd2_2
        Cmd2(3) = _Cmd2_3
        Cmd2(4) = _Cmd2_4
        Cmd2(5) = _Cmd2_5
        Cmd5(0) = _Cmd5_0
        Cmd5(1) = _Cmd5_1
        Cmd5(2) = _Cmd5_2
        Cmd5(3) = _Cmd5_3
        Cmd5(4) = _Cmd5_4
        Cmd5(5) = _Cmd5_5
        Cmd5(6) = _Cmd5_6
        Cmd6(0) = _Cmd6_0
        Cmd6(1) = _Cmd6_1
        Cmd6(2) = _Cmd6_2
        Cmd6(3) = _Cmd6_3
        Cmd7(0) = _Cmd7_0
        Cmd7(1) = _Cmd7_1
        Cmd11(0) = _Cmd11_0
        Cmd11(1) = _Cmd11_1
        Cmd11(2) = _Cmd11_2
        Cmd11(3) = _Cmd11_3
        Cmd11(4) = _Cmd11_4
        Cmd11(5) = _Cmd11_5
        Cmd12(0) = _Cmd12_0
        Cmd12(1) = _Cmd12_1
        Cmd17(0) = _Cmd17_0
        Cmd17(1) = _Cmd17_1
        Cmd18(0) = _Cmd18_0
        Cmd18(1) = _Cmd18_1
        Cmd144(0) = _Cmd144_0
        Cmd144(1) = _Cmd144_1
        Cmd144(2) = _Cmd144_2
        Cmd144(3) = _Cmd144_3
        Cmd144(4) = _Cmd144_4
        Opt1(0) = _Opt1_0
        Opt1(1) = _Opt1_1
        Opt1(2) = _Opt1_2
        Opt1(3) = _Opt1_3
        Opt1(4) = _Opt1_4
        Opt1(5) = _Opt1_5
        Opt1(6) = _Opt1_6
        Opt1(7) = _Opt1_7
        Opt1(8) = _Opt1_8
        Opt1(9) = _Opt1_9
        Opt1(10) = _Opt1_10
        Opt1(11) = _Opt1_11
        Opt1(12) = _Opt1_12
        Opt3(0) = _Opt3_0
        Opt3(1) = _Opt3_1
        Opt3(2) = _Opt3_2
        Opt5(0) = _Opt5_0
        Opt5(1) = _Opt5_1
        Opt5(2) = _Opt5_2
        Opt8(0) = _Opt8_0
        Opt8(1) = _Opt8_1
        Opt8(2) = _Opt8_2
        Opt9(0) = _Opt9_0
        Opt9(1) = _Opt9_1
        Opt10(0) = _Opt10_0
        Opt10(1) = _Opt10_1
        Opt10(2) = _Opt10_2
        Opt11(0) = _Opt11_0
        Opt11(1) = _Opt11_1
        Opt11(2) = _Opt11_2
        OptPinW(0) = _OptPinW_0
        OptPinW(1) = _OptPinW_1
        Opt12(0) = _Opt12_0
        Opt12(1) = _Opt12_1
        Opt12(2) = _Opt12_2
        Opt13(0) = _Opt13_0
        Opt13(1) = _Opt13_1
        PinSwapList(0) = _PinSwapList_0
        PinSwapList(1) = _PinSwapList_1
        PinSwapList(2) = _PinSwapList_2
        PinSwapList(3) = _PinSwapList_3
        SSCommand1(0) = _SSCommand1_0
        SSCommand1(1) = _SSCommand1_1
        SSCommand10(0) = _SSCommand10_0
        SSCommand10(1) = _SSCommand10_1
        SSCommand10(2) = _SSCommand10_2
        SSCommand10(3) = _SSCommand10_3
        SSCommand4(0) = _SSCommand4_0
        SSCommand4(1) = _SSCommand4_1
        SSCommand6(0) = _SSCommand6_0
        SSCommand6(1) = _SSCommand6_1
        SSCommand7(0) = _SSCommand7_0
        SSCommand7(1) = _SSCommand7_1
        SSCommand8(0) = _SSCommand8_0
        SSCommand8(1) = _SSCommand8_1
        SSCommand8(2) = _SSCommand8_2
        SSCommand8(3) = _SSCommand8_3
        SSCommand9(0) = _SSCommand9_0
        SSCommand9(1) = _SSCommand9_1
        SSCommand9(2) = _SSCommand9_2
        SSCommand9(3) = _SSCommand9_3
        Check1(0) = _Check1_0
        Check1(1) = _Check1_1
        DataSet.Instance.SystemValues.Load()

        Netmain_InitString()

        Call SetCharset(Me)
        ' The first command-line argument is the model number. Val returns 0 for an empty or
        ' non-numeric argument, so such a call runs as model 0.
        bufs = VB.Command()
        FileLyoutModule.License.MODELNO = CShort(Val(bufs))
        flag = 1
        ' YNo = 1 means that a "file not found" error (53) in the following file calls is handled
        ' by zeroing Bufend.
        path = PUT_DIR & "netinter.txt"
        YNo = 1
        ' Without netinter.txt there is nothing to open, so the program shows a message and ends.
        If Not GetFileExists(path) Then
            MsgBox(ResourcesGetString(1541), , ResourcesGetString(6517))
            FileDelete(path)
            End
        End If

        CadnesF = "0"

        ' READ PARAMETER FILE
        Dim strReport() As String = ReportALReader(path)
        bufs = strReport(0)
        Out_FLG = CType(strReport(1), Byte)
        s3 = strReport(2)
        ExpEdt = CType(strReport(3), Short)
        BOARD_TYPE = CType(strReport(4), Short)

        protectF = CInt(strReport(5))

123:
        InitLicense()
        FileLyoutModule.License.InitPROTECT_K_SW()
        DATA_BOARD_TYPE = BOARD_TYPE

        ' B_FILE_NAME keeps the original case, and only the uppercase copy is searched. fsize now
        ' holds the 1-based position of ".PCB", not a file size.
        B_FILE_NAME = bufs
        bufs = StrConv(bufs, ConvCode.UpperCase)
        fsize = InStr(1, bufs, ".PCB")
        If fsize = 0 Then
            MsgBox(ResourcesGetString(1543) & bufs & "#", , ResourcesGetString(6517))
            FileDelete(path)
            End
        End If

        B_Name = B_FILE_NAME
        ' The model number can override values taken from the parameter file. Models not listed
        ' here, such as 9 to 11, 15, 16 or anything above 28, keep CadnesF = "0" and the Out_FLG
        ' value from the file.
        Select Case FileLyoutModule.License.MODELNO
            Case 0
                CadnesF = "0"
                'x以外　機種毎によって仕様を変える
            Case 1
                CadnesF = "1"
            Case 2
                CadnesF = "1"
            Case 3
                CadnesF = "1"
                Out_FLG = 0
            Case 4
                CadnesF = "1"
            Case 5
                CadnesF = "1"
                Out_FLG = 1
            Case 6
                CadnesF = "1"
                Out_FLG = 0
            Case 7
                CadnesF = "1"
            Case 8
                CadnesF = "1"
                Out_FLG = 0
            Case 12
                CadnesF = "1"
                Out_FLG = 0
            Case 13
                CadnesF = "1"
                Out_FLG = 0
            Case 14
                CadnesF = "0"
                Out_FLG = 0
            Case 17, 18, 19, 20
                CadnesF = "1"
            Case 21, 22
                CadnesF = "1"
            Case 23
                CadnesF = "1"
            Case 24, 25, 26, 27, 28
                CadnesF = "1"
        End Select

        ' These checks come after the model switch, so a nonzero ExpEdt always wins. For example,
        ' model 3 sets Out_FLG to 0, but ExpEdt = 1 turns it back to 1.
        If ExpEdt <> 0 Then
            CadnesF = "1"
        End If
        If ExpEdt = 1 Then
            Out_FLG = 1
        End If

        If CadnesF <> "1" Then
            Cmd2(1).Enabled = False
        End If

        ' DPath is the original-case name cut just before ".PCB". For example, "C:\B\Brd1.pcb"
        ' gives "C:\B\Brd1". Every companion file below is DPath plus an extension.
        DPath = VB.Left(B_FILE_NAME, fsize - 1)
        PCB_DIR = DPath

        ' The second name gets the same ".PCB" trimming. The trimmed full string is kept as
        ' PCname2, and the loop below strips it to the leaf name PCname.
        s3 = StrConv(s3, ConvCode.UpperCase)
        fsize = InStr(1, s3, ".PCB")
        If fsize > 0 Then s3 = VB.Left(s3, fsize - 1)
        PCname2 = s3
        YNo = Len(s3)
        ' Scans back to the last folder separator so PCname keeps only the file name. "D:\W\BRD"
        ' gives "BRD". With no separator, i ends at 0 and the whole string is kept.
        For i = YNo To 1 Step -1
            If Mid(s3, i, 1) = "\" Or Mid(s3, i, 1) = IO.Path.DirectorySeparatorChar Then
                Exit For
            End If
        Next
        PCname = VB.Right(s3, YNo - i)

        ' The backup name is built from the leaf name only, so boards with the same name in
        ' different folders share one backup path.
        NET_BACK_NAME = PUB_PATH & "PCB\" & PCname & "_Back"

        ' NCLからの処理　フォーム設定
        Msize = 100
        '        Q.i表示　フォーム位置の初期値を設定する
        Me.Top = 0
        Me.Left = 0
        'Q.i表示　フォームの高さをスクリーンサイズに設定する
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        F1.Top = 0
        F1.Left = 0
        ' Heights are adjusted in twips and converted back to pixels. F1 is 440 twips shorter than
        ' the form, and VS1 is 260 twips shorter than F2.
        F1.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 440)
        'Q.i表示　リストボックス制御　最大化対応
        F2.Top = 0
        F2.Left = F1.Right
        F2.Height = Me.Height - 30

        ' The panels are placed left to right: F1, then F2, then VS1 with a 10-pixel gap, then
        ' F11. F14 sits 60 twips below F11.
        VS1.Left = F1.Left + F1.Width + F2.Width + 10
        VS1.Top = F1.Top
        VS1.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(F2.Height) - 260)

        F11.Left = VS1.Left + VS1.Width + 10
        F11.Top = F1.Top
        F14.Left = F11.Left
        F14.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(F11.Top) + VB6.PixelsToTwipsY(F11.Height) + 60)

        F13.Left = 500
        F13.Top = 84
        Fpartdell.Left = VB6.TwipsToPixelsX(3150)
        Fpartdell.Top = VB6.TwipsToPixelsY(3120)

        ' List set
        'Q.i表示　解像度の変更時に一覧の件数が変わるためHcntを計算しなおす
        Hcnt = Fix((VB6.PixelsToTwipsY(F2.Height) - VB6.PixelsToTwipsY(CType(Lb1(0), System.Windows.Forms.Label).Height) - 80) / VB6.PixelsToTwipsY(CType(Lb1(0), System.Windows.Forms.Label).Height))
        ' Row 0 comes from the designer, so loading indices 1 to Hcnt-1 gives Hcnt rows in total.
        ' Each new row is placed at the Bottom of the row above it. The T2 to T4 edit boxes are
        ' only brought to front here; T2(0) is made visible later.
        For i = 1 To Hcnt - 1
            Lb1.Load(i)
            Lb1(i).Top = Lb1(i - 1).Bottom
            Lb1(i).[Visible] = True
            Lb2.Load(i)
            Lb2(i).Top = Lb2(i - 1).Bottom
            Lb2(i).[Visible] = True
            Lb3.Load(i)
            Lb3(i).Top = Lb3(i - 1).Bottom
            Lb3(i).[Visible] = True
            Lb4.Load(i)
            Lb4(i).Top = Lb4(i - 1).Bottom
            Lb4(i).[Visible] = True
            Lb5.Load(i)
            Lb5(i).Top = Lb5(i - 1).Bottom
            Lb5(i).[Visible] = True
            Lb6.Load(i)
            Lb6(i).Top = Lb6(i - 1).Bottom
            Lb6(i).[Visible] = True
            Lb7.Load(i)
            Lb7(i).Top = Lb7(i - 1).Bottom
            Lb7(i).[Visible] = True
            Lb8.Load(i)
            Lb8(i).Top = Lb8(i - 1).Bottom
            Lb8(i).[Visible] = True

            T2.Load(i)
            T2(i).Top = T2(i - 1).Bottom
            T2(i).BringToFront()
            T3.Load(i)
            T3(i).Top = T3(i - 1).Bottom
            T3(i).BringToFront()
            T4.Load(i)
            T4(i).Top = T4(i - 1).Bottom
            T4(i).BringToFront()
        Next
        ' READ PLY
        flag = 2
        path = DPath & ".PLY"
        DataSet.ActiveBaseFile.PLayer.Load(path)
        ' READ PLC
        flag = 3
        path = DPath & ".PLC"
        DirectCast(DataSet.ActiveBoardFile, DataSetLibrary.FilePackage.BaseFile).Pcnv.Load(path)
        ' A value of -1 means that no layer of that kind was found. Element 0 of Pcnv holds the
        ' entry count, so the scan runs over 1 to Pcnv(0).PNo. When several entries match, the
        ' last one wins.
        PTRN_LAY(0) = -1
        PTRN_LAY(1) = -1
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = 2 Then
                PTRN_LAY(0) = Pcnv(i).LNO
            End If
            If Pcnv(i).L_ZOK = 12 Then
                PTRN_LAY(1) = Pcnv(i).LNO
            End If
        Next

        ' SYUCNT is the last used index, not a count. The three fixed kinds occupy indices 0 to 2,
        ' and further kinds are appended after them.
        SYUCNT = 2
        SyuBetu(0) = SYUCODE.Location
        SyuBetu(1) = SYUCODE.Plocn
        SyuBetu(2) = SYUCODE.Dcode
        SYUNAME(0) = ResourcesGetString(2854)
        SYUNAME(1) = ResourcesGetString(5702)
        SYUNAME(2) = ResourcesGetString(5701)
        SYUCOL(0) = RGB(255, 255, 255)              'QⅠ
        SYUCOL(1) = RGB(255, 255, 255)              'HⅠ
        SYUCOL(2) = RGB(255, 255, 255)

        path = SYS_DIR & "System.ATR"
        DataSet.Instance.Atr.Load(path)
        V(0) = 0
        G(0) = 0
        su = 0
        nsu = 0
        '        Q.i表示　リソース追加に伴い修正
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).PNo >= 2 And Pcnv(i).PNo <= PL_TBL(0).PNo - 2 Then
                Zno = Pcnv(i).L_ZOK
                If Zno >= 61 And Zno <= 90 Then
                    su = su + 1
                    V(su) = Zno - 60
                    YNo = Zno - 50
                    If YNo > 39 Then
                        YNo = 71
                    End If
                    SYUCNT = SYUCNT + 1
                    SyuBetu(SYUCNT) = YNo
                    SYUNAME(SYUCNT) = DataSet.Instance.Atr.Attr(Zno).znm
                    vi = Pcnv(i).PNo
                    ' This linear search finds the PL_TBL row whose PNo equals this entry's PNo,
                    ' and that row's colour becomes the legend colour.
                    For j = 1 To PL_TBL(0).PNo - 1
                        Select Case vi
                            Case PL_TBL(j).PNo
                                Exit For
                        End Select
                    Next
                    ' Masking with &HFFFFFF keeps only the low 24 colour bits. That is the form
                    ' ColorTranslator.FromOle expects when the legend is painted below.
                    SYUCOL(SYUCNT) = PL_TBL(j).L_COL And &HFFFFFF
                End If
                If Zno >= 91 And Zno <= 120 Then
                    nsu = nsu + 1
                    G(nsu) = Zno - 90
                    YNo = Zno - 50
                    If YNo > 69 Then
                        YNo = 70
                    End If
                    SYUCNT = SYUCNT + 1
                    SyuBetu(SYUCNT) = YNo
                    SYUNAME(SYUCNT) = DataSet.Instance.Atr.Attr(Zno).znm
                    vi = Pcnv(i).PNo
                    For j = 1 To PL_TBL(0).PNo - 1
                        Select Case vi
                            Case PL_TBL(j).PNo
                                Exit For
                        End Select
                    Next

                    SYUCOL(SYUCNT) = PL_TBL(j).L_COL And &HFFFFFF
                End If
            End If
        Next

        ' Element 0 of V and of G stores how many entries follow, the same convention Pcnv(0)
        ' uses.
        V(0) = su
        G(0) = nsu

        'Q.i表示　リソース追加に伴い修正
        If PL_TBL(0).PNo > 3 Then
            SYUCNT = SYUCNT + 1
            SyuBetu(SYUCNT) = SYUCODE.Scrap
            SYUNAME(SYUCNT) = ResourcesGetString(3272)
            SYUCOL(SYUCNT) = RGB(255, 255, 255)       '除外
            SYUCNT = SYUCNT + 1
            SyuBetu(SYUCNT) = SYUCODE.Pwin
            SYUNAME(SYUCNT) = ResourcesGetString(2979)
            SYUCOL(SYUCNT) = RGB(255, 255, 255)       'パターンwin
        End If

        ' The legend shows at most indices 0 to 19. A scroll bar's highest reachable Value is
        ' Maximum - LargeChange + 1, so this Maximum lets the top row reach SYUCNT - MAXSYU. For
        ' example, with SYUCNT 25 the top can go from 0 to 6, and the last view shows rows 6 to
        ' 25.
        MAXSYU = 19
        TOPSYU = 0
        If SYUCNT > MAXSYU Then
            VS2.[Visible] = True
            VS2.Maximum = SYUCNT - MAXSYU + VS2.LargeChange - 1
            VS2.Value = 0
        Else
            VS2.[Visible] = False
            MAXSYU = SYUCNT
        End If
        ' LSyuN(0) and LSyuC(0) come from the designer. Each further pair is loaded and placed one
        ' row height below the previous name label, and the colour box is aligned with its name.
        For i = 0 To MAXSYU
            If i > 0 Then
                LSyuN.Load(i)
                LSyuC.Load(i)
                LSyuN(i).Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(LSyuN(i - 1).Top) + VB6.PixelsToTwipsY(LSyuN(0).Height))
                LSyuN(i).Left = LSyuN(0).Left
                LSyuN(i).[Visible] = True
                LSyuC(i).Top = LSyuN(i).Top
                LSyuC(i).Left = LSyuC(0).Left
                LSyuC(i).[Visible] = True
            End If
            LSyuN(i).Text = SYUNAME(i)
            LSyuC(i).BackColor = System.Drawing.ColorTranslator.FromOle(SYUCOL(i))
        Next
        F15.[Visible] = False

        F15.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(CType(L6, System.Windows.Forms.Control).Left) + VB6.PixelsToTwipsX(F1.Width))
        F15.Top = 4
        ' READ TFIX 
        flag = 4
        path = DPath & ".PCB"
        YNo = 1
        Bufend = GetFileSize(path, -1)
        ' With YNo = 1, a missing file makes the handler set Bufend to 0. The message is then
        ' shown and the program ends here, so the board file is mandatory.
        If Bufend < 1 Then
            MsgBox(ResourcesGetString(4199) & path & "#", , ResourcesGetString(1562))  'File is none
            FileDelete(PUT_DIR & "netinter.txt")
            End
        End If
        DataSet.ActiveBaseFile.Tfix.Load(path)
        ' READ TFDT
        flag = 5
        path = DPath & ".PDT"
        YNo = 1
        Bufend = GetFileSize(path, -1)
        ' The .PDT file is optional. A missing or empty file leaves Tfdt empty instead of stopping
        ' the load.
        If Bufend < 1 Then
            '対象ファイルが無い場合はClearする
            DataSet.ActiveBaseFile.Tfdt.Clear()
        Else
            DataSet.ActiveBaseFile.Tfdt.Load(path)
        End If
        ' READ BFIX
        flag = 6
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Parts = 0
        ' Parts are collected only when entry 270 or 271 is flagged and has a non-empty range,
        ' that is SP < EP.
        If (TF_IX(270).flg = 1 And TF_IX(270).SP < TF_IX(270).EP) Or (TF_IX(271).flg = 1 And TF_IX(271).SP < TF_IX(271).EP) Then
            path = DPath & ".CIX"
            YNo = 1
            Bufend = GetFileSize(path, -1)
            If Bufend < 1 Then
                MsgBox(ResourcesGetString(6365), , ResourcesGetString(1562)) 'File is none
            Else
                ' BofData becomes the highest valid record index in the .CIX file: the file size
                ' divided by one record length, minus 1. For example, 1200 bytes with 120-byte
                ' records gives 10 records, so indices 0 to 9.
                BofData = CInt(Bufend / Len(BF_IX(0)))
                DataSet.ActiveBaseFile.Bfix.Load(path)
                BofData = BofData - 1
                ' A zero B_NO in the first record is treated as a broken .CIX file, and no parts
                ' are read.
                If BF_IX(0).B_NO = 0 Then
                    MsgBox(ResourcesGetString(6177), , ResourcesGetString(1562))  'Error in BFIX File !!"
                Else
                    path = DPath & ".CDT"
                    YNo = 1
                    Bufend = GetFileSize(path, -1)
                    If Bufend < 1 Then
                        MsgBox(ResourcesGetString(6211), , ResourcesGetString(1562)) 'File is none
                    Else
                        DataSet.ActiveBaseFile.Bfdt.Load(path)
                        ' Play starts with room for Msize (100) parts. It grows by another 100
                        ' whenever Parts passes PartsMax.
                        PartsMax = Msize
                        DoReDim(Play, PartsMax, False)
                        ' For index 270 and 271, k walks the TF_DT range from SP up to EP. Records
                        ' with flg 0 are skipped. IID 9 is a jump: k moves to R(0) without being
                        ' incremented. A part is taken only when IID is 11 (for 270) or 12 (for
                        ' 271) and typ is &H11.
                        For Zno = 270 To 271
                            If TF_IX(Zno).flg = 0 Or TF_IX(Zno).SP = TF_IX(Zno).EP Then
                                GoTo Next_line_LS
                            End If
                            k = CInt(TF_IX(Zno).SP)
                            Do While k < TF_IX(Zno).EP
                                Select Case TF_DT(k).flg
                                    Case 0
                                        GoTo Next_line_JS
                                    Case Else
                                        If TF_DT(k).IID = 9 Then
                                            k = CInt(TF_DT(k).R(0))
                                            Continue Do
                                        End If
                                        If TF_DT(k).IID <> Zno - 259 Or TF_DT(k).typ <> &H11 Then      '260,261 / 部品
                                            GoTo Next_line_JS
                                        End If
                                        'Q.i表示　配列参照範囲外になる場合PartsMaxを拡張する
                                        If Parts > PartsMax Then
                                            PartsMax = PartsMax + Msize
                                            DoReDim(Play, PartsMax, True)
                                        End If
                                        Play(Parts).flg = 0
                                        Play(Parts).xy(0) = TF_DT(k).R(0)
                                        Play(Parts).xy(1) = TF_DT(k).R(1)
                                        Play(Parts).Ang = TF_DT(k).R(2)
                                        GETFIELD_TFDT(TF_DT(k), DataF)
                                        Play(Parts).Ref = DataF.Cno_GetString
                                        Play(Parts).PNo = TF_DT(k).R(6)

                                        ' R(7) points into the .CIX records. If any part points
                                        ' past the last one, all parts gathered so far are
                                        ' discarded by setting Parts to 0.
                                        If TF_DT(k).R(7) > BofData Then
                                            'Error in BFIX File !!
                                            MsgBox(ResourcesGetString(4130), , ResourcesGetString(1562))
                                            Parts = 0
                                            GoTo outpart_TF
                                        End If
                                        Play(Parts).Pix = TF_DT(k).R(7)
                                        S = TF_DT(k).R(7)
                                        bufs = ""

                                        ' The part name is built from the byte codes in B_NM and
                                        ' stops at the first 0 byte, so it is at most 51
                                        ' characters long.
                                        For j = 0 To 50
                                            Select Case BF_IX(S).B_NM(j)
                                                Case 0
                                                    Exit For
                                            End Select
                                            bufs = bufs & Chr(BF_IX(S).B_NM(j))
                                        Next
                                        Play(Parts).pnm = bufs
                                        Parts = Parts + 1
                                End Select
Next_line_JS:
                                k = k + 1
                            Loop
Next_line_LS:
                        Next
                        flag = 7
                    End If '--- BgetFileSize(path)
                End If

            End If
        End If
outpart_TF:
        ' Any nonzero part count enables Cmd15 and sorts the list. With no parts, the button is
        ' disabled and Pcheck is 0.
        If Parts Then
            Pcheck = 1
            Cmd15.Text = ResourcesGetString(6210)
            Cmd15.Enabled = True
            PlaySort()
        Else
            Pcheck = 0
            Cmd15.Text = ResourcesGetString(6209)
            Cmd15.Enabled = False
        End If


        NPath = DPath & ".NET"
        YNo = 1
        DoReDim(NetT, 0, False)
        ' OrElse skips the size check when the file is missing. A file no larger than one NETPARA
        ' record counts as empty: there are no nets, and the buffer base becomes Hcnt rows.
        If Not GetFileExists(NPath) OrElse GetFileSize(NPath, -1) <= Len(a) Then
            Bufend = Hcnt
            Dcnt = 0
            NetT(0).SFLG = 0
            NetT(0).X = 0
            ToolTip1.SetToolTip((Cmd20), ResourcesGetString(10175))
        Else
            'NETPARA読み
            DirectCast(DataSet.ActiveBoardFile.Nets, NetsCollection).LoadWork(NPath, NetT)
            ' Element 0 of NetT carries header values: X is the net count, and SFLG becomes Sortf
            ' below.
            Dcnt = NetT(0).X
            Bufend = Dcnt
            ' When a .NDT file sits beside the board file, its first two lines become Cmd20's
            ' tooltip. Otherwise the default text from resources is used.
            path = ChangeExtention(B_FILE_NAME, "NDT")
            If GetFileExists(path) Then
                l = FreeFile()
                FileOpen(l, path, OpenMode.Input)
                bufs = LineInput(l)
                s3 = LineInput(l)
                FileClose(l)

                ToolTip1.SetToolTip((Cmd20), bufs & ControlChars.Lf & s3)
            Else
                ToolTip1.SetToolTip((Cmd20), ResourcesGetString(10175))
            End If
        End If
        Sortf = NetT(0).SFLG
        L0.Text = Str(Dcnt)
        ' The buffer gets Msize spare slots beyond the nets, but never fewer than Hcnt + Msize.
        ' For example, Dcnt 30 with Hcnt 28 gives 130, and an empty net file (Bufend = Hcnt = 28)
        ' gives 128.
        Bufend = Bufend + Msize
        If Bufend < Hcnt + Msize Then Bufend = Hcnt + Msize
        ReDim ONet(Bufend)
        NcopyT()
        YUUKOU_Set()
        ' NetT is cut back to a single element after NcopyT, and slots Dcnt+1 to Bufend are
        ' cleared with Tclear.
        DoReDim(NetT, 0, False)
        Tclear(Dcnt + 1, Bufend)
        ReDim TNet(Bufend)
        ReDim Ptbl(Bufend)
        ' TNet starts equal to ONet element by element, and Ptbl starts as the identity order:
        ' entry k points to row k.
        For k = 0 To Bufend
            TNet(k) = ONet(k)
            Ptbl(k) = k
        Next
        Tend = Dcnt
        ' for Color 
        flag = 9
        path = DPath & ".COL"
        YNo = 0
        ReDim NetCol(0)
        ' Without a colour file, Coln starts at 1 and NetCol gets Msize + 1 slots. In both cases
        ' AddAllNetColor then applies white.
        If Not GetFileExists(path) Then
            Coln = 1                                'grubno  Coln=1で白 = 0 
            ColEnd = Msize
            ReDim NetCol(ColEnd)
        Else
            'NetColor読み
            LoadNetColor(path)
        End If
        'NETCOLORをPostReadFileの後で設定する
        AddAllNetColor(RGB(255, 255, 255))

        Scrol = 0
        ' The list scroll bar runs from 1 to Bufend, so it covers every buffer slot, including the
        ' spare ones.
        VS1.Minimum = 1                  '<- VS1
        VS1.SmallChange = 1                  '<- VS1
        MN = VS1.SmallChange * 5          '<- VS1
        VS1.Maximum = Bufend             '<- VS1
        VS1.LargeChange = 10                 '<- VS1
        Bufp = 1
        Kexe = 0
        Hflg = 0
        kflg = 0
        Tend = Dcnt
        Disp = 0
        Delf = 0
        Adisp()
        Scrol = 1
        Key = 0
        SyuF = 0
        Cmd14.Text = ResourcesGetString(3783)
        Me.Show()
        path = SYS_DIR & "NetPara.prm"
        YNo = 2
        fsize = GetFileSize(path, -1)
        ' The binary parameter file is used only when its size exactly equals the Npara structure.
        ' Otherwise defaults are set. YNo = 2 makes a missing file give fsize 0, which also leads
        ' to the defaults.
        If fsize <> Len(Npara) Then
            For j = 0 To 2
                Npara.I_Mode(j) = 0
                Npara.Moji_Mode(j) = 0
            Next
            Npara.SigZeroflg = 0
            Npara.SigZerolen = 8
            Npara.RefZeroflg = 0
            Npara.RefZerolen = 8

        Else
            BinaryGet(path, Npara)
        End If
        ' The loaded lengths are clamped to a minimum: SigZerolen to 3 and RefZerolen to 2. The
        ' I_Mode values are then reset to 0 whatever the file held.
        If Npara.SigZerolen <= 2 Then
            Npara.SigZerolen = 3
        End If
        If Npara.RefZerolen < 2 Then
            Npara.RefZerolen = 2
        End If


        Npara.I_Mode(0) = 0
        Npara.I_Mode(1) = 0
        Npara.I_Mode(2) = 0

        oldI = 0
        oldP = 0

        T2(0).[Visible] = True
        ' Clicking row 0 in code starts the form with the first row selected.
        Call Lb2_Click(Lb2(0), New System.EventArgs())
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ToolTip1.SetToolTip(Cmd15, ResourcesGetString(6472))

        i = BringWindowToTop(Me.Handle.ToInt32()) 'Me.Handleの下位32ビットを渡す

        ' These signal lengths are the defaults. Models 21 and 22 replace them from NetPara2.prm,
        ' or write the defaults to that file when it is 8 bytes or smaller, and they also hide the
        ' pin swap buttons.
        Sig_Len(0) = 31
        Sig_Len(1) = 15
        Sig_Len(2) = 7
        L_Model = FileLyoutModule.License.MODELNO
        'パッチ追加 20150119
        If L_Model = 21 Or L_Model = 22 Then
            path = SYS_DIR & "NetPara2.prm"
            YNo = 2
            fsize = GetFileSize(path, -1)
            If fsize > 8 Then

                Dim sr As System.IO.StreamReader
                sr = New System.IO.StreamReader(path)

                For j = 0 To 2
                    s3 = sr.ReadLine()
                    ' Val turns each line into a number, so a blank or non-numeric line gives a
                    ' length of 0.
                    Sig_Len(j) = CShort(Val(s3))
                Next
                sr.Close()
                sr.Dispose()
            Else
                rf = New ReportOut(path, False)
                For j = 0 To 2
                    s3 = Trim(Str(Sig_Len(j)))
                    rf.WriteLine(s3)                    ' Write the data
                Next
                rf.Close()
                rf.Dispose()
            End If
            'ボタンを消す
            Cmd19.Visible = False
            PinSwapList(0).Visible = False
            PinSwapList(1).Visible = False
            PinSwapList(2).Visible = False
            PinSwapList(3).Visible = False
        End If
        flag = 10
        path = NET_DIR
        CreateDirectory(path)
        path = TEMP_DIR
        CreateDirectory(path)

        DataSet.Instance.Par.Load()

        YNo = 0
        ' Timer1 fires every 60000 ms (one minute), and both backup time counters start at 0.
        Timer1.Interval = 60000
        Timer1.Enabled = True
        AutoBK_Time = 0
        AutoBK_Time2 = 0
        Opacity = 1
        Me.ResumeLayout()
        BNK_DEL = 0
        Keyin = 0

        ' A value of 1 in the sixth line of netinter.txt runs EasyNetIn right after loading. The
        ' net list, colours and count are then refreshed, and Hflg is set.
        If protectF = 1 Then
            EasyNetIn()
            YUUKOU_Set()
            AllDisp()
            AddAllNetColor(RGB(255, 255, 255))
            L0.Text = Str(Dcnt)
            Hflg = 1
        End If

        'グローバル変数へ初期値設定するための共通処理
        InitNet.flg = 1
        InitNet.STYP = 0
        InitNet.SFLG = 0
        InitNet.GRP = ""
        InitNet.Sig = ""
        InitNet.Ref = ""
        InitNet.X = 0
        InitNet.Y = 0
        InitNet.TSYU = 0
        InitNet.MAXV = 0
        InitNet.PR_TN = 0
        InitNet.Tan = ""
        InitNet.MINL = -1
        InitNet.MAXL = -1
        InitNet.W_DC = 0
        InitNet.seq = 0
        InitNet.SATR = ""

        wx(13) = -1                         'ファイル入力時のデータ種


        '20100820
        Button2.Visible = False
        Opt1(12).Visible = False
        _Line12_0.Visible = False

        ' Exit Sub keeps the normal path from falling into the error handler below.
        Exit Sub
' Error 53 (file not found) zeroes the variable chosen by YNo so that the following size test sees
' 0. Error 62 (input past end of file) during stage 1 sets CadnesF to "0". Any other error shows
' the stage number in flag, and loading continues with the next statement.
int_err:
        If Err.Number = 53 Then
            If YNo = 0 Then q = 0
            If YNo = 1 Then Bufend = 0
            If YNo = 2 Then fsize = 0
            Resume Next
        End If
        If flag = 1 And Err.Number = 62 Then
            CadnesF = "0"
            Resume Next
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Net Form Load ABC = " & flag & " ,Err= " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
        Resume Next

    End Sub

End Class
