' Part of the GBER_PRC form that fills a ten-row scrolling grid with files, either from a whole
' chosen folder or from saved settings, and writes that grid back out with its option flags. Rows
' live in S_DT from index 1 to DISP_MAX, with DISP_TOP as the first shown row. Only rows whose
' shown position is below 10 are written straight into the FIL_NM, SNO and S_NM controls, and the
' scrollbar V1 turns on once there are ten or more rows. PARA_OUT writes a header record, one
' record per non-empty row and a companion file whose name ends in 2. PARA_IN reads these back,
' then sets row numbers through SOU_NO_CHK or SOU_NO_GET, depending on wx(10). The APT_READ button
' loads an .apt file on click, and on right mouse-down opens frame F2 preset from APTEXT.PRM.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Common
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"
    ''' <summary>
    ''' Both are set to -1 each time frame F2 is opened by a right mouse-down on APT_READ.
    ''' </summary>
    Private SV_LB2 As Integer           'データ単位選択
    Private SV_LB4 As Integer           'データポジション選択
#End Region

#Region "ＧＩＮサブ (SetGinルーチン)"
    ''' <summary>
    ''' index is the shown row (0 to 9) that was clicked, so the grid row is DISP_TOP + index + 1.
    ''' For example, with DISP_TOP 3 and index 2, the row is 6.
    ''' </summary>
    Private Sub SetGinFolder(ByRef index As Short)
        SOUNM.Visible = False

        Dim k As Short
        Dim i, n, ZN, ERR_SW, SEL_FIL As Short
        Dim LN1 As Integer
        Dim wkFILE_NM(), wkFILE_DMY() As String
        Dim wkAUTMD() As Short
        Dim files() As String
        Dim wkhensu As String
        Dim folderDialog As System.Windows.Forms.FolderBrowserDialog

        k = DISP_TOP + index + 1
        ' An occupied row makes every file from the folder go into that same row, so each later
        ' file replaces the one before. An empty row makes each file append a new row after
        ' DISP_MAX.
        If Len(S_DT(k).FIL) > 0 Or S_DT(k).NO > 0 Then
            SEL_FIL = 1
            FIL_NM(index).BackColor = System.Drawing.Color.LemonChiffon
        Else
            SEL_FIL = 0
        End If

        folderDialog = New System.Windows.Forms.FolderBrowserDialog()
        folderDialog.Description = ResourcesGetString(11425)
        ' A cancelled dialog, or a folder with no files, ends the call before any grid state
        ' changes.
        If folderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            files = System.IO.Directory.GetFiles(folderDialog.SelectedPath, "*")
            If files.Length = 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        FIL_PAS(0) = folderDialog.SelectedPath.ToString()
        ' Sized to the file count so that indices 1 to files.Length exist and all start at 0.
        ' Then, unless the auto branch below sets codes, every file goes into the grid.
        ReDim wkAUTMD(files.Length)

        If Auto_LAY.Checked Then
            ERR_SW = 1
            ' Auto sorting runs only while none of the first ten rows has a number yet.
            For i = 1 To 10
                If S_DT(i).NO <> 0 Then ERR_SW = 0
            Next i
            If ERR_SW <> 0 Then

                ZN = files.Length
                ReDim wkFILE_NM(ZN)
                ReDim wkAUTMD(ZN)
                ReDim wkFILE_DMY(ZN)

                ' All three work arrays are 1-based, with slot 0 unused, to match the loops below
                ' that count n from 1.
                n = 1
                For Each strFileName As String In files
                    wkFILE_NM(n) = UCase(FileUtility.GetFileName(strFileName))
                    wkFILE_DMY(n) = strFileName
                    wkAUTMD(n) = 0
                    n = n + 1
                Next

                ' Both routines get the same count and file order: the first gets full paths and
                ' the second gets upper-case bare names. Through wkAUTMD they mark which files
                ' stay out of the grid.
                SET_GBR_AUTO(ZN, wkFILE_DMY, wkAUTMD)
                SET_ZOKU_AUTO(ZN, wkFILE_NM, wkAUTMD)
                ReDim wkFILE_NM(0)
            End If
        End If

        n = 0
        For Each strFileName As String In files
            n = n + 1
            ' Only files whose code is 0 or below become grid rows. Codes 1 to 3 go to LOOP_NC.TXT
            ' further down.
            If wkAUTMD(n) <= 0 Then
                If SEL_FIL = 1 Then
                    k = DISP_TOP + index + 1
                Else
                    DISP_MAX = DISP_MAX + 1
                    k = DISP_MAX
                End If
                S_DT(k).FIL = strFileName
                If S_DT(k).NO = 0 Then SET_ZOKU((k))

                ' Only rows that fall inside the ten shown slots are drawn now. Rows further down
                ' are drawn when the scrollbar moves.
                If k - DISP_TOP - 1 < 10 Then

                    FIL_LEN_SET(k)
                    i = k - DISP_TOP - 1
                    FIL_NM(i).Text = ING_FIL.Text

                    ToolTip1.SetToolTip(FIL_NM(i), S_DT(k).FIL)

                    FIL_NM(i).BackColor = System.Drawing.Color.White
                    SNO(i).Text = CShort(S_DT(k).NO)

                    ' A layer colour of 0 means no colour, so the number cell stays white. Any
                    ' other value is a palette index turned into an OLE colour.
                    LN1 = TF_IX(S_DT(k).NO).L_COL     ''PR-103
                    If LN1 = 0 Then
                        SNO(i).BackColor = System.Drawing.Color.White
                    Else
                        SNO(i).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(LN1))
                    End If
                    S_NM(i).Text = S_DT(k).ZOKNM

                End If
            End If
        Next

        If DISP_MAX >= 10 Then
            V1.Enabled = True
            ' Rows past the first ten are reached by scrolling. For example, 14 rows give a
            ' Maximum of 5.
            V1.Maximum = DISP_MAX - 9
        End If


        wkhensu = TEMP_DIR & "LOOP_NC.TXT"
        ' The list file is deleted on every folder pick, so a stale list never survives a pick
        ' that marks no files.
        FileDelete(wkhensu)

        Dim at As ArrayList = New ArrayList
        at.Clear()
        If Auto_LAY.Checked Then
            SEL_FIL = 0
            ' n now equals the number of files. Codes can only be non-zero if the auto branch ran,
            ' so wkFILE_DMY is read here only after it was filled.
            For i = 1 To n
                If wkAUTMD(i) = 1 Or wkAUTMD(i) = 2 Or wkAUTMD(i) = 3 Then
                    SEL_FIL = SEL_FIL + 1
                End If
            Next i
            If SEL_FIL <> 0 Then
                ' Str puts a leading space before a positive count, so the first line holds the
                ' count of marked files. Lines follow grouped by code in the order 3, 1, 2, each
                ' as "code,full path".
                at.Add(Str(SEL_FIL))
                For i = 1 To n
                    If wkAUTMD(i) = 3 Then
                        at.Add("3" & "," & wkFILE_DMY(i))
                    End If
                Next i
                For i = 1 To n
                    If wkAUTMD(i) = 1 Then
                        at.Add("1" & "," & wkFILE_DMY(i))
                    End If
                Next i
                For i = 1 To n
                    If wkAUTMD(i) = 2 Then
                        at.Add("2" & "," & wkFILE_DMY(i))
                    End If
                Next i

                ReportWriter(wkhensu, at)
            End If
        End If

        ReDim wkFILE_DMY(0)
        ReDim wkAUTMD(0)

    End Sub
    '===========================================================================================
    Private Sub FIL_LEN_SET(ByRef k As Short)

        ' Puts the bare file name of row k into ING_FIL. Callers then copy it into the shown row
        ' label, while the tooltip keeps the full path.
        ING_FIL.Text = FileUtility.GetFileName(S_DT(k).FIL)      'SUB
    End Sub
#End Region

#Region "サブルーチン : ACTVATE"
    Private Sub ACTVATE()
        ' Brings the window whose caption matches this form's title to the front.
        AppActivate(Me.Text)
    End Sub
#End Region

#Region "サブルーチン : PARA_IN"
    ''' <summary>
    ''' mode 0 always reads SYSTEM.GIP from SYS_DIR and ignores fn. Any other mode reads fn and also
    ''' its companion file.
    ''' </summary>
    Private Sub PARA_IN(ByVal mode As Short, ByVal fn As String)
        ' ------------------------------------------------
        '   mode  =0   読込 : SYSTEM.GIP
        '         =1   読込
        ' ------------------------------------------------
        Dim hc, SCH_PNT As String
        Dim i, j, k, SCH_CNTR, SP, ZK As Integer
        Dim FILE_DATA(100) As SouData
        Dim rc1, fn1 As String
        Dim del_rc As Integer
        Dim wkSOU_ZOKM As String
        Dim wkSOU_NO As Short
        If mode = 0 Then fn = SYS_DIR & "SYSTEM.GIP"

        If Not (mode = 0) And Not (fn = "") Then
            ' The companion name is fn with its last character replaced by 2. For example,
            ' "JOB.GIP" gives "JOB.GI2".
            fn1 = Strings.Left(fn, fn.Length - 1) & "2"
        Else
            fn1 = ""
        End If

        ' The grid is cleared before the existence check, so a missing file still leaves an empty
        ' grid with scrolling off.
        For k = 1 To DISP_MAX
            S_DT(k).Clear()
        Next k
        V1.Value = 0
        V1.Enabled = False


        If Not FileUtility.GetFileExists(fn) Then Exit Sub

        Dim sr As FileAccessor = New FileAccessor()
        sr.Open(fn)

        ' Record 1 is the header. Its NO holds the row count, and its FILE text holds the flags,
        ' then a comma, then comma-separated fields.
        sr.GetData(GP, 1)
        For i = 1 To 10
            hc = Mid(GP.FILE, i, 1)
            PP(i) = Val(hc)
            Select Case i
                Case 1, 2, 4, 5
                    If PP(i) = 0 Then
                        ' For flags 1, 2, 4 and 5, each flag colours a pair of panels p(2i-2) and
                        ' p(2i-1) to show which one is selected. For example, flag 4 drives p(6)
                        ' and p(7).
                        p(2 * i - 2).BackColor = System.Drawing.Color.LemonChiffon
                        p(2 * i - 1).BackColor = System.Drawing.Color.Silver
                    Else
                        p(2 * i - 2).BackColor = System.Drawing.Color.Silver
                        p(2 * i - 1).BackColor = System.Drawing.Color.LemonChiffon
                    End If

                Case 6, 7
                    box(CShort(i - 6)).Text = " " & Mid(GP.FILE, i, 1)      '' XY軸の空白値
                Case 8
                    ' Characters 8 to 10 form one three-character value, so flags 9 and 10 drive
                    ' no control of their own.
                    box(2).Text = " " & Mid(GP.FILE, i, 3)      '原点座標修正量（０の時)

                Case 3
                    If PP(i) = 0 Then
                        CAP_SW.Checked = False
                    Else
                        CAP_SW.Checked = True
                    End If
            End Select
        Next i

        ' The data unit is taken as the one character at 12. A comma is expected at 13, and the
        ' data position runs from 14 up to the next comma.
        TX_IN(0).Text = Mid(GP.FILE, 12, 1)         'データ単位
        SCH_CNTR = 1                                    'データポジション格納位置
        SCH_PNT = ","                                 'データポジション文字
        SP = 13                                         'データポジション格納位置補正
        SP = InStr(SP + 1, GP.FILE, SCH_PNT)            'データポジション格納位置
        TX_IN(SCH_CNTR).Text = Mid(GP.FILE, 14, (SP - 14))    'データポジション

        ZK = SP
        SCH_CNTR = SCH_CNTR + 1                         '座標データ
        SP = InStr(SP + 1, GP.FILE, SCH_PNT)
        TX_IN(SCH_CNTR).Text = Mid(GP.FILE, ZK + 1, (SP - ZK - 1))

        ' This comma ends the field after the coordinate field. With "…,5,1,1,0," the character
        ' before it gives the EXT_GBR_SW flag, and the one after it gives the LP_SW flag. When no
        ' such comma exists, the defaults are EXT on and LP off.
        SP = InStr(SP + 1, GP.FILE, SCH_PNT)

        If SP < 1 Then
            EXT_GBR_SW.Checked = True
            LP_SW.Checked = False
        Else
            hc = Mid(GP.FILE, SP - 1, 1)
            If hc = "1" Then EXT_GBR_SW.Checked = True Else EXT_GBR_SW.Checked = False

            hc = Mid(GP.FILE, SP + 1, 1)
            If hc = "1" Then LP_SW.Checked = True Else LP_SW.Checked = False      '' LPで開く追加
        End If

        i = GP.NO
        ' Row records start at record 2, so row j is read from record j + 1. A record with empty
        ' text becomes a row with no file, number 0 and layer 0.
        For j = 1 To i                   'FILE DATA (APS, SRC...)
            sr.GetData(GP, j + 1)
            If GP.FILE.Length > 0 Then
                FILE_DATA(j).NO = GP.NO
                FILE_DATA(j).FIL = Trim(GP.FILE)
                FILE_DATA(j).ZOK = GP.L_ZOK

            Else
                FILE_DATA(j).NO = 0
                FILE_DATA(j).FIL = ""
                FILE_DATA(j).ZOK = 0

            End If

        Next j
        sr.Close()

        Select Case wx(10)
            Case 1, 2
                For j = 1 To i

                    S_DT(j).FIL = FILE_DATA(j).FIL
                    S_DT(j).ZOK = FILE_DATA(j).ZOK
                    S_DT(j).NO = FILE_DATA(j).NO

                    ' In modes 1 and 2, the stored row number is kept and the layer name gets a
                    ' leading space. SOU_NO_CHK trims that space when it matches names.
                    rc1 = " " & DataSetLibrary.DataSet.Instance().Atr.LayerName(CShort(S_DT(j).ZOK))
                    S_DT(j).ZOKNM = rc1
                    If j < 11 Then
                        S_NM(CShort(j - 1)).Text = rc1
                        FIL_LEN_SET(CShort(j))      'sub
                        FIL_NM(CShort(j - 1)).Text = ING_FIL.Text
                        ToolTip1.SetToolTip(FIL_NM(j - 1), S_DT(j).FIL)
                        If TF_IX(S_DT(j).NO).L_COL = 0 Then     ''PR-103
                            SNO(CShort(j - 1)).BackColor = System.Drawing.Color.White
                        Else
                            SNO(CShort(j - 1)).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(S_DT(j).NO).L_COL))
                        End If
                    End If
                Next j
                DISP_MAX = i
                If DISP_MAX >= 10 Then
                    V1.Enabled = True
                    V1.Maximum = DISP_MAX - 9
                End If
                SOU_NO_CHK()
                CMD_IN(0).Enabled = True

            ' In mode 3, the stored number is ignored. The number is looked up from the untrimmed
            ' layer name, because SOU_NO_GET compares names exactly.
            Case 3
                For j = 1 To i

                    S_DT(j).FIL = FILE_DATA(j).FIL
                    S_DT(j).ZOK = FILE_DATA(j).ZOK
                    wkSOU_ZOKM = DataSetLibrary.DataSet.Instance().Atr.LayerName(CShort(S_DT(j).ZOK))
                    S_DT(j).ZOKNM = wkSOU_ZOKM
                    SOU_NO_GET(wkSOU_ZOKM, wkSOU_NO)
                    S_DT(j).NO = wkSOU_NO
                    If j < 11 Then
                        S_NM(CShort(j - 1)).Text = S_DT(j).ZOKNM
                        FIL_LEN_SET(CShort(j))    'sub
                        FIL_NM(CShort(j - 1)).Text = ING_FIL.Text
                        ToolTip1.SetToolTip(FIL_NM(j - 1), S_DT(j).FIL)
                        If TF_IX(S_DT(j).NO).L_COL = 0 Then     ''PR-103
                            SNO(CShort(j - 1)).BackColor = System.Drawing.Color.White
                        Else
                            SNO(CShort(j - 1)).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(S_DT(j).NO).L_COL))
                        End If
                    End If
                Next j
                DISP_MAX = i

                If DISP_MAX >= 10 Then
                    V1.Enabled = True
                    V1.Maximum = DISP_MAX - 9
                    V1.Value = 0
                End If
                V1_Change(0)
        End Select

        '////
        If Not (mode = 0) And Not (fn1 = "") Then
            del_rc = FileUtility.GetFileSize(fn1, -1)
            If del_rc > 10 Then
                sr = New FileAccessor()
                sr.Open(fn1)
                ' Companion record j + 1 fills index j, so record 1 goes to index 0. This matches
                ' PARA_OUT, which writes its per-row records from record 2 on.
                For j = 0 To CShort(DISP_MAX)
                    sr.GetData(GP2, j + 1)
                    MR_SW(j) = CByte(GP2.M_SW)
                    MR_XY(j) = CSng(GP2.M_XY)
                Next j
                sr.Close()


            Else
                ' A companion of 10 bytes or less resets the switch and offset of every row to 0.
                For j = 0 To CShort(DISP_MAX)
                    MR_SW(j) = 0
                    MR_XY(j) = 0
                Next j
            End If
        End If

    End Sub
#End Region

#Region "サブルーチン : PARA_OUT"
    Private Sub PARA_OUT(ByVal mode As Short, ByVal fn As String)
        Dim fn1 As String
        Dim wk As String
        Dim i, cnt As Integer
        Dim sw, sw2 As FileAccessor

        If Not (mode = 0) And Not (fn = "") Then
            fn1 = FileUtility.GetFilePath(fn)
            If Not FileUtility.GetDirectoryExists(fn1) Then
                FileUtility.CreateDirectory(fn1)
            End If
            ' The directory of fn is created first, so the new parameter file and its companion
            ' can be written. The companion name is built the same way as in PARA_IN.
            fn1 = Strings.Left(fn, fn.Length - 1) & "2"
        Else
            fn1 = ""
        End If
        If mode = 0 Then fn = SYS_DIR & "SYSTEM.GIP"

        FileUtility.FileDelete(fn)
        sw = New FileAccessor()
        sw.Open(fn)
        ' The header count is DISP_MAX, even though rows with no file are skipped below.
        GP.NO = CShort(DISP_MAX)
        wk = ""
        For i = 1 To 5
            wk = wk & CStr(PP(i))
        Next i
        ' The header text holds five flag digits and the three trimmed box texts, then the TX_IN
        ' fields, then the EXT and LP flags, each followed by a comma. This is the layout PARA_IN
        ' parses.
        wk = wk & Trim(box(0).Text) & Trim(box(1).Text) & Trim(box(2).Text)
        GP.FILE = wk & "," & TX_IN(0).Text & "," & TX_IN(1).Text & "," & TX_IN(2).Text & ","
        If EXT_GBR_SW.Checked Then
            wk = "1,"
        Else
            wk = "0,"
        End If
        If LP_SW.Checked Then
            wk = wk & "1,"
        Else
            wk = wk & "0,"
        End If
        GP.FILE = Trim(GP.FILE) & wk
        sw.PutData(GP, 1)

        ' cnt counts only rows that have a file, so saved rows are packed with no gaps from record
        ' 2 on.
        cnt = 0
        For i = 1 To DISP_MAX                   'FILE DATA (APS, SRC...)
            If S_DT(i).FIL.Length > 0 Then
                cnt = cnt + 1
                GP.NO = S_DT(i).NO
                GP.FILE = S_DT(i).FIL
                GP.L_ZOK = S_DT(i).ZOK
                sw.PutData(GP, cnt + 1)
            End If
        Next i
        sw.Close()

        If Not (mode = 0) And Not (fn1 = "") Then
            FileUtility.FileDelete(fn1)
            sw2 = New FileAccessor()
            sw2.Open(fn1, True, 0)
            ' Record 1 of the companion is GP2 as it stands, and the per-row records follow from
            ' record 2.
            sw2.PutData(GP2, 1)
            cnt = 0
            For i = 1 To DISP_MAX
                If S_DT(i).FIL.Length > 0 Then
                    cnt = cnt + 1
                    GP2.M_SW = MR_SW(i)
                    GP2.M_XY = CStr(MR_XY(i))
                    GP2.DMY = 0
                    sw2.PutData(GP2, cnt + 1)
                End If
            Next i
            sw2.Close()
        End If
    End Sub
#End Region

#Region "サブルーチン : SOU_NO_CHK"

    Private Sub SOU_NO_CHK()
        Dim sp3, sn, SCH_CNTR, rc2 As Integer
        Dim WWW As String
        Dim SL() As String

        Select Case wx(10)
            ' Mode 1 gives each distinct layer among unnumbered rows a new number counting up from
            ' 1. Every later row with that layer gets the same number. For example, layers 5, 7, 5
            ' become 1, 2, 1.
            Case 1
                sn = 0
                For SCH_CNTR = 1 To DISP_MAX
                    If S_DT(SCH_CNTR).NO = 0 And S_DT(SCH_CNTR).ZOK > 0 Then
                        sn = sn + 1
                        S_DT(SCH_CNTR).NO = CShort(sn)
                        For sp3 = SCH_CNTR To DISP_MAX
                            If S_DT(SCH_CNTR).ZOK = S_DT(sp3).ZOK Then S_DT(sp3).NO = CShort(sn)
                        Next sp3
                    End If
                Next SCH_CNTR
                CMD_IN(0).Enabled = True
            Case 2
                rc2 = SOU_NO_MAX
                For sp3 = 1 To DISP_MAX
                    If S_DT(sp3).ZOK > 0 Then
                        WWW = Trim(S_DT(sp3).ZOKNM)
                        For SCH_CNTR = 1 To rc2
                            ' Entries of ACT_SOU_NAME have the form "number:name". A row whose
                            ' trimmed layer name matches no entry keeps its number.
                            SL = Split(ACT_SOU_NAME(SCH_CNTR), ":")
                            If WWW = Trim(SL(1)) Then
                                S_DT(sp3).NO = CShort(Val(SL(0)))
                                Exit For
                            End If
                        Next
                        V1_Change(DISP_TOP)
                    End If
                Next sp3
                CMD_IN(0).Enabled = True
        End Select

        ' Always redraws the shown rows from DISP_TOP, whatever the mode.
        V1_Change(DISP_TOP)
    End Sub
#End Region

#Region "サブルーチン : SOU_NO_GET"

    Private Sub SOU_NO_GET(ByVal dd As String, ByRef SN As Short)
        Dim SCH_CNTR As Integer
        Dim CON1() As String            '■

        For SCH_CNTR = 1 To SOU_NO_MAX
            CON1 = Split(ACT_SOU_NAME(SCH_CNTR), ":")
            ' An exact match without trimming. The first match wins, and no match returns 0.
            If CON1(1) = dd Then
                SN = CShort(Val(CON1(0)))
                Exit Sub
            End If
        Next SCH_CNTR
        SN = 0

    End Sub
#End Region

#Region "サブルーチン : APT_READ_Click"
    Private Sub APT_READ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles APT_READ.Click

        Dim dlg As DialogUtility.OpenFileDialogEX = New DialogUtility.OpenFileDialogEX()
        dlg.DefaultExt = "apt"
        dlg.Title = ResourcesGetString(1514)
        dlg.Filter = ResourcesGetFilter(1503)
        dlg.InitialDirectory = GBR_DIR
        dlg.FileName = ""
        ' A cancelled dialog loads nothing, and neither does an empty file name.
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub    'SYSTEM ERROR

        If dlg.FileName.Length = 0 Then
        Else
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.Load(dlg.FileName)
            ' A table already loaded is reset before the same file is read as the CAP data.
            If CAPTable(0).NameNo > 0 Then CAP_INI()                'Reset CAPFIL
            Cap_Load(dlg.FileName)                'Load CAP
            ' If either rebuild returns a negative value, the call ends before APName shows the
            ' new file name.
            If CAPTable(0).NameNo > 0 Then
                ' Reset all Layer NO
                If DISP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
                ' Reset all dark map
                If DRCMAP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
            End If
            Me.APName.Text = " " + FileUtility.GetFileName(dlg.FileName)
        End If
    End Sub
#End Region

#Region "サブルーチン : APT_READ_MouseDown"
    Private Sub APT_READ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles APT_READ.MouseDown
        ' The divisors move the WinForms button and modifier flags down to small numbers, so the
        ' right button gives 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim BT1 As ASCII_PARA = New ASCII_PARA()
        Dim dlg As DialogUtility.OpenFileDialogEX
        Dim FNM As String
        Dim fsr As StreamReader
        Dim WRT_DT As String
        Dim wI As Integer

        BT1.Initialize()

        If Button = 2 Then     '右クリック
            dlg = New DialogUtility.OpenFileDialogEX()
            dlg.DefaultExt = "txt"
            dlg.Title = ResourcesGetString(7842)
            dlg.Filter = ResourcesGetFilter(7841)
            dlg.FileName = ""
            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                FNM = dlg.FileName
            End If


            ' Files under 10 bytes are refused with a message, and the frame is not opened.
            If FileUtility.GetFileSize(FNM, -1) < 10 Then
                MsgBox(ResourcesGetString(454) + vbCr + FNM, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If

            Label5(0).Text = FNM        'ファイル名
            ToolTip1.SetToolTip(Label5(0), FNM)
            fsr = New StreamReader(FNM, FileUtility.Encode)
            ' Only the first line is read: the file count shown in Label5(1).
            WRT_DT = fsr.ReadLine()     'ファイル数
            fsr.Close()
            fsr.Dispose()

            'フレーム・ボタンを表示

            Me.F2.Left = 0
            Me.F2.Top = 0
            Me.F2.Visible = True

            Me.Label5(1).Text = WRT_DT    'ファイル数
            ToolTip1.SetToolTip(Label5(1), WRT_DT)

            SV_LB2 = -1
            SV_LB4 = -1


            FNM = SYS_DIR + "APTEXT.PRM"
            If FileUtility.GetFileSize(FNM, -1) > 10 Then
                ' The preset file is read only when it is larger than 10 bytes. Otherwise the
                ' frame controls keep the values they had.
                FileUtility.BinaryGetOriginal(Of ASCII_PARA)(FNM, BT1)
                For wI = 0 To 4
                    LB4(CShort(wI)).Text = CStr(BT1.Poji(wI))
                Next

                For wI = 0 To 6
                    Lb2(CShort(wI)).Text = CStr(BT1.knm(wI))
                Next
                wI = BT1.Poji(5)                            'データ単位
                ' Out-of-range stored choices fall back to option 0, so an option button is always
                ' checked.
                If (wI < 0) Or (wI > 2) Then wI = 0
                Opt2(wI).Checked = True
                wI = BT1.Poji(6)                            'データポジション
                If (wI <> 0) And (wI <> 1) Then wI = 0
                Opt3(wI).Checked = True
                ' Any non-zero value checks Opt4(0), and zero checks Opt4(1).
                If BT1.Poji(7) Then
                    Opt4(0).Checked = True         'ｘ座標修正(BT1.Poji(7) <> 0)
                Else
                    Opt4(1).Checked = True         'ｘ座標無修正(BT1.Poji(7) = 0)
                End If
            End If
        End If

    End Sub
#End Region

#Region "サブルーチン : APT_READ_MouseMove"
    Private Sub APT_READ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles APT_READ.MouseMove
        Dim markup As Short = 72
        ' Shows this button's hint message each time the pointer moves over it.
        MSG_DISP(markup)
    End Sub
#End Region

#Region "サブルーチン : box_KeyPress"
    Private Sub box_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles box.KeyPress
        ' Every key press is swallowed, so the box texts change only when code sets them, as
        ' PARA_IN does.
        eventArgs.Handled = 1
    End Sub
#End Region

End Class
