' Imports each configured layer file into the active board file and then rebuilds the view and
' layer numbering; it runs as the Click handler of the two CMD_IN buttons. For each layer it
' copies the file to TEMP_DIR W.GBR with line endings normalised to CR LF (converting through the
' CC table when a marker byte is found), then splits that into one block per line in W1.GBR. Each
' block is then passed through LoadGerberRecode and BLOCK_BUNKAI into a spare work source before
' being moved to the layer's own source. After the loop it writes the error sections, fits the
' view to the BX1..BY2 bounds grown during parsing, and renumbers the Tfix, PLayer and Pcnv
' tables. Shared module state (S_DT, TF_IX, DC_TBL, the KETA scale factors, JOSWX, MSW, GSW,
' ACT_SOU_NO) links this handler to the routines it calls, so their order matters.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.CaseUtility
Imports Common.Declare_System
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Both buttons share this handler; the button's index only decides SW0, and a nonzero SW0
	''' resets the target source with SetEP_CNT and reloads EP, CNT and EP_Save before each layer is
	''' read.
	''' </summary>
	Public Sub CMD_IN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_IN_0.Click, _CMD_IN_1.Click
		Dim Index As Integer
		Dim oldCursor As System.Windows.Forms.Cursor
		Dim AWIDTH As Single
		Dim AHEIGHT As Single
		Dim Wscalew As Single
		Dim Wscaleh As Single
		Dim KK As Integer
		Dim JOSWX As Short
		Dim EOBcd As Byte
		Dim KK1 As Integer
		Dim cs_EP As Integer
		Dim JF_SW As Integer
		Dim ABC As Short
		Dim I As Integer
		Dim LAY_NO As Integer
		Dim DCx As Short
		Dim SVFIL As String
		Dim JUN_CNT As Integer
		Dim KK11 As Integer
		Dim CHW As String
		Dim kkk As Single
		Dim SSSx As Integer
		Dim XOff, YOff As Single
		Dim GBX, GBY As Single
		Dim BODY_FILE_SIZE_NOW As Integer
		Dim E_Gro As Single
		Dim LGC As Integer
		Dim tmpTfix As Common.TFIndex
		Dim tmpPtbl As Common.P_TBL_MODULE.P_TBL
		Dim wTCol As Short
		Dim sw_xy As Byte
		Dim HEADER1 As Byte
		Dim EXT_SW As Byte
		Dim CHRIIO As Integer
		Dim R_BDT() As Byte
		Dim R_BDT2() As Byte
		Dim GB_LINE As String
		Dim GBCHR As String
		Dim GBCHR1, GBCHR2 As String
		Dim CHRS As String
		Dim ERR_CODE() As String
		Dim ERR_CODE1() As String
		Dim KP As IO.StreamReader
		Dim KPW As IO.StreamWriter
		Dim OUTFIL As IO.FileStream
		Dim InFil2 As IO.FileStream
		Dim DCode As Short
		Dim SW0 As Integer
		Dim wk_byte As Byte
		Dim LCODE As Integer
		Dim LAY_ERR_SW As Integer
		Dim I1 As Integer
		Dim D_ET As Common.DCAPT_MODULE.DCAPT
		Dim GDC As Integer
		Dim D_CODEx As Short
		Dim REPA_LINE As Integer
		Dim ee As Integer
		Dim ZZcnt As Integer
		Dim CEX_GG As String
		Dim TST As Integer
		Dim LCode_CEX As Short
		Dim SOU_NO As Short
		Dim TF As Common.TFIndex

        ' Index is the position of the clicked button within the CMD_IN control array, so 0 for
        ' _CMD_IN_0 and 1 for _CMD_IN_1.
        Index = Common.CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_IN)

        ' The source that is active now is kept in DCode so that ACT_SOU_NO can be restored after
        ' import unless MENU_code is 5.
        oldCursor = System.Windows.Forms.Cursor.Current
        DCode = ACT_SOU_NO
        PROCESS_ERR = True
        ' Every configured file is checked before anything changes; Cancel restores the controls
        ' and leaves, while OK goes on, and the missing layer is then skipped because the layer
        ' loop also requires the file to exist.
        For ZZcnt = 1 To DISP_MAX
            If GetFileExists(S_DT(ZZcnt).FIL) = False Then
                If VB.MsgBox(ResourcesGetString(4723) & vbCr & S_DT(ZZcnt).FIL & vbCr & ResourcesGetString(3583), CType(VB.MsgBoxStyle.OkCancel, MsgBoxStyle), ResourcesGetString(1815)) = MsgBoxResult.Cancel Then
                    System.Windows.Forms.Cursor.Current = oldCursor
                    CMD_END.Enabled = True
                    CMD_IN(0).Enabled = True
                    APT_READ.Enabled = True
                    DCode_READ.Enabled = True
                    For I = 0 To 1
                        CMD_L_S(I).Enabled = True
                    Next I
                    Me.ING.Visible = False

                    PROCESS_SW = 0
                    Exit Sub
                End If
            End If
        Next ZZcnt

        ' RinW_FLG 0 (switch checked, or any viewer licence) turns on the step that adds a 0.001
        ' aperture when the chosen RinW is not already about 0.001.
        If Me.RinW_SW0.Checked = True Then
            RinW_FLG = 0
        Else
            RinW_FLG = 1
        End If
        If FileLyoutModule.License.IsViewer Then
            RinW_FLG = 0
        End If

        ' The error lists are recreated on each run, so only codes gathered by this import reach
        ' the D code report near the end.
        D_ERR = New List(Of Integer)
        AD_Err = New List(Of Short)
        If Index = 0 Then
            SW0 = 0
        Else
            SW0 = 1
        End If

        DD_Data_MODULE.svMenu = MENU_code
        If FileLyoutModule.License.MODELNO = 8 Then
            ' KSW 7 is the MsgBox "No" result, which leaves the handler before any control is
            ' disabled.
            KSW = VB.MsgBox(ResourcesGetString(3286), CType(VB.MsgBoxStyle.YesNo, MsgBoxStyle), ResourcesGetString(1796))
            If KSW = 7 Then Exit Sub

            '   TFIX  --->  EP_CNT  SET
            '
            '    EP_CNT = SP

            For KK = 1 To 257 + 16
                If KK > 255 And KK < 270 Then
                Else
                    TF = BoadFileModule.TF_IX(KK)
                    If TF.flg = 1 Then
                        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(KK, BoadFileModule.TF_IX(KK).SP, CShort(0), 0)
                    End If
                End If
            Next
            DD_Data_MODULE.G_IN_EXEC = True
        End If
        'パラメータセーブ
        Call PARA_OUT(1, ChangeExtention(FileLyoutModule.B_FILE_NAME, "GIN"))

        ' When the first layer's path is not blank its folder becomes FIL_PAS(0), and SYSTEM.PAS
        ' is rewritten with both stored folders, one per line.
        SVFIL = S_DT(1).FIL
        If Trim(SVFIL) <> "" Then
            FIL_PAS(0) = GetFilePath(SVFIL)
            KPW = New System.IO.StreamWriter(SYS_DIR & "SYSTEM.PAS")
            KPW.WriteLine(FIL_PAS(0))
            KPW.WriteLine(FIL_PAS(1))
            KPW.Close()
            KPW.Dispose()
        End If

        '
        For KK = 240 To 249
            CC(KK) = (KK - 192)
        Next KK
        For KK = 193 To 201
            CC(KK) = (KK - 128)
        Next KK
        For KK = 209 To 217
            CC(KK) = (KK - 135)
        Next KK
        For KK = 226 To 233
            CC(KK) = (KK - 143)
        Next KK

        CC(75) = 46
        CC(78) = 43
        CC(96) = 45
        CC(97) = 47
        CC(64) = 160
        CC(92) = 42
        CC(91) = 92
        CC(224) = 160
        CC(21) = 10
        CC(13) = 13

        ' These entries get small values 1 to 7; CC(68) and CC(84) both become 6, so those two
        ' input bytes give the same output.
        CC(71) = 1
        CC(88) = 2
        CC(89) = 3
        CC(73) = 4
        CC(74) = 5
        CC(68) = 6
        CC(77) = 7
        CC(84) = 6
        ' PROCESS_SW 1 marks an import in progress and the command buttons stay disabled; the
        ' error exits below set PROCESS_SW back to 0 and re-enable them.
        PROCESS_SW = 1
        CMD_END.Enabled = False
        CMD_IN(0).Enabled = False
        APT_READ.Enabled = False
        DCode_READ.Enabled = False
        For ZZcnt = 0 To 1
            CMD_L_S(ZZcnt).Enabled = False
        Next ZZcnt

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        JOSWX = 0

        ' The bounds start from the current view extents and are only grown by MAXMIN after each
        ' layer, so the final view always includes what was already shown.
        BX1 = CSng(X_MIN)
        BY1 = CSng(Y_MIN)
        BX2 = CSng(X_MAX)
        BY2 = CSng(Y_MAX)

        ' The colour of p(2) acts as the absolute/incremental toggle: LemonChiffon gives PP(2) =
        ' 0, which ABS_SW takes as absolute.
        If p(2).BackColor.Equals(System.Drawing.Color.LemonChiffon) Then
            PP(2) = 0
        Else
            PP(2) = 1
        End If

        ' EOB is the block terminator typed in TX_IN(0); its character code is what both file
        ' passes search for.
        EOB = TX_IN(0).Text
        KK11 = 0
        ABS_SW = PP(2) ' 0 ( ABSOLUTE )   1 ( INCREMENTAL )
        BaiXY(0) = CSng(Val(TX_IN(1).Text))
        BaiXY(1) = CSng(Val(TX_IN(2).Text))
        Form99(0) = CShort(Val(box(0).Text))
        Form99(1) = CShort(Val(box(1).Text))
        sw_xy = 0
        Linez_SW = 0
        ' The log file TEMP_DIR Work.txt is opened with a heading; ERFlag stays False until an
        ' error section is written, which decides whether the log is reopened before the D code
        ' report.
        ErrorIO.ERFlag = False
        ErrorIO.FileName = TEMP_DIR & "Work.txt"
        Call ErrorIO.Open()
        With ErrorIO
            Call .PutLine(Space(10) & ResourcesGetString(7378) & ResourcesGetString(7228) & "      " & GetDate())
        End With

        ' Scale per coordinate unit is 1 / 10^digits, times 25.4 when PP(1) is 1; e.g. 4 digits,
        ' PP(1) = 1 and BaiXY(0) = 1 give 0.0001 × 25.4 = 0.00254.
        KETA1 = CSng((1 / 10 ^ Val(box(1).Text)) * IIf(PP(1) = 1, BaiXY(0) * 25.4, BaiXY(0)))
        KETA2 = CSng((1 / 10 ^ Val(box(1).Text)) * IIf(PP(1) = 1, BaiXY(1) * 25.4, BaiXY(1)))
        KETA = CSng((1 / 10 ^ Val(box(1).Text)) * IIf(PP(1) = 1, (25.4), 1))

        ' In extended mode EX_MAXDC becomes one above the highest code below 10000, e.g. a highest
        ' code of 150 gives 151; above 9800 the run is refused before any layer is touched.
        If EXT_GBR_SW.Checked = True Then
            EX_MAXDC = 0
            For KK = 1 To DC_TBL(0).cd
                If DC_TBL(KK).cd < 10000 And EX_MAXDC < DC_TBL(KK).cd Then
                    EX_MAXDC = DC_TBL(KK).cd
                End If
            Next

            If EX_MAXDC > 9800 Then
                MsgBox(ResourcesGetString(9302), MsgBoxStyle.OkOnly, ResourcesGetString(1815))
                System.Windows.Forms.Cursor.Current = oldCursor
                CMD_END.Enabled = True
                CMD_IN(0).Enabled = True
                APT_READ.Enabled = True
                DCode_READ.Enabled = True
                For ZZcnt = 0 To 1
                    CMD_L_S(ZZcnt).Enabled = True
                Next ZZcnt
                PROCESS_SW = 0
                ErrorIO.Close()
                Exit Sub
            Else
                EX_MAXDC = EX_MAXDC + 1
            End If
        End If

        ' Counters for the whole run; CEX_DC holds pairs in rows 0 and 1 for up to 201 entries and
        ' is listed in the log at the end.
        Gin_ERR = 0

        ABC = 0
        JF_SW = 0
        KK1 = 0
        CHW = ""

        exflg = 0
        CEX_CNT = 0
        CEX_MAX = 200
        CEX_MAXDC = 0
        ReDim CEX_DC(1, CEX_MAX)
        JUN_CNT = 0

        ' EX_DC, EX_CNT, MenFlg and Capcnt are reset for each layer, while JUN_CNT, ABC and CHW
        ' carry across layers.
        For LAY_NO = 1 To DISP_MAX
            EX_CNT = 0
            EX_MAX = 200
            ReDim EX_DC(1, EX_MAX)
            Capcnt = CShort(CAPTable(0).NameNo)
            MenFlg = 0
            ' A layer with no attribute yet takes it from LAY_Zno or LayerZoku depending on
            ' BoardType, and only layers with an attribute, a number and an existing file are
            ' imported.
            If S_DT(LAY_NO).ZOK = 0 And S_DT(LAY_NO).NO > 0 Then
                If BoardType = 0 Then
                    S_DT(LAY_NO).ZOK = LAY_Zno(CInt(S_DT(LAY_NO).NO))
                Else
                    S_DT(LAY_NO).ZOK = LayerZoku(CInt(S_DT(LAY_NO).NO))
                End If
            End If
            If S_DT(LAY_NO).ZOK > 0 And S_DT(LAY_NO).NO > 0 And GetFileExists(S_DT(LAY_NO).FIL) Then
                DSW = 0

                For KK = 0 To 1
                    Men(KK) = 0
                    MenXY(KK) = 0
                Next

                ' The offset is the typed offset plus the board's base offset in TF_IX(0); it
                ' seeds both the current position (GBX/GBY) and the integer positions LBX/LY in
                ' KETA units.
                OfX = CSng(Val(TX_IN(3).Text) + TF_IX(0).KGX)
                OfY = CSng(Val(TX_IN(4).Text) + TF_IX(0).KGY)
                XOff = OfX
                YOff = OfY

                ACT_SOU_NO = S_DT(LAY_NO).NO
                Call DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(ACT_SOU_NO)
                If SW0 <> 0 Then
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(ACT_SOU_NO, BoadFileModule.TF_IX(ACT_SOU_NO).SP, CShort(0), 0)
                    EP = CInt(BoadFileModule.TF_IX(ACT_SOU_NO).SP)
                    CNT = BoadFileModule.TF_IX(ACT_SOU_NO).CNT
                    EP_Save = EP - 1
                End If

                ' Parsed data first goes into a spare source: the highest number from 255 down,
                ' other than the target, whose SP equals EP. If none is found the whole layer loop
                ' stops, so this layer and all later ones are skipped.
                WK_SOU_NO = 0
                For DCx = 255 To 1 Step -1
                    If DCx <> ACT_SOU_NO Then
                        TF = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(DCx)
                        If TF.SP = TF.EP Then
                            WK_SOU_NO = DCx
                            Call DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(WK_SOU_NO)
                            Exit For
                        End If
                    End If
                Next DCx
                If WK_SOU_NO = 0 Then
                    Exit For
                End If
                ' ACT_SOU_NO now points at the work source and PUT_SOU_NO keeps the layer's own
                ' number for PD_Proc after parsing.
                ACT_SOU_NO = WK_SOU_NO
                PUT_SOU_NO = S_DT(LAY_NO).NO
                SVFIL = S_DT(LAY_NO).FIL
                ErrorIO.SVFile = SVFIL
                ING_FIL.AutoSize = False
                ING_FIL.Width = DO_ING.Width
                ING_FIL.Text = Common.StringUtility.RightAlign(SVFIL, ING_FIL.Width, ING_FIL.Font)
                ING_FIL.AutoSize = True
                DO_ING.Value = 0
                ING.Visible = True
                My.Application.DoEvents()
                SSSx = 0
                If p(8).BackColor.Equals(System.Drawing.Color.LemonChiffon) Then
                    PP(5) = 0
                Else
                    PP(5) = 1
                End If
                ' Per-layer parser state: MSW 1 stops reading this file, MENU_code 41 is in force
                ' while parsing and is restored from svMenu afterwards, and BB > 0 after parsing
                ' triggers the final bounds update.
                ReDim R_BDT2(0)
                MSW = 0
                MENU_code = 41
                BB = 0
                BX = OfX
                BY = OfY
                ' Positions are kept as whole KETA units, e.g. an offset of 1.27 with KETA 0.00254
                ' gives 500.
                LBX = CLng(CSng(OfX / KETA))
                LBY = CLng(CSng(OfY / KETA))

                GBX = OfX
                GBY = OfY
                LX = CLng(CSng(GBX / KETA))
                LY = CLng(CSng(GBY / KETA))

                GSW = 1
                DCH = 0

                GBER_IN_SW = 1
                GBER_IN_SW2 = 1
                ' When wx(10) is 1 the first imported file's path is kept in CHW and becomes the
                ' window title once import finishes.
                If CHW = "" And wx(10) = 1 Then
                    CHW = SVFIL
                End If
                CHRS = ""

                BODY_FILE_SIZE_NOW = GetFileSize(SVFIL, -1)
                E_Gro = 0

                MRsw = MR_SW(LAY_NO)
                MXY = CInt(MR_XY(LAY_NO))

                If My.Computer.FileSystem.FileExists(SVFIL) = False Then
                    JOSWX = 1
                    Exit For
                End If

                ' First pass: the file is read in 4096-byte blocks and copied to W.GBR, with
                ' header checks done on the first block only (HEADER1).
                BODY_FILE_SIZE_NOW = 4096
                ReDim R_BDT(BODY_FILE_SIZE_NOW - 1)

                PD_Tbl.Clear()
                PdKind = 0
                PdF = False
                PD_Tbl2.Clear()

                HEADER1 = 0 'ヘッダー部読み込みフラグ
                EXT_SW = 0
                Dim ShukeiName = TEMP_DIR & "W.GBR"
                If My.Computer.FileSystem.FileExists(ShukeiName) Then
                    FileDelete(ShukeiName)
                End If

                OUTFIL = System.IO.File.Open(ShukeiName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                InFil2 = System.IO.File.Open(SVFIL, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                EOBcd = 0

                While BODY_FILE_SIZE_NOW > 0
                    BODY_FILE_SIZE_NOW = 4096
                    ReDim R_BDT(BODY_FILE_SIZE_NOW - 1)
                    BODY_FILE_SIZE_NOW = InFil2.Read(R_BDT, 0, BODY_FILE_SIZE_NOW)
                    ' EOBcd becomes 1 as soon as a block holds the EOB character or byte 92; it
                    ' then decides whether the second pass also ends blocks at line breaks.
                    If EOBcd = 0 Then
                        '   EOBがUSER COMMAND のコマは無視
                        For KK = 0 To BODY_FILE_SIZE_NOW - 1
                            If R_BDT(KK) = Asc(EOB) Or R_BDT(KK) = 92 Then
                                EOBcd = 1
                                Exit For
                            End If
                        Next KK
                    End If

                    If BODY_FILE_SIZE_NOW <= 0 Then Exit While

                    ' EXT_SW records the line breaks of the first block: CR then LF gives 3, a
                    ' first CR followed by another CR stays 1, a first LF followed by another LF
                    ' stays 2, and no break leaves 0; e.g. "A\r\nB" gives 3 and "A\nB\n" gives 2.
                    If HEADER1 = 0 Then
                        For KK = 0 To BODY_FILE_SIZE_NOW - 1
                            If SearchEqual(R_BDT(KK), 10, 13) Then
                                If R_BDT(KK) = 13 Then
                                    If EXT_SW = 1 Then
                                        Exit For
                                    End If
                                    EXT_SW += 1
                                End If
                                If R_BDT(KK) = 10 Then
                                    If EXT_SW = 2 Then
                                        Exit For
                                    End If
                                    EXT_SW += 2
                                End If

                                If EXT_SW = 3 Then
                                    Exit For
                                End If
                            End If
                        Next KK


                        ' A byte of value 199 in the first block marks the file for CC conversion.
                        ' With PP(4) = 1 that byte is required and with PP(4) = 0 it is refused;
                        ' any other PP(4) accepts both. A refusal sets JOSWX and stops copying.
                        wk_byte = 0
                        For KK = 0 To BODY_FILE_SIZE_NOW - 1
                            If R_BDT(KK) = 199 Then
                                wk_byte = 1
                                Exit For
                            End If
                        Next
                        If wk_byte = 0 Then
                            If PP(4) <> 1 Then
                                GoTo BBBBB1
                            End If
                            JOSWX = 1
                            Exit While
                        ElseIf PP(4) = 0 Then
                            JOSWX = 1
                            Exit While
                        Else
BBBBB1:
                        End If
                        HEADER1 = 1
                    End If

                    ' When EBCDC_TO_ASC reports JOSWX = 1 both files are closed and the layer loop
                    ' ends, and the JOSWX check after the loop shows the cancel message.
                    If wk_byte = 1 Then
                        Call EBCDC_TO_ASC(R_BDT, BODY_FILE_SIZE_NOW, CC, JOSWX)
                        If JOSWX = 1 Then
                            OUTFIL.Close()
                            OUTFIL.Dispose()
                            InFil2.Close()
                            InFil2.Dispose()
                            Exit For
                        End If
                    End If

                    '''                            「CHANGE LINE」形式でない場合は、すでに「CHANGE LINE」に置換してある。

                    If EXT_SW < 3 Then
                        ' R_BDT2 is sized 2n + 1 because every byte may gain a partner. With
                        ' EXT_SW 1 an LF is added after each CR, otherwise a CR goes before each
                        ' LF, so W.GBR always uses CR LF pairs.
                        CHRIIO = BODY_FILE_SIZE_NOW
                        ReDim R_BDT2(CHRIIO * 2)
                        For KK = 0 To CHRIIO * 2
                            R_BDT2(KK) = 0
                        Next KK

                        CHRIIO = 0
                        For KK = 0 To BODY_FILE_SIZE_NOW - 1
                            If EXT_SW = 1 Then
                                R_BDT2(CHRIIO) = R_BDT(KK)
                                CHRIIO = CHRIIO + 1
                                If R_BDT(KK) = 13 Then
                                    R_BDT2(CHRIIO) = 10
                                    CHRIIO = CHRIIO + 1
                                End If
                            Else
                                If R_BDT(KK) = 10 Then
                                    R_BDT2(CHRIIO) = 13
                                    CHRIIO = CHRIIO + 1
                                End If
                                R_BDT2(CHRIIO) = R_BDT(KK)
                                CHRIIO = CHRIIO + 1
                            End If
                        Next KK

                        OUTFIL.Write(R_BDT2, 0, CHRIIO)
                    Else
                        OUTFIL.Write(R_BDT, 0, BODY_FILE_SIZE_NOW)
                    End If
                End While
                OUTFIL.Close()
                OUTFIL.Dispose()


                InFil2.Close()
                InFil2.Dispose()

                ' Second pass: W.GBR is cut into one block per line of W1.GBR, with EXT_SW reused
                ' to count % signs.
                BODY_FILE_SIZE_NOW = 4096
                ReDim R_BDT2(BODY_FILE_SIZE_NOW - 1)
                SVFIL = TEMP_DIR & "W1.GBR"
                If My.Computer.FileSystem.FileExists(SVFIL) Then
                    FileDelete(SVFIL)
                End If

                Dim TmpOUT As New Common.FileUtility.ReportOut(SVFIL, False)
                InFil2 = System.IO.File.Open(ShukeiName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                Dim TMPSTR As String = ""
                EXT_SW = 0
                While BODY_FILE_SIZE_NOW > 0
                    BODY_FILE_SIZE_NOW = InFil2.Read(R_BDT2, 0, BODY_FILE_SIZE_NOW)
                    For KK = 0 To BODY_FILE_SIZE_NOW - 1
                        ' Without EOB characters in the file (EOBcd not 1) each line break ends a
                        ' block and EOB is appended, e.g. "X10Y20" becomes "X10Y20" & EOB; with
                        ' them, line breaks are simply dropped.
                        If (R_BDT2(KK) = 10) Or (R_BDT2(KK) = 13) Then
                            If EOBcd <> 1 And Len(TMPSTR) > 0 And VB.Right(TMPSTR, Len(TMPSTR)) <> EOB Then
                                TmpOUT.WriteLine(TMPSTR & EOB)
                                TMPSTR = ""
                            End If
                        Else
                            TMPSTR = TMPSTR & Chr(R_BDT2(KK))

                            ' A %-delimited parameter run is written whole on the second %,
                            ' provided the pending text starts with %, so EOBs inside it do not
                            ' split it.
                            If R_BDT2(KK) = Asc("%") Then
                                EXT_SW += 1
                                If EXT_SW = 2 Then
                                    If TMPSTR.IndexOf("%") = 0 Then
                                        TmpOUT.WriteLine(TMPSTR)
                                        TMPSTR = ""
                                        EXT_SW = 0
                                    End If
                                End If

                            ElseIf R_BDT2(KK) = Asc(EOB) And EXT_SW = 0 AndAlso TMPSTR.Length > 0 Then
                                If TMPSTR.Length > 2 AndAlso TMPSTR.IndexOf("G04") <> 0 Then
                                    TmpOUT.WriteLine(TMPSTR)
                                End If
                                TMPSTR = ""
                                If EXT_SW > 0 Then
                                    EXT_SW = 0
                                End If
                            End If
                        End If
                    Next

                End While


                ' Text after the last terminator is still written, without an added EOB.
                If TMPSTR.Length > 0 Then
                    TmpOUT.WriteLine(TMPSTR)
                    TMPSTR = ""
                End If
                TmpOUT.Close()
                TmpOUT.Dispose()
                InFil2.Close()
                InFil2.Dispose()

                R_BDT2 = Nothing
                FileDelete(ShukeiName)
                R_BDT = Nothing

                '小数点付で入力されるデータの処理のための初期値設定
                LPDC = 1
                '0    次回 読み込み時にＤ０１は捨てる。　
                '1    次回 読み込み時にＤ０１はそのまま使う。


                'ここから取り込み処理
                G36 = 0
                ' The progress bar runs over W1.GBR's size and advances by each line's length as
                ' lines are parsed.
                BODY_FILE_SIZE_NOW = GetFileSize(SVFIL, -1)
                E_Gro = 0
                DO_ING.Maximum = BODY_FILE_SIZE_NOW
                DO_ING.Minimum = 0
                DO_ING.Step = CInt(BODY_FILE_SIZE_NOW / 100)
                KP = New System.IO.StreamReader(SVFIL, Common.FileUtility.Encode)
                PJ_sw = LPDC
                Label14.Text = ""
                ErrorIO.HeadFnm = " " & ResourcesGetString(7378) & " " & ResourcesGetString(3242) & " " & ErrorIO.SVFile
                LAY_ERR_SW = 0

                D_code = 0
' GoTo TOP_NEW jumps back to the While test, so it acts as a continue for the current line.
TOP_NEW:
                While KP.Peek <> -1
                    GBData = ""
                    ' A GSW of 4 left by the previous line is replaced by BC_GSW before the next
                    ' line is read.
                    If GSW = 4 Then GSW = BC_GSW
                    GB_LINE = Trim(KP.ReadLine())
                    GBCHR = GB_LINE

                    If GB_LINE.Length <> 0 Then
                        If GB_LINE = EOB Then
                            GoTo TOP_NEW
                        End If
                        ' LoadGerberRecode returns 1 to skip the line and a negative code to stop
                        ' this layer's file; the post-parse steps below still run in that case.
                        LCODE = LoadGerberRecode(GB_LINE, GBX, GBY, XOff, YOff, _
                       Men, MenXY, D_CODEx)
                        '次項目へ
                        If LCODE = 1 Then
                            GoTo TOP_NEW
                        End If
                        '処理キャンセル
                        If LCODE < 0 Then
                            Exit While
                        End If

                        '***************************************
                        '   　Ｎ処理
                        '***************************************
                        If LAY_ERR_SW = 0 Then
                            If JUN_CNT = 0 Then
                                For KK = 0 To ListBox1.Items.Count - 1
                                    If ListBox1.SelectedIndex = KK Then
                                        kkk = CSng(VB.Val(ListBox1.Items(KK)))
                                        Exit For
                                    End If
                                Next KK
                                ' RinDC is the first type-0 aperture below 10000 whose size is
                                ' within 0.0001 of the selected list value; with no match RinW and
                                ' RinDC keep their earlier values.
                                For KK = 1 To DC_TBL(0).cd
                                    If DC_TBL(KK).typ = 0 And DC_TBL(KK).cd < 10000 Then
                                        If Math.Abs(DC_TBL(KK).R(0) - kkk) < 0.0001 Then
                                            RinW = kkk
                                            RinDC = DC_TBL(KK).cd
                                            Exit For
                                        End If
                                    End If
                                Next KK
                                JUN_CNT = 1

                            End If

                            If RinW_FLG Then
                            Else
                                ' The condition holds when RinW lies outside 0 to 0.002; a new
                                ' 0.001 aperture is then appended in slot count + 1.
                                If Math.Abs(RinW - 0.001) > 0.001 Then
                                    ee = DC_TBL(0).cd + 1
                                    D_ET = New Common.DCAPT_MODULE.DCAPT
                                    Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, CShort(ee))
                                    Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.ReDimDatas(True, ee)
                                    GDC = 0
                                    ' The new code is one above the highest code below 10000 among
                                    ' entries 1 to count - 1; if that reaches 10000 the table is
                                    ' searched backwards for a gap, e.g. neighbours 500 and 510
                                    ' give 509, which needs the codes in ascending order.
                                    For REPA_LINE = 1 To DC_TBL(0).cd - 1
                                        If DC_TBL(REPA_LINE).cd < 10000 And DC_TBL(REPA_LINE).cd > GDC Then
                                            GDC = DC_TBL(REPA_LINE).cd
                                        End If
                                    Next REPA_LINE
                                    GDC = GDC + 1

                                    If GDC = 10000 Then
                                        For REPA_LINE = DC_TBL(0).cd - 2 To 1 Step -1
                                            If DC_TBL(REPA_LINE + 1).cd - DC_TBL(REPA_LINE).cd > 1 Then
                                                GDC = DC_TBL(REPA_LINE + 1).cd - 1
                                                Exit For
                                            End If
                                        Next REPA_LINE
                                    End If
                                    D_ET.cd = CShort(GDC)
                                    D_ET.R(0) = CSng(0.001)
                                    D_ET.typ = 0
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(ee, D_ET)

                                    RinW = CSng(0.001)
                                    RinDC = CShort(GDC)
                                    EX_MAXDC = CShort(GDC + 1)

                                End If
                            End If

                            ' TmpCode is chosen once and reused: the 0.001 aperture when RinW is
                            ' about 0.001, otherwise a newly appended one; then every EX_DC entry
                            ' still holding 0 in row 1 receives it.
                            If TmpCode = 0 Then
                                If Math.Abs(RinW - 0.001) < 0.001 Then
                                    TmpCode = CType(RinDC, Short)
                                Else
                                    ee = DC_TBL(0).cd + 1
                                    D_ET = New Common.DCAPT_MODULE.DCAPT
                                    Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, CShort(ee))
                                    Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.ReDimDatas(True, ee)
                                    GDC = 0
                                    For REPA_LINE = 1 To DC_TBL(0).cd - 1
                                        If DC_TBL(REPA_LINE).cd < 10000 And DC_TBL(REPA_LINE).cd > GDC Then
                                            GDC = DC_TBL(REPA_LINE).cd
                                        End If
                                    Next REPA_LINE
                                    GDC = GDC + 1

                                    If GDC = 10000 Then
                                        For REPA_LINE = DC_TBL(0).cd - 2 To 1 Step -1
                                            If DC_TBL(REPA_LINE + 1).cd - DC_TBL(REPA_LINE).cd > 1 Then
                                                GDC = DC_TBL(REPA_LINE + 1).cd - 1
                                                Exit For
                                            End If
                                        Next REPA_LINE
                                    End If
                                    D_ET.cd = CShort(GDC)
                                    D_ET.R(0) = CSng(0.001)
                                    D_ET.typ = 0
                                    DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(ee, D_ET)
                                    TmpCode = CType(GDC, Short)
                                    EX_MAXDC = CShort(GDC + 1)
                                End If

                                If EX_CNT > 0 Then
                                    For I1 = 1 To EX_CNT
                                        If EX_DC(1, I1) = 0 Then EX_DC(1, I1) = TmpCode
                                    Next I1
                                End If
                            End If

                            ' Scale factors are recomputed from Form99(1) for each layer, undoing
                            ' the unit scale of 1 set when an earlier line held a decimal point.
                            KETA1 = CSng((1 / 10 ^ Val(Form99(1))) * IIf(PP(1) = 1, BaiXY(0) * 25.4, BaiXY(0)))
                            KETA2 = CSng((1 / 10 ^ Val(Form99(1))) * IIf(PP(1) = 1, BaiXY(1) * 25.4, BaiXY(1)))
                            KETA = CSng((1 / 10 ^ Val(Form99(1))) * IIf(PP(1) = 1, (25.4), 1))
                            LAY_ERR_SW = 1
                        End If

                        'Nを複数段して文字列を加工する

                        ERR_CODE1 = New String() {"XY"}
                        ERR_CODE = GB_LINE.Split(ERR_CODE1, StringSplitOptions.None)
                        If ERR_CODE.Length > 1 And ERR_CODE(0).Length + 1 < GB_LINE.Length Then
                            GBCHR1 = ""
                            If ERR_CODE(0).Length = 0 Then
                                GBCHR1 = "X0Y"
                            Else
                                GBCHR1 = ERR_CODE(0) & "X0Y"
                            End If
                            GB_LINE = GBCHR1 & ERR_CODE(1)
                        End If

                        ' An X with nothing or a non-number after it gets a 0, e.g. "G01Y5X" gives
                        ' "G01Y5X0" and "G01X*" gives "G01X0*"; lines with at most one character
                        ' before X, or 4 characters or fewer, are left alone.
                        ERR_CODE = GB_LINE.Split("X"c)
                        If ERR_CODE.Length > 1 And ERR_CODE(0).Length > 1 And GB_LINE.Length > 4 Then
                            If ERR_CODE(1).Length = 0 Then
                                GB_LINE = GB_LINE & "0"
                            Else
                                GBCHR1 = ERR_CODE(1)(0)
                                If GBCHR1 <> "+" And GBCHR1 <> "-" And (GBCHR1 < "0" Or GBCHR1 > "9") Then
                                    GB_LINE = ERR_CODE(0) & "X0" & ERR_CODE(1)
                                End If
                            End If
                        End If

                        ' The same rule for Y, e.g. "G01X5Y*" becomes "G01X5Y0*".
                        ERR_CODE = GB_LINE.Split("Y"c)
                        If ERR_CODE.Length > 1 And ERR_CODE(0).Length > 1 And GB_LINE.Length > 4 Then
                            If ERR_CODE(1).Length = 0 Then
                                GB_LINE = GB_LINE & "0"
                            Else
                                GBCHR2 = ERR_CODE(1)(0)
                                If GBCHR2 <> "+" And GBCHR2 <> "-" And (GBCHR2 < "0" Or GBCHR2 > "9") Then
                                    GB_LINE = ERR_CODE(0) & "Y0" & ERR_CODE(1)
                                End If
                            End If
                        End If


                        ' wk_byte is reused here: a line longer than 98% of the file, e.g. 990
                        ' characters in a 1000-byte file, does not move the progress bar, and the
                        ' value is also handed to BLOCK_BUNKAI.
                        If GB_LINE.Length / BODY_FILE_SIZE_NOW > 0.98 Then
                            wk_byte = 0
                        Else
                            wk_byte = 1
                        End If
                        If wk_byte = 1 Then
                            DO_ING.Value = DO_ING.Value + GB_LINE.Length
                            My.Application.DoEvents()
                        End If
                        ' Whatever CHRS holds after the previous BLOCK_BUNKAI call is put in front
                        ' of this line, and JF_SW 1 appends an extra "*".
                        GB_LINE = CHRS & GB_LINE
                        If JF_SW = 1 Then GB_LINE = GB_LINE & "*"
                        ' Only the first ten lines of the whole run are checked, since ABC is not
                        ' reset per layer; a "." after the first character sets all scales to 1 so
                        ' coordinates are read as written, and ABC = 20 ends the check.
                        If ABC < 10 Then
                            ABC = ABC + 1
                            If GB_LINE.IndexOf(".") > 0 Then
                                KETA1 = CSng(1)
                                KETA2 = CSng(1)
                                KETA = CSng(1)
                                ABC = 20
                            End If
                        Else

                        End If
                        '取り込み宣言
                        Call BLOCK_BUNKAI(GB_LINE, GBX, GBY, wk_byte, CHRS, JOSWX _
                               , KK11, KK1, JF_SW)

                        '処理キャンセル
                        If JOSWX = 1 Then
                            ING.Visible = False

                            DO_ING.Minimum = 0
                            MsgboxS(ResourcesGetString(3240), 0, ResourcesGetString(1922))
                            KP.Close()
                            KP.Dispose()
                            System.Windows.Forms.Cursor.Current = oldCursor
                            CMD_END.Enabled = True
                            CMD_IN(0).Enabled = True
                            APT_READ.Enabled = True
                            DCode_READ.Enabled = True
                            For ZZcnt = 0 To 2
                                CMD_L_S(ZZcnt).Enabled = True
                            Next ZZcnt
                            cmdDefault.Enabled = True
                            PROCESS_SW = 0
                            Exit Sub
                        End If

                        '改頁
                        If MSW = 1 Then
                            Exit While
                        End If

                    End If

                End While

                KP.Close()
                KP.Dispose()

                FileDelete(SVFIL)

                ' BB > 0 means parsing left work to finish: the bounds are grown with MAXMIN, and
                ' a PD_Tbl row is added when the table is empty or its last width differs from
                ' PdW.
                If BB > 0 Then

                    MXSW = 3
                    Call MAXMIN(3, BX1, BY1, BX2, BY2)
                    TFDT_MLINE_set(0, 1)

                    BB = 0
                    PdW = TpGet(EP_Save)


                    TST = 0

                    If PD_Tbl(0, 0) = 0 Then
                        TST = 1
                    Else
                        If PdW <> PD_Tbl(1, CInt(PD_Tbl(0, 0))) Then
                            TST = 1
                        End If
                    End If

                    If TST = 1 Then

                        ' PdKind collects bits: LPDC 1 sets bit 1 (0 becomes 1, 2 becomes 3) and
                        ' any other LPDC sets bit 2 while it is unset (1 becomes 3).
                        If LPDC = 1 Then
                            If PdKind Mod 2 = 0 Then
                                PdKind = PdKind + 1
                            End If
                        Else
                            If PdKind \ 2 = 0 Then
                                PdKind = PdKind + 2
                            End If
                        End If

                        PD_Tbl.Add(LPDC, PdW, MenFlg)


                    End If

                End If


                ' PD_Tbl(0, 0) is the row count; PD_Proc runs with the layer's own source active
                ' and the work source is reset afterwards.
                If PD_Tbl(0, 0) > 0 Then
                    ACT_SOU_NO = PUT_SOU_NO
                    Call DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(ACT_SOU_NO)

                    PD_Proc()

                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(WK_SOU_NO, BoadFileModule.TF_IX(WK_SOU_NO).SP, CShort(0), 0)

                    cs_EP = BoadFileModule.TF_IX(ACT_SOU_NO).SP

                    ' IID 9 records hold the index of the next record in R(0), so the scan jumps
                    ' there, e.g. R(0) = 500 continues at 500; IID 10 records with RID 1 are
                    ' unflagged unless their index is a multiple of 100, e.g. 1203 is cleared and
                    ' 1200 kept.
                    While cs_EP < BoadFileModule.TF_IX(ACT_SOU_NO).EP
                        If BoadFileModule.TF_DT(cs_EP).flg Then

                            If BoadFileModule.TF_DT(cs_EP).IID = 9 Then
                                cs_EP = CInt(BoadFileModule.TF_DT(cs_EP).R(0)) - 1
                            ElseIf BoadFileModule.TF_DT(cs_EP).IID = 10 Then
                                LCode_CEX = cs_EP Mod 100
                                If LCode_CEX <> 0 And BoadFileModule.TF_DT(cs_EP).RID = 1 Then
                                    DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(cs_EP, 0)
                                End If
                            End If
                        End If
                        cs_EP = cs_EP + 1
                    End While

                End If

                ' SRPUT runs only when a Men2 count exceeds 1 and a MenXY2 value is nonzero, and
                ' SR2PUT only when PD_Tbl2 also has rows.
                If (Men2(0) > 1 Or Men2(1) > 1) And (MenXY2(0) <> 0 Or MenXY2(1) <> 0) Then
                    Call SRPUT(Men(0), Men(1), MenXY(0), MenXY(1))
                    If PD_Tbl2(0, 0) > 0 Then
                        Call SR2PUT(Men(0), Men(1), MenXY(0), MenXY(1))
                    End If
                End If

                'メイン・ポリライン・エンド　書きこみ

                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(WK_SOU_NO, BoadFileModule.TF_IX(WK_SOU_NO).SP, CShort(0), 0)
                ' Clearing the work source's flag and WKFlg ends its use for this layer before the
                ' next layer picks a work source.
                Call DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Setflg(WK_SOU_NO, CByte(0))
                WKFlg = 0

            End If
        Next LAY_NO

        ' JOSWX left set by the first pass or by an empty work-source search is reported here; the
        ' log is closed without being shown.
        If JOSWX = 1 Then
            ING.Visible = False
            DO_ING.Value = 0

            MsgBox(ResourcesGetString(3240), MsgBoxStyle.OkOnly, ResourcesGetString(1922))

            System.Windows.Forms.Cursor.Current = oldCursor
            CMD_END.Enabled = True
            CMD_IN(0).Enabled = True
            APT_READ.Enabled = True
            DCode_READ.Enabled = True
            For ZZcnt = 0 To 2
                CMD_L_S(ZZcnt).Enabled = True
            Next ZZcnt
            cmdDefault.Enabled = True
            PROCESS_SW = 0

            ErrorIO.Close()
            Exit Sub
        End If

        ' Any board file other than the default Gerber.pcb in PCB_DIR is marked as updated.
        If B_FILE_NAME <> PCB_DIR & "Gerber.pcb" Then
            TFDT_UPDATE_SW(0) = 1
        End If

        ' With Option Strict Off the count And the Boolean gives the count when the Boolean is
        ' True, so unknown D codes are listed when there are any and extended mode is off or exflg
        ' is positive.
        If D_ERR.Count And (EXT_GBR_SW.Checked = False Or exflg > 0) Then
            If Not ErrorIO.ERFlag Then
                Call ErrorIO.Close()
                Call ErrorIO.Open()
                Call ErrorIO.PutLine(Space(1) & ResourcesGetString(7228) & "      " & GetDate())
            End If

            Call ErrorIO.PutLine("")
            Call ErrorIO.PutLine(ResourcesGetString(8688))
            Call ErrorIO.PutLine("")
            Dim errstr As String = ""
            ' Codes are gathered into lines wrapped once a line passes 80 characters, e.g. 12
            ' prints as " D12".
            For localI As Integer = 0 To D_ERR.Count - 1
                If errstr.Length > 80 Then
                    Call ErrorIO.PutLine(" " & errstr)
                    errstr = ""
                End If
                errstr = errstr & " D" & Format(D_ERR(localI), "##0")
            Next
            If errstr.Length Then
                Call ErrorIO.PutLine(" " & errstr)
            End If

            ErrorIO.ERFlag = True

        End If

        If Gin_ERR Then
            Call ErrorIO.PutLine("")
            Call ErrorIO.PutLine(" " & ResourcesGetString(8689))
            ErrorIO.ERFlag = True
        End If

        ' Each CEX_DC pair is listed as old code to new code in five digits, e.g. 12 becomes
        ' 00012.
        If CEX_CNT > 0 Then
            Call ErrorIO.PutLine("")
            CEX_GG = ResourcesGetString(9793)
            Call ErrorIO.PutLine("")
            Call ErrorIO.PutLine(Space(10) & CEX_GG)
            Call ErrorIO.PutLine("")
            For localI As Integer = 0 To CEX_CNT - 1
                Call ErrorIO.PutLine(Space(10) & " * " & Format(CEX_DC(0, localI), "00000") & "   ----->   " & Format(CEX_DC(1, localI), "00000"))
            Next

            ErrorIO.ERFlag = True
        End If

        ' The log is closed and then handed to OpenWpad.
        Call ErrorIO.Close()
        Call ErrorIO.OpenWpad()


        Me.Visible = False
        ' The view keeps the window's aspect: e.g. a window with w_height/w_width 0.75 and bounds
        ' 100 wide, 90 high gives 75 < 90, so the width grows to 120 and X_MIN is centred.
        Wscalew = w_height / w_width
        Wscaleh = w_width / w_height
        X_MIN = BX1 - 2.5
        Y_MIN = BY1 - 2.5
        AWIDTH = CSng(BX2 - BX1)
        AHEIGHT = CSng(BY2 - BY1)
        If AWIDTH * Wscalew < AHEIGHT Then
            AWIDTH = AHEIGHT * Wscaleh
            X_MIN = CDbl(((BX2 + BX1) / 2) - (AWIDTH / 2))
        Else
            AHEIGHT = AWIDTH * Wscalew
            Y_MIN = CDbl(((BY2 + BY1) / 2) - (AHEIGHT / 2))
        End If
        ' A 2.5 margin on each side gives 5 extra width, and Y_MAX follows from the aspect, so the
        ' height margin comes only from that ratio.
        X_MAX = X_MIN + AWIDTH + 5
        Y_MAX = Y_MIN + w_height / w_width * (X_MAX - X_MIN)
        SYS_PARA(1) = CSng(X_MAX - X_MIN)

        Call work_dw.InitP1Scales()
        ' Memory load is shown in percent and free virtual memory in MB after dividing by 1000
        ' twice, e.g. 2,147,352,576 bytes shows 2147.352 MB.
        GlobalMemoryStatus(lpBuffer0)
        MIRACLE_1.Memory(0).Text = lpBuffer0.dwMemoryLoad & " %"
        MIRACLE_1.Memory(1).Text = Int(lpBuffer0.dwAvailVirtual / 1000) / 1000 & " MB"

        'メニュメニュー復帰
        MENU_code = svMenu

        'レベリングデータリスト化
        If MENU_code = 5 Then
            ' With MENU_code 5 every Tfix entry 1–255 loses its flag and plane number, and only
            ' the imported layers are flagged again below.
            For KK = 1 To 255
                tmpTfix = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(KK)
                tmpTfix.flg = 0
                tmpTfix.PNo = 0
                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(KK, tmpTfix)
            Next
        Else
            If PCB_Flg = 0 Then
                For KK = 1 To 255
                    ' Otherwise flagged sources with no records (SP >= EP) are unflagged, and the
                    ' attributes saved in Pcnv are applied back to their layers.
                    If BoadFileModule.TF_IX(KK).flg And (BoadFileModule.TF_IX(KK).SP >= BoadFileModule.TF_IX(KK).EP) Then
                        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Setflg(KK, CByte(0))
                    End If
                Next KK

                For KK = 1 To Pcnv(0).PNo
                    tmpTfix = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(Pcnv(KK).LNO)
                    tmpTfix.L_ZOK = Pcnv(KK).L_ZOK
                    tmpTfix.L_COL = Pcnv(KK).L_COL
                    tmpTfix.F_COL = Pcnv(KK).F_COL
                    tmpTfix.PNo = Pcnv(KK).PNo
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(Pcnv(KK).LNO, tmpTfix)
                Next KK
            End If
        End If

        'レベリングデータ保存


        For KK = 1 To DISP_MAX
            ' Every configured layer number is flagged, including those skipped for a missing
            ' file.
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Setflg(S_DT(KK).NO, CByte(1))
        Next KK

        ' MENU_code 5 makes the first imported layer active; any other menu returns to the source
        ' active before import.
        If MENU_code = 5 Then
            ACT_SOU_NO = S_DT(1).NO
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPNo(0, CByte(1))
        Else
            ACT_SOU_NO = DCode
        End If


        If MENU_code = 4 And PCB_Flg = 1 Then
        Else

            ' wTCol becomes the highest plane number in use; entries numbered PL_TBL(0).PNo are
            ' set to 0 so they are numbered again below.
            wTCol = 0
            For KK = 1 To 255
                tmpTfix = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(KK)
                If tmpTfix.flg <> 0 Then

                    If MENU_code <> 5 Then
                        If tmpTfix.PNo = PL_TBL(0).PNo Then
                            tmpTfix.PNo = 0
                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(KK, tmpTfix)
                        Else
                            If tmpTfix.PNo > wTCol Then wTCol = tmpTfix.PNo
                        End If
                    End If
                End If

            Next KK

            ' Imported layers that pass CheckDRCLay get the next plane numbers in S_DT order and
            ' the rest get 0; e.g. a highest of 2 and two such layers give 3 and 4.
            For KK = 1 To DISP_MAX
                SOU_NO = S_DT(KK).NO
                Dim wDT As Common.TFIndex = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(SOU_NO)
                If CheckDRCLay(wDT.L_ZOK) Then
                    wTCol += 1
                    wDT.PNo = CByte(wTCol)
                Else
                    wDT.PNo = 0
                End If
                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(SOU_NO, wDT)
            Next KK

            ' One more plane, at least 3, takes every flagged entry still at 0, e.g. 5 after the
            ' example above.
            wTCol += 1

            If wTCol < 3 Then wTCol = 3

            For KK = 1 To 255
                Dim wTix As Common.TFIndex = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(KK)
                If wTix.flg And (wTix.PNo = 0) Then
                    wTix.PNo = CByte(wTCol)
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(KK, wTix)
                End If
            Next KK

            ' Plane types are set by position: first and second-to-last 1, last 0, others 2, e.g.
            ' wTCol 5 gives 1, 2, 2, 1, 0 and wTCol 3 gives 1, 1, 0; both colours are set to
            ' white.
            For KK = 1 To wTCol
                tmpPtbl = DataSetLibrary.DataSet.ActiveBoardFile().PLayer.GetAt(KK)
                tmpPtbl.PNo = CByte(KK)
                Select Case KK
                    Case 1, wTCol - 1
                        tmpPtbl.P_ZOK = 1  '金
                    Case wTCol
                        tmpPtbl.P_ZOK = 0 '赤
                    Case Else
                        tmpPtbl.P_ZOK = 2 '茶
                End Select
                tmpPtbl.L_KASI = 0
                tmpPtbl.R_KASI = 0
                tmpPtbl.L_COL = RGB(255, 255, 255)
                tmpPtbl.R_COL = RGB(255, 255, 255)

                DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetAt(KK, tmpPtbl)
            Next KK
            DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetPNo(0, CByte(wTCol))

            PCB_ID.s(1) = PL_TBL(0).PNo - 1

            ' Pcnv gets one entry per configured layer appended after its existing ones (emptied
            ' first under MENU_code 5), e.g. 3 entries and DISP_MAX 2 add entries 4 and 5 from
            ' S_DT(1) and S_DT(2).
            If MENU_code = 5 Then Pcnv(0).PNo = 0

            wTCol = Pcnv(0).PNo
            Pcnv(0).PNo = CByte(Pcnv(0).PNo + DISP_MAX)

            DataSetLibrary.DataSet.ActiveBoardFile().Pcnv.ReDimDatas(True, Pcnv(0).PNo)
            For KK = wTCol + 1 To Pcnv(0).PNo

                LGC = S_DT(KK - wTCol).NO
                Pcnv(KK).LNO = CByte(LGC)
                Pcnv(KK).PNo = BoadFileModule.TF_IX(LGC).PNo
                Pcnv(KK).L_ZOK = BoadFileModule.TF_IX(LGC).L_ZOK
                Pcnv(KK).L_COL = BoadFileModule.TF_IX(LGC).L_COL
                Pcnv(KK).F_COL = BoadFileModule.TF_IX(LGC).F_COL
            Next KK
        End If

        Put_View()

        If ADD_DISP Then
            MIRACLE_1.SetJunction(0)
        Else
            MIRACLE_1.SetJunction(1)
        End If
        ACT_SOU_NO = DCode
        LAY_COL_NAME_SET(0)
        DRCMAP_CAPCLR()
        ' A negative result from either CAP step ends the handler here, before the import switches
        ' are cleared and the view is refreshed.
        If CAPMacroCnt > 0 Then
            If DISP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
            If DRCMAP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
        End If
        Call CMD_IN_700()
        Call DISP_TF_DT_CALL(1, 0)
        ' BAI 0.5 is set just before ZOOM_out_prc redraws the newly fitted view.
        BAI = 0.5
        ZOOM_out_prc()

        ' GBER_IN_SW and GBER_IN_SW2 stay 1 throughout parsing and are cleared only on this path.
        GBER_IN_SW = 0
        GBER_IN_SW2 = 0
        System.Windows.Forms.Cursor.Current = oldCursor
        PARA_OUT(0, "")
        If (wx(10) = 1 And Len(CHW) > 0) Then
            Call SetTitle(CHW)
        End If

        ' Apertures added during import were appended at the end of the table, so it is sorted by
        ' code once.
        DataSetLibrary.DataSet.ActiveBoardFile().Apt.Sort()

        Application.DoEvents()

        Call PickAll()
        Call MapAll()
        JOURNAL_PUT(ResourcesGetString(11031), -1, -1)
        ' Every file in PCB_DIR and POST_DIR is removed once the import is journalled.
        Call DirectoryClear(PCB_DIR, "*.*")
        Call DirectoryClear(POST_DIR, "*.*")
        work_dw.P1.Focus()
        PROCESS_SW = 0
        ' PROCESS_ERR, set True at the start, is cleared only here, so every early exit leaves it
        ' True.
        PROCESS_ERR = False
        work_dw.RP_SourceReDraw = True
        Call work_dw.RefreshPicture(0, True)
        ' The form closes at the end unless PROCESS_CMP is set.
        If PROCESS_CMP = False Then Me.Close()
    End Sub
End Class
