' Writes holtabl.cr and crparam.cr text files from FILE_LYOUT data through a shared line writer,
' and reads colon-separated records back through a matching reader. The same module also builds
' the layer list, resets the session, reads the protection key, saves and restores board index
' entries 0 to 299, and records undo steps. PutTextFile and GetTextFile keep their file numbers in
' the module fields bv and bu. Each must be opened with mode 0 before any record call, and the
' writer must be closed with -1 afterwards. Only one file per direction can be open at a time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.FilePackage
Imports System.IO
Imports DataSetLibrary
Imports DataSetLibrary.Command
Partial Module DD_Module1
    ''' <summary>
    ''' File number opened by GetTextFile mode 0 and reused by every later mode 1 read until a read
    ''' error closes it.
    ''' </summary>
    Private bu As Short
    ''' <summary>
    ''' File number opened by PutTextFile mode 0 and used by every record write until
    ''' PutTextFile(-1) closes it.
    ''' </summary>
    Private bv As Short

    '**********************************************************
    '       読込後 HOLTABL.CR CRPARAM.CR ファイル作成
    '   R924f
    '***********************************************************
    Function ConvertTBtoHoltabl(ByRef path As String, Optional ByRef fn As String = "") As Boolean


        ' V is the scratch array handed to PutTextFile: for mode 0 it holds path, title and
        ' subtitle, and for records it holds the column values.
        Dim V(20) As String
        Dim HO_2 As String
        Dim H_BU As String
        Dim HolNo As Short

        ' A runtime error here resumes at the next statement, while a False result from
        ' PutTextFile ends the function early with False.
        On Error GoTo ErrorCheck

        ConvertTBtoHoltabl = False

        ' An empty fn selects the default name; otherwise fn is used as given, joined to path with
        ' a backslash.
        If fn = "" Then
            HO_2 = "holtabl.cr"
        Else
            HO_2 = fn
        End If

        H_BU = path & "\" & HO_2
        V(0) = H_BU
        V(1) = Common.UpgradeUtility.ResourcesGetString(7495) & "(holtabl.cr)"
        V(2) = Common.UpgradeUtility.ResourcesGetString(7496)
        ' Opens the file and writes the five-line ! header; if this fails the function returns
        ' False.
        If PutTextFile(0, V) = False Then Exit Function
        ' Writes one three-column record per entry from 0 to HolTno-1, so a HolTno of zero leaves
        ' only the header. Example: SCD 12, hly 3, hsz 0.8 become "12", "3" and "0.800".
        For HolNo = 0 To FILE_LYOUT.HolTno - 1
            V(0) = VB6.Format(FILE_LYOUT.HolTbl(HolNo).SCD, "###0")
            V(1) = VB6.Format(FILE_LYOUT.HolTbl(HolNo).hly, "##0")
            V(2) = VB6.Format(FILE_LYOUT.HolTbl(HolNo).hsz, "#0.000")
            If PutTextFile(3, V) = False Then Exit Function
        Next HolNo
        ' The close result is not checked, so True follows once all records were written.
        PutTextFile(-1, V)

        ConvertTBtoHoltabl = True
        Exit Function
ErrorCheck:
        Resume Next
    End Function
    ''' <summary>
    ''' Writes crparam.cr as a header plus seven two-column records, each an option name and its
    ''' value, in the order of the calls below.
    ''' </summary>
    Function ConvertTBtoCrparam(ByRef path As String, Optional ByRef fn As String = "") As Boolean

        Dim V(20) As String
        Dim HO_2 As String
        Dim H_BU As String
        Dim k As Short

        On Error GoTo ErrorCheck

        ConvertTBtoCrparam = False

        If fn = "" Then
            HO_2 = "crparam.cr"
        Else
            HO_2 = fn
        End If

        H_BU = path & "\" & HO_2
        V(0) = H_BU
        V(1) = Common.UpgradeUtility.ResourcesGetString(7497) & "(crparam.cr)"
        V(2) = Common.UpgradeUtility.ResourcesGetString(7498)
        If PutTextFile(0, V) = False Then Exit Function

        'mf
        V(0) = "-mf"
        V(1) = "CONTINUE+NOWARNING"
        If PutTextFile(2, V) = False Then Exit Function

        'pf
        V(0) = "-pf"
        V(1) = ""
        ' Joins with + the CRPPrmPF entries whose pf flag among the first five is non-zero.
        ' Example: flags 1,0,1,0,0 give CRPPrmPF(0) & "+" & CRPPrmPF(2) once the trailing + is
        ' cut.
        For k = 0 To 4
            If FILE_LYOUT.CRPPrm.pf(k) <> 0 Then
                V(1) = V(1) & FILE_LYOUT.CRPPrmPF(k) & "+"
            End If
        Next k
        ' The trailing + is cut only when some flag was set; with none, -pf is written with an
        ' empty value.
        If V(1) <> "" Then
            V(1) = VB.Left(V(1), Len(V(1)) - 1)
        End If
        If PutTextFile(2, V) = False Then Exit Function

        'of
        V(0) = "-of"
        V(1) = "SYMBOL+COC+HAR"
        If PutTextFile(2, V) = False Then Exit Function

        'ca
        V(0) = "-ca"
        V(1) = "0.75"
        If PutTextFile(2, V) = False Then Exit Function

        'al
        V(0) = "-al"
        ' Any non-zero AllLay writes ON; zero writes OFF.
        If AllLay <> 0 Then
            V(1) = "ON"
        Else
            V(1) = "OFF"
        End If
        If PutTextFile(2, V) = False Then Exit Function

        'el
        V(0) = "-el"
        V(1) = "ON"
        If PutTextFile(2, V) = False Then Exit Function

        'cl
        V(0) = "-cl"
        V(1) = "ON"
        If PutTextFile(2, V) = False Then Exit Function

        PutTextFile(-1, V)

        ConvertTBtoCrparam = True
        Exit Function
ErrorCheck:
        Resume Next
    End Function
    ''' <summary>
    ''' Mode 0 opens V(0) for input. Mode 1 reads the next meaningful line and splits it into V. Any
    ''' other md does nothing and returns True.
    ''' </summary>
    Function GetTextFile(ByRef md As Short, ByRef V() As String) As Boolean
        'TEXT INPUT
        '   V(0)    File Name
        Dim SBf As String
        Dim Bf As String
        Dim Ch As String
        Dim m, i As Short

        On Error GoTo ErrorCheck

        GetTextFile = False

        Select Case md
            Case 0
                bu = FreeFile()
100:            FileOpen(bu, V(0), OpenMode.Input)
            Case 1
120:            SBf = LineInput(bu)
130:            Bf = ""
                ' Removes every space and tab (codes 32 and 9), including those inside values, so
                ' fields come back without padding.
                For i = 1 To Len(SBf)
                    Ch = Mid(SBf, i, 1)
                    m = Asc(Ch)
                    Select Case m
                        Case 32, 9
                        Case Else
                            Bf = Bf & Ch
                    End Select
                Next i
                SBf = Bf
                Bf = VB.Left(SBf, 1)
                ' Empty lines and lines starting with !, like the header PutTextFile writes, are
                ' skipped by reading again.
                If Bf = "" Or Bf = "!" Then GoTo 120

                ' Splits at each colon into V(0), V(1) and so on, with the last field taken from
                ' after the final colon. Example: "12<tab>: 3<tab>: 0.800" is reduced to
                ' "12:3:0.800", giving "12", "3" and "0.800".
                m = 0
                Do

                    i = InStr(SBf, ":")
                    If i <> 0 Then
                        V(m) = VB.Left(SBf, i - 1)
                        SBf = VB.Right(SBf, Len(SBf) - i)
                    Else
                        V(m) = SBf
                    End If
                    m = m + 1

                Loop While i <> 0
        End Select
        GetTextFile = True
        Exit Function

ErrorCheck:
        ' Erl gives the last numbered label passed. A failure while opening at 100 returns False.
        ' A failure while reading at 120, such as reading past the end, closes the file and
        ' returns False, so False from mode 1 marks the end of input. Other errors resume.
        Select Case Erl()
            Case 100
                Exit Function
            Case 120
                FileClose(bu)
                Exit Function
        End Select
        Resume Next

    End Function
    ''' <summary>
    ''' Mode 0 opens V(0) for output, replacing any existing file, and writes five ! lines carrying
    ''' V(1) and V(2). Mode -1 closes the file. A positive NO writes V(0) to V(NO-1) as one record.
    ''' Other negative values do nothing, and any error returns False.
    ''' </summary>
    Function PutTextFile(ByRef NO As Short, ByRef V() As String) As Boolean
        'TEXT OUTPUT MODE WITH ! INFORMATION
        '  NO    0   OPEN
        '            1-99 OUTDATA NUMBER
        '          -1     CLOSE
        Dim SBf As String
        Dim i As Short

        On Error GoTo ErrorCheck

        PutTextFile = False
        Select Case NO

            Case 0  '   OPEN & WRITE(!)
                bv = FreeFile()

                FileOpen(bv, V(0), OpenMode.Output)
                PrintLine(bv, "!")
                PrintLine(bv, "!" & Space(3) & V(1))
                PrintLine(bv, "!")
                PrintLine(bv, "!" & Space(6) & V(2))
                PrintLine(bv, "!")

            Case -1  '  FILE CLOSE
                FileClose(bv)

            Case Is > 0
                ' Each record starts with seven spaces and separates fields with tab, colon and
                ' space, which GetTextFile strips again. Example: NO=2 with "-ca" and "0.75" gives
                ' seven spaces, -ca, a tab, ": " and 0.75.
                SBf = Space(7)
                For i = 0 To NO - 1
                    SBf = SBf & V(i)
                    If i < NO - 1 Then
                        SBf = SBf & vbTab & ": "    '08.01.08
                    End If
                Next i
                PrintLine(bv, SBf)

        End Select
        PutTextFile = True
        Exit Function
ErrorCheck:
        Exit Function
    End Function

    ''' <summary>
    ''' True for codes 2, 9, 10, 12, 19, 20 and 31 through 120; every other code, negatives
    ''' included, gives False.
    ''' </summary>
    Function CheckAutoLay(ByRef ZK As Short) As Boolean

        Select Case ZK
            Case 2, 9, 10, 12, 19, 20, 31 To 120

                CheckAutoLay = True

            Case Else
                CheckAutoLay = False

        End Select

    End Function

    ''' <summary>
    ''' True only for 2, 12 and 31 through 140.
    ''' </summary>
    Function CheckDRCLay(ByRef ZK As Short) As Boolean
        Select Case ZK
            Case 2, 12, 31 To 140

                CheckDRCLay = True

            Case Else
                CheckDRCLay = False

        End Select

    End Function

    ''' <summary>
    ''' Rebuilds the list arrays from layers 1 to 255 that have a non-empty name, numbering list
    ''' entries from 1. Each such layer's index entry gets its attribute, type and colours. Unnamed
    ''' layers are skipped and their entries left as they were.
    ''' </summary>
    Sub SetAllLay()
        'ALL LAYER SORT
        Dim r1, az, ky As String
        Dim i As Short
        Dim TI As Common.TFIndex

        SOU_NO_MAX = 0

        For i = 1 To 255
            ky = i

            ' BoardType 0 takes the attribute from LAY_Zno and any other value from LayerZoku; the
            ' same choice is repeated for L_ZOK below, so both must stay in step.
            If BoardType = 0 Then               '読込
                r1 = DataSetLibrary.DataSet.Instance().Atr.LayerName(FILE_LYOUT.LAY_Zno(i))
            Else
                r1 = DataSetLibrary.DataSet.Instance().Atr.LayerName(FILE_LYOUT.LayerZoku(i))
            End If
            If r1 <> "" Then

                ' The entry is fetched, changed and then stored back with SetAt after the With
                ' block.
                TI = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(i)
                With TI

                    SOU_NO_MAX = SOU_NO_MAX + 1
                    ' Right-aligns the layer number in three characters. Example: layer 7 named X
                    ' becomes "  7: X".
                    az = Space(3 - Len(ky)) & ky & ": " & r1
                    SOU_NO_TOU(SOU_NO_MAX) = i
                    ACT_SOU_NAME(SOU_NO_MAX) = az

                    DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(i)


                    If BoardType = 0 Then
                        .L_ZOK = FILE_LYOUT.LAY_Zno(i)
                    Else
                        .L_ZOK = FILE_LYOUT.LayerZoku(i)
                    End If
                    .IID = 101
                    ' Attributes 61 to 120 inclusive get POJ 2; all others get POJ 1.
                    If .L_ZOK >= 61 And .L_ZOK <= 120 Then
                        .POJ = 2
                    Else
                        .POJ = 1
                    End If


                    .L_COL = FILE_LYOUT.LayColor.lcl(i)
                    .F_COL = FILE_LYOUT.LayColor.fcl(i)

                End With
                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(i, TI)
            End If
        Next i
    End Sub

    ' コントロ－ルの初期化
    Sub SetInitialize()

        ' Clears forms, selection and data, reloads setup parameters, resets the layer list and
        ' drawing panel, stops Timer3 and empties the PCB directory; the DoEvents calls let
        ' pending UI work run between steps.
        UNLOAD_MINI_FORM(99)
        DISP_INIT()

        SELECT_DATA_clear(1)
        DD_Data_MODULE.bid(0) = 0
        DD_Data_MODULE.SEL_SP(0) = 0
        FILE_LYOUT.BC_PP = -1
        System.Windows.Forms.Application.DoEvents()
        'NCLSTD.DLL
        NEW_DATA_INIT()
        Common.Declare_Nclstd.PCKMAP_INI()

        BH_READ_TYP = 0
        M_USER_SW = 0
        USER_NO = 0
        TASK_PASS = ""
        B_FILE_NAME = ""
        PD_NAME = ""

        Call GLOBAL_Renamed.PCB_LOAD_NONO()        'READ SET UP PARAMETER

        My.Forms.MIRACLE_1.VLP_SubPanel.Height = 28

        My.Forms.MIRACLE_1.LayerList.Items.Clear()
        If My.Forms.MIRACLE_1._lay_lay.Checked Then My.Forms.MIRACLE_1.LL_to_LayerMode()

        With My.Forms.work_dw.Disp
            .AfterDraw.ItemDelete(1)
            CType(My.Forms.work_dw, Common.HasPanelGraphics).P1Graphics.Cls()
            My.Forms.work_dw.P1Refresh()
            My.Application.DoEvents()
            ' B_FILE_NAME was cleared above, so the title is set from an empty name.
            GLOBAL_Renamed.SetTitle(B_FILE_NAME)
        End With

        My.Forms.MIRACLE_1.Timer3.Enabled = False
        ' Deletes every file in the PCB working directory, so nothing from a previous board
        ' remains.
        Common.FileUtility.DirectoryClear(Common.PathUtility.PCB_DIR, "*.*")          '06.03.28

        PJ_sw = 1                                   '06.04.05

    End Sub

    ''' <summary>
    ''' Stops Timer6, then reads the key and stores the resulting code in PROTECT_K_SW.
    ''' </summary>
    Function KeyCheck(ByVal vl As Short) As Boolean
        '========================================
        '  返送値      true   正規  false 非正規
        '========================================
        Dim H As Short
        Dim env_nsphost As String

        My.Forms.MIRACLE_1.Timer6.Enabled = False

        If vl Then

            H = Key_Read()
            ' A zero from Key_Read is retried once. If it is still zero, the key library is
            ' released and reinitialised, with NSP_HOST as contact server when that variable is
            ' set, before KEY_FIND.
            If H = 0 Then H = Key_Read()
            If H = 0 Then
                ReleaseLicense(SubLicense, MainLicense, ApiPack, False)
                H = Common.Declare_System.RNBOsproFormatPacket(ApiPack, 4096)
                System.Windows.Forms.Application.DoEvents()
                H = Common.Declare_System.RNBOsproInitialize(ApiPack)
                System.Windows.Forms.Application.DoEvents()
                env_nsphost = Environ("NSP_HOST")
                If env_nsphost <> "" Then
                    H = Common.Declare_System.RNBOsproSetContactServer(ApiPack, env_nsphost)
                End If
                KEY_FIND(H)
            End If
        Else
            KEY_FIND(H)
            If H = 0 Then KEY_FIND(H)       'セキュリティシステムの初期化～
            vl = &H7FFF         '06.07.31
        End If
        FileLyoutModule.License.PROTECT_K_SW = H
        PayViewer = &H0

        If PayViewer And vl Then
            KeyCheck = True     'セキュリティコードは正規
        Else
            KeyCheck = False
        End If

    End Function

    'TB --> DATA 
    Sub SaveBoard()
        '-------------------------------------------------------------
        ' ＴＢａｒｙ４　－＞　ＤＡＴＡ　Ｓｅｔ
        '-------------------------------------------------------------
        Dim k As Short

        'BOARD DATA
        For k = 0 To 299

            ' Copies index entries 0 to 299 into stfix so RestoreBoard can write the same range
            ' back.
            stfix(k) = BoadFileModule.TF_IX(k)

        Next k

    End Sub

    ''' <summary>
    ''' Writes back the 300 entries saved by SaveBoard; entries above 299 are left unchanged.
    ''' </summary>
    Sub RestoreBoard()

        Dim k As Short
        For k = 0 To 299
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(k, stfix(k))
        Next k

    End Sub
    ''' <summary>
    ''' Calls Initialize on every element of WW, WW1 and CHR0 and on five single structures.
    ''' </summary>
    Sub DD_Module_Initialize()

        For i As Integer = 0 To WW.GetLength(0) - 1

            WW(i).Initialize()

        Next i
        For i As Integer = 0 To WW1.GetLength(0) - 1

            WW1(i).Initialize()

        Next i
        For i As Integer = 0 To CHR0.GetLength(0) - 1

            CHR0(i).Initialize()

        Next i
        ww2.Initialize()
        DEB.Initialize()
        RP_TBLW.Initialize()
        Prp_Zrp.Initialize()
        PIC_P.Initialize()

    End Sub
    ''' <summary>
    ''' Records NO ranges from DO_ST(1..NO) and DO_EN(1..NO) as undo steps, passes them to the pick
    ''' and DRC map data, and redraws them. DO_ST and DO_EN are read from index 1, while RP_TBL1 and
    ''' RP_TBL are filled from index 0.
    ''' </summary>
    Sub UNDO_REG_ADD(ByRef NO As Single)
        Dim ibuf(-1) As Long
        Dim i As Integer
        Dim k As Integer
        Dim cnt As Long
        Dim number As Long
        Dim r As Single
        Dim px As Long
        Dim a As Integer
        Dim TD As Common.TFDATA_MODULE.TFDATA
        Const cmduan As Integer = CommandKey.cmduan

        On Error GoTo except

        work_dw.RP_SourceReDraw = True          '末尾でCDISP_BLOCKをコールしている

        ' The command runs even when NO is 0, before the early exit.
        DataSetLibrary.DataSet.Instance().CommandManager.Execute(cmduan)                           'COMMAND LIST ADD

        If NO = 0 Then Exit Sub

        ' The arrays grow by NO past the old maximum. DO_MAX_POIT is then reset to DO_POIT, so new
        ' steps overwrite any recorded after the current position.
        MAXdo = DO_MAX_POIT + NO

        ReDim Preserve DO_REC(MAXdo)
        ReDim Preserve DO_F(MAXdo)
        ReDim Preserve DO_T(MAXdo)
        ReDim Preserve DO_ACT(MAXdo)
        'DELETE DATA
        cnt = 0
        ' Collects ranges whose start record has typ 17, then sets their flag to 0 and back to 1
        ' in two passes.
        For i = 1 To NO
            TD = BoadFileModule.TF_DT(DO_ST(i))
            If TD.typ = 17 Then
                ReDim Preserve ibuf(cnt)
                ibuf(cnt) = DO_ST(i)
                cnt = cnt + 1
            End If
        Next i
        If cnt > 0 Then
            For k = 0 To cnt - 1
                DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(ibuf(k), 0)
            Next k

            For k = 0 To cnt - 1
                DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(ibuf(k), 1)

            Next k
        End If

        '登録追加
        Common.ReDim_UTILITY.DoReDim(RP_TBL1, NO, False)

        number = NO
        For i = 0 To NO - 1
            RP_TBL1(i).p(0) = 0
            RP_TBL1(i).p(1) = DO_ST(i + 1)
            RP_TBL1(i).p(2) = DO_EN(i + 1)
            RP_TBL1(i).p(3) = -1
            RP_TBL1(i).p(4) = -1
        Next i
        ' Both calls receive the count and the first element of RP_TBL1, whose rows hold 0, start,
        ' end, -1 and -1.
        px = DataSetLibrary.DataSet.Instance().CppFacade.CppPickData(1, number, RP_TBL1(0))

        DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, number, RP_TBL1(0))

        DO_MAX_POIT = DO_POIT

        ' Step markers are 1 for a single range. For several ranges, the first gets 2, the middle
        ' ones 3 and the last 4; for example, NO=3 gives 2, 3, 4. Ranges with a negative start are
        ' skipped without changing the pending marker.
        If NO = 1 Then
            a = 1
        Else
            a = 2
        End If
        For i = 1 To NO
            r = DO_ST(i)
            If r >= 0 Then
                DO_MAX_POIT = DO_MAX_POIT + 1
                DO_REC(DO_MAX_POIT) = a
                DO_F(DO_MAX_POIT) = DO_ST(i)
                DO_T(DO_MAX_POIT) = DO_EN(i)
                DO_ACT(DO_MAX_POIT) = 1
                If i + 1 >= NO Then
                    a = 4
                Else
                    a = 3
                End If
            End If
        Next i
        ' If skipped ranges left a 3 on the last written step, it becomes 4 so the group still
        ' ends with a closing marker.
        If DO_REC(DO_MAX_POIT) = 3 Then
            DO_REC(DO_MAX_POIT) = 4
        End If
        DO_POIT = DO_MAX_POIT

        ' Ranges still held in RP_TBL are drawn once with final argument 1 before the table is
        ' refilled with the new ranges and drawn with 0.
        If RP_TBL_CNT >= 0 Then
            GLOBAL_Renamed.CDISP_BLOCK(0, RP_TBL_CNT + 1, 0, 0, 1)
        End If

        RP_TBL_CNT = -1
        Common.ReDim_UTILITY.DoReDim(RP_TBL, NO, False)
        For i = 1 To NO
            RP_TBL_CNT = RP_TBL_CNT + 1
            ' MENU_code 49 puts 1 in the first column instead of 0.
            If MENU_code = 49 Then
                RP_TBL(RP_TBL_CNT).p(0) = 1
            Else
                RP_TBL(RP_TBL_CNT).p(0) = 0
            End If
            RP_TBL(RP_TBL_CNT).p(1) = DO_ST(i)
            RP_TBL(RP_TBL_CNT).p(2) = DO_EN(i)
            RP_TBL(RP_TBL_CNT).p(3) = -1
            RP_TBL(RP_TBL_CNT).p(4) = -1
        Next i
        GLOBAL_Renamed.CDISP_BLOCK(0, RP_TBL_CNT + 1, 0, 0, 0)
        ' Resetting the count to -1 makes the check above skip these ranges next time unless other
        ' code sets the count.
        RP_TBL_CNT = -1

        Exit Sub
except:
        Resume Next
    End Sub
End Module
