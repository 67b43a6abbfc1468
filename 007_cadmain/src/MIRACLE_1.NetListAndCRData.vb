' Turns the board's net table into a readable net list, and round-trips board data through the
' external `crtofr.exe` and `frtbmk.exe` converters. `Net_List` copies
' `FilePackage.BoadFileModule.NETS` into `TNet` and builds sort keys with `Refcnv2`. It comb-sorts
' the entries, writes them grouped by signal to `Netlist.txt` and opens that file. `CR_IN` stages
' CR files in the temp directory and converts them to a `.pcb`. It then renames the output through
' `PELRANO_COPY`, reloads the board and redraws it. `CR_FRTBL` runs the reverse converter on the
' current `.pcb` and copies the resulting `.cr` files into `CR_DATA`.
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form
	
	
	'UPGRADE_NOTE: CR_DATA は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_NAME は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_KDATA は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_KNAME は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_DDATA は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_DFLAG は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
	
	'UPGRADE_NOTE: CR_CMPFLAG は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
    'UPGRADE_NOTE: PID は更新されませんでした。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。


    '-----------------------------
    'シグナル番号、リファレンス番号を比較し比較結果によってシグナル、リファレンスを入れ替える関数
    '-----------------------------
    Private Sub Net_List()

        ' Error 53 is skipped silently; any other error shows a message box, and execution then
        ' resumes at the next statement.
        On Error GoTo ErrHand

        Dim NETNUM As Short
        Dim NETNUM2 As Integer
        Dim NETGAP As Integer
        Dim i As Short
        Dim P1 As Integer
        Dim j As Integer
        Dim P2 As Short

        Dim FILE As Short

        Dim FNAME As String
        Dim FNM As String
        Dim SG() As WNETPARA
        Dim SGW As WNETPARA
        Dim MaxLen As Short
        Dim Ln As String
        Dim Lb As String
        Dim ChkCnt As Integer
        Dim G As NETPARA_MODULE.NETPARA
        Dim FNM_h As String
		'-----------------------------------------------------------------
        G = FilePackage.BoadFileModule.NETS(0) : NETNUM = CShort(G.X)
        ReDim TNet(NETNUM)
        For i = 0 To NETNUM
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).STYP = G.STYP
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).SFLG = G.SFLG
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).GRP = G.GRP_String.ToCharArray
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).SIG = G.SIG_String.ToCharArray
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).ref = G.ref_String.ToCharArray
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).flg = G.flg
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).X = G.X
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).Y = G.Y
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).TSYU = G.TSYU
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).MAXV = G.MAXV
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).PR_TN = G.PR_TN
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).TAN = G.TAN_String.ToCharArray
            G = FilePackage.BoadFileModule.NETS(i) : TNet(i).SATR = G.SATR_String.ToCharArray
        Next i

        ' The list always goes to the same file in the temp directory and is overwritten on each
        ' call.
        FNAME = Trim(PathUtility.TEMP_DIR & "Netlist.txt")

        FNM_h = """" & FNAME & """"

        FILE = FreeFile()

        FileOpen(FILE, FNAME, OpenMode.Output)

        ' `MaxLen` becomes the width of the signal-name column, with a minimum of 2 characters.
        MaxLen = 2

        FNM = ""

        ReDim SG(NETNUM)
        ' Each `SG` entry keeps the raw signal, reference and pin text for printing, plus
        ' `Refcnv2` forms (`ref2`, `TAN2`) that compare in natural numeric order during the sort.
        For j = 1 To NETNUM
            SG(j).SIG = TNet(j).SIG
            SG(j).ref = TNet(j).ref
            SG(j).ref2 = Refcnv2(TNet(j).ref)

            SG(j).TAN = TNet(j).TAN
            SG(j).TAN2 = Refcnv2(TNet(j).TAN)

            ' `Sig2` is computed only when the signal differs from the previous net's; consecutive
            ' nets on the same signal copy the previous key.
            If New String(TNet(j).SIG) <> FNM Then
                Ln = Refcnv2(TNet(j).SIG)
                ' The prefix groups signal types before the name: types 2 and 40–69 get "0", types
                ' 1 and 10–39 get "1", and everything else gets "2". So a type-45 net "VCC" (key
                ' "0VCC") sorts ahead of a type-0 net "A1".
                Select Case TNet(j).STYP
                    Case 0
                        Ln = "2" & Ln
                    Case 1, 10 To 39
                        Ln = "1" & Ln
                    Case 2, 40 To 69
                        Ln = "0" & Ln
                    Case Else
                        Ln = "2" & Ln
                End Select
                SG(j).Sig2 = Ln
                FNM = New String(TNet(j).SIG)
                Ln = Trim(FNM)
                If Len(Ln) > MaxLen Then MaxLen = Len(Ln)
            Else
                SG(j).Sig2 = SG(j - 1).Sig2
            End If
        Next j

        ' The extra column guarantees at least one space between the padded signal name and the
        ' first reference.
        MaxLen = MaxLen + 1

        '以下挿入処理
        NETNUM2 = NETNUM
        ' This is a comb sort with shrink factor 1.3. It repeats passes until a pass at gap 1
        ' makes no swap, which leaves `SG(1..NETNUM)` fully ordered.
        NETGAP = NETNUM2
        Do
            ' For example, with `NETNUM` = 10 the gaps are 7, 5, 3, 2, then 1 for as many passes
            ' as needed.
            NETGAP = Int(NETGAP / 1.3)
            If NETGAP < 1 Then NETGAP = 1
            ChkCnt = 0
            P1 = NETNUM2 - NETGAP
            For i = 1 To P1
                P2 = i + NETGAP

                ' Entries are ordered by `Sig2`, then `STYP`, then `ref2`, then `TAN2`; entries
                ' equal on all four keys stay unswapped.
                If New String(SG(i).Sig2) > New String(SG(P2).Sig2) Then
                    SGW = SG(i)
                    SG(i) = SG(P2)
                    SG(P2) = SGW
                    ChkCnt = ChkCnt + 1
                ElseIf New String(SG(i).Sig2) = New String(SG(P2).Sig2) Then
                    If SG(i).STYP > SG(P2).STYP Then
                        SGW = SG(i)
                        SG(i) = SG(P2)
                        SG(P2) = SGW
                        ChkCnt = ChkCnt + 1
                    ElseIf SG(i).STYP = SG(P2).STYP Then
                        If New String(SG(i).ref2) > New String(SG(P2).ref2) Then
                            SGW = SG(i)
                            SG(i) = SG(P2)
                            SG(P2) = SGW
                            ChkCnt = ChkCnt + 1
                        ElseIf New String(SG(i).ref2) = New String(SG(P2).ref2) Then
                            If New String(SG(i).TAN2) > New String(SG(P2).TAN2) Then
                                SGW = SG(i)
                                SG(i) = SG(P2)
                                SG(P2) = SGW
                                ChkCnt = ChkCnt + 1
                            End If
                        End If
                    End If
                End If
            Next i
        Loop Until ChkCnt = 0 And NETGAP = 1

        Ln = FilePackage.FileLyoutModule.B_FILE_NAME

        ' The board file name loses its directory and its last four characters, such as a ".pcb"
        ' extension, before it goes into the header.
        i = InStrRev(Ln, "\")
        If i > 0 Then Ln = VB.Right(Ln, Len(Ln) - i)
        If Len(Ln) > 4 Then Ln = VB.Left(Ln, Len(Ln) - 4)
        PrintLine(FILE, "     " & UpgradeUtility.ResourcesGetString(8) & Ln & "】      " & Common_Module.GetDate())
        PrintLine(FILE, "")

        FNM = ""
        Ln = ""

        ' Entries sharing a signal are written on one logical line. The previous line is closed
        ' with ";" whenever the signal text changes.
        For j = 1 To NETNUM

            ' Entries whose signal is blank are left out of the printed list entirely.
            If Trim(New String(SG(j).SIG)) <> "" Then
                If New String(SG(j).SIG) <> FNM Then
                    FNM = New String(SG(j).SIG)
                    If Ln <> "" Then

                        PrintLine(FILE, Ln & ";")

                        Ln = ""
                    End If

                    Lb = Trim(FNM)
                    Ln = Lb & Space(MaxLen - Len(Lb))

                End If

                ' Once the text passes 90 characters, the line is ended with ",". It continues
                ' indented by `MaxLen` spaces so the references stay aligned under the first one.
                If Len(Ln) > 90 Then
                    PrintLine(FILE, Ln & ",")
                    Ln = Space(MaxLen)
                End If

                ' Each entry is appended as reference plus pin in parentheses, e.g. "U1(3) ".
                Ln = Ln & Trim(New String(SG(j).ref)) & "(" & Trim(New String(SG(j).TAN)) & ") "
            End If
        Next
        ' This flushes the last signal's line; with no printable entries it writes a lone ";".
        PrintLine(FILE, Ln & ";")

        FileClose(FILE)
        '.NET表示
        Call ShellUtility.Wpad(FNAME)
        ' Both arrays are shrunk back to one element after the file is shown.
        ReDim SG(0)
        ReDim TNet(0)

        Exit Sub

ErrHand:

        If Err.Number = 53 Then Resume Next

        MsgBox(UpgradeUtility.ResourcesGetString(2190) & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Resume Next

    End Sub

    '-----------------------------
    'リファレンスを比較し比較結果によってリファレンスの変換を行う関数
    '
    'Argument    st   : 変換文字列
    'Returnl          : 変換文字列
    '
    '-----------------------------
    Private Function Refcnv2(ByRef st As String) As String
        ' `Refcnv2` builds a key where trailing digits are right-aligned to width `MENU_NETLS`, so
        ' numeric suffixes compare by value in plain string comparisons. Overflow (error 6)
        ' returns the trimmed text.
        On Error GoTo ErrHand

        Dim ln As String
        Dim rn As String
        Dim FNAME As String
        Dim ref1 As Short
        Dim ref3 As Short
        Dim i As Short
        Dim FNM As String
        Dim flg As Short

        ln = Trim(st)
        ref3 = Len(ln)
        'リファレンスがない場合にはそのまま返す
        If ref3 = 0 Then Refcnv2 = "" : Exit Function
        ' Text longer than `MENU_NETSR` is returned as given, untrimmed.
        If ref3 > MENU_NETSR Then
            Refcnv2 = st
            Exit Function
        End If

        flg = 0

        ' The scan walks backwards over the trailing run of characters "0"–"9". `ref1` ends at the
        ' leftmost digit of that run; the first non-digit stops the scan.
        For i = ref3 To 1 Step -1
            '数字であった場合の処理
            If Mid(ln, i, 1) > "/" And Mid(ln, i, 1) < ":" Then

                flg = 1
                ref1 = i

            Else
                Refcnv2 = ln
                Exit For

            End If

        Next

        If flg Then

            ' For all-digit text, zeros are padded in front: at width 6, "12" becomes "000012".
            If ref1 - 1 = 0 Then
                Refcnv2 = New String("0"c, MENU_NETLS - Len(ln)) & ln
            Else

                ' The text splits into a leading part and the digit run, with spaces padded
                ' between them. At width 6, "R2" becomes "R    2" and "R12" becomes "R   12", so
                ' R2 sorts before R12. Text already at or over the width is left unpadded.
                FNM = VB.Left(ln, ref1 - 1)

                rn = VB.Right(ln, ref3 - ref1 + 1)

                FNAME = rn

                If Len(FNM) + Len(FNAME) < MENU_NETLS Then
                    FNAME = New String(" "c, MENU_NETLS - Len(FNM) - Len(FNAME)) & FNAME
                End If

                Refcnv2 = FNM & FNAME

            End If

        Else

            Refcnv2 = ln

        End If

        Exit Function
ErrHand:
        If Err.Number = 6 Then Refcnv2 = ln : Exit Function

    End Function

    Public Sub SetJunction(ByRef jnc As Short)
        ' The junction button's click handler runs only when the requested value differs from the
        ' current `Viewer_Datas.Junction`.
        If jnc <> Viewer_Datas.Junction Then
            cmdJunction_Click(cmdJunction, New System.EventArgs())
        End If
    End Sub


    '-----------------------------
    'CRデータの読込み関数
    '-----------------------------
    Public Sub CR_IN(ByRef sts As Short)

        ' Except at the labels handled in `ErrHand`, errors resume at the next statement, so a
        ' failed copy or step does not stop the import.
        On Error GoTo ErrHand
        Dim CR_FNAME As String
        Dim SYSDIR As String
        Dim SKETAZE As String
        Dim pw As String
        Dim X1 As Integer
        Dim EE_FLAG As Short

        Dim cdr, wdr As String
        Dim buff As String
        Dim destsub As String
        Dim hdl As Short
        Dim phdl As Integer
        Dim oldcd As Object
        Dim shellfile As String
        Dim Pid2 As Object
        Dim status As Integer
        Dim ExitCode As Integer

        Call DD_Module1.UNLOAD_MINI_FORM(99)
        Declare_System.Sleep(100)
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        CR_TDR = PathUtility.TEMP_DIR
        ' The temp directory is emptied first so only this run's inputs reach the converter.
        FileUtility.DirectoryClear(CR_TDR, "*.*")

        ' The inputs copied are files named `CR_NAME` with any extension, every `.cr` file from
        ' `CR_DATA`, and, when `CR_DFLAG` is set, the `.cr` files from `CR_DDATA`; later copies
        ' overwrite same-named files.
        For Each sdr As IO.FileInfo In FileUtility.InnerFiles(CR_DATA, CR_NAME & ".*")
            sdr.CopyTo(CR_TDR & "\" & sdr.Name, True)
        Next

        For Each sdr As IO.FileInfo In FileUtility.InnerFiles(CR_DATA, "*.cr")
            sdr.CopyTo(CR_TDR & "\" & sdr.Name, True)
        Next

        If CR_DFLAG = True Then
            For Each sdr As IO.FileInfo In FileUtility.InnerFiles(CR_DDATA, "*.cr")
                sdr.CopyTo(CR_TDR & "\" & sdr.Name, True)
            Next
        End If

        ' `Layer.sys` is taken from the master data path if present, otherwise from the system
        ' directory; if neither exists, none is staged.
        If FileUtility.GetFileExists(DD_Data_MODULE.MASTER_D_PASS & "Layer.sys") Then
            FileUtility.CopyFile(DD_Data_MODULE.MASTER_D_PASS & "Layer.sys", CR_TDR & "\" & "Layer.sys", False)
        ElseIf FileUtility.GetFileExists(PathUtility.SYS_DIR & "Layer.sys") Then
            FileUtility.CopyFile(PathUtility.SYS_DIR & "Layer.sys", CR_TDR & "\" & "Layer.sys", False)
        End If

        wdr = CR_TDR & CR_NAME
        destsub = PathUtility.POST_DIR
        ' POST_DIR is emptied so that PELRANO_COPY later moves only this run's converter output.
        FileUtility.DirectoryClear(destsub, "*.*")
        destsub = destsub & CR_KNAME & ".pcb"

        ' `pw` is the final board path: the `CR_KDATA` folder when that is set, otherwise the
        ' default PCB directory.
        pw = CR_KNAME & ".pcb"

        If Len(CR_KDATA) Then
            pw = CR_KDATA & "\" & pw
        Else
            pw = PathUtility.PCB_DIR & pw
        End If

        'ｶﾚﾝﾄ ディレクトリの退避
        oldcd = CurDir()
        ' Failures to switch drive or directory are ignored; the converter then runs from whatever
        ' directory is current.
        On Error Resume Next
        ChDrive(CR_TDR)
        ChDir(CR_TDR)

        On Error GoTo ErrHand

        'バッチファイルの作成
        hdl = FreeFile()
        shellfile = wdr & ".bat"

        FileOpen(hdl, shellfile, OpenMode.Output)
        ' The batch line runs the converter on the staged base name, with the POST output path
        ' plus "@1" as its second argument. Standard output goes to `.log` and errors go to `.err`
        ' next to the inputs.
        buff = """" & PathUtility.EXE_DIR & "crtofr.exe" & """ """ & wdr & """ """ & destsub & "@1"" >""" & wdr & ".log"""

        buff = buff & " 2>""" & wdr & ".err"""

        PrintLine(hdl, buff)
        FileClose(hdl)

        Pid2 = Shell(shellfile, AppWinStyle.MinimizedFocus)
        ' The UI stays responsive while this loop polls until the exit code is no longer 259, the
        ' value Windows reports for a process still running.
        phdl = Declare_System.OpenProcess(&H1F0FFF, 1, Pid2)
        Do
            status = Declare_System.GetExitCodeProcess(phdl, ExitCode)
            System.Windows.Forms.Application.DoEvents()
        Loop Until ExitCode <> 259
        status = Declare_System.CloseHandle(phdl)
        ' The working directory is restored so later relative paths behave as before the
        ' conversion.
        ChDir(oldcd)

        CR_FNAME = FilePackage.FileLyoutModule.B_FILE_NAME

50:     If FileLen(destsub) = 0 Then

60:         GLOBAL_Renamed.MsgboxS(UpgradeUtility.ResourcesGetString(7465), 48, UpgradeUtility.ResourcesGetString(7450))
            ' This runs for an empty output and, through `ErrHand`, for a missing one. The
            ' `PayViewEX` flag is cleared and the code jumps to close the CR form, leaving the
            ' current board untouched.
            Viewer_Datas.PayViewEX = False 'ENDに戻す処理を追加
            GoTo 400
        End If

200:    FilePackage.FileLyoutModule.B_FILE_NAME = pw
		' `B_FILE_NAME` must already point at the target `.pcb` here, because `PELRANO_COPY` names
		' the moved files after it.
		PELRANO_COPY("Post")
        hdl = FreeFile()
        ' The flag is preset to 0 so that, when the `.txt` file cannot be opened, the handler
        ' skips to label 300 and the flag stays 0.
        CR_CMPFLAG = 0
250:    FileOpen(hdl, wdr & ".txt", OpenMode.Input)
        Input(hdl, CR_CMPFLAG)
        FileClose(hdl)

        '次再度CRデータの入力
300:    If FilePackage.FileLyoutModule.B_FILE_NAME <> "" Then
            CF_Datas.TASK_PASS = ""

            ' Part ID data is read from the file beside the board with extension "PID" before the
            ' board itself is loaded.
            pw = FileUtility.ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, "PID") 'PID情報

            Dim acsF As FileAccessor = New FileAccessor
            acsF.GetAllData(pw, FilePackage.FileLyoutModule.PCB_ID)
            EE_Module1.PCB_LOAD(FilePackage.FileLyoutModule.B_FILE_NAME, False, 0, 0)

            System.Windows.Forms.Application.DoEvents()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


            Call GLOBAL_Renamed.PCB_LOAD_OKOK()

            Call FileUtility.DirectoryClear(FileUtility.GetFilePath(FilePackage.FileLyoutModule.B_FILE_NAME), FileUtility.ChangeExtention(FileUtility.GetFilePath(FilePackage.FileLyoutModule.B_FILE_NAME), "*"))

            mdlPTN_Input.PickAll()
            System.Windows.Forms.Application.DoEvents()    'ＣＲデータの再表示

            mdlPTN_Input.MapAll()
            System.Windows.Forms.Application.DoEvents()

            ' When the flag is 0, `BUHIN_HASEI_BACH(4)` runs and the pick and map passes are
            ' repeated so the display reflects its result.
            If CR_CMPFLAG = 0 Then
                Call Miracle1_Module.BUHIN_HASEI_BACH(4)
                System.Windows.Forms.Application.DoEvents()    'ＣＲデータの再表示
                mdlPTN_Input.PickAll()
                System.Windows.Forms.Application.DoEvents()    'ＣＲデータの再表示
                mdlPTN_Input.MapAll()
            End If
            System.Windows.Forms.Application.DoEvents()    'ＣＲデータの再表示
            'ここでCRの部品をピッキングしたら再処理
            work_dw.RP_SourceReDraw = True

            Call Miracle1_Module.DISP_TF_DT_CALL(1, 0)

            ' The junction state is forced to 0 after every successful load.
            Call SetJunction(0)

        Else
            ' Otherwise the board name captured before conversion is put back.
            FilePackage.FileLyoutModule.B_FILE_NAME = CR_FNAME
        End If


        Viewer_Datas.PayViewEX = True

        'マイクロカードの消去
400:    frmCR.Close()

        'CRフラッシュセット
        Viewer_Datas.BoardType = 1

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

ErrHand:
        ' `Erl` sends errors at label 50 to the message at 60 and errors at 250 to the reload at
        ' 300. Everything else continues with the next statement.
        If Erl() = 50 Then
            Resume 60
        End If
        If Erl() = 250 Then
            Resume 300
        End If

        Resume Next

    End Sub

    Public Sub CR_FRTBL(ByRef sts As Short)

        ' Every error in `CR_FRTBL` resumes at the next statement.
        On Error GoTo ErrHand
        Dim SKETAZE As String
        Dim pw As String
        Dim shellfile As String
        Dim hdl As Short
        Dim wdr As String
        Dim destsub2 As String
        Dim buff As String
        Dim sdr As IO.FileInfo
        Dim tempBNAME As String
        Dim PEXE As Object
        Dim p As Integer
        Dim Pid1 As Integer
        Dim ExitCode As Integer

        System.Windows.Forms.Application.DoEvents()
        'ＣＲデータ作成
        destsub2 = CR_KDATA & "\" & CR_KNAME & ".pcb"
        Declare_System.Sleep(100)
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        CR_TDR = PathUtility.TEMP_DIR
        FileUtility.DirectoryClear(CR_TDR, "*.*")

        ' `B_FILE_NAME` is pointed at that board while the conversion runs.
        tempBNAME = FilePackage.FileLyoutModule.B_FILE_NAME
        FilePackage.FileLyoutModule.B_FILE_NAME = destsub2

        wdr = CR_TDR & "\" & CR_NAME
        pw = CR_KNAME & ".pcb"

        If Len(CR_KDATA) Then
            pw = CR_KDATA & "\" & pw
        Else
            pw = PathUtility.PCB_DIR & pw
        End If

        On Error GoTo ErrHand

        'バッチファイルの作成
        hdl = FreeFile()
        shellfile = wdr & ".bat"

        FileOpen(hdl, shellfile, OpenMode.Output)
        ' The batch line passes only the board path. Output and errors go to the `.log` and `.err`
        ' files beside `CR_NAME` in the temp directory.
        buff = """" & PathUtility.EXE_DIR & "\frtbmk.exe""" & " """ & pw & """ >""" & wdr & ".log"""
        buff = buff & " 2>""" & wdr & ".err"""

        PrintLine(hdl, buff)
        FileClose(hdl)

        PEXE = Shell(shellfile, AppWinStyle.MinimizedFocus)
        ' Same wait as in `CR_IN`: the loop polls with `DoEvents` until the exit code is no longer
        ' 259.
        Pid1 = Declare_System.OpenProcess(&H1F0FFF, 1, PEXE)
        Do
            p = Declare_System.GetExitCodeProcess(Pid1, ExitCode)
            System.Windows.Forms.Application.DoEvents()
        Loop Until ExitCode <> 259
        p = Declare_System.CloseHandle(Pid1)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' When no `.cr` output is found, a warning is shown and the sub returns without closing
        ' the CR form.
        If FileUtility.InnerFiles(CR_TDR, "*.cr") Is Nothing Then

            GLOBAL_Renamed.MsgboxS(UpgradeUtility.ResourcesGetString(4412), 48, UpgradeUtility.ResourcesGetString(4413))
            Exit Sub

        Else

            ' `CopyTo` without overwrite raises an error for a file already in `CR_DATA`; the
            ' handler resumes, so that file is left as it was and the loop goes on.
            For Each sdr In FileUtility.InnerFiles(CR_TDR, "*.cr")
                sdr.CopyTo(CR_DATA & "\" & sdr.Name)
            Next

        End If

        frmCR.Close()
        Exit Sub
ErrHand:

        Resume Next

    End Sub

    ''' <summary>
    ''' `PELRANO_COPY` moves the POST directory's converter output onto the current board name,
    ''' keeping each file's extension; errors skip the failing step.
    ''' </summary>
    Private Sub PELRANO_COPY(ByRef fn As String)

        'rem --- このプロシジャのメイン処理 ---
        'rem --- パス＋ファイル名の変更 ---

        On Error Resume Next
        Dim orgfile As IO.FileInfo
        Dim destfile As String

        ' Earlier files sharing the board's base name, whatever their extension, are deleted first
        ' so the moves do not collide with them.
        Call FileUtility.DirectoryClear(FileUtility.GetFilePath(FilePackage.FileLyoutModule.B_FILE_NAME), FileUtility.ChangeExtention(FileUtility.GetFileName(FilePackage.FileLyoutModule.B_FILE_NAME), "*"))

        For Each orgfile In FileUtility.InnerFiles(PathUtility.POST_DIR, "*.*")
            ' `Layer.sys` is left in POST, matched case-insensitively; every other file becomes
            ' the board name with its own extension, so "x.pcb" and "x.pid" land beside each
            ' other.
            If UCase(orgfile.Name) <> "LAYER.SYS" Then
                destfile = FileUtility.ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, FileUtility.GetFileExtention(orgfile.Name))
                orgfile.MoveTo(destfile)
            End If
        Next
    End Sub

End Class
